Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace servLogAction
    
    <System.Web.Services.WebServiceBindingAttribute(Name:="logActionBinding", [Namespace]:="urn:headoffice:logAction"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class logAction
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Each instance takes its endpoint from the "servLogAction" setting when it is built; if
        ''' that key is absent, no address is set.
        ''' </summary>
        Public Sub New()
            MyBase.New
            ' The address is the program's setting "servLogAction" (app.config).
            Me.Url = System.Configuration.ConfigurationManager.AppSettings("servLogAction")
        End Sub
        
        ''' <summary>
        ''' This is declared as a Sub, so the reply has no return part to read back, and the caller
        ''' learns of failure only through an exception.
        ''' </summary>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("urn:headoffice:logAction#doLogAction", RequestNamespace:="urn:headoffice:logAction", ResponseNamespace:="urn:headoffice:logAction")>  _
        Public Sub doLogAction(ByVal codeClient As String, ByVal codeAdresse As String, ByVal imei As String, ByVal codeMetier As String, ByVal action As String, ByVal subAction As String)
            ' The six arguments go in this fixed order, which must match the service's parameter
            ' list; the array Invoke returns is discarded, but the call still waits for the reply.
            Me.Invoke("doLogAction", New Object() {codeClient, codeAdresse, imei, codeMetier, action, subAction})
        End Sub
    End Class
End Namespace
