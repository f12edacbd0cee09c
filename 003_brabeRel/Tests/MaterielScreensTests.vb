Imports System.Reflection

''' <summary>
''' The EXT, BAES, SDN and PLAN equipment screens, opened by the equipment list as a user opens
''' them (scanned bar code, double-click on the row, Actions > Nouveau), on a database of their own.
''' </summary>
Public Class MaterielScreensTests
    Implements IDisposable

    Private Const CLIENT As String = "ECRANS1"
    Private ReadOnly base As String = baseTemporaire()
    ''' <summary>
    ''' Each trade's dossier id is kept under its trade code so that each test opens the list of its
    ''' own trade.
    ''' </summary>
    Private ReadOnly dossiers As New Dictionary(Of String, Long)
    ''' <summary>
    ''' These are the ids of the seeded EXT, BAES and PLAN items. The SDN test creates its own item.
    ''' </summary>
    Private ReadOnly ext, baes, plan As Long

    ' A dossier of each trade at one address, and one piece of equipment of EXT, BAES and PLAN.
    Public Sub New()
        ouvrirBase()
        executer("insert into tiers (pcf_code, pcf_rs) values (@p0, 'Client écrans')", CLIENT)
        executer("insert into adresses (adr_tbl, adr_code, adr_numero, adr_rs) values ('PCF', @p0, '001', 'Site écrans')", CLIENT)
        For Each metier In {"EXT", "BAES", "SDN", "PLAN"}
            dossiers(metier) = nouveauDossier(CLIENT, "001", "OPENED", Nothing, metier)
        Next
        ' The SDN screen's air-inlet list is expected to offer this AMAIR label, which the SDN
        ' test selects.
        executer("insert into lst_libelle (id_libelle, code_liste, libelle) values (20, 'AMAIR', 'Ouvrant en façade')")
        ' The columns and values are pasted into the SQL text, so each value must already be a
        ' quoted SQL literal, as here.
        ext = materiel("EXP6", "EXT-0001", "agent_ext, epreuve_dch, remplacement", "'Poudre ABC', '2019', 2030")
        baes = materiel("BAESEVAC", "BAES-001", "presence_grille", "1")
        plan = materiel("PLANEVAC", "PLAN-001", "observations", "'Plan à jour'")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        fermer(base)
    End Sub

    ' One piece of equipment in building B, RDC, Hall, with its own columns and values.
    Private Function materiel(ByVal type As String, ByVal cbar As String, ByVal colonnes As String, ByVal valeurs As String) As Long
        ' Every item gets building B, level RDC, place Hall, number 1 and commissioning 2019, and
        ' the caller's own columns are appended.
        executer("insert into bvlinvent (codeclient, code_adresse, num_ext, batiment, niveau, localisation, mise_en_service, type, cbar, est_enfant, " & colonnes & ") values (@p0, '001', '1', 'B', 'RDC', 'Hall', 2019, @p1, @p2, 0, " & valeurs & ")", CLIENT, type, cbar)
        Return CLng(executer("select max(id_l_invent) from bvlinvent"))
    End Function

    ' A bar code typed or scanned into the list, then Enter.
    Private Shared Function scanner(Of T As Form)(ByVal l As frm_Materiels, ByVal code As String) As T
        ' TextBox1 is the list's bar-code field.
        Dim zone As TextBox = ctl(Of TextBox)(l, "TextBox1")
        zone.Text = code
        ' OnKeyPress is protected, so reflection raises it with character 13, Enter. DoEvents then
        ' lets the key handling's queued messages run before the opened screen is looked up.
        GetType(Control).GetMethod("OnKeyPress", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(zone, {New KeyPressEventArgs(Chr(13))})
        Application.DoEvents()
        Return ouverte(Of T)()
    End Function

    <Fact>
    Public Sub EXT_Scan_OpensEditsAndTheListShowsTheChange()
        Dim l As frm_Materiels = listeMateriels(dossiers("EXT"))
        Using boxes As New MessageBoxes()
            Dim f As frm_Materiel = scanner(Of frm_Materiel)(l, "EXT-0001")
            Assert.Equal(ext, f.idMateriel)
            ' The screen is loaded from the seeded row, with 2030 coming from remplacement.
            Assert.Equal({"EXT-0001", "1", "B", "Hall", "EXP6", "Poudre ABC", "2019", "2030"}, textes(f, "fld_CBar", "fld_numExt", "lst_Batiment", "lst_localisation", "lst_Type", "lst_agent", "fld_epreuve", "fld_remplacement"))
            saisir(f, "lst_localisation", "Palier")
            saisir(f, "lst_agent", "CO2")
            saisir(f, "fld_remplacement", "2031")
            cliquer(f, "but_sauver")
            Assert.True(f.IsDisposed)
            Assert.Empty(boxes.Texts)
        End Using
        ' remplacement does not come back as text, hence the ToString.
        Assert.Equal({"Palier", "CO2", "2031"}, {colonne(ext, "localisation"), colonne(ext, "agent_ext"), colonne(ext, "remplacement").ToString()})
        Assert.Contains(lignes(l, "grid_Materiels"), Function(r) r.StartsWith(ext & "|") AndAlso r.Contains("|B|RDC|Palier|EXP6|"))
    End Sub

    <Fact>
    Public Sub BAES_DoubleClick_OpensEditsAndTheListShowsTheChange()
        Dim l As frm_Materiels = listeMateriels(dossiers("BAES"))
        Using boxes As New MessageBoxes()
            Dim f As frm_MaterielBAES = ouvrir(Of frm_MaterielBAES)(l, baes)
            ' presence_grille saved as 1 checks chk_grille, while the unset casemat flag stays
            ' unchecked.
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
        ' A flag the screen never touched is saved as False.
        Assert.False(CBool(colonne(baes, "presence_bantivandale")))
        Assert.Contains(lignes(l, "grid_Materiels"), Function(r) r.StartsWith(baes & "|") AndAlso r.Contains("|C|RDC|Hall|BAESEVAC|"))
    End Sub

    <Fact>
    Public Sub SDN_Nouveau_CreatesTheEquipmentAndTheListShowsIt()
        Dim l As frm_Materiels = listeMateriels(dossiers("SDN"))
        Using boxes As New MessageBoxes()
            Dim f As frm_MaterielSDNC = nouveau(Of frm_MaterielSDNC)(l)
            ' A new SDN item opens with no type, level RDC and the current year as its
            ' commissioning year.
            Assert.Equal({"", "RDC", Year(Now).ToString()}, textes(f, "lst_Type", "lst_Niveau", "lst_MiseEnService"))
            Dim amenee As ComboBox = ctl(Of ComboBox)(f, "lst_AmeneeAir")
            amenee.SelectedIndex = amenee.FindStringExact("Ouvrant en façade")
            ' Types are entered as "code:label", and the saved type is the part before the colon,
            ' SDNEXU.
            saisir(f, "lst_Type", "SDNEXU:Exutoire")
            saisir(f, "fld_numExt", "S1")
            cliquer(f, "but_sauver")
            Assert.True(f.IsDisposed)
            Assert.Empty(boxes.Texts)
        End Using
        Dim id As Long = CLng(executer("select id_l_invent from bvlinvent where type='SDNEXU'"))
        Assert.True(CBool(colonne(id, "estsdnc")))
        Assert.Equal({"Ouvrant en façade", CLIENT, "@NW"}, {colonne(id, "ameneeairnaturelle"), colonne(id, "codeclient"), colonne(id, "nom_tech")})
        ' Columns left empty show as nothing between the pipes of the list row.
        Assert.Contains(lignes(l, "grid_Materiels"), Function(r) r.StartsWith(id & "|") AndAlso r.Contains("|S1||RDC||SDNEXU|Exutoire|"))
    End Sub

    <Fact>
    Public Sub PLAN_Scan_OpensEditsAndTheListShowsTheChange()
        Dim l As frm_Materiels = listeMateriels(dossiers("PLAN"))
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
        Dim f As frm_Materiel = nouveau(Of frm_Materiel)(listeMateriels(dossiers("EXT")))
        saisir(f, "lst_Type", "EXE6:Extincteur eau 6 L")
        ' Articles are entered as "label:code".
        saisir(f, "lst_articles", "Recharge extincteur:OPEXTREC")
        ' "+" on a record not yet saved writes it first, which is why it then has an id and is no
        ' longer new.
        cliquer(f, "but_Add")
        Dim id As Long = f.lemateriel.idLInvent
        Assert.NotEqual(0L, id)
        Assert.False(f.newMateriel)
        ' The first column is stripped from each row, leaving the article code and its quantity.
        Assert.Equal({"OPEXTREC|1"}, lignes(f, "grid_intervention").Select(Function(r) r.Substring(r.IndexOf("|") + 1)).ToArray())
        cliquer(f, "but_del")
        Assert.Empty(lignes(f, "grid_intervention"))
        ' "-" also deletes the intervention row from the database.
        Assert.Equal(0L, CLng(executer("select count(*) from intervention where id_l_invent=@p0", id)))
        ' Removing the article keeps the equipment item itself.
        Assert.Equal(1L, CLng(executer("select count(*) from bvlinvent where type='EXE6' and codeclient=@p0", CLIENT)))
    End Sub

    ' The component opens on its parent's place, and is saved linked to it.
    <Fact>
    Public Sub SousComposant_IsSavedUnderItsParent()
        Dim l As frm_Materiels = listeMateriels(dossiers("BAES"))
        Dim f As frm_MaterielBAES = ouvrir(Of frm_MaterielBAES)(l, baes)
        menu(f, "Actions", "Créer un sous-composant").PerformClick()
        Dim c As frm_MaterielBAES = ouverte(Of frm_MaterielBAES)()
        Assert.NotSame(f, c)
        ' lbl_comp is shown only on the sub-component's screen.
        Assert.True(ctl(Of Label)(c, "lbl_comp").Visible)
        Assert.Equal({"B", "RDC", "Hall"}, textes(c, "lst_Batiment", "lst_Niveau", "lst_localisation"))
        saisir(c, "lst_Type", "BAESEVAC:Bloc d'évacuation")
        saisir(c, "fld_numExt", "1-a")
        cliquer(c, "but_sauver")
        Dim enfant As Long = CLng(executer("select id_l_invent from bvlinvent where num_ext='1-a'"))
        Assert.True(CBool(colonne(enfant, "est_enfant")))
        ' The link uses the parent's id_unique, not its id_l_invent.
        Assert.Equal(colonne(baes, "id_unique"), colonne(enfant, "id_parent"))
        Assert.Contains(lignes(l, "grid_Materiels"), Function(r) r.StartsWith(enfant & "|N||N|1-a|B|RDC|Hall|BAESEVAC"))
    End Sub

    ' Valider needs a type that is a known article; until then nothing is saved.
    <Fact>
    Public Sub Valider_WithoutAKnownType_SavesNothing()
        Dim f As frm_MaterielPLAN = nouveau(Of frm_MaterielPLAN)(listeMateriels(dossiers("PLAN")))
        Using boxes As New MessageBoxes()
            ' The first save, with no type, is refused with "Type obligatoire". The second, with
            ' XX, is refused with "Code type incorrect !".
            cliquer(f, "but_sauver")
            saisir(f, "lst_Type", "XX:Inconnu")
            cliquer(f, "but_sauver")
            Assert.Equal({"Type obligatoire", "Code type incorrect !"}, boxes.Texts)
        End Using
        Assert.False(f.IsDisposed)
        ' Only the seeded PLAN item exists afterwards.
        Assert.Equal(1L, CLng(executer("select count(*) from bvlinvent where type like 'PLAN%'")))
    End Sub
End Class
