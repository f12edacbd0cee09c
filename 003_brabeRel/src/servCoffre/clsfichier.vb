' Wraps a remote SOAP operation, getfile, which takes a client code string and returns a string.
' It exposes the operation as a blocking call and as a Begin/End asynchronous pair, all routed
' through the base SoapHttpClientProtocol to the endpoint set in the constructor.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace servCoffre
    
    <System.Web.Services.WebServiceBindingAttribute(Name:="clsfichierBinding", [Namespace]:="http://vault.service.example/webservice/clsFichier.php?wsdl"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class clsfichier
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        Public Sub New()
            MyBase.New
            ' Callers may overwrite Url after construction to target another endpoint.
            Me.Url = "http://vault.service.example/webservice/clsFichier.php"
        End Sub
        
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("http://vault.service.example/webservice/clsFichier.php/getfile", RequestNamespace:="http://vault.service.example/webservice/clsFichier.php?wsdl", ResponseNamespace:="http://vault.service.example/webservice/clsFichier.php?wsdl")>  _
        Public Function getfile(ByVal vcodeclient As String) As <System.Xml.Serialization.SoapElementAttribute("return")> String
            ' Argument order must match the operation's parameters; the single return part arrives
            ' at index 0.
            Dim results() As Object = Me.Invoke("getfile", New Object() {vcodeclient})
            Return CType(results(0),String)
        End Function
        
        Public Function Begingetfile(ByVal vcodeclient As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Pass the returned IAsyncResult to Endgetfile to collect the string or any fault.
            Return Me.BeginInvoke("getfile", New Object() {vcodeclient}, callback, asyncState)
        End Function
        
        Public Function Endgetfile(ByVal asyncResult As System.IAsyncResult) As String
            ' EndInvoke waits for completion and rethrows any SOAP fault raised by the call.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),String)
        End Function
    End Class
End Namespace
