''' <summary>
''' Equipment screen of trade EXT (extinguishers): the common fields plus the extinguishing agent,
''' the DCH test and the replacement year.
''' </summary>
Public Class frm_Materiel

    Public Sub New()
        MyBase.New("EXT")
        InitializeComponent()
    End Sub

    Protected Overrides Sub initMetier()
        populateComboBoxManual(lst_agent, "select distinct rtrim(agent_ext) as laffichage, 0 as lavaleur from bvlinvent where rtrim(agent_ext)<>'' order by laffichage")
    End Sub

    Protected Overrides Sub afficherMetier()
        lst_agent.Text = Trim(lemateriel.agentExtincteur)
        fld_epreuve.Text = Trim(lemateriel.epreuveDCH)
        ' A replacement year of 0 means none and shows blank.
        fld_remplacement.Text = IIf(lemateriel.remplacement = 0, "", lemateriel.remplacement.ToString)
    End Sub

    Protected Overrides Sub sauverMetier()
        lemateriel.agentExtincteur = lst_agent.Text
        lemateriel.epreuveDCH = fld_epreuve.Text
        lemateriel.remplacement = CInt(Val(fld_remplacement.Text))
    End Sub

End Class
