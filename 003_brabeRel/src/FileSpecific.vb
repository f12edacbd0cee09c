' Provides file helpers: a file-size lookup, a line-by-line rewrite of a client file into a new
' file, and two purges. One purge deletes old .gz and .txt files in the executable's folder. The
' other keeps only the five newest back_*.sdf files in the root directory. It uses
' clsCompareFileInfo to order them newest first before counting.
Imports System.IO

Module FileSpecific
    Public Function sizeOfFile(ByVal pathname As String)

        Dim sFile As New System.IO.FileInfo(pathname)
        Dim filesize As Long = sFile.Length
        sizeOfFile = filesize
    End Function

    Public Sub updateBigFile(ByVal path As String)

        Dim srcr As StreamReader
        Dim srcw As StreamWriter

        Dim sLigne As String

        ' The source file is only read. The rewritten text goes to a separate dossier_clientN.txt
        ' in the same folder, which is overwritten if it exists.
        srcr = New StreamReader(path & "\dossier_client.txt")
        srcw = New StreamWriter(path & "\dossier_clientN.txt")
        Try


            ' Peek returns -1 at end of stream, so the loop stops after the last line.
            Do While srcr.Peek() >= 0
                sLigne = srcr.ReadLine()
                ' Replace is case-sensitive, so only uppercase "CBAR" is lowercased and "Cbar"
                ' stays unchanged.
                sLigne = sLigne.Replace("CBAR", "cbar")
                srcw.WriteLine(sLigne)
            Loop


            srcr.Close()
            srcw.Close()
            srcw.Dispose()

        Catch err As Exception
            MsgBox("Update Big File" & err.Message)
        Finally

        End Try


    End Sub

    Public Sub purgeDossierOlder60()

        Dim path As String = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location)
        Dim di As New DirectoryInfo(path)

        For Each fi As FileInfo In di.GetFiles
            ' Days counts whole days from the creation time. A file aged 60 days 23 hours gives 60
            ' and is kept; at 61 days it is deleted.
            If (fi.Extension.Equals(".gz")) And (Now - fi.CreationTime).Days > 60 Then
                fi.Delete()
            End If
            If (fi.Extension.Equals(".txt")) And (Now - fi.CreationTime).Days > 60 Then
                fi.Delete()
            End If

        Next
    End Sub

    Public Sub purgeInternalBackup()

        Dim fiArr() As FileInfo
        ' "\" is the root of the current drive, so backups are looked for there rather than beside
        ' the executable.
        Dim di As New DirectoryInfo("\")
        Dim cpt As Long = 0
        Dim path As String = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location)


        fiArr = di.GetFiles("back_*.sdf")

        ' After this newest-first sort, the first five files in the array are the most recent
        ' backups.
        Array.Sort(fiArr, New clsCompareFileInfo)

        For Each fi As FileInfo In fiArr

            cpt = cpt + 1
            ' With eight backups, files six to eight are deleted. With five or fewer, nothing is
            ' deleted.
            If cpt > 5 Then
                fi.Delete()
            End If

        Next

    End Sub

    Public Class clsCompareFileInfo
        Implements IComparer
        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare

            Dim fi1 As FileInfo = CType(x, FileInfo)
            Dim fi2 As FileInfo = CType(y, FileInfo)
            Dim fiComp As Integer

            ' The arguments are swapped (fi2 before fi1), so a later write time sorts earlier and
            ' the order is descending.
            fiComp = DateTime.Compare(fi2.LastWriteTime, fi1.LastWriteTime)

            Return fiComp
        End Function
    End Class

End Module
