Imports System.Net.Sockets
Imports System.Text.RegularExpressions

''' <summary>
''' Transmettre au client, from the list of dossiers: the visit report, as CSV or HTML, mailed to the
''' client through mail.sender.example, which a mail receiver of the test's own (stubs/MailReceiver)
''' answers; the send is logged at head office. Data of its own (client SENDCL01, an extinguisher
''' dossier) in the shared local database.
''' </summary>
Public Class SendToClientTests
    Implements IClassFixture(Of HeadOfficeFixture), IDisposable

    Private Const CLIENT As String = "SENDCL01"
    Private ReadOnly idDossier As Long
    ''' <summary>
    ''' A new folder path under the temporary folder. The receiver writes each message it gets there
    ''' as a .eml file, recu reads it, and Dispose deletes the folder.
    ''' </summary>
    Private ReadOnly recus As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString())
    ''' <summary>
    ''' Field initializers run for each test before the constructor body. The receiver listens on
    ''' port 25 until Dispose stops it, and because tests do not run in parallel, only one test
    ''' holds the port at a time.
    ''' </summary>
    Private ReadOnly receiver As TcpListener = MailReceiver.Program.Start(25, recus)

    ' Two extinguishers and one lighting unit at address 001, and an EXT dossier for the address.
    Public Sub New()
        ' This is the shared database, not a temporary one. Rows from earlier runs may remain,
        ' which is why effacerClient runs before the inserts.
        SQLCE.connstrShared = "Data Source=\braberel.sdf"
        ouvrirBase()
        effacerClient(CLIENT)
        executer("insert into tiers (pcf_code, pcf_rs, pcf_email) values (@p0, 'Envoi Essai', 'contact@sendcl.example')", CLIENT)
        executer("insert into adresses (adr_tbl, adr_code, adr_numero, adr_rs, adr_rue, adr_comp, adr_cp, adr_ville, adr_rs2, adr_url) values ('PCF', @p0, '001', 'Envoi Essai', '3 rue du Rapport', 'BP 9', '69003', 'Lyon', 'Entrepôt', 'www.sendcl.example')", CLIENT)
        ' Each array gives, in order: number, level, place, make, year, type and epreuve_dch.
        ' BAES-01 has a type other than the two extinguishers and appears in neither report.
        ' EXT-002 is inserted first yet comes second in both reports.
        For Each m In {New Object() {"EXT-002", "Niveau 1", "Couloir", "Desautel", 2020, "EXE6", ""},
                       New Object() {"EXT-001", "Niveau 0", "Hall", "Sicli", 2019, "EXP6", "2029"},
                       New Object() {"BAES-01", "Niveau 0", "Hall", "Luminox", 2021, "BAESEVAC", ""}}
            ' CLIENT is put in front of each array so that it becomes @p0.
            executer("insert into bvlinvent (codeclient, code_adresse, num_ext, batiment, niveau, localisation, marque, mise_en_service, type, epreuve_dch, est_enfant) values (@p0, '001', @p1, 'Bât A', @p2, @p3, @p4, @p5, @p6, @p7, 0)", New Object() {CLIENT}.Concat(m).ToArray())
        Next
        idDossier = nouveauDossier(CLIENT, "001", "VALIDATED", New Date(2024, 5, 2, 10, 0, 0), "EXT")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' No folder is given, so the shared database file stays.
        fermer()
        receiver.Stop()
        Directory.Delete(recus, True)
    End Sub

    ' The sending screen as "Transmettre au client" opens it on this test's dossier.
    Private Function envoi() As frm_SendToClient
        Using boxes As New MessageBoxes()
            ' listeDossiers selects this dossier's row before the menu is clicked.
            menu(listeDossiers(idDossier), "Actions", "Transmettre au client").PerformClick()
            Assert.Empty(boxes.Texts)
        End Using
        Return ouverte(Of frm_SendToClient)()
    End Function

    ' Clicks Envoyer; gives the texts of the message boxes shown.
    Private Shared Function envoyer(ByVal f As frm_SendToClient) As List(Of String)
        Using boxes As New MessageBoxes()
            ctl(Of Button)(f, "Button1").PerformClick()
            ' Texts is returned from inside the Using, so it holds the boxes shown during the
            ' click. Dispose then stops the timer.
            Return boxes.Texts
        End Using
    End Function

    ' The one message received: its headers and the text of the attached file of that name.
    Private Function recu(ByVal fichier As String) As String()
        ' Single fails unless exactly one message was received.
        Dim eml As String = File.ReadAllText(Directory.GetFiles(recus, "*.eml").Single())
        ' After the attachment's filename, the pattern skips lazily to the first blank line that
        ' ends the part headers, then captures the base64 lines that follow.
        Dim piece As Match = Regex.Match(eml, "filename=""?" & Regex.Escape(fichier) & "[\s\S]*?\r\n\r\n([A-Za-z0-9+/=\r\n]+)")
        Assert.True(piece.Success, eml)
        Dim contenu As New StreamReader(New MemoryStream(Convert.FromBase64String(piece.Groups(1).Value)))
        ' Element 0 is the message headers, up to the first blank line. Element 1 is the decoded
        ' text of the attachment.
        Return {eml.Substring(0, eml.IndexOf(vbCrLf & vbCrLf)), contenu.ReadToEnd()}
    End Function

    <Fact>
    Public Sub Csv_MailsTheTradesEquipment_AndLogsTheSend()
        Dim f As frm_SendToClient = envoi()
        Assert.Equal("contact@sendcl.example", ctl(Of TextBox)(f, "fld_email").Text)
        Assert.Equal({"Message envoyé"}, envoyer(f))
        Dim message() As String = recu("rapport.csv")
        Assert.Contains("To: contact@sendcl.example", message(0))
        Assert.Contains("Subject: Exemple Services - Envoi de votre rapport de visite", message(0))
        ' Blank lines are dropped. The type column shows the type's label, and the 2029 of EXT-001
        ' goes to the VD/VQ column.
        Assert.Equal({"Adresse d'intervention (001) : Envoi Essai 3 rue du Rapport-BP 9 69003 Lyon ;;;;;;;",
                      "No matériel;Bâtiment;Niveau;Localisation;Marque;Mise en service;Type;VD/VQ;",
                      "EXT-001;Bât A;Niveau 0;Hall;Sicli;2019;Extincteur poudre 6 kg;2029;",
                      "EXT-002;Bât A;Niveau 1;Couloir;Desautel;2020;Extincteur eau 6 L;;"},
                     message(1).Split({vbCrLf, vbLf}, StringSplitOptions.RemoveEmptyEntries))
        ' The last line of the head-office log must end with the tab-separated client, address,
        ' device name, trade, action and the address mailed.
        Assert.EndsWith(String.Join(vbTab, {CLIENT, "001", OpenNETCF.Environment2.MachineName, "EXT", "SEND-RAP", "contact@sendcl.example"}),
                        File.ReadAllLines(Path.Combine(HeadOfficeFixture.DataDir, "logaction.log")).Last())
    End Sub

    <Fact>
    Public Sub Html_MailsTheTemplateFilledWithTheTradesEquipment()
        Dim f As frm_SendToClient = envoi()
        ctl(Of TextBox)(f, "fld_email").Text = "rapport@sendcl.example"
        ctl(Of RadioButton)(f, "chk_html").Checked = True
        Assert.Equal({"Message envoyé"}, envoyer(f))
        Dim message() As String = recu("rapport.html")
        Assert.Contains("To: rapport@sendcl.example", message(0))
        Assert.Contains("Client : SENDCL01 - Adresse : 001 - Métier : EXT", message(1))
        ' The address's second name and its web address are separated by a line break.
        Assert.Matches("Entrepôt<br>\s*www\.sendcl\.example", message(1))
        ' The 61-pixel cells hold the equipment numbers, in number order.
        Assert.Equal({"EXT-001", "EXT-002"}, Regex.Matches(message(1), "<td style=""width: 61px;"">(.*?)&nbsp;</td>").Cast(Of Match)().Select(Function(m) m.Groups(1).Value).ToArray())
        Assert.Contains("<td style=""width: 100px;"">Extincteur poudre 6 kg&nbsp;</td>", message(1))
        Assert.DoesNotContain("BLOCLIGNE", message(1))
    End Sub

    <Fact>
    Public Sub NoAddress_AsksForOne_AndSendsNothing()
        ' With the client's email blanked, the field opens empty.
        executer("update tiers set pcf_email='' where pcf_code=@p0", CLIENT)
        Dim f As frm_SendToClient = envoi()
        Assert.Equal("", ctl(Of TextBox)(f, "fld_email").Text)
        Assert.Equal({"Veuillez préciser l'adresse email"}, envoyer(f))
        ' The folder stays empty, so nothing was received.
        Assert.Empty(Directory.GetFiles(recus))
    End Sub

End Class
