Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace servIsBlocked
    
    <System.Web.Services.WebServiceBindingAttribute(Name:="isBlockedBinding", [Namespace]:="urn:headoffice:isBlocked"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class isBlocked
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Url is set after the base constructor has run, so the configured address replaces any
        ''' default; if the key is absent, the address is left as Nothing.
        ''' </summary>
        Public Sub New()
            MyBase.New
            ' The address is the program's setting "servIsBlocked" (app.config).
            Me.Url = System.Configuration.ConfigurationManager.AppSettings("servIsBlocked")
        End Sub
        
        ''' <summary>
        ''' The attribute fixes the SOAPAction and both namespaces sent on the wire; the name passed
        ''' to Invoke below must match this method's name, because the protocol looks the method up
        ''' by it.
        ''' </summary>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("urn:headoffice:isBlocked#doIsBlocked", RequestNamespace:="urn:headoffice:isBlocked", ResponseNamespace:="urn:headoffice:isBlocked")>  _
        Public Function doIsBlocked(ByVal codeClient As String, ByVal imei As String) As <System.Xml.Serialization.SoapElementAttribute("return")> Boolean
            ' codeClient, then imei, become the request parts in this order, and the call waits
            ' for head office to answer.
            Dim results() As Object = Me.Invoke("doIsBlocked", New Object() {codeClient, imei})
            ' Element zero is the reply's return part, converted here to the Boolean result.
            Return CType(results(0),Boolean)
        End Function
    End Class
End Namespace
