''' <summary>
''' Equipment screen of trade BAES (emergency lighting units): the common fields plus what is
''' fitted around the unit.
''' </summary>
Public Class frm_MaterielBAES

    Public Sub New()
        MyBase.New("BAES")
        InitializeComponent()
    End Sub

    Protected Overrides Sub afficherMetier()
        chk_grille.Checked = lemateriel.presenceGrille
        chk_casemat.Checked = lemateriel.presenceCasemat
        chk_antivandale.Checked = lemateriel.presenceBAntivandale
    End Sub

    Protected Overrides Sub sauverMetier()
        lemateriel.presenceGrille = chk_grille.Checked
        lemateriel.presenceCasemat = chk_casemat.Checked
        lemateriel.presenceBAntivandale = chk_antivandale.Checked
    End Sub

End Class
