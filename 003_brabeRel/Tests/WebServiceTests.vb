Imports System.Data.SqlServerCe
Imports System.IO.Compression

''' <summary>
''' The jobs that talk to head office, run from the screens against the head-office stand-in:
''' Initialisation Bases, Sauvegarde, LogAction, Ajouter, Supprimer, Envoyer si validé.
''' Head office knows clients 41100001 (free, addresses 001 and 002) and 41100003 (blocked).
''' </summary>
Public Class WebServiceTests
    Implements IClassFixture(Of HeadOfficeFixture), IDisposable

    ''' <summary>
    ''' These two clients are wiped locally, given a tiers row and address 001, then unlocked at
    ''' head office before every test, because xUnit builds a new instance of the class for each
    ''' test.
    ''' </summary>
    Private Const LIBRE As String = "41100001"
    Private Const BLOQUE As String = "41100003"
    ''' <summary>
    ''' A second terminal name used to hold a lock that this machine does not own, or to ask head
    ''' office whether this machine holds one.
    ''' </summary>
    Private Const AUTRE_PDA As String = "PDA-AUTRE"
    ''' <summary>
    ''' This machine's name is the terminal every test expects in head office's lock holder and
    ''' action log.
    ''' </summary>
    Private ReadOnly imei As String = OpenNETCF.Environment2.MachineName

    ''' <summary>
    ''' The unlocks cover both terminals and both the EXT and TOUS trades, so a lock left by an
    ''' earlier or failed test cannot refuse the next one.
    ''' </summary>
    Public Sub New()
        SQLCE.connstrShared = "Data Source=\braberel.sdf"
        ouvrirBase()
        For Each client In {LIBRE, BLOQUE}
            effacerClient(client)
            executer("insert into tiers (pcf_code, pcf_rs) values (@p0, @p1)", client, "Client " & client)
            executer("insert into adresses (adr_tbl, adr_code, adr_numero, adr_title, adr_rs2, adr_cp, adr_ville) values ('PCF', @p0, '001', 'Site', 'Principal', '69002', 'Lyon')", client)
            For Each terminal In {imei, AUTRE_PDA}
                For Each metier In {"EXT", "TOUS"}
                    ' The answer is not checked, so unlocking a client that holds no lock does not
                    ' stop the setup.
                    verrou("UNLOCK", client, terminal, metier)
                Next
            Next
        Next
    End Sub

    ''' <summary>
    ''' Runs after each test, so every test opens the shared database afresh in the constructor.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        fermer()
    End Sub

    ' Asks head office about the lock of the client's address 001 for a trade; gives the answer and
    ' the holder it tells.
    Private Shared Function verrou(ByVal action As String, ByVal client As String, ByVal terminal As String, ByVal metier As String) As String
        ' The service fills info with the holder it reports, and it is passed along with the
        ' Boolean answer.
        Dim info As String = ""
        Dim ok As Boolean = New servLockCustomer.lockCustomer().doLockCustomer(action, client, "001", terminal, info, metier)
        ' A Boolean joined with & becomes "True" or "False", so a free client reads exactly "True
        ' " with a trailing space, and a held lock reads like "False terminal PDA-AUTRE …".
        Return ok & " " & info
    End Function

    ' Rows of a query run at head office, unpacked as the program unpacks them.
    Private Shared Function siege(ByVal sql As String) As DataTable
        ' The service answers with gzip-compressed DataSet XML, which is unpacked here the same
        ' way the program unpacks it.
        Dim data() As Byte = New servDownload.Download().DownloadFile("e:\belvozo\Download\test.txt", sql, "TEST")
        Dim ds As New DataSet()
        ds.ReadXml(New GZipStream(New MemoryStream(data), CompressionMode.Decompress))
        ' A query that yields no table gives an empty DataTable, so a caller sees a count of 0
        ' rather than a missing table.
        Return If(ds.Tables.Count > 0, ds.Tables(0), New DataTable())
    End Function

    ' Last line of head office's action log.
    Private Shared Function derniereAction() As String
        ' The log is tab-separated, so tests match its trailing fields with EndsWith. Last throws
        ' if the log is still empty.
        Return File.ReadAllLines(Path.Combine(HeadOfficeFixture.DataDir, "logaction.log")).Last()
    End Function

    ' Ajouter from the list of dossiers: client, its address 001 and one trade, then Télécharger.
    Private Shared Sub ajouter(ByVal client As String, ByVal metier As String)
        Dim l As frm_Dossiers = listeDossiers(0)
        menu(l, "Actions", "Ajouter").PerformClick()
        Dim a As frm_AddDossier = ouverte(Of frm_AddDossier)()
        ' The client is picked by its code, so it must appear among the combo's values. The trade
        ' is picked by the list text ending in ":" and the trade code, for example ":EXT". First
        ' throws if no entry matches.
        ctl(Of ComboBox)(a, "lst_Client").SelectedValue = client
        ctl(Of ComboBox)(a, "lst_Adresse").SelectedIndex = 0
        ctl(Of ListView)(a, "lst_metier").Items.Cast(Of ListViewItem)().First(Function(i) i.Text.EndsWith(":" & metier)).Checked = True
        ctl(Of Button)(a, "Button2").PerformClick()
    End Sub

    Private Function dossierLocal(ByVal client As String, ByVal statut As String) As Long
        ' Assigning to the function's name sets its return value, so the id from nouveauDossier is
        ' also what the update below targets.
        dossierLocal = nouveauDossier(client, "001", statut, New Date(2024, 6, 3), "EXT")
        ' DOC1 is the reference that the send test later finds on every row of the uploaded
        ' equipment file.
        executer("update dossiertech set code_docref='DOC1', livraison=0, modeintervention=0, installationbonfonctionnement=1, installationconforme=1 where id_dossier=@p0", dossierLocal)
    End Function

    <Fact>
    Public Sub InitialisationBases_LoadsEveryReferenceTable()
        ' Emptying one table first means its count and its '2e étage' row can only match if
        ' Initialisation Bases really reloaded it.
        executer("delete from lst_niveau")
        Dim f As New frm_Main()
        Using boxes As New MessageBoxes()
            menu(f, "Fichier", "Outils", "Initialisation Bases").PerformClick()
            Assert.Equal({"Terminé"}, boxes.Texts)
        End Using
        ' Each entry is "local table:head-office table". For example
        ' "lst_niveau:spec10_lst_niveau" compares the local count with the row count of
        ' dbo.spec10_lst_niveau.
        For Each t In {"articles:dbo_articles", "lst_niveau:spec10_lst_niveau", "lst_marque:spec10_lst_marque", "lst_type:spec10_lst_type",
                       "lst_raison:spec10_lst_raison", "lst_annee:spec10_lst_annee", "metiers:spec13_metiers", "lst_libelle:spec13_lst_libelle",
                       "lst_libelle_obs:spec13_libelle_obs", "lst_sfamille:spec13_lst_sfamille"}
            Dim noms() As String = t.Split(":"c)
            ' Prefixing both sides with the entry makes a failed comparison name the table that
            ' differs.
            Assert.Equal(t & "=" & siege("select * from dbo." & noms(1)).Rows.Count, t & "=" & CLng(executer("select count(*) from " & noms(0))))
        Next
        Assert.Equal(1L, CLng(executer("select count(*) from lst_niveau where leniveau='2e étage'")))
        ' Both the stored majbase date and the date shown on the main screen must be today after
        ' the load.
        Assert.Equal(Today, CDate(executer("select majbase from paramtech where id_param=1")).Date)
        Assert.Equal(Today, CDate(ctl(Of Label)(f, "lbl_DateBases").Text).Date)
        ' The logged line ends with the terminal, two empty fields, the action and its result.
        Assert.EndsWith(imei & vbTab & vbTab & "INIT-BASES" & vbTab & "END-SUCCESS", derniereAction())
    End Sub

    <Fact>
    Public Sub Sauvegarde_UploadsTheDatabase()
        Dim f As New frm_Main()
        ' The start time is taken one second early, so a file written in the same second still
        ' counts as this upload.
        Dim avant As Date = Now.AddSeconds(-1)
        Using boxes As New MessageBoxes()
            menu(f, "Fichier", "Outils", "Sauvegarde").PerformClick()
            Assert.Equal({"Sauvegarde envoyée"}, boxes.Texts)
        End Using
        ' The newest belvozo-*.sdf in this terminal's upload folder is taken as the one just sent.
        ' Last throws if the folder holds none.
        Dim envoi As FileInfo = New DirectoryInfo(Path.Combine(HeadOfficeFixture.DataDir, "belvozo", "Upload", imei)).GetFiles("belvozo-*.sdf").OrderBy(Function(x) x.LastWriteTime).Last()
        Assert.True(envoi.LastWriteTime >= avant)
        ' The upload must be a byte-for-byte copy of the local database file.
        Assert.Equal(File.ReadAllBytes("/braberel.sdf"), File.ReadAllBytes(envoi.FullName))
    End Sub

    <Fact>
    Public Sub LogAction_IsWrittenAtHeadOffice()
        menu(New frm_Main(), "Fichier", "Outils", "LogAction").PerformClick()
        ' The entry is sent with fixed fields: client 41100002, address 001, this terminal, trade
        ' TOUS, SEND-DOSSIER and START.
        Assert.EndsWith(String.Join(vbTab, {"41100002", "001", imei, "TOUS", "SEND-DOSSIER", "START"}), derniereAction())
    End Sub

    <Fact>
    Public Sub Ajouter_FreeClient_DownloadsTheTradesEquipmentAndLocks()
        Using boxes As New MessageBoxes()
            ajouter(LIBRE, "EXT")
            ' A successful download shows no message at all.
            Assert.Empty(boxes.Texts)
        End Using
        Assert.Equal(1L, CLng(executer("select count(*) from dossiertech where codeclient=@p0 and code_adresse='001' and code_metier='EXT' and statut_dossier='PENDING'", LIBRE)))
        ' the site's extinguishers with their bar codes, not its lighting unit nor the other address's equipment
        Dim siegeCbar As DataTable = siege("select bv.CBAR from dbo.dbo_spec06_bv_l_invent bv, dbo_articles art where bv.codeclient='" & LIBRE & "' and bv.code_adresse='001' and art.far_code='EXT' and bv.type=art.art_code order by bv.CBAR")
        ' The local bar codes are read straight through SqlCe, sorted the same way as head
        ' office's list, so the two arrays compare element by element.
        Dim ds As New DataSet()
        Dim cmd As SqlCeCommand = SQLCE.dbShared.CreateCommand()
        cmd.CommandText = "select cbar from bvlinvent where codeclient=@p0 order by cbar"
        cmd.Parameters.AddWithValue("@p0", LIBRE)
        Call New SqlCeDataAdapter(cmd).Fill(ds)
        Assert.Equal(siegeCbar.Rows.Cast(Of DataRow)().Select(Function(r) r(0).ToString()).ToArray(), ds.Tables(0).Rows.Cast(Of DataRow)().Select(Function(r) r(0).ToString()).ToArray())
        Assert.Equal(2, siegeCbar.Rows.Count)
        ' Asked from the other terminal for any trade ("*"), the client now reads as locked by
        ' this machine.
        Assert.StartsWith("False terminal " & imei, verrou("ISNOTLOCKED", LIBRE, AUTRE_PDA, "*"))
        Assert.EndsWith(vbTab & "GET-DOSSIER" & vbTab & "SUCCESS", derniereAction())
    End Sub

    <Fact>
    Public Sub Ajouter_BlockedClient_IsRefused()
        Using boxes As New MessageBoxes()
            ajouter(BLOQUE, "EXT")
            Assert.Equal({"Dossier non disponible : Compte client bloqué en compta."}, boxes.Texts)
        End Using
        Assert.Equal(0L, CLng(executer("select count(*) from dossiertech where codeclient=@p0", BLOQUE)))
        ' A refused client is left unlocked: "True " with no holder.
        Assert.Equal("True ", verrou("ISNOTLOCKED", BLOQUE, AUTRE_PDA, "*"))
    End Sub

    <Fact>
    Public Sub Ajouter_ClientLockedByAnotherTerminal_IsRefused()
        ' A TOUS lock held elsewhere is enough to refuse an EXT download.
        Assert.Equal("True ", verrou("LOCK", LIBRE, AUTRE_PDA, "TOUS"))
        Using boxes As New MessageBoxes()
            ajouter(LIBRE, "EXT")
            Assert.Equal(1, boxes.Texts.Count)
            ' Only the start of the message is fixed; the text after "depuis " is not checked.
            Assert.StartsWith("Dossier non disponible : verrou existant (terminal " & AUTRE_PDA & " depuis ", boxes.Texts(0))
        End Using
        Assert.Equal(0L, CLng(executer("select count(*) from dossiertech where codeclient=@p0", LIBRE)))
    End Sub

    ' With the download service out of reach, the dossier is not created, the client is not locked
    ' and the failure is what head office logs; "+" keeps the client it could not download again.
    <Fact>
    Public Sub Ajouter_DownloadFails_NothingIsLockedOrLost()
        ' The download service's address stays cut until the end of this block, while the lock
        ' service stays reachable.
        Using New Coupure(New servDownload.Download().Url)
            Using boxes As New MessageBoxes()
                ajouter(LIBRE, "EXT")
                Assert.Equal(1, boxes.Texts.Count)
            End Using
            Assert.Equal(0L, CLng(executer("select count(*) from dossiertech where codeclient=@p0", LIBRE)))
            ' The client must stay unlocked even though the download service was never reached.
            Assert.Equal("True ", verrou("ISNOTLOCKED", LIBRE, AUTRE_PDA, "*"))
            Assert.DoesNotContain("SUCCESS", derniereAction())
            ' The input prompt is answered with the client code. Button3 is the "+" that adds it
            ' again.
            Using boxes As New MessageBoxes(), saisies As New InputBoxes(LIBRE)
                menu(listeDossiers(0), "Actions", "Ajouter").PerformClick()
                ctl(Of Button)(ouverte(Of frm_AddDossier)(), "Button3").PerformClick()
                Assert.Equal(1, boxes.Texts.Count)
            End Using
            ' Exactly one tiers row and one address row remain, so the failed attempts neither
            ' lost nor duplicated the client.
            Assert.Equal(1L, CLng(executer("select count(*) from tiers where pcf_code=@p0", LIBRE)))
            Assert.Equal(1L, CLng(executer("select count(*) from adresses where adr_code=@p0", LIBRE)))
        End Using
    End Sub

    <Fact>
    Public Sub Supprimer_UnlocksThenDeletes()
        Dim id As Long = dossierLocal(LIBRE, "OPENED")
        verrou("LOCK", LIBRE, imei, "EXT")
        ' "Yes" answers the delete confirmation. The test then checks that the lock was released
        ' and the dossier removed.
        Using boxes As New MessageBoxes("Yes")
            menu(listeDossiers(id), "Actions", "Supprimer").PerformClick()
            Assert.Equal({"Etes-vous sûr de vouloir supprimer ?"}, boxes.Texts)
        End Using
        Assert.Equal(0L, CLng(executer("select count(*) from dossiertech where id_dossier=@p0", id)))
        Assert.Equal("True ", verrou("ISNOTLOCKED", LIBRE, AUTRE_PDA, "EXT"))
        Assert.EndsWith(vbTab & "DEL-DOSSIER" & vbTab & "SUCCESS", derniereAction())
    End Sub

    <Fact>
    Public Sub Supprimer_LockHeldByAnotherTerminal_KeepsTheDossier()
        Dim id As Long = dossierLocal(LIBRE, "OPENED")
        verrou("LOCK", LIBRE, AUTRE_PDA, "EXT")
        Using boxes As New MessageBoxes("Yes")
            menu(listeDossiers(id), "Actions", "Supprimer").PerformClick()
            ' The confirmation comes first and the unlock error second. The dossier is kept
            ' because the unlock failed.
            Assert.Equal(2, boxes.Texts.Count)
            Assert.StartsWith("Erreur lors du déverrouillage : terminal " & AUTRE_PDA, boxes.Texts(1))
        End Using
        Assert.Equal(1L, CLng(executer("select count(*) from dossiertech where id_dossier=@p0", id)))
    End Sub

    <Fact>
    Public Sub EnvoyerSiValide_UploadsTheFilesThenPurges()
        Dim id As Long = dossierLocal(LIBRE, "VALIDATED")
        ' Two verified extinguishers go under the client. Only the last one inserted (max id) gets
        ' the OPEXTVER operation.
        For Each type In {"EXP6", "EXE6"}
            executer("insert into bvlinvent (codeclient, code_adresse, type, localisation, verifie, est_enfant) values (@p0, '001', @p1, 'Hall', 1, 0)", LIBRE, type)
        Next
        executer("insert into intervention (id_l_invent, art_code, quantity) values (@p0, 'OPEXTVER', 1)", CLng(executer("select max(id_l_invent) from bvlinvent where codeclient=@p0", LIBRE)))
        verrou("LOCK", LIBRE, imei, "EXT")
        Using boxes As New MessageBoxes()
            menu(listeDossiers(id), "Actions", "Envoyer si validé").PerformClick()
            ctl(Of Button)(ouverte(Of frm_SendDossier)(), "but_envoyer").PerformClick()
            Assert.Equal({"Transfert réussi"}, boxes.Texts)
        End Using
        ' Both sent files share this prefix: dossiervalide, the trade, the client and the address,
        ' then _bvl or _interv.
        Dim dossier As String = Path.Combine(HeadOfficeFixture.DataDir, "belvozo", "Upload", imei, "dossiervalide_EXT_" & LIBRE & "_001")
        Dim recu As New DataSet()
        recu.ReadXml(New GZipStream(File.OpenRead(dossier & "_bvl.txt.gz"), CompressionMode.Decompress))
        ' The types are sorted before comparing, so the order of rows in the file does not matter.
        Assert.Equal({"EXE6", "EXP6"}, recu.Tables(0).Rows.Cast(Of DataRow)().Select(Function(r) r("type").ToString()).OrderBy(Function(x) x).ToArray())
        Assert.Equal("DOC1", recu.Tables(0).Rows(0)("code_docref").ToString())
        recu = New DataSet()
        recu.ReadXml(New GZipStream(File.OpenRead(dossier & "_interv.txt.gz"), CompressionMode.Decompress))
        Assert.Equal("OPEXTVER", recu.Tables(0).Rows(0)("art_code").ToString())
        ' After a successful send, the client's local equipment and the dossier are both purged
        ' and the lock is released.
        Assert.Equal(0L, CLng(executer("select count(*) from bvlinvent where codeclient=@p0", LIBRE)))
        Assert.Equal(0L, CLng(executer("select count(*) from dossiertech where id_dossier=@p0", id)))
        Assert.Equal("True ", verrou("ISNOTLOCKED", LIBRE, AUTRE_PDA, "EXT"))
    End Sub

    ' Sent and purged: an unlock that cannot reach head office does not turn that into an error.
    <Fact>
    Public Sub EnvoyerSiValide_UnlockFails_StillReportsTheTransfer()
        Dim id As Long = dossierLocal(LIBRE, "VALIDATED")
        executer("insert into bvlinvent (codeclient, code_adresse, type, localisation, verifie, est_enfant) values (@p0, '001', 'EXP6', 'Hall', 1, 0)", LIBRE)
        ' Only the lock service is cut here. The upload and the action log stay reachable, so the
        ' send itself succeeds and is logged.
        Using coupure As New Coupure(New servLockCustomer.lockCustomer().Url), boxes As New MessageBoxes()
            menu(listeDossiers(id), "Actions", "Envoyer si validé").PerformClick()
            ctl(Of Button)(ouverte(Of frm_SendDossier)(), "but_envoyer").PerformClick()
            Assert.Equal({"Transfert réussi"}, boxes.Texts)
        End Using
        Assert.Equal(0L, CLng(executer("select count(*) from dossiertech where id_dossier=@p0", id)))
        Assert.EndsWith(vbTab & "SEND-DOSSIER" & vbTab & "SUCCESS", derniereAction())
    End Sub

End Class
