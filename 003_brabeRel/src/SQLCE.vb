Imports System.Data.SqlServerCe
Imports System.IO
Imports System.Text.RegularExpressions

''' <summary>
''' The local SQL Server CE database: its file, the shared connection, its creation from
''' My.Resources.database_rev1 and the helpers that fill lists from a query.
''' </summary>
Public Module SQLCE

    ''' <summary>
    ''' The shared connection, opened by the splash screen and used by every screen.
    ''' </summary>
    Public dbShared As SqlCeConnection
    Public connstrShared As String = "Data Source=\braberel.sdf"

    ''' <summary>
    ''' Basic credentials given to the head-office web services.
    ''' </summary>
    Public login As String = "pda"
    Public password As String = "pda"

    ''' <summary>
    ''' Progress counters of the bulk inserts (rows done, rows to do).
    ''' </summary>
    Public nb_rows As Long
    Public nb_rows_total As Long

    ''' <summary>
    ''' The file named by the Data Source of connstrShared.
    ''' </summary>
    Private Function cheminBase() As String
        Return Trim(Mid(connstrShared, InStr(connstrShared, "=") + 1))
    End Function

    Public Function checkExistingDatabase() As Boolean
        Return File.Exists(cheminBase())
    End Function

    ''' <summary>
    ''' Creates the database file and runs the creation script. Returns False, after a message,
    ''' when either fails.
    ''' </summary>
    Public Function createDatabase() As Boolean
        Try
            Dim engine As New SqlCeEngine(connstrShared)
            engine.CreateDatabase()
            engine.Dispose()
            Dim cn As New SqlCeConnection(connstrShared)
            cn.Open()
            executerScript(cn, My.Resources.database_rev1)
            cn.Close()
            Return True
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Checks that the file opens and holds the settings table; the label shows the step.
    ''' </summary>
    Public Sub verifyDatabase(ByVal lbl As Label)
        lbl.Text = "Vérification base..."
        lbl.Refresh()
        Dim cn As New SqlCeConnection(connstrShared)
        Try
            cn.Open()
            Dim cmd As SqlCeCommand = cn.CreateCommand
            cmd.CommandText = "select count(*) from paramtech"
            cmd.ExecuteScalar()
        Catch ex As SqlCeException
            lbl.Text = "Base endommagée"
            lbl.Refresh()
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        Finally
            cn.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Brings a database made by an older version up to database_rev1: each table of the script
    ''' that is missing is created, and each missing column is added to its table.
    ''' </summary>
    Public Sub updateDatabaseStructure()
        Dim cmd As SqlCeCommand = dbShared.CreateCommand
        For Each instruction As String In instructions(My.Resources.database_rev1)
            Dim lignes() As String = Split(Replace(instruction, vbCr, ""), vbLf)
            Dim entete() As String = Split(Trim(lignes(0)), " ")
            If UCase(entete(0)) <> "CREATE" Then Continue For
            Dim table As String = entete(2)
            If Not existe("select * from " & table & " where 1=0") Then
                cmd.CommandText = instruction
                cmd.ExecuteNonQuery()
                Continue For
            End If
            For i As Integer = 1 To lignes.Length - 1
                Dim colonne As String = Trim(lignes(i)).TrimEnd(","c)
                If colonne = "" Or colonne = ")" Or InStr(UCase(colonne), "PRIMARY KEY") > 0 Then Continue For
                If Not existe("select " & Split(colonne, " ")(0) & " from " & table & " where 1=0") Then
                    cmd.CommandText = "ALTER TABLE " & table & " ADD " & colonne
                    cmd.ExecuteNonQuery()
                End If
            Next
        Next
    End Sub

    Private Function existe(ByVal requete As String) As Boolean
        Dim cmd As SqlCeCommand = dbShared.CreateCommand
        cmd.CommandText = requete
        Try
            cmd.ExecuteScalar()
            Return True
        Catch ex As SqlCeException
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Loads the sample rows of My.Resources.datasample into the open database.
    ''' </summary>
    Public Sub populateDatabase()
        Try
            executerScript(dbShared, My.Resources.datasample)
        Catch ex As SqlCeException
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' SQL CE runs one statement per command: the script's statements are separated by GO lines.
    ''' </summary>
    Private Function instructions(ByVal script As String) As List(Of String)
        Dim liste As New List(Of String)
        For Each instruction As String In Regex.Split(script, "^\s*GO\s*$", RegexOptions.Multiline Or RegexOptions.IgnoreCase)
            If instruction.Trim() <> "" Then liste.Add(instruction.Trim())
        Next
        Return liste
    End Function

    Private Sub executerScript(ByVal cn As SqlCeConnection, ByVal script As String)
        Dim cmd As SqlCeCommand = cn.CreateCommand
        For Each instruction As String In instructions(script)
            cmd.CommandText = instruction
            cmd.ExecuteNonQuery()
        Next
    End Sub

    ''' <summary>
    ''' Rows of a query giving laffichage (shown) and lavaleur (value) as list items.
    ''' </summary>
    Private Function listeItems(ByVal sql As String, ByVal valeurs() As Object) As ArrayList
        Dim ds As New DataSet
        Dim cmd As SqlCeCommand = dbShared.CreateCommand
        cmd.CommandText = sql
        For i As Integer = 0 To valeurs.Length - 1
            cmd.Parameters.AddWithValue("@p" & i, valeurs(i))
        Next
        Dim da As New SqlCeDataAdapter(cmd)
        da.Fill(ds)
        Dim liste As New ArrayList
        For Each row As DataRow In ds.Tables(0).Rows
            liste.Add(New MyListItem(row("laffichage").ToString, row("lavaleur").ToString))
        Next
        da.Dispose()
        ds.Dispose()
        Return liste
    End Function

    ''' <summary>
    ''' Binds the combo to the query's rows (values @p0, @p1... in the query), so Text shows
    ''' laffichage and SelectedValue gives lavaleur. Any earlier content is replaced; binding
    ''' selects the first row, whose SelectedIndexChanged handlers run (frm_AddDossier's rely on it).
    ''' </summary>
    Public Sub populateComboBox(ByVal cb As ComboBox, ByVal sql As String, ByVal ParamArray valeurs() As Object)
        Dim liste As ArrayList = listeItems(sql, valeurs)
        cb.DataSource = Nothing
        cb.Items.Clear()
        cb.DisplayMember = "Text"
        cb.ValueMember = "Value"
        cb.DataSource = liste
    End Sub

    ''' <summary>
    ''' Adds the query's rows after the items already in the combo, so several queries can feed
    ''' one list.
    ''' </summary>
    Public Sub populateComboBoxManual(ByVal cb As ComboBox, ByVal sql As String)
        Dim liste As ArrayList = listeItems(sql, New Object() {})
        If cb.DataSource IsNot Nothing Then cb.DataSource = Nothing
        For Each item As MyListItem In liste
            cb.Items.Add(item)
        Next
    End Sub

    ''' <summary>
    ''' One item per row: the text is laffichage, the tag lavaleur.
    ''' </summary>
    Public Sub populateListView(ByVal lv As ListView, ByVal sql As String)
        lv.Items.Clear()
        For Each item As MyListItem In listeItems(sql, New Object() {})
            Dim lvi As New ListViewItem(item.Text)
            lvi.Tag = item.Value
            lv.Items.Add(lvi)
        Next
    End Sub

    ''' <summary>
    ''' Doubles the single quotes of a text placed between quotes in SQL.
    ''' </summary>
    Public Function manageGuillemet(ByVal texte As String) As String
        Return Replace(texte, "'", "''")
    End Function

    ''' <summary>
    ''' MD5 of the text, as 32 hexadecimal digits.
    ''' </summary>
    Public Function Crypte_md5(ByVal texte As String) As String
        Dim md5 As System.Security.Cryptography.MD5 = System.Security.Cryptography.MD5.Create()
        Dim hash() As Byte = md5.ComputeHash(System.Text.Encoding.UTF8.GetBytes(texte))
        Return BitConverter.ToString(hash).Replace("-", "").ToLower()
    End Function

    ''' <summary>
    ''' The company code kept in paramtech.
    ''' </summary>
    Public Function getIDSociete() As Integer
        Dim cmd As SqlCeCommand = dbShared.CreateCommand
        cmd.CommandText = "select idsociete from paramtech where id_param=1"
        Return CInt(cmd.ExecuteScalar())
    End Function

End Module
