Imports System.IO, System.IO.Compression
Imports System.Text, System.Data.SqlServerCe
Module PhoneSpecific
    ''' <summary>
    ''' Returns the device's machine name as reported by OpenNETCF's Environment2, not a value read
    ''' from the phone radio.
    ''' </summary>
    Public Function getIMEI() As String
        getIMEI = OpenNETCF.Environment2.MachineName
    End Function

    ''' <summary>
    ''' Unzips a gzip file next to itself, writing the output under the same path minus its last
    ''' three characters, so "data.sdf.gz" becomes "data.sdf"; File.Create replaces any existing
    ''' file of that name.
    ''' </summary>
    Public Sub Decompress(ByVal fi As FileInfo)
        Using infile As FileStream = fi.OpenRead()

            Dim filename As String = fi.FullName
            Dim curfile As String = Left(filename, filename.Length - 3)

            Using outfile As FileStream = File.Create(curfile)
                Using Decompress As System.IO.Compression.GZipStream = New System.IO.Compression.GZipStream(infile, System.IO.Compression.CompressionMode.Decompress)
                    ' VB array bounds are inclusive, so this buffer holds 4097 bytes; Read may
                    ' return fewer, and only numRead bytes are written each pass until Read
                    ' returns zero at end of stream.
                    Dim buffer(4096) As Byte
                    Dim numRead As Integer = Decompress.Read(buffer, 0, buffer.Length)
                    While numRead <> 0
                        outfile.Write(buffer, 0, numRead)
                        numRead = Decompress.Read(buffer, 0, buffer.Length)
                    End While
                    Console.WriteLine("Decompressed: {0}", fi.Name)
                End Using
            End Using
        End Using

    End Sub

    ''' <summary>
    ''' Compresses a text file into filename &amp; ".gz"; AppendLine ends every line, the last
    ''' included, with Environment.NewLine. Any error inside the Try shows its message and exits the
    ''' application.
    ''' </summary>
    Public Sub Compress(ByVal filename As String)
        Dim szData As String
        Dim f As FileInfo = New FileInfo(filename)
        Dim l As Integer = CType(f.Length, Integer)
        Try
            'read the file to memory
            Dim fsRead As FileStream = New FileStream(filename, FileMode.Open)
            Dim sbData As StringBuilder = New StringBuilder(l)
            Dim srRead As StreamReader = New StreamReader(fsRead)
            szData = ""
            Do Until srRead.EndOfStream = True
                sbData.AppendLine(srRead.ReadLine)
            Loop
            szData = sbData.ToString
            srRead.Close()

            'write to gzip
            Dim fsWrite As FileStream = New FileStream(filename & ".gz", FileMode.Create, FileAccess.Write)
            Dim gz As GZipStream = New GZipStream(fsWrite, CompressionMode.Compress)
            Dim srWrite As StreamWriter = New StreamWriter(gz)
            srWrite.Write(szData)
            srWrite.Close()

        Catch ex As Exception
            MsgBox(ex.Message)
            Application.Exit()
        End Try
    End Sub
    Public Sub CompressBinary(ByVal filename As String)
        Try
            Dim Reader As BinaryReader
            Dim Writer As FileStream
            Dim Deflate As GZipStream
            Dim Buffer() As Byte

            'lectures des données
            'meme que avec fichier texte mais sans streamreader
            Reader = New BinaryReader(File.OpenRead(filename))
            ' ReDim takes the upper bound, hence Length - 1; an empty file gives an empty array
            ' and so an empty gzip archive.
            ReDim Buffer(CInt(Reader.BaseStream.Length) - 1)

            Reader.BaseStream.Seek(0, SeekOrigin.Begin)
            Reader.BaseStream.Read(Buffer, 0, Buffer.Length)
            Reader.BaseStream.Flush()
            Reader.Close()

            'Ecriture
            Writer = New FileStream(filename & ".gz", FileMode.Create)
            Deflate = New GZipStream(Writer, CompressionMode.Compress)
            Deflate.Write(Buffer, 0, Buffer.Length)
            Deflate.Flush()
            ' Closing the GZipStream writes the gzip trailer and also closes the underlying
            ' FileStream.
            Deflate.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    Public Sub internalBackup()
        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Dim appPath As String = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location)
        Dim di As DirectoryInfo = New DirectoryInfo(appPath)
        ' Copies the database from the root folder to a name carrying a 14-digit yyyyMMddHHmmss
        ' stamp; File.Copy does not overwrite, so two backups in the same second throw.
        File.Copy("\braberel.sdf", "\back_braberel" & Format(Now, "yyyyMMddHHmmss") & ".sdf")
        Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub
End Module
