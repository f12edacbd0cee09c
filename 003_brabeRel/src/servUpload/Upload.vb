Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace servUpload
    
    <System.Web.Services.WebServiceBindingAttribute(Name:="UploadBinding", [Namespace]:="urn:headoffice:Upload"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class Upload
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Each instance reads its endpoint from the "servUpload" setting when it is built; if that
        ''' key is absent, the address is left as Nothing.
        ''' </summary>
        Public Sub New()
            MyBase.New
            ' The address is the program's setting "servUpload" (app.config).
            Me.Url = System.Configuration.ConfigurationManager.AppSettings("servUpload")
        End Sub
        
        ''' <summary>
        ''' The attribute fixes the SOAPAction and the request and response namespaces that the
        ''' head-office service must match.
        ''' </summary>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("urn:headoffice:Upload#LoadDocument", RequestNamespace:="urn:headoffice:Upload", ResponseNamespace:="urn:headoffice:Upload")>  _
        Public Function LoadDocument(ByVal path As String, ByVal content() As Byte, ByVal imei As String) As <System.Xml.Serialization.SoapElementAttribute("return")> Boolean
            ' content travels as an encoded byte array in one blocking request, so the whole
            ' document is held in memory and sent in a single message.
            Dim results() As Object = Me.Invoke("LoadDocument", New Object() {path, content, imei})
            ' Element zero is the reply's return part, converted to the Boolean that tells the
            ' caller whether the load succeeded.
            Return CType(results(0),Boolean)
        End Function
    End Class
End Namespace
