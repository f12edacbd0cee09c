Imports System.Data.SqlServerCe
Imports System.Reflection

''' <summary>
''' The dossier screens as a user goes through them: the list of dossiers, a dossier, its client,
''' address, equipment list, synthesis and site qualification. Data of its own (client DOSSCR01)
''' in the shared local database.
''' </summary>
<Collection("db")>
Public Class DossierScreensTests
    Implements IDisposable

    Private Const CLIENT As String = "DOSSCR01"
    Private ReadOnly idDossier As Long

    ' A client with one address, four pieces of equipment (three extinguishers: verified,
    ' unverified with a reason, unverified without; one lighting unit), three interventions and a
    ' PENDING extinguisher dossier.
    Public Sub New()
        SQLCE.connstrShared = "Data Source=\braberel.sdf"
        If Not SQLCE.checkExistingDatabase() Then SQLCE.createDatabase()
        SQLCE.dbShared = New SqlCeConnection(SQLCE.connstrShared)
        SQLCE.dbShared.Open()
        If CLng(executer("select count(*) from metiers where code_metier='EXT'")) = 0 Then SQLCE.populateDatabase()
        executer("delete from intervention where id_l_invent in (select id_l_invent from bvlinvent where codeclient=@p0)", CLIENT)
        For Each table In {"bvlinvent", "dossiertech"}
            executer("delete from " & table & " where codeclient=@p0", CLIENT)
        Next
        executer("delete from adresses where adr_code=@p0", CLIENT)
        executer("delete from tiers where pcf_code=@p0", CLIENT)
        executer("insert into tiers (pcf_code, pcf_rs, pcf_rue, pcf_comp, pcf_cp, pcf_ville, pcf_tel1, pcf_email, xxx_41r4, xxx_45r5, xxx_42dr4) values (@p0, 'Dossiers Essai', '2 rue du Test', 'BP 7', '69001', 'Lyon', '0400000000', 'essai@client.example', 1, 0, @p1)", CLIENT, New Date(2024, 2, 1))
        executer("insert into adresses (adr_tbl, adr_code, adr_numero, adr_rs, adr_rue, adr_cp, adr_ville, adr_title, adr_rs2, adr_memo) values ('PCF', @p0, '001', 'Dossiers Essai', '5 quai du Site', '69002', 'Lyon', 'Usine', 'Atelier Nord', 'Clé à l''accueil')", CLIENT)
        Dim m1 As Long = materiel("EXP6", 1, "", "Goupille changée")
        materiel("EXE6", 0, "Local fermé", "")
        materiel("EXP6", 0, "", "")
        Dim m4 As Long = materiel("BAESEVAC", 1, "", "Bloc hors service")
        For Each i In {New Object() {m1, "OPEXTVER", 1}, New Object() {m1, "OPEXTREC", 2}, New Object() {m4, "OPBAESCTL", 1}}
            executer("insert into intervention (id_l_invent, art_code, quantity) values (@p0, @p1, @p2)", i)
        Next
        executer("insert into dossiertech (codeclient, code_adresse, statut_dossier, date_statut, code_metier, code_docref) values (@p0, '001', 'PENDING', @p1, 'EXT', '')", CLIENT, New Date(2024, 5, 2, 10, 0, 0))
        idDossier = CLng(executer("select max(id_dossier) from dossiertech where codeclient=@p0", CLIENT))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            f.Dispose()
        Next
        SQLCE.dbShared.Close()
    End Sub

    Private Function executer(ByVal sql As String, ByVal ParamArray valeurs() As Object) As Object
        Dim cmd As SqlCeCommand = SQLCE.dbShared.CreateCommand()
        cmd.CommandText = sql
        For i As Integer = 0 To valeurs.Length - 1
            cmd.Parameters.AddWithValue("@p" & i, valeurs(i))
        Next
        Return cmd.ExecuteScalar()
    End Function

    Private Function materiel(ByVal type As String, ByVal verifie As Integer, ByVal raison As String, ByVal observations As String) As Long
        executer("insert into bvlinvent (codeclient, code_adresse, type, verifie, raison_non_verif, observations, est_enfant, date_der_ver) values (@p0, '001', @p1, @p2, @p3, @p4, 0, @p5)", CLIENT, type, verifie, raison, observations, New Date(2024, 3, 1))
        Return CLng(executer("select max(id_l_invent) from bvlinvent where codeclient=@p0", CLIENT))
    End Function

    Private Function statut() As String
        Dim d As New clsDossier()
        d.charger(idDossier)
        Return d.statutDossier
    End Function

    ' The screens' controls are Friend to the program: found by name, as the designer names them.
    Private Shared Function ctl(Of T As Control)(ByVal f As Form, ByVal nom As String) As T
        Return CType(f.Controls.Find(nom, True)(0), T)
    End Function

    ' The menu item reached through these captions.
    Private Shared Function menu(ByVal f As Form, ByVal ParamArray chemin() As String) As MenuItem
        Dim m As Menu = f.Menu
        For Each texte In chemin
            m = m.MenuItems.Cast(Of MenuItem)().First(Function(x) x.Text = texte)
        Next
        Return CType(m, MenuItem)
    End Function

    ' A tap on a link label.
    Private Shared Sub taper(ByVal c As Control)
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {EventArgs.Empty})
    End Sub

    Private Shared Function ouverte(Of T As Form)() As T
        Return Application.OpenForms.OfType(Of T)().LastOrDefault()
    End Function

    ' The list of dossiers as the main screen's "Dossiers" menu opens it, on this test's dossier.
    Private Function liste() As frm_Dossiers
        Dim main As New frm_Main()
        menu(main, "Dossiers").PerformClick()
        Dim l As frm_Dossiers = ouverte(Of frm_Dossiers)()
        Dim grille As DataGrid = ctl(Of DataGrid)(l, "grid_Dossiers")
        Dim vue As DataView = CType(grille.DataSource, DataView)
        For i As Integer = 0 To vue.Count - 1
            If vue(i)("Ref").ToString() = idDossier.ToString() Then grille.CurrentRowIndex = i
        Next
        Return l
    End Function

    ' The row of this test's dossier in the list: client, address, status, date, trade.
    Private Function ligne(ByVal l As frm_Dossiers) As String
        Dim vue As DataView = CType(ctl(Of DataGrid)(l, "grid_Dossiers").DataSource, DataView)
        For Each r As DataRowView In vue
            If r("Ref").ToString() = idDossier.ToString() Then Return String.Join("|", r.Row.ItemArray.Skip(1))
        Next
        Return Nothing
    End Function

    ' The dossier screen as Accéder opens it.
    Private Function dossier() As frm_Dossier
        menu(liste(), "Actions", "Accéder").PerformClick()
        Return ouverte(Of frm_Dossier)()
    End Function

    <Fact>
    Public Sub Dossiers_ListsEveryDossierWithItsStatus_OrOneStatus()
        Dim l As frm_Dossiers = liste()
        Assert.Equal("Dossiers Essai|001|Fermé|02/05/24|EXT", ligne(l))
        l.afficherDossiers("OPENED", l.fen_appelante_)
        Assert.Null(ligne(l))
        l.afficherDossiers("PENDING", l.fen_appelante_)
        Assert.NotNull(ligne(l))
    End Sub

    <Fact>
    Public Sub Acceder_OpensThePendingDossier_WhichBecomesOpened()
        Dim f As frm_Dossier = dossier()
        Assert.Equal(idDossier, f.vidDossier)
        Assert.Equal("OPENED", statut())
        Assert.Equal("Ouvert", ctl(Of Label)(f, "lbl_Statut").Text)
        Assert.Equal("Dossiers Essai", ctl(Of Label)(f, "lbl_client").Text)
        Assert.Equal("69002 Lyon", ctl(Of Label)(f, "lbl_adresse").Text)
        Assert.Equal("3", ctl(Of Label)(f, "lbl_materiels").Text)
        Assert.Equal("01/02/2024", ctl(Of Label)(f, "lbl_DateN4").Text)
        ' the first opening asks for the site's qualification
        Assert.NotNull(ouverte(Of frm_QualificationSite)())
    End Sub

    <Fact>
    Public Sub Precedent_RefreshesTheMainScreenAndCloses()
        Dim l As frm_Dossiers = liste()
        executer("update dossiertech set statut_dossier='VALIDATED' where id_dossier=" & idDossier)
        menu(l, "Fichier", "Précédent").PerformClick()
        Assert.True(l.IsDisposed)
        Assert.Equal(CLng(executer("select count(*) from dossiertech where statut_dossier='VALIDATED'")).ToString(), ctl(Of Label)(l.fen_appelante_, "lbl_Valides").Text)
    End Sub

    <Fact>
    Public Sub Quitter_ClosesTheDatabase()
        Dim l As frm_Dossiers = liste()
        menu(l, "Fichier", "Quitter").PerformClick()
        Assert.Equal(ConnectionState.Closed, SQLCE.dbShared.State)
        SQLCE.dbShared.Open()
    End Sub

    <Fact>
    Public Sub Dossier_Client_ShowsTheClientsCard()
        taper(ctl(Of Control)(dossier(), "lbl_client"))
        Dim c As frm_Client = ouverte(Of frm_Client)()
        Assert.Equal({CLIENT, "Dossiers Essai", "2 rue du Test", "BP 7", "69001", "Lyon", "0400000000", "essai@client.example"},
                     {"lbl_codeclient", "lbl_nomclient", "lbl_adresse1", "lbl_adresse2", "lbl_cp", "lbl_ville", "lbl_telephone1", "lbl_email"}.Select(Function(n) ctl(Of Label)(c, n).Text).ToArray())
    End Sub

    <Fact>
    Public Sub Dossier_Adresse_ShowsTheSitesCard()
        taper(ctl(Of Control)(dossier(), "lbl_adresse"))
        Dim a As frm_Adresse = ouverte(Of frm_Adresse)()
        Assert.Equal({"001", "Dossiers Essai", "5 quai du Site", "69002", "Lyon", "Usine", "Atelier Nord"},
                     {"lbl_codeadresse", "lbl_nomclient", "lbl_adresse1", "lbl_cp", "lbl_ville", "lbl_titre", "lbl_rs2"}.Select(Function(n) ctl(Of Label)(a, n).Text).ToArray())
    End Sub

    <Fact>
    Public Sub Dossier_Materiels_OpensTheEquipmentList_UnlessValidated()
        Dim f As frm_Dossier = dossier()
        taper(ctl(Of Control)(f, "lbl_materiels"))
        Assert.Equal(idDossier, ouverte(Of frm_Materiels)().vidDossier)
        ouverte(Of frm_Materiels)().Dispose()

        executer("update dossiertech set statut_dossier='VALIDATED' where id_dossier=" & idDossier)
        Using boxes As New MessageBoxes()
            taper(ctl(Of Control)(f, "lbl_materiels"))
            Assert.Equal({"Dossier validé, non modifiable"}, boxes.Texts)
        End Using
        Assert.Null(ouverte(Of frm_Materiels)())
    End Sub

    <Fact>
    Public Sub Synthese_CountsTheTradesEquipment_InterventionsAndRemarks()
        menu(dossier(), "Synthèse").PerformClick()
        Dim s As frm_DossierSynthese = ouverte(Of frm_DossierSynthese)()
        Assert.Equal({"3", "1", "1", "1"}, {"lbl_materiels", "lbl_verif", "lbl_non_verifies_justifies", "lbl_non_verifies_non_justifies"}.Select(Function(n) ctl(Of Label)(s, n).Text).ToArray())
        Assert.Equal({"Recharge extincteur|2", "Vérification extincteur|1"}, lignes(s, "grid_intervention"))
        Assert.Equal({"Extincteur poudre 6 kg|1"}, lignes(s, "grid_materiels"))
        Assert.Equal({"Goupille changée"}, lignes(s, "grid_remarques"))
    End Sub

    ' A grid's rows without their hidden code column, sorted.
    Private Shared Function lignes(ByVal f As Form, ByVal grille As String) As String()
        Dim vue As DataView = CType(ctl(Of DataGrid)(f, grille).DataSource, DataView)
        Return vue.Cast(Of DataRowView)().Select(Function(r) String.Join("|", r.Row.ItemArray.Skip(If(r.Row.ItemArray.Length > 1, 1, 0)))).OrderBy(Function(x) x).ToArray()
    End Function

    <Fact>
    Public Sub Synthese_Valider_SavesTheDocumentReference_ThenDevalider()
        Dim f As frm_Dossier = dossier()
        menu(f, "Synthèse").PerformClick()
        Dim s As frm_DossierSynthese = ouverte(Of frm_DossierSynthese)()
        ctl(Of CheckBox)(s, "chk_intervention").Checked = True
        ctl(Of TextBox)(s, "fld_docref").Text = "24050212345"
        Using boxes As New MessageBoxes("Yes")
            menu(s, "Valider", "Valider").PerformClick()
            Assert.Equal({"Etes-vous sûr de valider ce dossier ?"}, boxes.Texts)
        End Using
        Dim d As New clsDossier()
        d.charger(idDossier)
        Assert.Equal({"VALIDATED", "24-05-02-12345"}, {d.statutDossier, d.codeDocRef})
        Assert.True(d.modeIntervention)
        Assert.Equal("Validé", ctl(Of Label)(f, "lbl_Statut").Text)

        menu(f, "Synthèse").PerformClick()
        Using boxes As New MessageBoxes("Yes")
            menu(ouverte(Of frm_DossierSynthese)(), "Valider", "Dévalider").PerformClick()
        End Using
        Assert.Equal("OPENED", statut())
        Assert.Equal("Ouvert", ctl(Of Label)(f, "lbl_Statut").Text)
    End Sub

    <Fact>
    Public Sub QualificationSite_SavesTheChosenClasses()
        Dim f As frm_Dossier = dossier()
        ouverte(Of frm_QualificationSite)().Dispose()
        ctl(Of Button)(f, "but_classification").PerformClick()
        Dim q As frm_QualificationSite = ouverte(Of frm_QualificationSite)()
        Assert.Equal("Clé à l'accueil", ctl(Of TextBox)(q, "fld_adrmemo").Text)
        ctl(Of ComboBox)(q, "lst_bathab").SelectedIndex = 0
        ctl(Of ComboBox)(q, "lst_caterp").SelectedIndex = 0
        ctl(Of Button)(q, "Button1").PerformClick()
        Assert.True(q.IsDisposed)
        Dim d As New clsDossier()
        d.charger(idDossier)
        Assert.Equal({"Habitation 3e famille", "5e catégorie", ""}, {d.batimentHabitation, d.categorieERP, d.categorieIGH})
    End Sub

End Class
