''' <summary>
''' The RIA, SDH, PCF and CS equipment screens as a user goes through them from the equipment list:
''' open, edit and Valider, interventions, sub-component, Valider + Nouveau, and the CS check
''' screens. Data of its own (client TRADES01) in the shared local database.
''' </summary>
Public Class TradeScreensTests
    Implements IDisposable

    Private Const CLIENT As String = "TRADES01"
    Private ReadOnly dossiers As New Dictionary(Of String, Long)
    Private ReadOnly ria, sdh, pcf, cs As Long

    ' One dossier per trade at one address, and one piece of equipment of each trade.
    Public Sub New()
        SQLCE.connstrShared = "Data Source=\braberel.sdf"
        ouvrirBase()
        effacerClient(CLIENT)
        executer("insert into tiers (pcf_code, pcf_rs, pcf_ville, xxx_42dr4, xxx_46dr5, xxx_44dq4, xxx_48dq5) values (@p0, 'Métiers Essai', 'Lille', @p1, @p1, @p1, @p1)", CLIENT, New Date(2024, 1, 2))
        executer("insert into adresses (adr_tbl, adr_code, adr_numero, adr_rs, adr_ville) values ('PCF', @p0, '001', 'Métiers Essai', 'Lille')", CLIENT)
        For Each metier In {"RIA", "SDH", "PCF", "CS"}
            dossiers(metier) = nouveauDossier(CLIENT, "001", "OPENED", New Date(2024, 6, 3), metier)
        Next
        ria = materiel("RIA25", "insert into bvlinvent (codeclient, code_adresse, num_ext, batiment, niveau, localisation, mise_en_service, type, est_enfant, date_der_ver, pression_statique, pression_dynamique, riaplusdefavorise, riaerp) values (@p0, '001', 'R1', 'B', 'RDC', 'Hall', 2019, @p1, 0, @p2, '6', '4', 'N', 'N')")
        sdh = materiel("SDHVOL")
        pcf = materiel("PCFPORTE")
        cs = materiel("CSCOL", "insert into bvlinvent (codeclient, code_adresse, num_ext, batiment, niveau, localisation, mise_en_service, type, est_enfant, date_der_ver, cs_raccordalim, nbpt40s) values (@p0, '001', 'C1', 'B', '5', 'Escalier', 2019, @p1, 0, @p2, 'ZCS-RALIM65', 3)")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        fermer()
    End Sub

    Private Function materiel(ByVal type As String, Optional ByVal sql As String = "insert into bvlinvent (codeclient, code_adresse, num_ext, batiment, niveau, localisation, mise_en_service, type, est_enfant, date_der_ver) values (@p0, '001', '1', 'B', 'RDC', 'Hall', 2019, @p1, 0, @p2)") As Long
        executer(sql, CLIENT, type, New Date(2024, 3, 1))
        Return CLng(executer("select max(id_l_invent) from bvlinvent where codeclient=@p0", CLIENT))
    End Function

    Private Shared Sub cocher(ByVal f As Form, ByVal nom As String)
        ctl(Of CheckBox)(f, nom).Checked = True
    End Sub

    ' The answers a RIA needs before it can be saved.
    Private Shared Sub remplirRIA(ByVal f As Form)
        saisir(f, "lst_Type", "RIA25:RIA DN 25")
        saisir(f, "lst_PStatique", "6")
        saisir(f, "lst_PDyn", "4")
        saisir(f, "lst_riaplusdefavorise", "N")
        saisir(f, "lst_riaerp", "N")
    End Sub

    <Fact>
    Public Sub RIA_OpenEditValider_SavesAndTheListShowsTheRow()
        Dim l As frm_Materiels = listeMateriels(dossiers("RIA"))
        Dim f As frm_MaterielRIA = ouvrir(Of frm_MaterielRIA)(l, ria)
        Assert.Equal({"R1", "Hall", "RIA25", "6", "4", "N"}, textes(f, "fld_numExt", "lst_localisation", "lst_Type", "lst_PStatique", "lst_PDyn", "lst_riaplusdefavorise"))
        saisir(f, "lst_localisation", "Palier")
        cocher(f, "chk_riadif")
        cliquer(f, "Button2")
        Assert.True(f.IsDisposed)
        Assert.Equal("Palier", colonne(ria, "localisation"))
        Assert.True(CBool(colonne(ria, "ria_dif")))
        Assert.Contains(lignes(l, "grid_Materiels"), Function(r) r.StartsWith(ria & "|") AndAlso r.Contains("|Palier|RIA25|"))
    End Sub

    ' A RIA needs its pressures (unless not measurable), "+ défavorisé" and ERP, and the answers
    ' each of them shows when O; nothing is saved before.
    <Fact>
    Public Sub RIA_Valider_AsksForEachMissingAnswer()
        Dim f As frm_MaterielRIA = nouveau(Of frm_MaterielRIA)(listeMateriels(dossiers("RIA")))
        Using boxes As New MessageBoxes()
            saisir(f, "lst_Type", "RIA25:RIA DN 25")
            cliquer(f, "Button2")
            cocher(f, "chk_riapressionnm")
            cliquer(f, "Button2")
            Assert.False(ctl(Of Control)(f, "lst_riamanopresent").Visible)
            saisir(f, "lst_riaplusdefavorise", "O")
            saisir(f, "lst_riaerp", "O")
            Assert.True(ctl(Of Control)(f, "lst_riamanopresent").Visible AndAlso ctl(Of Control)(f, "fld_riasecondteste").Visible)
            cliquer(f, "Button2")
            saisir(f, "lst_riamanopresent", "N")
            cliquer(f, "Button2")
            Assert.Equal({"Vous devez préciser la pression statique", "Renseignez RIA le + défavorisé !", "Renseignez Mano présent !", "Renseignez second RIA testé !"}, boxes.Texts)
        End Using
        Assert.False(f.IsDisposed)
        Assert.Equal(1L, CLng(executer("select count(*) from bvlinvent where codeclient=@p0 and type='RIA25'", CLIENT)))
    End Sub

    ' "+" on a new record saves it first, then lists the operation; "-" removes the chosen one.
    <Fact>
    Public Sub RIA_Interventions_AddThenRemove()
        Dim f As frm_MaterielRIA = nouveau(Of frm_MaterielRIA)(listeMateriels(dossiers("RIA")))
        remplirRIA(f)
        saisir(f, "lst_articles", "Contrôle RIA:OPRIACTL")
        cliquer(f, "but_Add")
        Dim id As Long = f.lemateriel.idLInvent
        Assert.NotEqual(0L, id)
        Assert.Equal({"OPRIACTL|1"}, lignes(f, "grid_intervention").Select(Function(r) r.Substring(r.IndexOf("|") + 1)).ToArray())
        Assert.Equal(1L, CLng(executer("select count(*) from intervention where id_l_invent=@p0", id)))
        cliquer(f, "but_del")
        Assert.Empty(lignes(f, "grid_intervention"))
        Assert.Equal(0L, CLng(executer("select count(*) from intervention where id_l_invent=@p0", id)))
    End Sub

    ' The component opens on its parent's place, and is saved linked to it.
    <Fact>
    Public Sub RIA_SousComposant_IsSavedUnderItsParent()
        Dim l As frm_Materiels = listeMateriels(dossiers("RIA"))
        Dim f As frm_MaterielRIA = ouvrir(Of frm_MaterielRIA)(l, ria)
        menu(f, "Actions", "Créer un sous-composant").PerformClick()
        Dim c As frm_MaterielRIA = ouverte(Of frm_MaterielRIA)()
        Assert.NotSame(f, c)
        Assert.True(ctl(Of Label)(c, "lbl_comp").Visible)
        Assert.Equal({"B", "RDC", "Hall"}, textes(c, "lst_Batiment", "lst_Niveau", "lst_localisation"))
        remplirRIA(c)
        saisir(c, "fld_numExt", "R1-a")
        cliquer(c, "Button2")
        Dim enfant As Long = CLng(executer("select id_l_invent from bvlinvent where codeclient=@p0 and num_ext='R1-a'", CLIENT))
        Assert.True(CBool(colonne(enfant, "est_enfant")))
        Assert.Equal(colonne(ria, "id_unique"), colonne(enfant, "id_parent"))
        Assert.Contains(lignes(l, "grid_Materiels"), Function(r) r.StartsWith(enfant & "|N||N|R1-a|B|RDC|Hall|RIA25"))
    End Sub

    ' Valider + Nouveau saves, says so, and reopens the same screen on a new record that keeps the
    ' place and the RIA answers; its own save is a second row.
    <Fact>
    Public Sub RIA_ValiderNouveau_SavesThenStartsANewRecord()
        Dim f As frm_MaterielRIA = nouveau(Of frm_MaterielRIA)(listeMateriels(dossiers("RIA")))
        remplirRIA(f)
        saisir(f, "fld_numExt", "R2")
        saisir(f, "lst_localisation", "Quai")
        Using boxes As New MessageBoxes()
            cliquer(f, "Button3")
            Assert.Equal({"Matériel enregistré"}, boxes.Texts)
        End Using
        Assert.False(f.IsDisposed)
        Assert.True(f.newMateriel)
        Assert.Equal({"", "Quai", "6"}, textes(f, "fld_numExt", "lst_localisation", "lst_PStatique"))
        saisir(f, "lst_Type", "RIA25:RIA DN 25")
        saisir(f, "fld_numExt", "R3")
        Using boxes As New MessageBoxes()
            cliquer(f, "Button3")
        End Using
        Assert.Equal(2L, CLng(executer("select count(*) from bvlinvent where codeclient=@p0 and localisation='Quai' and num_ext in ('R2','R3')", CLIENT)))
    End Sub

    ' SDH keeps its central unit's reference, technology, controls and natural air and smoke.
    <Fact>
    Public Sub SDH_OpenEditValider_SavesItsOwnFields()
        Dim l As frm_Materiels = listeMateriels(dossiers("SDH"))
        Dim f As frm_MaterielSDH = ouvrir(Of frm_MaterielSDH)(l, sdh)
        Assert.Equal("SDHVOL", ctl(Of Control)(f, "lst_Type").Text)
        saisir(f, "lst_Ref", "R-200")
        saisir(f, "lst_Techno", "Pneumatique")
        saisir(f, "lst_ControleBatterie", "Fonctionne")
        saisir(f, "lst_AmeneeAir", "Grille")
        saisir(f, "lst_ExtracFumee", "Exutoire")
        cliquer(f, "but_sauver")
        Assert.True(f.IsDisposed)
        Assert.Equal({"R-200", "Pneumatique", "Fonctionne", "Grille", "Exutoire"}, {"reference", "technologie", "controlesigdefautbatt", "ameneeairnaturelle", "extractionfumeenaturelle"}.Select(Function(c) colonne(sdh, c)).ToArray())
        Assert.Contains(lignes(l, "grid_Materiels"), Function(r) r.StartsWith(sdh & "|N|O|N|1|B|RDC|Hall|SDHVOL"))
    End Sub

    ' Valider + Nouveau on a component saves it and starts the next component of the same parent.
    <Fact>
    Public Sub SDH_SousComposant_ValiderNouveau_StaysUnderTheParent()
        Dim f As frm_MaterielSDH = ouvrir(Of frm_MaterielSDH)(listeMateriels(dossiers("SDH")), sdh)
        menu(f, "Actions", "Créer un sous-composant").PerformClick()
        Dim c As frm_MaterielSDH = ouverte(Of frm_MaterielSDH)()
        For Each n In {"V1", "V2"}
            saisir(c, "lst_Type", "SDHVOL:Volet de désenfumage")
            saisir(c, "fld_numExt", n)
            Using boxes As New MessageBoxes()
                cliquer(c, "Button2")
                Assert.Equal({"Matériel enregistré"}, boxes.Texts)
            End Using
            Assert.True(ctl(Of Label)(c, "lbl_comp").Visible)
        Next
        Dim parent As Object = colonne(sdh, "id_unique")
        Assert.Equal(2L, CLng(executer("select count(*) from bvlinvent where codeclient=@p0 and num_ext in ('V1','V2') and est_enfant=1 and id_parent=@p1 and localisation='Hall'", CLIENT, parent)))
    End Sub

    ' A door saves its four checks with their remarks, and is marked as a fire door.
    <Fact>
    Public Sub PCF_OpenEditValider_SavesTheDoorsChecks()
        Dim l As frm_Materiels = listeMateriels(dossiers("PCF"))
        Dim f As frm_MaterielPCF = ouvrir(Of frm_MaterielPCF)(l, pcf)
        cocher(f, "chk_pcfok")
        cocher(f, "chk_groomok")
        saisir(f, "lst_poigneeokobs", "Poignée lâche")
        cocher(f, "chk_verif")
        cliquer(f, "but_sauver")
        Assert.True(f.IsDisposed)
        Assert.Equal({True, False, False, True, True, True}, {"pcfok", "poigneeok", "gacheok", "groomok", "verifie", "estpcf"}.Select(Function(c) CBool(colonne(pcf, c))).ToArray())
        Assert.Equal("Poignée lâche", colonne(pcf, "poigneeokobs"))
        Assert.Contains(lignes(l, "grid_Materiels"), Function(r) r.StartsWith(pcf & "|O|"))
    End Sub

    ' The column's check screen shows what is stored; its answers are saved with the column.
    <Fact>
    Public Sub CS_VerificationsOfTheColumn_AreSavedWithIt()
        Dim l As frm_Materiels = listeMateriels(dossiers("CS"))
        Dim f As frm_MaterielCS = ouvrir(Of frm_MaterielCS)(l, cs)
        Assert.Equal("3", ctl(Of Control)(f, "fld_nbpt40s").Text)
        cliquer(f, "Button3")
        Dim v As frm_MaterielCSChkC = ouverte(Of frm_MaterielCSChkC)()
        Assert.Equal("ZCS-RALIM65:Raccord d'alimentation 2x65", ctl(Of Control)(v, "lst_TypeRaccord").Text)
        cocher(v, "chk_AntiBellier")
        cocher(v, "chk_Hauteur080a150")
        saisir(v, "fld_StatiqueEpreuve", "12")
        saisir(v, "fld_DebitMini", "60")
        cliquer(v, "but_sauver")
        Assert.True(v.IsDisposed)
        saisir(f, "fld_nbpt65d", "2a")
        cliquer(f, "but_sauver")
        Assert.Equal({True, True, False}, {"cs_antibellier", "cs_hauteur080a150", "cs_presencebouchon"}.Select(Function(c) CBool(colonne(cs, c))).ToArray())
        Assert.Equal({"ZCS-RALIM65", "12", "60", "3", "0"}, {"cs_raccordalim", "cs_statiqueepreuve", "cs_dyndebitmin", "nbpt40s", "nbpt65d"}.Select(Function(c) CStr(colonne(cs, c))).ToArray())
    End Sub
    ' A new outlet starts with every check ticked; its own check screen and Valider + Nouveau save
    ' it under the column and start the next outlet.
    <Fact>
    Public Sub CS_SousComposant_HasItsOwnChecks()
        Dim f As frm_MaterielCS = ouvrir(Of frm_MaterielCS)(listeMateriels(dossiers("CS")), cs)
        menu(f, "Action", "Créer un sous-composant").PerformClick()
        Dim c As frm_MaterielCS = ouverte(Of frm_MaterielCS)()
        Assert.Equal("Niveau", ctl(Of Label)(c, "lbl_Niveau").Text)
        saisir(c, "lst_Type", "ZCS-RALIM65:Raccord d'alimentation 2x65")
        saisir(c, "fld_numExt", "P1")
        cliquer(c, "Button3")
        Dim v As frm_MaterielCSChkSC = ouverte(Of frm_MaterielCSChkSC)()
        Assert.True(ctl(Of CheckBox)(v, "chk_bouchon").Checked)
        ctl(Of CheckBox)(v, "chk_bouchon").Checked = False
        cliquer(v, "but_sauver")
        Using boxes As New MessageBoxes()
            cliquer(c, "Button2")
            Assert.Equal({"Sous-composant enregistré. Retour à la colonne"}, boxes.Texts)
        End Using
        Dim p1 As Long = CLng(executer("select id_l_invent from bvlinvent where codeclient=@p0 and num_ext='P1'", CLIENT))
        Assert.Equal(colonne(cs, "id_unique"), colonne(p1, "id_parent"))
        Assert.Equal({False, True, True}, {"cs_presencebouchon", "cs_presencechainette", "est_enfant"}.Select(Function(n) CBool(colonne(p1, n))).ToArray())
        Assert.True(c.newMateriel)
        Assert.Equal(cs, c.idMaterielParent)
    End Sub
    ' A new column starts with no reason chosen: saved unverified (Contrôle OK not ticked) with a
    ' repair quote, it is refused until a reason is chosen, and nothing is written.
    <Fact>
    Public Sub CS_New_QuoteWithoutReason_IsRefused()
        Dim f As frm_MaterielCS = nouveau(Of frm_MaterielCS)(listeMateriels(dossiers("CS")))
        Assert.False(ctl(Of CheckBox)(f, "chk_ControleOK").Checked)
        saisir(f, "lst_Type", "CSCOL:Colonne sèche")
        saisir(f, "fld_numExt", "C2")
        cocher(f, "chk_devis")
        Using boxes As New MessageBoxes()
            cliquer(f, "but_sauver")
            Assert.Equal({"Veuillez préciser la raison du système non fonctionnel"}, boxes.Texts)
        End Using
        Assert.False(f.IsDisposed)
        Assert.Equal(0L, CLng(executer("select count(*) from bvlinvent where codeclient=@p0 and num_ext='C2'", CLIENT)))
    End Sub
    ' "-" under a new column's interventions, which hold nothing yet, removes nothing.
    <Fact>
    Public Sub CS_New_RemoveWithNoIntervention_DoesNothing()
        Dim f As frm_MaterielCS = nouveau(Of frm_MaterielCS)(listeMateriels(dossiers("CS")))
        Dim avant As Long = CLng(executer("select count(*) from intervention"))
        cliquer(f, "but_del")
        Assert.Equal(avant, CLng(executer("select count(*) from intervention")))
    End Sub
    ' "+" on a new column whose save is refused (no type yet) stops at that message and stores no
    ' operation; once a type is chosen, Valider stores the column.
    <Fact>
    Public Sub CS_New_AddBeforeTheTypeIsChosen_StoresNothingUntilValider()
        Dim f As frm_MaterielCS = nouveau(Of frm_MaterielCS)(listeMateriels(dossiers("CS")))
        Dim avant As Long = CLng(executer("select count(*) from intervention"))
        saisir(f, "fld_numExt", "C3")
        saisir(f, "lst_articles", "Essai colonne:OPCSESS")
        Using boxes As New MessageBoxes()
            cliquer(f, "but_Add")
            Assert.Equal({"Type obligatoire"}, boxes.Texts)
        End Using
        Assert.Equal(avant, CLng(executer("select count(*) from intervention")))
        saisir(f, "lst_Type", "CSCOL:Colonne sèche")
        cliquer(f, "but_sauver")
        Assert.Equal(1L, CLng(executer("select count(*) from bvlinvent where codeclient=@p0 and num_ext='C3'", CLIENT)))
    End Sub
    ' A new component opens on its parent's place (a CS outlet on its column's, not on the default
    ' "Escalier"), and keeps it, or what is typed, when its boxes get the focus.
    <Fact>
    Public Sub SousComposant_KeepsItsPlace_WhenItsBoxesGetTheFocus()
        executer("update bvlinvent set localisation='Gaine' where id_l_invent=@p0", cs)
        For Each ecran In {Tuple.Create("RIA", ria, "Actions", "RDC|Hall"), Tuple.Create("SDH", sdh, "Actions", "RDC|Hall"),
                           Tuple.Create("PCF", pcf, "Actions", "RDC|Hall"), Tuple.Create("CS", cs, "Action", "5|Gaine")}
            Dim f As Form = ouvrir(Of Form)(listeMateriels(dossiers(ecran.Item1)), ecran.Item2)
            menu(f, ecran.Item3, "Créer un sous-composant").PerformClick()
            Dim c As Form = ouverte(Of Form)()
            Assert.NotSame(f, c)
            Dim boites() As String = {"lst_Batiment", "lst_Niveau", "lst_localisation"}
            For Each nom In boites
                focus(c, nom)
            Next
            Assert.Equal(ecran.Item1 & "|B|" & ecran.Item4, ecran.Item1 & "|" & String.Join("|", textes(c, boites)))
            saisir(c, "lst_localisation", "Quai")
            focus(c, "lst_localisation")
            Assert.Equal("Quai", ctl(Of Control)(c, "lst_localisation").Text)
        Next
    End Sub

    ' An operation typed as its bare code, with no "label:" before it, is added under that code; a
    ' quantity answered with letters leaves the quantity as it was.
    <Fact>
    Public Sub Interventions_BareCodeIsAdded_LettersForAQuantityIgnored()
        For Each ecran In {Tuple.Create("RIA", ria), Tuple.Create("SDH", sdh), Tuple.Create("CS", cs)}
            Dim f As Form = ouvrir(Of Form)(listeMateriels(dossiers(ecran.Item1)), ecran.Item2)
            saisir(f, "lst_articles", "OPTEST")
            cliquer(f, "but_Add")
            Assert.Equal(ecran.Item1 & " 1", ecran.Item1 & " " & CLng(executer("select count(*) from intervention where id_l_invent=@p0 and art_code='OPTEST'", ecran.Item2)))
        Next
        Using New InputBoxes("deux")
            GetType(Control).GetMethod("OnDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(ctl(Of DataGrid)(ouverte(Of frm_MaterielCS)(), "grid_intervention"), {EventArgs.Empty})
        End Using
        Assert.Equal(1L, CLng(executer("select quantity from intervention where id_l_invent=@p0 and art_code='OPTEST'", cs)))
    End Sub

    ' A blank or mistyped commissioning year is saved as 0.
    <Fact>
    Public Sub Annee_BlankOrLetters_IsSavedAs0()
        For Each ecran In {Tuple.Create("RIA", ria, "", "Button2"), Tuple.Create("SDH", sdh, "deux mille", "but_sauver")}
            Dim f As Form = ouvrir(Of Form)(listeMateriels(dossiers(ecran.Item1)), ecran.Item2)
            saisir(f, "lst_MiseEnService", ecran.Item3)
            cliquer(f, ecran.Item4)
            Assert.True(f.IsDisposed)
            Assert.Equal(0L, CLng(colonne(ecran.Item2, "mise_en_service")))
        Next
    End Sub

    ' Two pieces of equipment created within the same second get unique ids of their own, which
    ' their components are linked by.
    <Fact>
    Public Sub NouveauxMateriels_InTheSameSecond_HaveTheirOwnUniqueIds()
        Dim a As New clsMateriel With {.codeClient = CLIENT, .codeAdresse = "001", .typeMateriel = "RIA25"}
        Dim b As New clsMateriel With {.codeClient = CLIENT, .codeAdresse = "001", .typeMateriel = "RIA25"}
        Assert.True(a.sauverNouveau() AndAlso b.sauverNouveau())
        Assert.NotEqual(colonne(a.idLInvent, "id_unique"), colonne(b.idLInvent, "id_unique"))
    End Sub

    ' The inlet is stored as its article code and shown as its list entry; a column with none
    ' shows none and keeps none.
    <Fact>
    Public Sub CSChkC_ShowsTheStoredInlet_OrNone()
        For Each raccord In {"ZCS-RALIM65", ""}
            Dim m As New clsMateriel With {.CSRaccordAlimentation = raccord}
            Dim v As New frm_MaterielCSChkC()
            v.afficher(m)
            Assert.Equal(If(raccord = "", "", raccord & ":Raccord d'alimentation 2x65"), ctl(Of Control)(v, "lst_TypeRaccord").Text)
            cliquer(v, "but_sauver")
            Assert.Equal(raccord, m.CSRaccordAlimentation)
        Next
    End Sub

    ' Every trade's own fields go to the database and come back; a load reads a missing date as
    ' 30/12/1899, and a save keeps the record's unique id.
    <Fact>
    Public Sub Materiel_TradeFields_SavedThenLoaded()
        Dim m As New clsMateriel With {.codeClient = CLIENT, .codeAdresse = "001", .typeMateriel = "RIA25", .miseEnService = 2020,
            .riaplusdefavorise = "O", .riamanopresent = "N", .riaerp = "O", .riasecondteste = "R7", .pressionStatique = "6", .pressionDynamique = "4",
            .riaType = "Pivotant", .riaTuyau = True, .riaAxe = "Fuite", .riaMano = "SO", .pressionSimultane = "3", .riaPressionNonMesurable = True,
            .reference = "R-200", .technologie = "Pneumatique", .controleSignalisationDefautAlarme = "Fonctionne", .ameneeAirNaturelle = "Grille",
            .PCFOK = True, .gacheOKObservations = "Gâche usée", .estPCF = True,
            .CSAntiBellier = True, .CSRaccordAlimentation = "ZCS-RALIM65", .CSDynPressionRaccord = "7", .CSNbPE65d = 4, .raisonDevis = "Matériel hors service"}
        Assert.True(m.sauverNouveau())
        Dim idUnique As String = m.idUnique
        m.riaMano = "O"
        m.CSNbPE65d = 5
        Assert.True(m.sauver())

        Dim r As New clsMateriel()
        Assert.True(r.charger(m.idLInvent))
        Assert.Equal({"O", "N", "O", "R7", "6", "4", "Pivotant", "Fuite", "O", "3", "R-200", "Pneumatique", "Fonctionne", "Grille", "Gâche usée", "ZCS-RALIM65", "7", "Matériel hors service", idUnique},
                     {r.riaplusdefavorise, r.riamanopresent, r.riaerp, r.riasecondteste, r.pressionStatique, r.pressionDynamique, r.riaType, r.riaAxe, r.riaMano, r.pressionSimultane,
                      r.reference, r.technologie, r.controleSignalisationDefautAlarme, r.ameneeAirNaturelle, r.gacheOKObservations, r.CSRaccordAlimentation, r.CSDynPressionRaccord, r.raisonDevis, r.idUnique})
        Assert.Equal({True, False, True, True, True, True, False}, {r.riaTuyau, r.riaVanne, r.riaPressionNonMesurable, r.PCFOK, r.estPCF, r.CSAntiBellier, r.CSPasTraversant})
        Assert.Equal(5L, r.CSNbPE65d)

        executer("update bvlinvent set date_der_ver=null, dateprestation=null where id_l_invent=@p0", m.idLInvent)
        Assert.True(r.charger(m.idLInvent))
        Assert.Equal(New Date(1899, 12, 30), r.dateDerniereVerification)
        Assert.Equal(New Date(1899, 12, 30), r.datePrestation)
    End Sub

    ' An operation is added, found again by its id, its quantity changed, then deleted; one that
    ' is gone can no longer be saved.
    <Fact>
    Public Sub Intervention_AddedChangedDeleted()
        Dim i As New clsIntervention With {.idMateriel = ria, .codeArticle = "OPRIACTL", .quantite = 1}
        Assert.True(i.sauverNouveau())
        Dim id As Long = CLng(executer("select max(id_intervention) from intervention where id_l_invent=@p0", ria))
        Dim r As New clsIntervention()
        Assert.True(r.charger(id))
        Assert.Equal({ria.ToString(), "OPRIACTL", "1"}, {r.idMateriel.ToString(), r.codeArticle, r.quantite.ToString()})
        r.quantite = 3
        Assert.True(r.sauver())
        Assert.Equal(3L, CLng(executer("select quantity from intervention where id_intervention=@p0", id)))
        r.delete()
        Assert.False(New clsIntervention().charger(id))
        Assert.False(r.sauver())
    End Sub
End Class
