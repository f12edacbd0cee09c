''' <summary>
''' Displays one client's details for a case number: afficher loads the case, loads its client by
''' the case's client code, copies the trimmed client fields into the labels, then shows the form,
''' and the quit button closes it.
''' </summary>
Public Class frm_Client

    Public Sub afficher(ByVal idDossier As Long)  'Paramètre d'entrée : numéro de dossier
        'var locale
        Dim dossier As clsDossier
        Dim client As clsClient
        client = New clsClient
        dossier = New clsDossier
        ' The case must be loaded first, because the client lookup below reads its codeClient.
        dossier.charger(idDossier)
        'checher le client
        client.charger(dossier.codeClient)
        'Rempli la fiche client
        lbl_codeclient.Text = Trim(client.codeTiers)
        lbl_nomclient.Text = Trim(client.raisonSociale)
        lbl_adresse1.Text = Trim(client.adresse1)
        lbl_adresse2.Text = Trim(client.adresse2)
        lbl_cp.Text = Trim(client.codePostal)
        lbl_ville.Text = Trim(client.ville)
        lbl_telephone1.Text = Trim(client.telephone1)
        lbl_telephone2.Text = Trim(client.telephone2)
        lbl_fax.Text = Trim(client.fax)
        lbl_email.Text = Trim(client.email)
        ' The form is shown only after every label is filled.
        Me.Show()
    End Sub 'Affiche de la fiche client

    Private Sub but_Quitter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles but_Quitter.Click
        Me.Close()
    End Sub
End Class
