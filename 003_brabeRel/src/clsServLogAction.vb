''' <summary>
''' Sends one action log entry to a web service. It authenticates with Basic credentials from SQLCE
''' and passes the device IMEI along with the caller's codes.
''' </summary>
Public Class clsServLogAction


    Public Sub sendLogAction(ByVal codeClient As String, ByVal codeAdresse As String, ByVal codeMetier As String, ByVal action As String, ByVal subAction As String)

        ' Any failure, including network or authentication errors, is ignored, and the caller gets
        ' no indication.
        On Error Resume Next


        Dim logActionws As New brabeRel.servLogAction.logAction
        Dim myCredential As New Net.NetworkCredential(SQLCE.login, SQLCE.password)
        Dim myCache As New Net.CredentialCache
        myCache.Add(New Uri(logActionws.Url), "Basic", myCredential)
        logActionws.Credentials = myCache

        logActionws.doLogAction(codeClient, codeAdresse, PhoneSpecific.getIMEI, codeMetier, action, subAction)

    End Sub
End Class
