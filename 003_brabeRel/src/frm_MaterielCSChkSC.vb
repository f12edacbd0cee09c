''' <summary>
''' Edits six yes/no flags of a clsMateriel object through checkboxes: afficher fills the boxes from
''' the given object and shows the form, and the save button writes the boxes back with sauver and
''' closes.
''' </summary>
Public Class frm_MaterielCSChkSC
    Public lemateriellocal As New clsMateriel

    Public Sub afficher(ByRef lemateriel As clsMateriel)
        ' afficherEnreg reads from whatever object is held here, and sauver writes back into it.
        lemateriellocal = lemateriel
        init()
        Call afficherEnreg()
        Me.Show()

    End Sub

    Public Sub afficherEnreg()
        ' Each checkbox mirrors one flag, and sauver writes the same six pairs back, so a new flag
        ' needs a line in both methods.
        Me.chk_Hauteur080a150.Checked = IIf(lemateriellocal.CSHauteur080a150, True, False)
        Me.chk_incline45degres.Checked = IIf(lemateriellocal.CSIncline45degres, True, False)
        Me.chk_bouchon.Checked = IIf(lemateriellocal.CSPresenceBouchon, True, False)
        Me.chk_chainette.Checked = IIf(lemateriellocal.CSPresenceChainette, True, False)
        Me.chk_panneau.Checked = IIf(lemateriellocal.CSPresencePanneau, True, False)
        Me.chk_manoeuvreRobinets.Checked = IIf(lemateriellocal.CSPriseManoeuvreRobinet, True, False)
    End Sub

    Public Sub sauver()
        With lemateriellocal
            .CSHauteur080a150 = Me.chk_Hauteur080a150.Checked
            .CSIncline45degres = Me.chk_incline45degres.Checked
            .CSPresenceBouchon = Me.chk_bouchon.Checked
            .CSPresenceChainette = Me.chk_chainette.Checked
            .CSPresencePanneau = Me.chk_panneau.Checked
            .CSPriseManoeuvreRobinet = Me.chk_manoeuvreRobinets.Checked


        End With
    End Sub

    Private Sub but_sauver_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles but_sauver.Click
        ' Saving before Close reads the checkbox states while the form is still open.
        Call sauver()
        Me.Close()
    End Sub

    Public Sub init()


    End Sub
 

End Class
