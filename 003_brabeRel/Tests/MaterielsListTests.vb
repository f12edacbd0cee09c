''' <summary>
''' The equipment list of a dossier (frm_Materiels), and the screens that nothing opens (frm_Param,
''' frm_SyntheseGlobale, frm_MaterielEALVO), on a database of their own.
''' </summary>
Public Class MaterielsListTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance of the class for each test, so this initializer runs once per
    ''' test. Each test therefore gets a fresh folder and database file, and Dispose deletes them
    ''' afterwards.
    ''' </summary>
    Private ReadOnly base As String = baseTemporaire()
    ''' <summary>
    ''' Id of the dossier the constructor creates for client MATL1 at address A1. The list and EALVO
    ''' tests all open this dossier.
    ''' </summary>
    Private ReadOnly idDossier As Long

    Public Sub New()
        ' ouvrirBase creates the new file and fills it with the sample rows, the EXT trade among
        ' them, before the inserts below run.
        ouvrirBase()
        executer("insert into tiers (pcf_code, pcf_rs) values ('MATL1', 'Client liste')")
        executer("insert into adresses (adr_tbl, adr_code, adr_numero, adr_rs) values ('PCF', 'MATL1', 'A1', 'Site liste')")
        ' The dossier is of trade TOUS, so the list shows the RIA25 row as well as the
        ' extinguishers. Afficher_DossierOfOneTrade switches it to EXT to narrow the list.
        idDossier = nouveauDossier("MATL1", "A1", "OPENED", Nothing, "TOUS")
        ' num_ext, batiment, niveau, marque, type, verifie, raison_non_verif, site_rupture, year, cbar
        materiel("3", "B", "RDC", "Ignifex", "EXP6", 1, Nothing, "S1", 2015, "CB0000000001")
        ' This is the only unverified row that has a reason, and the Métier filter on RIA expects
        ' only this row. Its code RIA-7 is 5 characters long, so the barcode test has to press
        ' Enter to look it up.
        materiel("1", "A", "1er étage", "Lumivex", "RIA25", 0, "Local fermé", "S2", 2010, "RIA-7")
        ' verifie is null and there is no reason. The "N" filter counts this row with row 1, and
        ' "N ss justif" keeps only this one. The quote in its building name is what
        ' Filtre_TypedValue_QuoteDoubled types.
        materiel("2", "L'atelier", "RDC", "Ignifex", "EXE6", Nothing, Nothing, "S1", 2020, Nothing)
        ' A fourth row at address A2, with est_enfant left null. The list of the A1 dossier
        ' expects three rows, so this one stays out.
        executer("insert into bvlinvent (codeclient, code_adresse, num_ext, type) values ('MATL1', 'A2', '9', 'EXP6')")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Disposes the forms the test left open and closes the connection before deleting this
        ' test's folder.
        fermer(base)
    End Sub

    Private Sub materiel(ByVal num As String, ByVal bat As String, ByVal niv As String, ByVal marque As String, ByVal type As String, ByVal verifie As Object, ByVal raison As String, ByVal rupture As String, ByVal annee As Integer, ByVal cbar As String)
        executer("insert into bvlinvent (codeclient, code_adresse, num_ext, batiment, niveau, localisation, marque, type, verifie, raison_non_verif, site_rupture, mise_en_service, cbar, est_enfant) values ('MATL1', 'A1', @p0, @p1, @p2, 'Hall', @p3, @p4, @p5, @p6, @p7, @p8, @p9, 0)", num, bat, niv, marque, type, verifie, raison, rupture, annee, cbar)
    End Sub

    ' The N° column of the grid, top to bottom.
    Private Function numeros(ByVal f As frm_Materiels) As String()
        ' The DataSource is read as a DataView, whose row order is the order the grid shows.
        Dim dv As DataView = ctl(Of DataGrid)(f, "grid_Materiels").DataSource
        Return dv.Cast(Of DataRowView).Select(Function(r) r("N°").ToString).ToArray()
    End Function

    ' Picks a choice by its text in a list, as a user does.
    Private Sub choisir(ByVal cb As ComboBox, ByVal texte As String)
        ' FindStringExact gives -1 for a text that is not listed, which leaves nothing selected. A
        ' misspelt choice therefore shows up later as a wrong list.
        cb.SelectedIndex = cb.FindStringExact(texte)
        ' Lets queued window messages run, so the work started by the selection is finished before
        ' the grid is read.
        Application.DoEvents()
    End Sub

    <Fact>
    Public Sub Afficher_ListsTheSiteEquipment()
        ' The expected order 3, 1, 2 matches the order in which the constructor inserted the rows.
        Dim f = listeMateriels(idDossier)
        Assert.Equal({"3", "1", "2"}, numeros(f))
        Assert.Equal("Client liste", ctl(Of Label)(f, "lbl_client").Text)
    End Sub

    ''' <summary>
    ''' Each case picks a filter kind, then a value, and gives the expected numbers in grid order.
    ''' For example, Niveau RDC keeps rows 3 and 2, the only ones at RDC, in their default order.
    ''' </summary>
    <Theory>
    <InlineData("Vérifié", "O", "3")>
    <InlineData("Vérifié", "N", "1,2")>
    <InlineData("Vérifié", "N ss justif", "2")>
    <InlineData("Bâtiment", "A", "1")>
    <InlineData("Niveau", "RDC", "3,2")>
    <InlineData("Marque", "Lumivex", "1")>
    <InlineData("Type", "RIA25", "1")>
    <InlineData("Métier", "RIA", "1")>
    <InlineData("Saut de page", "S1", "3,2")>
    Public Sub Filtre_ShowsTheMatchingEquipment(ByVal filtre As String, ByVal valeur As String, ByVal attendus As String)
        Dim f = listeMateriels(idDossier)
        choisir(ctl(Of ComboBox)(f, "lst_Filtre"), filtre)
        ' The value must be chosen after the kind, because choosing the kind fills lst_Valeur with
        ' that kind's values.
        choisir(ctl(Of ComboBox)(f, "lst_Valeur"), valeur)
        Assert.Equal(attendus.Split(","c), numeros(f))
    End Sub

    ''' <summary>
    ''' Bâtiment sorts A, B, L'atelier, giving 1, 3, 2. Année sorts 2010, 2015, 2020, which gives
    ''' the same order.
    ''' </summary>
    <Theory>
    <InlineData("N° ext", "1,2,3")>
    <InlineData("Bâtiment", "1,3,2")>
    <InlineData("Année", "1,3,2")>
    Public Sub Tri_OrdersTheList(ByVal tri As String, ByVal attendus As String)
        Dim f = listeMateriels(idDossier)
        choisir(ctl(Of ComboBox)(f, "lst_tri"), tri)
        Assert.Equal(attendus.Split(","c), numeros(f))
    End Sub

    ' Enter looks any code up; a 12-character code is looked up as soon as it is typed. The screen
    ' follows the item's type.
    <Theory>
    <InlineData("RIA-7", True, "frm_MaterielRIA")>
    <InlineData("CB0000000001", False, "frm_Materiel")>
    Public Sub CodeBarre_OpensTheScannedEquipment(ByVal code As String, ByVal entree As Boolean, ByVal ecran As String)
        Dim f = listeMateriels(idDossier)
        ' TextBox1 is the list's barcode field.
        Dim cb = ctl(Of TextBox)(f, "TextBox1")
        ' No answers are queued, so any box shown gets a click on its first button and cannot
        ' block the test.
        Using New MessageBoxes()
            cb.Text = code
            ' OnKeyPress is protected, so it is invoked through reflection with a carriage return,
            ' as the Enter key sends. The 12-character code skips this step.
            If entree Then GetType(Control).GetMethod("OnKeyPress", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(cb, {New KeyPressEventArgs(Chr(13))})
            Application.DoEvents()
        End Using
        ' The field is emptied after a lookup, ready for the next scan.
        Assert.Equal("", cb.Text)
        ' The form opened last is the screen the lookup opened.
        Dim fiche As Object = Application.OpenForms.Cast(Of Form).Last()
        Assert.Equal(ecran, fiche.GetType().Name)
        ' fiche is typed Object, so idMateriel is read by late binding whichever screen opened. It
        ' must equal the id of the row that holds the code.
        Assert.Equal(CLng(executer("select id_l_invent from bvlinvent where cbar='" & code & "'")), fiche.idMateriel)
    End Sub

    <Fact>
    Public Sub Supprimer_DeletesTheCurrentRow()
        Dim f = listeMateriels(idDossier)
        ' Index 1 of the default order 3, 1, 2 is the equipment numbered 1.
        ctl(Of DataGrid)(f, "grid_Materiels").CurrentRowIndex = 1
        ' "Yes" is queued for the confirmation, which is the only box expected.
        Using boxes As New MessageBoxes("Yes")
            menu(f, "Actions", "Supprimer").PerformClick()
            Assert.Equal({"Etes-vous sûr de vouloir supprimer ?"}, boxes.Texts)
        End Using
        Assert.Equal({"3", "2"}, numeros(f))
        ' The row is gone from the table, not just from the grid.
        Assert.Equal(0, CInt(executer("select count(*) from bvlinvent where codeclient='MATL1' and num_ext='1'")))
    End Sub

    <Fact>
    Public Sub Actualiser_ShowsNewRowsUnderTheFilter()
        Dim f = listeMateriels(idDossier)
        choisir(ctl(Of ComboBox)(f, "lst_Filtre"), "Niveau")
        choisir(ctl(Of ComboBox)(f, "lst_Valeur"), "RDC")
        ' These rows are added after the list was loaded: one at RDC, one not.
        materiel("7", "C", "RDC", "Ignifex", "EXP6", 1, Nothing, "S1", 2021, Nothing)
        materiel("8", "C", "Sous-sol", "Ignifex", "EXP6", 1, Nothing, "S1", 2021, Nothing)
        ' Button1 reloads under the current filter. Row 7 appears after 3 and 2, while 8, at
        ' Sous-sol, stays out.
        ctl(Of Button)(f, "Button1").PerformClick()
        Assert.Equal({"3", "2", "7"}, numeros(f))
    End Sub

    <Fact>
    Public Sub Reset_ClearsTheFilter()
        Dim f = listeMateriels(idDossier)
        choisir(ctl(Of ComboBox)(f, "lst_Filtre"), "Bâtiment")
        choisir(ctl(Of ComboBox)(f, "lst_Valeur"), "A")
        ' lst_Reset empties the value list, as the check below shows.
        ctl(Of Button)(f, "lst_Reset").PerformClick()
        Application.DoEvents()
        Assert.Equal(0, ctl(Of ComboBox)(f, "lst_Valeur").Items.Count)
        ' The reload after the reset brings back all three rows, so no filter is left.
        ctl(Of Button)(f, "Button1").PerformClick()
        Assert.Equal({"3", "1", "2"}, numeros(f))
    End Sub

    ' The screens that nothing opens, created as their own code expects.
    <Fact>
    Public Sub Param_ShowsThenSavesTheSettings()
        ' Gives paramtech row 1 a password and a customer restriction, so the screen has stored
        ' values to show.
        executer("update paramtech set password='secret', onlycustomers='MATL1' where id_param=1")
        Dim f As New frm_Param
        f.Show()
        Assert.Equal("secret", ctl(Of TextBox)(f, "fld_password").Text)
        Assert.Equal("MATL1", ctl(Of TextBox)(f, "fld_onlycustomers").Text)
        ' The spaces around the address are trimmed on saving, as the stored value checked below
        ' shows.
        ctl(Of TextBox)(f, "fld_onlyToEmail").Text = " a@client.example "
        ctl(Of CheckBox)(f, "chk_NoIntegration").Checked = True
        menu(f, "Sauvegarder").PerformClick()
        ' A successful save hides the screen.
        Assert.False(f.Visible)
        Assert.Equal("a@client.example", executer("select onlytoemail from paramtech where id_param=1"))
        Assert.True(CBool(executer("select no_integration from paramtech where id_param=1")))
    End Sub

    <Fact>
    Public Sub SyntheseGlobale_ShowsOperationsCountsAndRemarks()
        Dim id1 = CLng(executer("select id_l_invent from bvlinvent where cbar='RIA-7'"))
        ' Two interventions of the same article, with quantities 2 and 3. The operations grid
        ' expects them as one line with 2 + 3 = 5.
        executer("insert into intervention (id_l_invent, art_code, quantity) values (@p0, 'OPRIACTL', 2)", id1)
        executer("insert into intervention (id_l_invent, art_code, quantity) values (@p0, 'OPRIACTL', 3)", id1)
        ' Equipment 4 carries the only observation, so the remarks grid expects just its text.
        materiel("4", "B", "RDC", "Ignifex", "EXP6", 1, Nothing, "S1", 2015, Nothing)
        executer("update bvlinvent set observations='Goupille absente' where codeclient='MATL1' and num_ext='4'")
        Dim f As New frm_SyntheseGlobale
        Using boxes As New MessageBoxes()
            ' Called with an empty address. No message box may appear while the screen fills.
            f.afficher("MATL1", "", Nothing)
            Assert.Empty(boxes.Texts)
        End Using
        ' lignes joins each grid row's columns with "|".
        Assert.Equal({"OPRIACTL|Contrôle RIA|5"}, lignes(f, "grid_intervention"))
        Assert.Equal({"EXP6|Extincteur poudre 6 kg|2"}, lignes(f, "grid_materiels"))
        Assert.Equal({"Goupille absente"}, lignes(f, "grid_remarques"))
    End Sub

    ' Opens the EALVO screen from the list, as the trade screens are opened.
    Private Function fiche(ByVal liste As frm_Materiels, ByVal cbar As String) As frm_MaterielEALVO
        Dim f As New frm_MaterielEALVO
        ' Without a code the id is 0, and id = 0 then passes True to afficher, opening the screen
        ' on a new record.
        Dim id As Long = If(cbar Is Nothing, 0, CLng(executer("select id_l_invent from bvlinvent where cbar='" & cbar & "'")))
        Using boxes As New MessageBoxes()
            f.afficher(id, id = 0, "MATL1", "A1", liste, 0, idDossier, False, 0)
            Application.DoEvents()
            ' Any box shown while the screen fills makes the helper itself fail.
            Assert.Empty(boxes.Texts)
        End Using
        Return f
    End Function

    <Fact>
    Public Sub EALVO_EditsAndSavesTheEquipment()
        Dim liste = listeMateriels(idDossier)
        Dim f = fiche(liste, "RIA-7")
        ' The fields show the stored values of equipment 1.
        Assert.Equal("1", ctl(Of TextBox)(f, "fld_numExt").Text)
        Assert.Equal("RIA25", ctl(Of ComboBox)(f, "lst_Type").Text)
        Assert.Equal("Local fermé", ctl(Of ComboBox)(f, "lst_raisonnonverifie").Text)
        ' The building is changed to Z, which the save must write to the table.
        ctl(Of ComboBox)(f, "lst_Batiment").Text = "Z"
        ctl(Of Button)(f, "but_sauver").PerformClick()
        Assert.False(f.Visible)
        Assert.Equal("Z", executer("select batiment from bvlinvent where cbar='RIA-7'"))
        ' The list keeps its rows and its order after the edit.
        Assert.Equal({"3", "1", "2"}, numeros(liste))
    End Sub

    ' A new equipment gets no reason that the user did not choose.
    <Fact>
    Public Sub EALVO_New_InsertsTheEquipment()
        Dim liste = listeMateriels(idDossier)
        Dim f = fiche(liste, Nothing)
        ctl(Of TextBox)(f, "fld_numExt").Text = "5"
        ' The type is typed as "code:label", and only the code before the colon is stored.
        ctl(Of ComboBox)(f, "lst_Type").Text = "EXE6:Extincteur eau 6 L"
        ctl(Of Button)(f, "but_sauver").PerformClick()
        ' The new equipment 5 is at the end of the list passed to afficher, so saving refreshes
        ' that list.
        Assert.Equal({"3", "1", "2", "5"}, numeros(liste))
        Assert.Equal("EXE6", executer("select type from bvlinvent where codeclient='MATL1' and num_ext='5'"))
        ' With + on text, a null column makes the whole result null. "|" comes back only when both
        ' reasons are stored as empty strings.
        Assert.Equal("|", executer("select raison_non_verif+'|'+raison_devis from bvlinvent where codeclient='MATL1' and num_ext='5'"))
    End Sub

    <Fact>
    Public Sub EALVO_AddsThenRemovesAnIntervention()
        Dim f = fiche(listeMateriels(idDossier), "RIA-7")
        Dim grille = ctl(Of DataGrid)(f, "grid_intervention")
        ' Articles are typed as "label:code", the reverse of types, and the code after the colon
        ' is what is stored.
        ctl(Of ComboBox)(f, "lst_articles").Text = "Contrôle RIA:OPRIACTL"
        ctl(Of Button)(f, "but_Add").PerformClick()
        Assert.Equal("OPRIACTL", CType(grille.DataSource, DataView)(0)("Code"))
        ' One click adds one intervention, with quantity 1.
        Assert.Equal(1, CInt(executer("select quantity from intervention where art_code='OPRIACTL'")))
        ' Selects the only row, so the delete acts on the intervention just added.
        grille.CurrentRowIndex = 0
        ctl(Of Button)(f, "but_del").PerformClick()
        Assert.Equal(0, CType(grille.DataSource, DataView).Count)
        ' The delete removes it from the table as well as from the grid.
        Assert.Equal(0, CInt(executer("select count(*) from intervention")))
    End Sub

    <Fact>
    Public Sub EALVO_SubComponent_OpensANewChildScreen()
        Dim f = fiche(listeMateriels(idDossier), "RIA-7")
        Using New MessageBoxes()
            ' Any box the menu shows gets its first button.
            menu(f, "Actions", "Créer un sous-composant").PerformClick()
        End Using
        ' fenNewComposant is a new screen marked as a child, carrying the open equipment's id as
        ' its parent.
        Assert.True(f.fenNewComposant.Visible)
        Assert.True(f.fenNewComposant.estEnfant)
        Assert.Equal(f.lemateriel.idLInvent, f.fenNewComposant.idMaterielParent)
    End Sub

    ' An operation typed as its bare code is added under that code; a new component keeps its
    ' parent's place when its boxes get the focus; a blank year is saved as 0.
    <Fact>
    Public Sub EALVO_BareCode_ComponentsPlace_BlankYear()
        Dim f = fiche(listeMateriels(idDossier), "RIA-7")
        ' A bare code, with no colon.
        ctl(Of ComboBox)(f, "lst_articles").Text = "OPTEST"
        ctl(Of Button)(f, "but_Add").PerformClick()
        Assert.Equal(1, CInt(executer("select count(*) from intervention where art_code='OPTEST'")))
        Using New MessageBoxes()
            menu(f, "Actions", "Créer un sous-composant").PerformClick()
        End Using
        Dim boites() As String = {"lst_Batiment", "lst_Niveau", "lst_localisation"}
        For Each nom In boites
            ' Each focus copies the parent's value into the empty box: A, 1er étage and Hall come
            ' from equipment 1.
            focus(f.fenNewComposant, nom)
        Next
        Assert.Equal({"A", "1er étage", "Hall"}, textes(f.fenNewComposant, boites))
        ' The year box is emptied, and 0 is then stored.
        ctl(Of ComboBox)(f, "lst_MiseEnService").Text = ""
        ctl(Of Button)(f, "but_sauver").PerformClick()
        Assert.Equal(0, CInt(executer("select mise_en_service from bvlinvent where cbar='RIA-7'")))
    End Sub

    ' The list moves to the row of an id, and stops on its last row when the id is not there.
    <Fact>
    Public Sub ScrollToRow_FindsTheRow_OrStopsOnTheLast()
        Dim f = listeMateriels(idDossier)
        Dim grille = ctl(Of DataGrid)(f, "grid_Materiels")
        ' Equipment 1 sits at index 1 of the default order.
        f.scrollToRow(CLng(executer("select id_l_invent from bvlinvent where codeclient='MATL1' and num_ext='1'")))
        Assert.Equal(1, grille.CurrentRowIndex)
        ' -1 matches no row, so the list stops on its last row, index 2 of three.
        f.scrollToRow(-1)
        Assert.Equal(2, grille.CurrentRowIndex)
    End Sub

    ' "Valider + Nouveau" saves, then leaves the screen ready for the next new equipment.
    <Fact>
    Public Sub EALVO_SaveAndNew_ChainsToANewOne()
        Dim liste = listeMateriels(idDossier)
        Dim f = fiche(liste, Nothing)
        ctl(Of TextBox)(f, "fld_numExt").Text = "5"
        ' A bare type code with no label is accepted too.
        ctl(Of ComboBox)(f, "lst_Type").Text = "EXE6"
        Using boxes As New MessageBoxes()
            ' Button2 is "Valider + Nouveau", and it shows one confirmation box.
            ctl(Of Button)(f, "Button2").PerformClick()
            Assert.Equal({"Matériel enregistré"}, boxes.Texts)
        End Using
        ' The screen is left in new-record mode with an empty number field.
        Assert.True(f.newMateriel)
        Assert.Equal("", ctl(Of TextBox)(f, "fld_numExt").Text)
        ' Exactly one row is saved, not two.
        Assert.Equal(1, CInt(executer("select count(*) from bvlinvent where codeclient='MATL1' and num_ext='5'")))
    End Sub

    ' The rules the list's jobs rest on: the trade condition, the filters' SQL, the sort, the delete
    ' answer; then the refusals of the other screens.

    ' The dossier's trade limits the list to its articles' family.
    <Fact>
    Public Sub Afficher_DossierOfOneTrade_ListsOnlyThatTrade()
        ' With trade EXT the RIA25 row, equipment 1, drops out, and rows 3 and 2 stay.
        executer("update dossiertech set code_metier='EXT' where id_dossier=@p0", idDossier)
        Assert.Equal({"3", "2"}, numeros(listeMateriels(idDossier)))
    End Sub

    ' Another kind of filter replaces the values, even after a list bound to a query.
    <Fact>
    Public Sub Filtre_AnotherKindReplacesTheValues()
        Dim f = listeMateriels(idDossier)
        choisir(ctl(Of ComboBox)(f, "lst_Filtre"), "Bâtiment")
        ' The kind is changed after the first kind has already loaded its values.
        choisir(ctl(Of ComboBox)(f, "lst_Filtre"), "Vérifié")
        Dim valeurs = ctl(Of ComboBox)(f, "lst_Valeur")
        ' Only the Vérifié values are listed; the building values are gone.
        Assert.Equal({"O", "N", "N ss justif"}, valeurs.Items.Cast(Of Object).Select(Function(i) i.ToString).ToArray())
        choisir(valeurs, "O")
        Assert.Equal({"3"}, numeros(f))
    End Sub

    ' A typed value works as a listed one, with its quote doubled in the SQL.
    <Fact>
    Public Sub Filtre_TypedValue_QuoteDoubled()
        Dim f = listeMateriels(idDossier)
        choisir(ctl(Of ComboBox)(f, "lst_Filtre"), "Bâtiment")
        ' The value is typed, not chosen from the list.
        ctl(Of ComboBox)(f, "lst_Valeur").Text = "L'atelier"
        ctl(Of Button)(f, "Button1").PerformClick()
        ' filterstr_ holds the WHERE fragment: the column is right-trimmed and the quote is
        ' doubled inside the SQL literal.
        Assert.Equal(" and rtrim(bv.batiment)='L''atelier'", f.filterstr_)
        Assert.Equal({"2"}, numeros(f))
    End Sub

    ' The trade filter passes no WHERE fragment: the trade replaces the dossier's in the query.
    <Fact>
    Public Sub Filtre_Metier_UsesTheTradeCondition()
        Dim f = listeMateriels(idDossier)
        choisir(ctl(Of ComboBox)(f, "lst_Filtre"), "Métier")
        choisir(ctl(Of ComboBox)(f, "lst_Valeur"), "EXT")
        ' The fragment is a lone space, because the trade goes through lemetier instead.
        Assert.Equal(" ", f.filterstr_)
        Assert.Equal("EXT", f.lemetier.codeMetier)
        Assert.Equal({"3", "2"}, numeros(f))
    End Sub

    ' A filter with an empty value does not reload: the grid keeps its rows.
    <Fact>
    Public Sub Filtre_EmptyValue_KeepsTheRows()
        Dim f = listeMateriels(idDossier)
        choisir(ctl(Of ComboBox)(f, "lst_Filtre"), "Marque")
        choisir(ctl(Of ComboBox)(f, "lst_Valeur"), "Lumivex")
        ' The value is cleared after a filter has applied. The reload is then skipped, so row 1
        ' stays alone.
        ctl(Of ComboBox)(f, "lst_Valeur").Text = ""
        ctl(Of Button)(f, "Button1").PerformClick()
        Assert.Equal({"1"}, numeros(f))
    End Sub

    ' A new sort keeps the filter.
    <Fact>
    Public Sub Tri_KeepsTheFilter()
        Dim f = listeMateriels(idDossier)
        choisir(ctl(Of ComboBox)(f, "lst_Filtre"), "Niveau")
        choisir(ctl(Of ComboBox)(f, "lst_Valeur"), "RDC")
        choisir(ctl(Of ComboBox)(f, "lst_tri"), "N° ext")
        ' orderby_ holds the column for "N° ext", and the two RDC rows sorted by number give 2
        ' then 3.
        Assert.Equal("num_ext", f.orderby_)
        Assert.Equal({"2", "3"}, numeros(f))
    End Sub

    <Fact>
    Public Sub Supprimer_AnsweredNo_KeepsTheRow()
        Dim f = listeMateriels(idDossier)
        ctl(Of DataGrid)(f, "grid_Materiels").CurrentRowIndex = 1
        ' "No" is queued, so the confirmation is refused.
        Using New MessageBoxes("No")
            menu(f, "Actions", "Supprimer").PerformClick()
        End Using
        Assert.Equal({"3", "1", "2"}, numeros(f))
    End Sub

    ' A restriction needs a password: nothing is saved without one.
    <Fact>
    Public Sub Param_RestrictionWithoutPassword_Refused()
        ' In a fresh database, paramtech row 1 has no password.
        Dim f As New frm_Param
        f.Show()
        ctl(Of TextBox)(f, "fld_onlycustomers").Text = "MATL1"
        Using boxes As New MessageBoxes()
            menu(f, "Sauvegarder").PerformClick()
            ' Exactly one refusal box appears; its text is not checked.
            Assert.Equal(1, boxes.Texts.Count)
        End Using
        Assert.True(f.Visible)
        ' The screen stays open and the column is still null.
        Assert.True(IsDBNull(executer("select onlycustomers from paramtech where id_param=1")))
    End Sub

    ' Without a type nothing is saved.
    <Fact>
    Public Sub EALVO_NoType_Refused()
        Dim f = fiche(listeMateriels(idDossier), Nothing)
        Using boxes As New MessageBoxes()
            ' No type is chosen on the new record.
            ctl(Of Button)(f, "but_sauver").PerformClick()
            Assert.Equal({"Type obligatoire"}, boxes.Texts)
        End Using
        Assert.True(f.Visible)
    End Sub

End Class
