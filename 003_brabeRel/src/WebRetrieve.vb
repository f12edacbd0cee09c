Imports System.Net

Public Class WebRetrieve
    ' Enregistre le fichier trouvé à l'URL dans le chemin local donné.
    Public Sub GetFileHTTP(ByVal url As String, ByVal localPath As String)
        Using client As New WebClient()
            client.DownloadFile(url, localPath)
        End Using
    End Sub
End Class
