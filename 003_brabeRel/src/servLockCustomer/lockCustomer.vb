Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace servLockCustomer
    
    <System.Web.Services.WebServiceBindingAttribute(Name:="lockCustomerBinding", [Namespace]:="urn:headoffice:lockCustomer"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class lockCustomer
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        Public Sub New()
            MyBase.New
            ' The address is the program's setting "servLockCustomer" (app.config).
            Me.Url = System.Configuration.ConfigurationManager.AppSettings("servLockCustomer")
        End Sub
        
        ''' <summary>
        ''' action is ISNOTLOCKED, LOCK or UNLOCK; when the answer is False, info tells who holds the lock.
        ''' </summary>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("urn:headoffice:lockCustomer#doLockCustomer", RequestNamespace:="urn:headoffice:lockCustomer", ResponseNamespace:="urn:headoffice:lockCustomer")>  _
        Public Function doLockCustomer(ByVal action As String, ByVal codeClient As String, ByVal codeAdresse As String, ByVal imei As String, ByRef info As String, ByVal codeMetier As String) As <System.Xml.Serialization.SoapElementAttribute("return")> Boolean
            Dim results() As Object = Me.Invoke("doLockCustomer", New Object() {action, codeClient, codeAdresse, imei, info, codeMetier})
            ' The reply's "return" part is element zero, the new value of info element one.
            info = CType(results(1),String)
            Return CType(results(0),Boolean)
        End Function
    End Class
End Namespace
