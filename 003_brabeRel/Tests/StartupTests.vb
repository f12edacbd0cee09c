Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection
Imports System.Threading

Public Class StartupTests

    ''' <summary>
    ''' Port 0 lets the system pick a free port. The probe is stopped at once so the caller can bind
    ''' that port.
    ''' </summary>
    Private Shared Function FreePort() As Integer
        Dim probe As New TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        FreePort = CType(probe.LocalEndpoint, IPEndPoint).Port
        probe.Stop()
    End Function

    ' Serves the same body for every GET on a free local port; returns the base URL.
    Private Shared Function Serve(ByVal body As String) As String
        Dim prefix As String = "http://127.0.0.1:" & FreePort() & "/"
        Dim listener As New HttpListener()
        listener.Prefixes.Add(prefix)
        listener.Start()
        ' Each request, whatever its path, gets the same body. GetContext blocks until a request
        ' comes, and any exception, such as one on stopping, ends the loop quietly.
        Dim t As New Thread(Sub()
                                Try
                                    While listener.IsListening
                                        Dim ctx As HttpListenerContext = listener.GetContext()
                                        Dim data As Byte() = Text.Encoding.UTF8.GetBytes(body)
                                        ctx.Response.OutputStream.Write(data, 0, data.Length)
                                        ctx.Response.Close()
                                    End While
                                Catch ex As Exception
                                End Try
                            End Sub)
        ' A background thread does not keep the test process alive.
        t.IsBackground = True
        t.Start()
        Return prefix
    End Function

    Private Shared Function UpdateXml(ByVal version As String) As String
        Return "<update><version>" & version & "</version><url>http://updates.example/belvozoV2-4/</url></update>"
    End Function

    ' The version the updater compares with: the running program's.
    Private Shared Function RunningVersion() As Version
        ' GetEntryAssembly can be Nothing under a test host, in which case the executing assembly
        ' is used.
        Return If(Assembly.GetEntryAssembly(), Assembly.GetExecutingAssembly()).GetName().Version
    End Function

    <Fact>
    Public Sub UpdateCheck_SameVersion_SaysNothing()
        ' The same version counts as no update. The path after the prefix does not matter, since
        ' the server answers every path alike.
        Dim url As String = Serve(UpdateXml(RunningVersion().ToString())) & "belvozoV2-4/update.xml"
        Assert.False(New WmAutoUpdate.Updater(url).CheckForNewVersion())
    End Sub

    <Fact>
    Public Sub UpdateCheck_NewerVersion_TellsTheUser()
        Dim v As Version = RunningVersion()
        ' The next major version counts as newer, and the user is told with one box.
        Dim url As String = Serve(UpdateXml(New Version(v.Major + 1, 0, 0, 0).ToString())) & "belvozoV2-4/update.xml"
        Using boxes As New MessageBoxes()
            Assert.True(New WmAutoUpdate.Updater(url).CheckForNewVersion())
            Assert.Equal(1, boxes.Texts.Count)
        End Using
    End Sub

    <Fact>
    Public Sub UpdateCheck_NoServer_ProgramGoesOn()
        ' Nothing listens on that port, so the check returns False instead of throwing.
        Assert.False(New WmAutoUpdate.Updater("http://127.0.0.1:" & FreePort() & "/update.xml").CheckForNewVersion())
    End Sub

    <Fact>
    Public Sub GetFileHTTP_SavesTheFile()
        Dim url As String = Serve("contenu MwEmail")
        Dim localPath As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString() & ".dll")
        Try
            ' Call lets the method of a new instance be invoked as a statement.
            Call New WebRetrieve().GetFileHTTP(url & "belvozoV2/dev/MwEmail.dll", localPath)
            Assert.Equal("contenu MwEmail", File.ReadAllText(localPath))
        Finally
            ' The file is deleted even if the assertion fails.
            File.Delete(localPath)
        End Try
    End Sub

End Class
