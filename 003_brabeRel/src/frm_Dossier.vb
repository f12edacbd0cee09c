' Shows one dossier on a form: it loads the dossier by id, then the client and address from the
' codes the dossier holds, and fills labels with the status, equipment count, last check and the
' R4, R5 and R17 intervention dates. afficher stores the dossier id and the calling list form,
' shows the form, and on a first opening also opens site qualification. mywinrefresh repeats the
' same loading from the stored id. Label clicks and menu items open the client, address,
' equipment, summary and qualification forms with that id; one menu item refreshes the caller and
' closes, another closes the shared database and exits.
Option Strict Off
Option Explicit On

Public Class frm_Dossier
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Set only by afficher and read by every click handler and by mywinrefresh, so afficher must
    ''' run before any of them; until then it is 0.
    ''' </summary>
    Public vidDossier As Long
    ''' <summary>
    ''' Used only by MenuItem3 to refresh the calling list before this form closes; it stays Nothing
    ''' if afficher was never called.
    ''' </summary>
    Public fen_appelante_ As frm_Dossiers

    ''' <summary>
    ''' fen_appelante is passed ByRef but only copied into the field. topPremOuverture True makes
    ''' the qualification form open right after this form is shown.
    ''' </summary>
    Public Sub afficher(ByVal idDossier As Long, ByRef fen_appelante As frm_Dossiers, ByVal topPremOuverture As Boolean)
        Dim oclient As New clsClient
        Dim odossier As New clsDossier
        Dim oadresse As New clsAdresse
        Dim oformulaire As frm_QualificationSite

        vidDossier = idDossier
        fen_appelante_ = fen_appelante

        ' charger le Dossier 
        odossier.charger(idDossier)
        ' Affichage des infos dans les labels
        lbl_Dossier.Text = "Dossier n° PDA" & PhoneSpecific.getIMEI & "-" & odossier.idDossier.ToString

        ' Charger le Client
        oclient.charger(odossier.codeClient)
        ' The client is found through the dossier's codeClient, so the dossier must be loaded
        ' first.
        lbl_client.Text = oclient.raisonSociale

        ' Charger Adresse
        oadresse.charger(odossier.codeClient, odossier.codeAdresse)
        ' Each part is trimmed before joining, so padded values such as "75001  " and "Paris "
        ' give "75001 Paris".
        lbl_adresse.Text = Trim(oadresse.codePostal) & " " & Trim(oadresse.ville)

        ' Charger Matériels
        Me.lbl_materiels.Text = oadresse.getNbMateriels(odossier.codeMetier).ToString

        ' The same metier code also filters the equipment count and the last-check text above.
        lbl_Metier.Text = odossier.codeMetier

        Me.lbl_derniereverif.Text = oadresse.getDerniereVerif(odossier.codeMetier)

        ' Gestion de l'affichage des statuts de documents

        Select Case Trim(odossier.statutDossier)
            ' There is no Case Else, so any other status leaves the label with whatever text it
            ' already had.
            Case "PENDING"
                lbl_Statut.Text = "Fermé"
            Case "OPENED"
                lbl_Statut.Text = "Ouvert"
            Case "VALIDATED"
                lbl_Statut.Text = "Validé"
        End Select

        ' #12/30/1899# (30/12/1899) marks "no date" here, so a status date equal to it shows as an empty
        ' label instead of that placeholder date.
        If (odossier.dateStatut <> #12/30/1899#) Then
            ' ToString uses the device's current culture and includes the time, unlike the fixed
            ' dd/MM/yyyy format used for the intervention dates.
            lbl_DateStatut.Text = odossier.dateStatut.ToString
        Else
            lbl_DateStatut.Text = ""
        End If

        ' Gestion de l'affichage des dates d'intervention
        If oclient.r4 = True Then
            ' A date label is written only when the flag is True and the date is not the
            ' 30/12/1899 placeholder; otherwise the label keeps its designer text.
            chk_R4.Checked = True
            If oclient.dateN4 <> #12/30/1899# Then
                lbl_DateN4.Text = Format(oclient.dateN4, "dd/MM/yyyy")
            End If
            If oclient.dateQ4 <> #12/30/1899# Then
                lbl_DateQ4.Text = Format(oclient.dateQ4, "dd/MM/yyyy")
            End If
        End If

        If oclient.r5 = True Then
            chk_R5.Checked = True
            If oclient.dateN5 <> #12/30/1899# Then
                lbl_DateN5.Text = Format(oclient.dateN5, "dd/MM/yyyy")
            End If
            If oclient.dateQ5 <> #12/30/1899# Then
                lbl_DateQ5.Text = Format(oclient.dateQ5, "dd/MM/yyyy")
            End If
        End If

        If oclient.r17 = True Then
            chk_R17.Checked = True
            If oclient.dateN17 <> #12/30/1899# Then
                lbl_DateN17.Text = Format(oclient.dateN17, "dd/MM/yyyy")
            End If
            If oclient.dateQ17 <> #12/30/1899# Then
                lbl_DateQ17.Text = Format(oclient.dateQ17, "dd/MM/yyyy")
            End If
        End If

        ' Shown before the qualification form is opened, so that form appears over an already
        ' visible dossier form.
        Me.Show()
        If topPremOuverture Then
            oformulaire = New frm_QualificationSite
            oformulaire.afficher(vidDossier, Me)
        End If

    End Sub

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' After the designer layout, both labels are widened to the full width of the primary
        ' screen's working area.
        Me.lbl_AppName.Width = System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Width
        Me.lbl_Dossier.Width = System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Width

        'Add any initialization after the InitializeComponent() call

    End Sub

#End Region

    ''' <summary>
    ''' Closes this form, then the shared database connection, then ends the application, so nothing
    ''' reads the database after it is closed.
    ''' </summary>
    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        Me.Close()
        SQLCE.dbShared.Close()
        Application.Exit()
    End Sub

    Private Sub lbl_client_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbl_client.Click
        ' The wait cursor covers loading the client form and is reset once its afficher returns.
        System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor

        Dim oformulaire As New frm_Client
        oformulaire.afficher(vidDossier)

        System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
    End Sub

    Private Sub lbl_adresse_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbl_adresse.Click
        System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor

        Dim oformulaire As New frm_Adresse
        oformulaire.afficher(vidDossier)

        System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
    End Sub


    Private Sub lbl_materiels_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbl_materiels.Click
        System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor

        Dim oDossier As New clsDossier
        ' The dossier is reloaded from the database at click time rather than taken from the
        ' labels, so a status change made since display is respected.
        oDossier.charger(vidDossier)

        ' Only a VALIDATED dossier blocks the equipment form; PENDING, OPENED or any other status
        ' lets it open.
        If Trim(oDossier.statutDossier) <> "VALIDATED" Then
            Dim oformulaire As New frm_Materiels
            oformulaire.afficher(vidDossier, Me)
            System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
        Else
            ' The cursor is reset before the message box so the user is not left with a wait
            ' cursor while reading it.
            System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
            MsgBox("Dossier validé, non modifiable")
        End If

    End Sub

    Private Sub MenuItem4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem4.Click
        Dim oformulaire As New frm_DossierSynthese
        oformulaire.afficher(vidDossier, Me)
    End Sub

    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
        ' The caller is refreshed first, so the list already shows current data when this form
        ' closes.
        fen_appelante_.mywinrefresh()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Same loading as afficher, but it uses the stored vidDossier and does not show the form or
    ''' open qualification.
    ''' </summary>
    Public Sub mywinrefresh()
        Dim oclient As New clsClient
        Dim odossier As New clsDossier
        Dim oadresse As New clsAdresse

        ' charger le Dossier 
        odossier.charger(vidDossier)
        ' Affichage des infos dans les labels
        lbl_Dossier.Text = "Dossier n° PDA" & PhoneSpecific.getIMEI & "-" & odossier.idDossier.ToString

        ' Charger le Client
        oclient.charger(odossier.codeClient)
        lbl_client.Text = oclient.raisonSociale

        ' Charger Adresse
        oadresse.charger(odossier.codeClient, odossier.codeAdresse)
        lbl_adresse.Text = Trim(oadresse.codePostal) & " " & Trim(oadresse.ville)

        ' Charger Matériels
        Me.lbl_materiels.Text = oadresse.getNbMateriels(odossier.codeMetier).ToString

        lbl_Metier.Text = odossier.codeMetier

        Me.lbl_derniereverif.Text = oadresse.getDerniereVerif(odossier.codeMetier)

        ' Gestion de l'affichage des statuts de documents

        Select Case Trim(odossier.statutDossier)
            Case "PENDING"
                lbl_Statut.Text = "Fermé"
            Case "OPENED"
                lbl_Statut.Text = "Ouvert"
            Case "VALIDATED"
                lbl_Statut.Text = "Validé"
        End Select

        If (odossier.dateStatut <> #12/30/1899#) Then
            lbl_DateStatut.Text = odossier.dateStatut.ToString
        Else
            lbl_DateStatut.Text = ""
        End If

        ' Gestion de l'affichage des dates d'intervention
        If oclient.r4 = True Then
            ' Checkboxes are only ever set to True and labels only ever written, never cleared, so
            ' a value shown earlier stays if the client's flag or date later becomes unset.
            chk_R4.Checked = True
            If oclient.dateN4 <> #12/30/1899# Then
                lbl_DateN4.Text = Format(oclient.dateN4, "dd/MM/yyyy")
            End If
            If oclient.dateQ4 <> #12/30/1899# Then
                lbl_DateQ4.Text = Format(oclient.dateQ4, "dd/MM/yyyy")
            End If
        End If

        If oclient.r5 = True Then
            chk_R5.Checked = True
            If oclient.dateN5 <> #12/30/1899# Then
                lbl_DateN5.Text = Format(oclient.dateN5, "dd/MM/yyyy")
            End If
            If oclient.dateQ5 <> #12/30/1899# Then
                lbl_DateQ5.Text = Format(oclient.dateQ5, "dd/MM/yyyy")
            End If
        End If

        If oclient.r17 = True Then
            chk_R17.Checked = True
            If oclient.dateN17 <> #12/30/1899# Then
                lbl_DateN17.Text = Format(oclient.dateN17, "dd/MM/yyyy")
            End If
            If oclient.dateQ17 <> #12/30/1899# Then
                lbl_DateQ17.Text = Format(oclient.dateQ17, "dd/MM/yyyy")
            End If
        End If

    End Sub

    ''' <summary>
    ''' Opens the same qualification form that afficher opens on a first opening, here on demand.
    ''' </summary>
    Private Sub but_classification_Click(ByVal sender As Object, ByVal e As EventArgs) Handles but_classification.Click
        Dim oformulaire As New frm_QualificationSite
        oformulaire.afficher(vidDossier, Me)
    End Sub

End Class
