''' <summary>
''' Shows one address read-only: afficher loads a dossier by its id, takes the client and address
''' codes from it to load the matching address, copies each address field, trimmed, into its label,
''' then shows the form; the quit button closes it.
''' </summary>
Public Class frm_Adresse

    Public Sub afficher(ByVal idDossier As Int64)
        '
        Dim monDossier As New clsDossier
        Dim monAdresse As New clsAdresse
        '
        monDossier.charger(idDossier)
        ' The address is looked up by the dossier's client and address codes, so the dossier must
        ' be loaded first.
        monAdresse.charger(monDossier.codeClient, monDossier.codeAdresse)
        '
        lbl_codeadresse.Text = Trim(monAdresse.codeAdresse)
        lbl_nomclient.Text = Trim(monAdresse.raisonSociale)
        lbl_adresse1.Text = Trim(monAdresse.adresse1)
        lbl_adresse2.Text = Trim(monAdresse.adresse2)
        lbl_cp.Text = Trim(monAdresse.codePostal)
        lbl_ville.Text = Trim(monAdresse.ville)
        lbl_telephone1.Text = Trim(monAdresse.telephone1)
        lbl_telephone2.Text = Trim(monAdresse.telephone2)
        lbl_fax.Text = Trim(monAdresse.fax)
        lbl_email.Text = Trim(monAdresse.email)
        lbl_titre.Text = Trim(monAdresse.titre)
        lbl_rs2.Text = Trim(monAdresse.raisonSociale2)
        lbl_contact.Text = Trim(monAdresse.siteWeb)
        '
        Me.Show()
        '
    End Sub

    Private Sub but_Quitter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles but_Quitter.Click
        '
        Me.Close()
        '
    End Sub
End Class
