''' <summary>
''' Equipment screen of trade SDN (natural smoke extraction): the common fields plus the natural
''' air inlet and smoke outlet, from the AMAIR and EXFUM lists.
''' </summary>
Public Class frm_MaterielSDNC

    Public Sub New()
        MyBase.New("SDN")
        InitializeComponent()
    End Sub

    Protected Overrides Sub initMetier()
        populateComboBoxManual(lst_AmeneeAir, "select rtrim(libelle) as laffichage, id_libelle as lavaleur from lst_libelle where rtrim(code_liste)='AMAIR' order by libelle")
        populateComboBoxManual(lst_ExtracFumee, "select rtrim(libelle) as laffichage, id_libelle as lavaleur from lst_libelle where rtrim(code_liste)='EXFUM' order by libelle")
    End Sub

    Protected Overrides Sub afficherMetier()
        lst_AmeneeAir.Text = Trim(lemateriel.ameneeAirNaturelle)
        lst_ExtracFumee.Text = Trim(lemateriel.extractionFumeeNaturelle)
    End Sub

    Protected Overrides Sub sauverMetier()
        lemateriel.estSDNC = True
        lemateriel.ameneeAirNaturelle = lst_AmeneeAir.Text
        lemateriel.extractionFumeeNaturelle = lst_ExtracFumee.Text
    End Sub

End Class
