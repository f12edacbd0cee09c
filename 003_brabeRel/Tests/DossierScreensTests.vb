Imports System.Reflection

''' <summary>
''' The dossier screens as a user goes through them from the main screen's "Dossiers" menu: the
''' list, a dossier, its client, address, equipment list, synthesis and site qualification, on a
''' database of their own.
''' </summary>
Public Class DossierScreensTests
    Implements IDisposable

    ''' <summary>
    ''' The same code serves as pcf_code in tiers and adr_code in adresses, which ties the client,
    ''' its address and its equipment together.
    ''' </summary>
    Private Const CLIENT As String = "DOSSCR01"
    Private ReadOnly base As String = baseTemporaire()
    ''' <summary>
    ''' sansRaison is the id of the extinguisher left unverified without a reason. It alone keeps
    ''' Valider disabled until a test gives it a reason.
    ''' </summary>
    Private ReadOnly idDossier, sansRaison As Long

    ' A client with one address, four pieces of equipment (three extinguishers: verified,
    ' unverified with a reason, unverified without; one lighting unit), three interventions and a
    ' PENDING extinguisher dossier.
    Public Sub New()
        ouvrirBase()
        ' The date 2024-02-01 is the one the dossier screen later shows in lbl_DateN4 as
        ' 01/02/2024.
        executer("insert into tiers (pcf_code, pcf_rs, pcf_rue, pcf_comp, pcf_cp, pcf_ville, pcf_tel1, pcf_email, xxx_41r4, xxx_45r5, xxx_42dr4) values (@p0, 'Dossiers Essai', '2 rue du Test', 'BP 7', '69001', 'Lyon', '0400000000', 'essai@client.example', 1, 0, @p1)", CLIENT, New Date(2024, 2, 1))
        ' The doubled quote is SQL escaping: the memo is stored as "Clé à l'accueil", which the
        ' qualification screen shows back.
        executer("insert into adresses (adr_tbl, adr_code, adr_numero, adr_rs, adr_rue, adr_cp, adr_ville, adr_title, adr_rs2, adr_memo) values ('PCF', @p0, '001', 'Dossiers Essai', '5 quai du Site', '69002', 'Lyon', 'Usine', 'Atelier Nord', 'Clé à l''accueil')", CLIENT)
        ' This is the only verified extinguisher with an observation, so it supplies the
        ' synthesis's one remark and its interventions.
        Dim m1 As Long = materiel("EXP6", 1, "", "Goupille changée")
        ' This item is unverified but has a reason, which makes it the "justified" count.
        materiel("EXE6", 0, "Local fermé", "")
        sansRaison = materiel("EXP6", 0, "", "")
        ' The lighting unit has a remark of its own, but it is counted only by an all-trades
        ' dossier.
        Dim m4 As Long = materiel("BAESEVAC", 1, "", "Bloc hors service")
        ' Each inner array is passed as @p0..@p2. m1 gets a verification ×1 and a recharge ×2, and
        ' m4 gets one control, which is the interventions grid the synthesis tests expect.
        For Each i In {New Object() {m1, "OPEXTVER", 1}, New Object() {m1, "OPEXTREC", 2}, New Object() {m4, "OPBAESCTL", 1}}
            executer("insert into intervention (id_l_invent, art_code, quantity) values (@p0, @p1, @p2)", i)
        Next
        ' The status date 2024-05-02 appears in the list as 02/05/24, and an OPENED dossier keeps
        ' it untouched.
        idDossier = nouveauDossier(CLIENT, "001", "PENDING", New Date(2024, 5, 2, 10, 0, 0), "EXT")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        fermer(base)
    End Sub

    Private Function materiel(ByVal type As String, ByVal verifie As Integer, ByVal raison As String, ByVal observations As String) As Long
        ' Every item goes to address 001 as a top-level item (est_enfant 0), dated 2024-03-01.
        executer("insert into bvlinvent (codeclient, code_adresse, type, verifie, raison_non_verif, observations, est_enfant, date_der_ver) values (@p0, '001', @p1, @p2, @p3, @p4, 0, @p5)", CLIENT, type, verifie, raison, observations, New Date(2024, 3, 1))
        ' The highest id is taken as the row just inserted, which holds only while inserts come
        ' one at a time.
        Return CLng(executer("select max(id_l_invent) from bvlinvent"))
    End Function

    Private Function charge() As clsDossier
        ' Assigning to the function's name sets its return value. The assert fails the test at
        ' once if the dossier does not load.
        charge = New clsDossier()
        Assert.True(charge.charger(idDossier))
    End Function

    ' A tap on a link label or a check box.
    Private Shared Sub taper(ByVal f As Form, ByVal nom As String)
        ' OnClick is protected, so reflection calls it to raise Click on labels and check boxes,
        ' which have no PerformClick. On a check box it also toggles Checked, so a second tap
        ' undoes the first.
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(ctl(Of Control)(f, nom), {EventArgs.Empty})
    End Sub

    ' The list's row of this test's dossier: client, address, status, date, trade.
    Private Function ligne(ByVal l As frm_Dossiers) As String
        ' The grid's DataSource is a DataView. Rows are matched on their Ref column compared as
        ' text.
        Dim vue As DataView = CType(ctl(Of DataGrid)(l, "grid_Dossiers").DataSource, DataView)
        ' Skip(1) drops the first column of the row. When no row has this dossier's Ref,
        ' FirstOrDefault gives Nothing, which the filter test asserts.
        Return vue.Cast(Of DataRowView)().Where(Function(r) r("Ref").ToString() = idDossier.ToString()).Select(Function(r) String.Join("|", r.Row.ItemArray.Skip(1))).FirstOrDefault()
    End Function

    ' The dossier screen as Accéder opens it (a PENDING dossier also opens its qualification).
    Private Function dossier() As frm_Dossier
        menu(listeDossiers(idDossier), "Actions", "Accéder").PerformClick()
        ' Accéder also opens the qualification screen for a PENDING dossier. It is closed here so
        ' that callers work with the dossier screen alone.
        If ouverte(Of frm_QualificationSite)() IsNot Nothing Then ouverte(Of frm_QualificationSite)().Dispose()
        Return ouverte(Of frm_Dossier)()
    End Function

    Private Function synthese(ByVal f As frm_Dossier) As frm_DossierSynthese
        menu(f, "Synthèse").PerformClick()
        Return ouverte(Of frm_DossierSynthese)()
    End Function

    ' A grid's rows without their hidden code column, sorted.
    Private Shared Function lignesSansCode(ByVal f As Form, ByVal grille As String) As String()
        Dim vue As DataView = CType(ctl(Of DataGrid)(f, grille).DataSource, DataView)
        ' Only the first column is skipped, and only when there is more than one, so a one-column
        ' grid such as the remarks keeps its value. The rows are sorted so that the comparison
        ' does not depend on grid order.
        Return vue.Cast(Of DataRowView)().Select(Function(r) String.Join("|", r.Row.ItemArray.Skip(If(r.Row.ItemArray.Length > 1, 1, 0)))).OrderBy(Function(x) x).ToArray()
    End Function

    <Fact>
    Public Sub Dossiers_ListsEveryDossierWithItsStatus_OrOneStatus()
        Dim l As frm_Dossiers = listeDossiers(idDossier)
        ' PENDING is shown as "Fermé", and the date is formatted dd/MM/yy.
        Assert.Equal("Dossiers Essai|001|Fermé|02/05/24|EXT", ligne(l))
        ' Filtering on OPENED hides this PENDING dossier, so ligne gives Nothing. fen_appelante_
        ' is passed back so the list keeps its caller.
        l.afficherDossiers("OPENED", l.fen_appelante_)
        Assert.Null(ligne(l))
        l.afficherDossiers("PENDING", l.fen_appelante_)
        Assert.NotNull(ligne(l))
    End Sub

    <Fact>
    Public Sub Acceder_OpensThePendingDossier_WhichBecomesOpened()
        Dim l As frm_Dossiers = listeDossiers(idDossier)
        menu(l, "Actions", "Accéder").PerformClick()
        Dim f As frm_Dossier = ouverte(Of frm_Dossier)()
        Assert.Equal(idDossier, f.vidDossier)
        ' Accessing the dossier writes OPENED to the database, not only to the screen.
        Assert.Equal("OPENED", charge().statutDossier)
        ' "3" counts only the address's EXT items, the three extinguishers, leaving the lighting
        ' unit out.
        Assert.Equal({"Dossiers Essai", "69002 Lyon", "EXT", "3", "Ouvert", "01/02/2024", "N/A"},
                     textes(f, "lbl_client", "lbl_adresse", "lbl_Metier", "lbl_materiels", "lbl_Statut", "lbl_DateN4", "lbl_DateQ4"))
        ' the first opening asks for the site's qualification
        Assert.Equal(idDossier, ouverte(Of frm_QualificationSite)().vidDossier)

        menu(f, "Fichier", "Précédent").PerformClick()
        Assert.True(f.IsDisposed)
        ' The refreshed list shows the new status, dated today, because opening a PENDING dossier
        ' reset its status date.
        Assert.Equal("Dossiers Essai|001|Ouvert|" & Format(Now, "dd/MM/yy") & "|EXT", ligne(l))
    End Sub

    ' On an empty list, Accéder says there is no current dossier and the list stays open.
    <Fact>
    Public Sub Acceder_OnAnEmptyList_SaysThereIsNoCurrentDossier()
        Dim l As frm_Dossiers = listeDossiers(idDossier)
        ' No dossier is OPENED, so the filtered list is empty before Accéder is clicked.
        l.afficherDossiers("OPENED", l.fen_appelante_)
        Using boxes As New MessageBoxes()
            menu(l, "Actions", "Accéder").PerformClick()
            Assert.Equal({"Pas de dossier courant"}, boxes.Texts)
        End Using
        Assert.Null(ouverte(Of frm_Dossier)())
    End Sub

    <Fact>
    Public Sub Precedent_RefreshesTheMainScreenAndCloses()
        Dim l As frm_Dossiers = listeDossiers(idDossier)
        ' No where clause: every dossier in the base becomes VALIDATED, so the main screen counts
        ' 2 validated and 0 not opened.
        executer("update dossiertech set statut_dossier='VALIDATED'")
        menu(l, "Fichier", "Précédent").PerformClick()
        Assert.True(l.IsDisposed)
        Assert.Equal({"0", "2"}, textes(l.fen_appelante_, "lbl_NbNonOuverts", "lbl_Valides"))
    End Sub

    <Fact>
    Public Sub Quitter_ClosesTheDatabase()
        ' Quitter has to close the shared connection as well as every open form.
        menu(listeDossiers(idDossier), "Fichier", "Quitter").PerformClick()
        ' takes the quit that Application.Exit posts, which would end the next test's dialog at once
        Application.DoEvents()
        Assert.Equal(ConnectionState.Closed, SQLCE.dbShared.State)
        Assert.Empty(Application.OpenForms)
    End Sub

    <Fact>
    Public Sub Dossier_Client_ShowsTheClientsCard()
        taper(dossier(), "lbl_client")
        Assert.Equal({CLIENT, "Dossiers Essai", "2 rue du Test", "BP 7", "69001", "Lyon", "0400000000", "essai@client.example"},
                     textes(ouverte(Of frm_Client)(), "lbl_codeclient", "lbl_nomclient", "lbl_adresse1", "lbl_adresse2", "lbl_cp", "lbl_ville", "lbl_telephone1", "lbl_email"))
        ' the e-mail on the row of its caption, not over the fax's
        Assert.Equal(ctl(Of Label)(ouverte(Of frm_Client)(), "Label6").Top, ctl(Of Label)(ouverte(Of frm_Client)(), "lbl_email").Top)
    End Sub

    <Fact>
    Public Sub Dossier_Adresse_ShowsTheSitesCard()
        taper(dossier(), "lbl_adresse")
        Assert.Equal({"001", "Dossiers Essai", "5 quai du Site", "69002", "Lyon", "Usine", "Atelier Nord"},
                     textes(ouverte(Of frm_Adresse)(), "lbl_codeadresse", "lbl_nomclient", "lbl_adresse1", "lbl_cp", "lbl_ville", "lbl_titre", "lbl_rs2"))
    End Sub

    <Fact>
    Public Sub Dossier_Materiels_OpensTheEquipmentList_UnlessValidated()
        Dim f As frm_Dossier = dossier()
        taper(f, "lbl_materiels")
        Assert.Equal(idDossier, ouverte(Of frm_Materiels)().vidDossier)
        ' The list is closed so that the later check, that no list opens, is meaningful.
        ouverte(Of frm_Materiels)().Dispose()

        ' Only the database is changed. The refusal shows that the tap goes by the stored status,
        ' not by what the screen loaded earlier.
        executer("update dossiertech set statut_dossier='VALIDATED'")
        Using boxes As New MessageBoxes()
            taper(f, "lbl_materiels")
            Assert.Equal({"Dossier validé, non modifiable"}, boxes.Texts)
        End Using
        Assert.Null(ouverte(Of frm_Materiels)())
    End Sub

    <Fact>
    Public Sub Synthese_ShowsTheTradesCounts_InterventionsAndRemarks()
        Dim s As frm_DossierSynthese = synthese(dossier())
        ' The counts are the three EXT items, one verified, one with a reason and one without. The
        ' lighting unit is not counted.
        Assert.Equal({"3", "1", "1", "1"}, textes(s, "lbl_materiels", "lbl_verif", "lbl_non_verifies_justifies", "lbl_non_verifies_non_justifies"))
        ' Only m1's interventions appear, each article shown with its label and quantity.
        Assert.Equal({"Recharge extincteur|2", "Vérification extincteur|1"}, lignesSansCode(s, "grid_intervention"))
        ' Only the verified EXP6 is listed. The unverified EXP6 and the EXE6 are left out.
        Assert.Equal({"Extincteur poudre 6 kg|1"}, lignesSansCode(s, "grid_materiels"))
        ' The lighting unit's remark belongs to another trade, so the only remark is m1's.
        Assert.Equal({"Goupille changée"}, lignesSansCode(s, "grid_remarques"))
    End Sub

    ' A verified item with no observations at all adds no remark and loses none of the others.
    <Fact>
    Public Sub Synthese_NullObservations_KeepsTheOtherRemarks()
        ' This adds a verified extinguisher whose observations column is NULL rather than empty.
        materiel("EXP6", 1, "", Nothing)
        Using boxes As New MessageBoxes()
            Assert.Equal({"Goupille changée"}, lignesSansCode(synthese(dossier()), "grid_remarques"))
            ' No error box appears while the remarks are built around the NULL.
            Assert.Empty(boxes.Texts)
        End Using
    End Sub

    <Fact>
    Public Sub Synthese_Valider_SavesTheReferenceAndGaps()
        Dim f As frm_Dossier = dossier()
        Dim s As frm_DossierSynthese = synthese(f)
        ' The first gap in the list is "Signalétique absente", which is the text the dossier must
        ' keep.
        ctl(Of ComboBox)(s, "lst_EcartReg").SelectedIndex = 0
        ctl(Of Button)(s, "but_ecart").PerformClick()
        ' Intervention mode enables Valider despite the unjustified item, and it lets a BO
        ' reference through, stored upper-cased.
        taper(s, "chk_intervention")
        ctl(Of TextBox)(s, "fld_docref").Text = "bo12345"
        ' MessageBoxes("Yes") answers the confirmation question with Yes.
        Using boxes As New MessageBoxes("Yes")
            menu(s, "Valider", "Valider").PerformClick()
            Assert.Equal({"Etes-vous sûr de valider ce dossier ?"}, boxes.Texts)
        End Using
        Dim d As clsDossier = charge()
        Assert.Equal({"VALIDATED", "BO12345", "Signalétique absente"}, {d.statutDossier, d.codeDocRef, d.informationEcartReglementaire})
        Assert.True(d.modeIntervention)
        Assert.True(s.IsDisposed)
        ' The dossier screen behind the synthesis updates its status label as soon as validation
        ' is done.
        Assert.Equal("Validé", ctl(Of Label)(f, "lbl_Statut").Text)
    End Sub

    ' A dossier validated in intervention mode reopens with its mode, so Dévalider can be reached.
    <Fact>
    Public Sub Synthese_Devalider_ReopensTheDossier()
        Dim f As frm_Dossier = dossier()
        Dim d As clsDossier = charge()
        ' These values are saved directly to make a validated intervention dossier without going
        ' through the synthesis.
        d.statutDossier = "VALIDATED"
        d.modeIntervention = True
        Assert.True(d.sauver())
        Dim s As frm_DossierSynthese = synthese(f)
        ' The mode is read back with the dossier, which is what keeps the Valider menu reachable.
        Assert.True(menu(s, "Valider").Enabled)
        Using boxes As New MessageBoxes("Yes")
            menu(s, "Valider", "Dévalider").PerformClick()
        End Using
        Assert.Equal("OPENED", charge().statutDossier)
        Assert.Equal("Ouvert", ctl(Of Label)(f, "lbl_Statut").Text)
    End Sub

    <Fact>
    Public Sub QualificationSite_SavesTheClasses_AndShowsThemAgain()
        Dim f As frm_Dossier = dossier()
        ctl(Of Button)(f, "but_classification").PerformClick()
        Dim q As frm_QualificationSite = ouverte(Of frm_QualificationSite)()
        ' The address memo seeded in the constructor is shown in the qualification screen.
        Assert.Equal("Clé à l'accueil", ctl(Of TextBox)(q, "fld_adrmemo").Text)
        ctl(Of ComboBox)(q, "lst_bathab").SelectedIndex = 0
        ctl(Of ComboBox)(q, "lst_caterp").SelectedIndex = 0
        ' Button1 saves the chosen classes and closes the screen.
        ctl(Of Button)(q, "Button1").PerformClick()
        Assert.True(q.IsDisposed)
        Dim d As clsDossier = charge()
        ' The IGH category was not chosen, so it is saved empty.
        Assert.Equal({"Habitation 3e famille", "5e catégorie", ""}, {d.batimentHabitation, d.categorieERP, d.categorieIGH})

        ctl(Of Button)(f, "but_classification").PerformClick()
        ' On reopening, each saved class is shown in its own list again, and the untouched
        ' lst_batcdt stays empty.
        Assert.Equal({"Habitation 3e famille", "", "5e catégorie"}, textes(ouverte(Of frm_QualificationSite)(), "lst_bathab", "lst_batcdt", "lst_caterp"))
    End Sub

    ' Rules

    ' Only a PENDING dossier is moved to OPENED (and asks for its qualification) when accessed.
    <Fact>
    Public Sub Acceder_OpenedDossier_KeepsItsStatusAndDate()
        Dim d As clsDossier = charge()
        d.statutDossier = "OPENED"
        ' The status is saved as OPENED before Accéder, so the PENDING-only rules must not apply.
        Assert.True(d.sauver())
        menu(listeDossiers(idDossier), "Actions", "Accéder").PerformClick()
        Assert.Null(ouverte(Of frm_QualificationSite)())
        ' The status date is unchanged, unlike a PENDING dossier, whose date is reset on access.
        Assert.Equal(New Date(2024, 5, 2, 10, 0, 0), charge().dateStatut)
        Assert.Equal("Ouvert", ctl(Of Label)(ouverte(Of frm_Dossier)(), "lbl_Statut").Text)
    End Sub

    ' Valider is offered only when no item is left unverified without a reason, or for a delivery
    ' or an intervention.
    <Fact>
    Public Sub Valider_OfferedOnlyWhenEveryItemIsJustified_OrDeliveryOrIntervention()
        Dim f As frm_Dossier = dossier()
        Dim s As frm_DossierSynthese = synthese(f)
        ' The item saved without a reason (sansRaison) keeps Valider disabled.
        Assert.False(menu(s, "Valider").Enabled)
        taper(s, "chk_livraison")
        Assert.True(menu(s, "Valider").Enabled)
        ' Delivery mode also renames the reference caption to the ARC/BO form.
        Assert.Equal("N°ARC ou n°BO", ctl(Of Label)(s, "lbl_NumBV").Text)
        ' A second tap unchecks delivery, and Valider is disabled again.
        taper(s, "chk_livraison")
        Assert.False(menu(s, "Valider").Enabled)
        ' This synthesis is closed so that the next synthese(f) opens a new one that reads the
        ' updated item.
        s.Dispose()

        ' Once that item has a reason, every unverified item is justified.
        executer("update bvlinvent set raison_non_verif='Matériel absent' where id_l_invent=" & sansRaison)
        Assert.True(menu(synthese(f), "Valider").Enabled)
    End Sub

    ' No reference, or a "No" to the question, leaves the dossier as it was.
    <Fact>
    Public Sub Valider_WithoutReferenceOrNotConfirmed_KeepsTheStatus()
        Dim s As frm_DossierSynthese = synthese(dossier())
        Using boxes As New MessageBoxes()
            ' An empty reference brings up a message, and the synthesis stays open.
            menu(s, "Valider", "Valider").PerformClick()
            Assert.Equal({"Vous devez préciser le numéro de document à l'origine de l'intervention"}, boxes.Texts)
        End Using
        Assert.False(s.IsDisposed)
        ctl(Of TextBox)(s, "fld_docref").Text = "24050212345"
        Using boxes As New MessageBoxes("No")
            menu(s, "Valider", "Valider").PerformClick()
        End Using
        ' A refused validation stores neither the status nor the reference.
        Assert.Equal({"OPENED", ""}, {charge().statutDossier, charge().codeDocRef})
    End Sub

    ' BV numbers (11 or 14 characters) get their dashes; with delivery or intervention, ARC and BO
    ' numbers are upper-cased and checked.
    <Fact>
    Public Sub ValidateDocRef_ChecksAndFormatsTheReference()
        Dim s As frm_DossierSynthese = synthese(dossier())
        ' Each try returns the check's result, the field's text afterwards, and any messages
        ' shown, joined with "|".
        Dim essai = Function(texte As String) As String
                        ctl(Of TextBox)(s, "fld_docref").Text = texte
                        Using boxes As New MessageBoxes()
                            Return s.validateDocRef() & "|" & ctl(Of TextBox)(s, "fld_docref").Text & "|" & String.Join("", boxes.Texts)
                        End Using
                    End Function
        ' An 11-character BV number is split 2-2-2-5: 24050212345 becomes 24-05-02-12345.
        Assert.Equal("True|24-05-02-12345|", essai("24050212345"))
        ' Without delivery or intervention, only the BV format is accepted, and the field is left
        ' as typed.
        Assert.Equal("False|BO12345|Format de n°BV incorrect", essai("BO12345"))
        taper(s, "chk_livraison")
        ' With delivery, arc24123456 is upper-cased and given a space after ARC.
        Assert.Equal("True|ARC 24123456|", essai("arc24123456"))
        ' A BO number containing a letter among its digits is refused, though it is still
        ' upper-cased.
        Assert.Equal("False|BO1234X9|Format de n°BO incorrect", essai("bo1234x9"))
        ' Delivery stays checked as well, and BO12345 is accepted unchanged.
        taper(s, "chk_intervention")
        Assert.Equal("True|BO12345|", essai("BO12345"))
    End Sub

    ' An all-trades dossier counts every item at the address, and every intervention.
    <Fact>
    Public Sub Synthese_AllTradesDossier_CountsEveryItem()
        ' The trade code TOUS makes this an all-trades dossier.
        executer("update dossiertech set code_metier='TOUS'")
        Dim s As frm_DossierSynthese = synthese(dossier())
        ' The counts become 4 items and 2 verified (m1 and the lighting unit), with one justified
        ' and one unjustified, as before.
        Assert.Equal({"4", "2", "1", "1"}, textes(s, "lbl_materiels", "lbl_verif", "lbl_non_verifies_justifies", "lbl_non_verifies_non_justifies"))
        Assert.Equal({"Contrôle bloc|1", "Recharge extincteur|2", "Vérification extincteur|1"}, lignesSansCode(s, "grid_intervention"))
        Assert.Equal({"Bloc hors service", "Goupille changée"}, lignesSansCode(s, "grid_remarques"))
    End Sub

End Class
