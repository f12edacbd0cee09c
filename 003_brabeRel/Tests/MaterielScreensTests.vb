Imports System.Data.SqlServerCe
Imports System.Reflection

''' <summary>
''' The EXT, BAES, SDN and PLAN equipment screens, opened by the equipment list as a user opens
''' them (scanned bar code, double-click on the row, Actions > Nouveau), on a database of their own.
''' </summary>
<Collection("db")>
Public Class MaterielScreensTests
    Implements IDisposable

    Private Const CLIENT As String = "ECRANS1"
    Private ReadOnly base As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString())
    Private ReadOnly dossiers As New Dictionary(Of String, Long)
    Private ReadOnly ext, baes, plan As Long

    ' A dossier of each trade at one address, and one piece of equipment of EXT, BAES and PLAN.
    Public Sub New()
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("fr-FR")
        Directory.CreateDirectory(base)
        SQLCE.connstrShared = "Data Source=" & Path.Combine(base, "braberel.sdf")
        Assert.True(SQLCE.createDatabase())
        SQLCE.dbShared = New SqlCeConnection(SQLCE.connstrShared)
        SQLCE.dbShared.Open()
        SQLCE.populateDatabase()
        executer("insert into tiers (pcf_code, pcf_rs) values (@p0, 'Client écrans')", CLIENT)
        executer("insert into adresses (adr_tbl, adr_code, adr_numero, adr_rs) values ('PCF', @p0, '001', 'Site écrans')", CLIENT)
        For Each metier In {"EXT", "BAES", "SDN", "PLAN"}
            executer("insert into dossiertech (codeclient, code_adresse, statut_dossier, code_metier) values (@p0, '001', 'OPENED', @p1)", CLIENT, metier)
            dossiers(metier) = CLng(executer("select max(id_dossier) from dossiertech"))
        Next
        executer("insert into lst_libelle (id_libelle, code_liste, libelle) values (20, 'AMAIR', 'Ouvrant en façade')")
        ext = materiel("EXP6", "EXT-0001", "agent_ext, epreuve_dch, remplacement", "'Poudre ABC', '2019', 2030")
        baes = materiel("BAESEVAC", "BAES-001", "presence_grille", "1")
        plan = materiel("PLANEVAC", "PLAN-001", "observations", "'Plan à jour'")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            f.Dispose()
        Next
        SQLCE.dbShared.Close()
        Directory.Delete(base, True)
    End Sub

    Private Function executer(ByVal sql As String, ByVal ParamArray valeurs() As Object) As Object
        Dim cmd As SqlCeCommand = SQLCE.dbShared.CreateCommand()
        cmd.CommandText = sql
        For i As Integer = 0 To valeurs.Length - 1
            cmd.Parameters.AddWithValue("@p" & i, valeurs(i))
        Next
        Return cmd.ExecuteScalar()
    End Function

    ' One piece of equipment in building B, RDC, Hall, with its own columns and values.
    Private Function materiel(ByVal type As String, ByVal cbar As String, ByVal colonnes As String, ByVal valeurs As String) As Long
        executer("insert into bvlinvent (codeclient, code_adresse, num_ext, batiment, niveau, localisation, mise_en_service, type, cbar, est_enfant, " & colonnes & ") values (@p0, '001', '1', 'B', 'RDC', 'Hall', 2019, @p1, @p2, 0, " & valeurs & ")", CLIENT, type, cbar)
        Return CLng(executer("select max(id_l_invent) from bvlinvent"))
    End Function

    Private Function colonne(ByVal id As Long, ByVal nom As String) As Object
        Return executer("select " & nom & " from bvlinvent where id_l_invent=@p0", id)
    End Function

    Private Shared Function ctl(Of T As Control)(ByVal f As Form, ByVal nom As String) As T
        Return CType(f.Controls.Find(nom, True)(0), T)
    End Function

    Private Shared Function textes(ByVal f As Form, ByVal ParamArray noms() As String) As String()
        Return noms.Select(Function(n) ctl(Of Control)(f, n).Text).ToArray()
    End Function

    Private Shared Sub saisir(ByVal f As Form, ByVal nom As String, ByVal texte As String)
        ctl(Of Control)(f, nom).Text = texte
    End Sub

    Private Shared Sub cliquer(ByVal f As Form, ByVal nom As String)
        ctl(Of Button)(f, nom).PerformClick()
        Application.DoEvents()
    End Sub

    Private Shared Function menu(ByVal f As Form, ByVal ParamArray chemin() As String) As MenuItem
        Dim m As Menu = f.Menu
        For Each texte In chemin
            m = m.MenuItems.Cast(Of MenuItem)().First(Function(x) x.Text = texte)
        Next
        Return CType(m, MenuItem)
    End Function

    Private Shared Function ouverte(Of T As Form)() As T
        Return Application.OpenForms.OfType(Of T)().LastOrDefault()
    End Function

    ' The rows of a grid as "col|col|...".
    Private Shared Function lignes(ByVal f As Form, ByVal grille As String) As String()
        Dim source As Object = ctl(Of DataGrid)(f, grille).DataSource
        Dim table As DataTable = If(TypeOf source Is DataView, CType(source, DataView).ToTable(), CType(source, DataTable))
        Return table.Rows.Cast(Of DataRow)().Select(Function(r) String.Join("|", r.ItemArray)).ToArray()
    End Function

    ' The equipment list of the trade's dossier, as the dossier screen opens it.
    Private Function liste(ByVal metier As String) As frm_Materiels
        Dim l As New frm_Materiels()
        l.afficher(dossiers(metier), Nothing)
        Application.DoEvents()
        Return l
    End Function

    ' A bar code typed or scanned into the list, then Enter.
    Private Shared Function scanner(Of T As Form)(ByVal l As frm_Materiels, ByVal code As String) As T
        Dim zone As TextBox = ctl(Of TextBox)(l, "TextBox1")
        zone.Text = code
        GetType(Control).GetMethod("OnKeyPress", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(zone, {New KeyPressEventArgs(Chr(13))})
        Application.DoEvents()
        Return ouverte(Of T)()
    End Function

    ' A double-click on the equipment's row.
    Private Shared Function ouvrir(Of T As Form)(ByVal l As frm_Materiels, ByVal id As Long) As T
        Dim grille As DataGrid = ctl(Of DataGrid)(l, "grid_Materiels")
        Dim vue As DataView = CType(grille.DataSource, DataView)
        For i As Integer = 0 To vue.Count - 1
            If vue(i)("Id").ToString() = id.ToString() Then grille.CurrentRowIndex = i
        Next
        GetType(Control).GetMethod("OnDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(grille, {EventArgs.Empty})
        Application.DoEvents()
        Return ouverte(Of T)()
    End Function

    ' Actions > Nouveau opens the dossier trade's screen on a new record.
    Private Shared Function nouveau(Of T As Form)(ByVal l As frm_Materiels) As T
        menu(l, "Actions", "Nouveau").PerformClick()
        Application.DoEvents()
        Return ouverte(Of T)()
    End Function

    <Fact>
    Public Sub EXT_Scan_OpensEditsAndTheListShowsTheChange()
        Dim l As frm_Materiels = liste("EXT")
        Using boxes As New MessageBoxes()
            Dim f As frm_Materiel = scanner(Of frm_Materiel)(l, "EXT-0001")
            Assert.Equal(ext, f.idMateriel)
            Assert.Equal({"EXT-0001", "1", "B", "Hall", "EXP6", "Poudre ABC", "2019", "2030"}, textes(f, "fld_CBar", "fld_numExt", "lst_Batiment", "lst_localisation", "lst_Type", "lst_agent", "fld_epreuve", "fld_remplacement"))
            saisir(f, "lst_localisation", "Palier")
            saisir(f, "lst_agent", "CO2")
            saisir(f, "fld_remplacement", "2031")
            cliquer(f, "but_sauver")
            Assert.True(f.IsDisposed)
            Assert.Empty(boxes.Texts)
        End Using
        Assert.Equal({"Palier", "CO2", "2031"}, {colonne(ext, "localisation"), colonne(ext, "agent_ext"), colonne(ext, "remplacement").ToString()})
        Assert.Contains(lignes(l, "grid_Materiels"), Function(r) r.StartsWith(ext & "|") AndAlso r.Contains("|B|RDC|Palier|EXP6|"))
    End Sub

    <Fact>
    Public Sub BAES_DoubleClick_OpensEditsAndTheListShowsTheChange()
        Dim l As frm_Materiels = liste("BAES")
        Using boxes As New MessageBoxes()
            Dim f As frm_MaterielBAES = ouvrir(Of frm_MaterielBAES)(l, baes)
            Assert.True(ctl(Of CheckBox)(f, "chk_grille").Checked)
            Assert.False(ctl(Of CheckBox)(f, "chk_casemat").Checked)
            ctl(Of CheckBox)(f, "chk_casemat").Checked = True
            saisir(f, "lst_Batiment", "C")
            cliquer(f, "but_sauver")
            Assert.True(f.IsDisposed)
            Assert.Empty(boxes.Texts)
        End Using
        Assert.True(CBool(colonne(baes, "presence_grille")))
        Assert.True(CBool(colonne(baes, "presence_casemat")))
        Assert.False(CBool(colonne(baes, "presence_bantivandale")))
        Assert.Contains(lignes(l, "grid_Materiels"), Function(r) r.StartsWith(baes & "|") AndAlso r.Contains("|C|RDC|Hall|BAESEVAC|"))
    End Sub

    <Fact>
    Public Sub SDN_Nouveau_CreatesTheEquipmentAndTheListShowsIt()
        Dim l As frm_Materiels = liste("SDN")
        Using boxes As New MessageBoxes()
            Dim f As frm_MaterielSDNC = nouveau(Of frm_MaterielSDNC)(l)
            Assert.Equal({"", "RDC", Year(Now).ToString()}, textes(f, "lst_Type", "lst_Niveau", "lst_MiseEnService"))
            Dim amenee As ComboBox = ctl(Of ComboBox)(f, "lst_AmeneeAir")
            amenee.SelectedIndex = amenee.FindStringExact("Ouvrant en façade")
            saisir(f, "lst_Type", "SDNEXU:Exutoire")
            saisir(f, "fld_numExt", "S1")
            cliquer(f, "but_sauver")
            Assert.True(f.IsDisposed)
            Assert.Empty(boxes.Texts)
        End Using
        Dim id As Long = CLng(executer("select id_l_invent from bvlinvent where type='SDNEXU'"))
        Assert.True(CBool(colonne(id, "estsdnc")))
        Assert.Equal({"Ouvrant en façade", CLIENT, "@NW"}, {colonne(id, "ameneeairnaturelle"), colonne(id, "codeclient"), colonne(id, "nom_tech")})
        Assert.Contains(lignes(l, "grid_Materiels"), Function(r) r.StartsWith(id & "|") AndAlso r.Contains("|S1||RDC||SDNEXU|Exutoire|"))
    End Sub

    <Fact>
    Public Sub PLAN_Scan_OpensEditsAndTheListShowsTheChange()
        Dim l As frm_Materiels = liste("PLAN")
        Using boxes As New MessageBoxes()
            Dim f As frm_MaterielPLAN = scanner(Of frm_MaterielPLAN)(l, "PLAN-001")
            Assert.Equal({"Plan à jour", "PLANEVAC"}, textes(f, "fld_observations", "lst_Type"))
            saisir(f, "fld_numExt", "P7")
            cliquer(f, "but_sauver")
            Assert.True(f.IsDisposed)
            Assert.Empty(boxes.Texts)
        End Using
        Assert.Equal("P7", colonne(plan, "num_ext"))
        Assert.Contains(lignes(l, "grid_Materiels"), Function(r) r.StartsWith(plan & "|") AndAlso r.Contains("|P7|B|RDC|Hall|PLANEVAC|"))
    End Sub

    ' "+" on a new record saves it first, then lists the article; "-" removes it.
    <Fact>
    Public Sub Interventions_AddThenRemove()
        Dim f As frm_Materiel = nouveau(Of frm_Materiel)(liste("EXT"))
        saisir(f, "lst_Type", "EXE6:Extincteur eau 6 L")
        saisir(f, "lst_articles", "Recharge extincteur:OPEXTREC")
        cliquer(f, "but_Add")
        Dim id As Long = f.lemateriel.idLInvent
        Assert.NotEqual(0L, id)
        Assert.False(f.newMateriel)
        Assert.Equal({"OPEXTREC|1"}, lignes(f, "grid_intervention").Select(Function(r) r.Substring(r.IndexOf("|") + 1)).ToArray())
        cliquer(f, "but_del")
        Assert.Empty(lignes(f, "grid_intervention"))
        Assert.Equal(0L, CLng(executer("select count(*) from intervention where id_l_invent=@p0", id)))
        Assert.Equal(1L, CLng(executer("select count(*) from bvlinvent where type='EXE6' and codeclient=@p0", CLIENT)))
    End Sub

    ' The component opens on its parent's place, and is saved linked to it.
    <Fact>
    Public Sub SousComposant_IsSavedUnderItsParent()
        Dim l As frm_Materiels = liste("BAES")
        Dim f As frm_MaterielBAES = ouvrir(Of frm_MaterielBAES)(l, baes)
        menu(f, "Actions", "Créer un sous-composant").PerformClick()
        Dim c As frm_MaterielBAES = ouverte(Of frm_MaterielBAES)()
        Assert.NotSame(f, c)
        Assert.True(ctl(Of Label)(c, "lbl_comp").Visible)
        Assert.Equal({"B", "RDC", "Hall"}, textes(c, "lst_Batiment", "lst_Niveau", "lst_localisation"))
        saisir(c, "lst_Type", "BAESEVAC:Bloc d'évacuation")
        saisir(c, "fld_numExt", "1-a")
        cliquer(c, "but_sauver")
        Dim enfant As Long = CLng(executer("select id_l_invent from bvlinvent where num_ext='1-a'"))
        Assert.True(CBool(colonne(enfant, "est_enfant")))
        Assert.Equal(colonne(baes, "id_unique"), colonne(enfant, "id_parent"))
        Assert.Contains(lignes(l, "grid_Materiels"), Function(r) r.StartsWith(enfant & "|N||N|1-a|B|RDC|Hall|BAESEVAC"))
    End Sub

    ' Valider needs a type that is a known article; until then nothing is saved.
    <Fact>
    Public Sub Valider_WithoutAKnownType_SavesNothing()
        Dim f As frm_MaterielPLAN = nouveau(Of frm_MaterielPLAN)(liste("PLAN"))
        Using boxes As New MessageBoxes()
            cliquer(f, "but_sauver")
            saisir(f, "lst_Type", "XX:Inconnu")
            cliquer(f, "but_sauver")
            Assert.Equal({"Type obligatoire", "Code type incorrect !"}, boxes.Texts)
        End Using
        Assert.False(f.IsDisposed)
        Assert.Equal(1L, CLng(executer("select count(*) from bvlinvent where type like 'PLAN%'")))
    End Sub
End Class
