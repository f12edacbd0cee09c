Imports System.Configuration
Imports System.Net.Sockets
Imports System.Reflection

''' <summary>
''' The head office (stubs/HeadOffice) at the address of the settings (app.config of the tests):
''' started for the tests, with its data in DataDir, when nothing answers there yet.
''' </summary>
Public Class HeadOfficeFixture
    Implements IDisposable

    Public Shared DataDir As String
    Private ReadOnly server As Process

    Public Sub New()
        ' Under Mono, in the tests' AppDomain (it has no entry assembly), the first SOAP proxy hands
        ' ConfigurationManager over to System.Web's configuration, which does not read the tests'
        ' app.config: let that happen once, then give ConfigurationManager back its own.
        Try
            Dim premier As New servLogAction.logAction()
        Catch ex As ArgumentNullException
        End Try
        GetType(ConfigurationManager).GetField("configSystem", BindingFlags.NonPublic Or BindingFlags.Static).SetValue(Nothing,
            Activator.CreateInstance(GetType(ConfigurationManager).Assembly.GetType("System.Configuration.ClientConfigurationSystem"), True))
        Dim url As New Uri(New servDownload.Download().Url)
        DataDir = Path.Combine(Path.GetTempPath(), "brabeRel-headoffice-" & url.Port)
        If answers(url) Then Exit Sub
        If Directory.Exists(DataDir) Then Directory.Delete(DataDir, True)
        Dim exe As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "..", "stubs", "HeadOffice", "bin", "Debug", "net48", "HeadOffice.exe"))
        server = Process.Start(New ProcessStartInfo("mono", """" & exe & """ " & url.Port & " """ & DataDir & """") With {.UseShellExecute = False})
        For i As Integer = 1 To 100
            If answers(url) Then Exit Sub
            Threading.Thread.Sleep(100)
        Next
        Throw New InvalidOperationException("The head office did not start: " & exe)
    End Sub

    Private Shared Function answers(ByVal url As Uri) As Boolean
        Try
            Using c As New TcpClient(url.Host, url.Port)
                Return True
            End Using
        Catch ex As SocketException
            Return False
        End Try
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        ' waited for, so that the next class's fixture does not take the dying server for a live one
        If server IsNot Nothing Then server.Kill() : server.WaitForExit()
    End Sub
End Class
