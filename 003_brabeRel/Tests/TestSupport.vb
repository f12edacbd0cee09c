Imports System.Data.SqlServerCe
Imports System.Reflection

' The program's forms share one database file and Mono's one windowing thread: tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Answers the message boxes that the code under test shows while it runs on the test's thread:
''' each box gets a click on the next button text queued in the constructor, else on its first
''' button (OK or Yes). The texts of the boxes are kept in Texts, in order.
''' </summary>
Public Class MessageBoxes
    Implements IDisposable

    Public ReadOnly Texts As New List(Of String)
    Private ReadOnly answers As Queue(Of String)
    Private WithEvents timer As New Timer With {.Interval = 100}

    Public Sub New(ByVal ParamArray answers() As String)
        Me.answers = New Queue(Of String)(answers)
        timer.Start()
    End Sub

    Private Sub timer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles timer.Tick
        For Each f As Form In Application.OpenForms
            If f.GetType().Name = "MessageBoxForm" AndAlso f.Visible Then
                Texts.Add(CStr(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)))
                Dim wanted As String = If(answers.Count > 0, answers.Dequeue(), Nothing)
                Dim boutons() As Button = f.Controls.OfType(Of Button)().ToArray()
                Dim bouton As Button = If(boutons.FirstOrDefault(Function(b) b.Text = wanted), boutons(0))
                bouton.PerformClick()
                Exit For
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        timer.Stop()
        timer.Dispose()
    End Sub
End Class

''' <summary>
''' Answers the input boxes (InputBox) that the code under test shows, each with the next text
''' queued in the constructor, then OK.
''' </summary>
Public Class InputBoxes
    Implements IDisposable

    Private ReadOnly answers As Queue(Of String)
    Private WithEvents timer As New Timer With {.Interval = 100}

    Public Sub New(ByVal ParamArray answers() As String)
        Me.answers = New Queue(Of String)(answers)
        timer.Start()
    End Sub

    Private Sub timer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles timer.Tick
        For Each f As Form In Application.OpenForms
            Dim saisie As TextBox = f.Controls.OfType(Of TextBox)().FirstOrDefault()
            If f.Visible AndAlso f.GetType().Assembly IsNot GetType(frm_Main).Assembly AndAlso saisie IsNot Nothing AndAlso answers.Count > 0 Then
                saisie.Text = answers.Dequeue()
                f.Controls.OfType(Of Button)().First(Function(b) b.Text = "OK").PerformClick()
                Exit For
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        timer.Stop()
        timer.Dispose()
    End Sub
End Class

''' <summary>
''' A head-office service out of reach while it lives: the requests to its address go to a closed
''' port instead.
''' </summary>
Public Class Coupure
    Implements Net.IWebRequestCreate, IDisposable

    Private Shared ReadOnly coupees As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
    Private ReadOnly url As String

    Public Sub New(ByVal url As String)
        Me.url = url
        ' A second registration of the same address is refused and keeps the first, which reads
        ' the same set. Mono looks prefixes up in lower case.
        Net.WebRequest.RegisterPrefix(url.ToLowerInvariant(), Me)
        coupees.Add(url)
    End Sub

    Public Function Create(ByVal uri As Uri) As Net.WebRequest Implements Net.IWebRequestCreate.Create
        Return Net.WebRequest.CreateDefault(If(coupees.Contains(uri.AbsoluteUri), New Uri("http://127.0.0.1:1/"), uri))
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        coupees.Remove(url)
    End Sub
End Class

''' <summary>
''' What the test classes share: the local database they work on, and the program's screens,
''' found and worked through as a user does.
''' </summary>
Public Module TestSupport

    ' Points the program at a database file of the test's own in a new temporary folder (not
    ' created yet); gives the folder.
    Public Function baseTemporaire() As String
        baseTemporaire = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString())
        Directory.CreateDirectory(baseTemporaire)
        SQLCE.connstrShared = "Data Source=" & Path.Combine(baseTemporaire, "braberel.sdf")
    End Function

    ' Opens the database of connstrShared as frm_Splash does, created as the first start does and
    ' filled with the sample rows when it is missing or empty.
    Public Sub ouvrirBase()
        If Not SQLCE.checkExistingDatabase() Then Assert.True(SQLCE.createDatabase())
        SQLCE.dbShared = New SqlCeConnection(SQLCE.connstrShared)
        SQLCE.dbShared.Open()
        If CLng(executer("select count(*) from metiers where code_metier='EXT'")) = 0 Then SQLCE.populateDatabase()
    End Sub

    ' Disposes the forms a test left open and closes the database; removes its folder, if given.
    Public Sub fermer(Optional ByVal dossier As String = Nothing)
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            f.Dispose()
        Next
        If SQLCE.dbShared IsNot Nothing Then SQLCE.dbShared.Close()
        If dossier IsNot Nothing Then Directory.Delete(dossier, True)
    End Sub

    ' Runs SQL on the open database with values @p0, @p1... (Nothing as null); gives the first value.
    Public Function executer(ByVal sql As String, ByVal ParamArray valeurs() As Object) As Object
        Dim cmd As SqlCeCommand = SQLCE.dbShared.CreateCommand()
        cmd.CommandText = sql
        For i As Integer = 0 To valeurs.Length - 1
            cmd.Parameters.AddWithValue("@p" & i, If(valeurs(i), DBNull.Value))
        Next
        Return cmd.ExecuteScalar()
    End Function

    ' Removes a client of the shared database with its addresses, dossiers, equipment and their
    ' interventions.
    Public Sub effacerClient(ByVal client As String)
        executer("delete from intervention where id_l_invent in (select id_l_invent from bvlinvent where codeclient=@p0)", client)
        executer("delete from bvlinvent where codeclient=@p0", client)
        executer("delete from dossiertech where codeclient=@p0", client)
        executer("delete from adresses where adr_code=@p0", client)
        executer("delete from tiers where pcf_code=@p0", client)
    End Sub

    ' A dossier of a trade at the client's address, in a status since the date; gives its id.
    Public Function nouveauDossier(ByVal client As String, ByVal adresse As String, ByVal statut As String, ByVal dateStatut As Date?, ByVal metier As String) As Long
        executer("insert into dossiertech (codeclient, code_adresse, statut_dossier, date_statut, code_metier, code_docref) values (@p0, @p1, @p2, @p3, @p4, '')", client, adresse, statut, dateStatut, metier)
        Return CLng(executer("select max(id_dossier) from dossiertech where codeclient=@p0", client))
    End Function

    ' A column of a piece of equipment, as stored.
    Public Function colonne(ByVal id As Long, ByVal nom As String) As Object
        Return executer("select " & nom & " from bvlinvent where id_l_invent=@p0", id)
    End Function

    ' The screens' controls are Friend to the program: found by the names the designer gives them.
    Public Function ctl(Of T As Control)(ByVal f As Form, ByVal nom As String) As T
        Return CType(f.Controls.Find(nom, True)(0), T)
    End Function

    Public Function textes(ByVal f As Form, ByVal ParamArray noms() As String) As String()
        Return noms.Select(Function(n) ctl(Of Control)(f, n).Text).ToArray()
    End Function

    Public Sub saisir(ByVal f As Form, ByVal nom As String, ByVal texte As String)
        ctl(Of Control)(f, nom).Text = texte
    End Sub

    ' The box gets the focus, as a tap on it gives.
    Public Sub focus(ByVal f As Form, ByVal nom As String)
        GetType(Control).GetMethod("OnGotFocus", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(ctl(Of Control)(f, nom), {EventArgs.Empty})
    End Sub

    Public Sub cliquer(ByVal f As Form, ByVal nom As String)
        ctl(Of Button)(f, nom).PerformClick()
        Application.DoEvents()
    End Sub

    ' The menu item reached through these captions.
    Public Function menu(ByVal f As Form, ByVal ParamArray chemin() As String) As MenuItem
        Dim m As Menu = f.Menu
        For Each texte In chemin
            m = m.MenuItems.Cast(Of MenuItem)().First(Function(x) x.Text = texte)
        Next
        Return CType(m, MenuItem)
    End Function

    ' The last opened form of that type, if any.
    Public Function ouverte(Of T As Form)() As T
        Return Application.OpenForms.OfType(Of T)().LastOrDefault()
    End Function

    ' The rows of a grid as "col|col|...".
    Public Function lignes(ByVal f As Form, ByVal grille As String) As String()
        Dim source As Object = ctl(Of DataGrid)(f, grille).DataSource
        Dim table As DataTable = If(TypeOf source Is DataView, CType(source, DataView).ToTable(), CType(source, DataTable))
        Return table.Rows.Cast(Of DataRow)().Select(Function(r) String.Join("|", r.ItemArray)).ToArray()
    End Function

    ' The list of dossiers as the main screen's "Dossiers" menu opens it, on the given dossier.
    Public Function listeDossiers(ByVal idDossier As Long) As frm_Dossiers
        menu(New frm_Main(), "Dossiers").PerformClick()
        Dim l As frm_Dossiers = ouverte(Of frm_Dossiers)()
        Dim grille As DataGrid = ctl(Of DataGrid)(l, "grid_Dossiers")
        Dim vue As DataView = CType(grille.DataSource, DataView)
        For i As Integer = 0 To vue.Count - 1
            If vue(i)("Ref").ToString() = idDossier.ToString() Then grille.CurrentRowIndex = i
        Next
        Return l
    End Function

    ' The equipment list of a dossier, as the dossier screen opens it.
    Public Function listeMateriels(ByVal idDossier As Long) As frm_Materiels
        Dim l As New frm_Materiels()
        l.afficher(idDossier, Nothing)
        Application.DoEvents()
        Return l
    End Function

    ' A double-click on the equipment's row of the list opens its trade screen.
    Public Function ouvrir(Of T As Form)(ByVal l As frm_Materiels, ByVal id As Long) As T
        Dim grille As DataGrid = ctl(Of DataGrid)(l, "grid_Materiels")
        Dim vue As DataView = CType(grille.DataSource, DataView)
        For i As Integer = 0 To vue.Count - 1
            If vue(i)("Id").ToString() = id.ToString() Then grille.CurrentRowIndex = i
        Next
        GetType(Control).GetMethod("OnDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(grille, {EventArgs.Empty})
        Application.DoEvents()
        Return ouverte(Of T)()
    End Function

    ' Actions > Nouveau of the list opens the dossier trade's screen on a new record.
    Public Function nouveau(Of T As Form)(ByVal l As frm_Materiels) As T
        menu(l, "Actions", "Nouveau").PerformClick()
        Application.DoEvents()
        Return ouverte(Of T)()
    End Function
End Module
