Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace servDownload
    
    <System.Web.Services.WebServiceBindingAttribute(Name:="DownloadBinding", [Namespace]:="urn:headoffice:Download"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class Download
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Each instance reads its endpoint from the "servDownload" setting when it is built; if
        ''' that key is absent, AppSettings gives Nothing and no address is set.
        ''' </summary>
        Public Sub New()
            MyBase.New
            ' The address is the program's setting "servDownload" (app.config).
            Me.Url = System.Configuration.ConfigurationManager.AppSettings("servDownload")
        End Sub
        
        ''' <summary>
        ''' Runs the query at head office and returns its rows as a gzipped XML file.
        ''' </summary>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("urn:headoffice:Download#DownloadFile", RequestNamespace:="urn:headoffice:Download", ResponseNamespace:="urn:headoffice:Download")>  _
        Public Function DownloadFile(ByVal path As String, ByVal sql As String, ByVal imei As String) As <System.Xml.Serialization.SoapElementAttribute("return")> Byte()
            ' Invoke posts path, sql and imei, in this order, as an RPC-encoded SOAP request named
            ' DownloadFile and blocks until the reply arrives; a SOAP fault comes back as an
            ' exception.
            Dim results() As Object = Me.Invoke("DownloadFile", New Object() {path, sql, imei})
            ' Element zero is the reply's return part; if it holds any type other than a byte
            ' array, this cast throws.
            Return CType(results(0),Byte())
        End Function
    End Class
End Namespace
