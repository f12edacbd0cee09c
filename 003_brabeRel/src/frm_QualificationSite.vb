''' <summary>
''' Lets the user edit a dossier's building classification (habitation, code du travail building,
''' two ERP types, ERP and IGH categories) through six combo boxes, then save it. afficher loads the
''' dossier and its address memo, fills the lists with init, copies the stored values in with
''' chargerDossier, and shows the form. Button1 writes the combo texts back into ledossier and
''' closes the form only when saving succeeds.
''' </summary>
Public Class frm_QualificationSite
    Public vidDossier As Long
    Public fen_appelante_ As frm_Dossier
    Public ledossier As New clsDossier

    Public Sub afficher(ByVal idDossier As Long, ByRef fen_appelante As frm_Dossier)
        Dim unclient As New clsClient
        Dim unadresse As New clsAdresse
        vidDossier = idDossier
        fen_appelante_ = fen_appelante
        ledossier.charger(idDossier)
        ' This must follow ledossier.charger, because the client and address codes come from the
        ' loaded dossier.
        unadresse.charger(ledossier.codeClient, ledossier.codeAdresse)
        Me.fld_adrmemo.Text = unadresse.memo

        ' init runs before chargerDossier, so the lists are filled before each stored value is put
        ' into its combo.
        init()
        chargerDossier()

        Me.Show()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If sauver() Then Me.Close()
    End Sub

    Private Sub init()
        '1. Bat habitat
        SQLCE.populateComboBoxManual(Me.lst_bathab, "select rtrim(libelle) as laffichage, id_libelle as lavaleur from lst_libelle where rtrim(code_liste)='BATHAB' order by libelle")

        '2. Batiment code du travail
        SQLCE.populateComboBoxManual(Me.lst_batcdt, "select rtrim(libelle) as laffichage, id_libelle as lavaleur from lst_libelle where rtrim(code_liste)='BATCDT' order by libelle")

        '3. ERP type 1
        SQLCE.populateComboBoxManual(Me.lst_erp_type1, "select rtrim(libelle) as laffichage, id_libelle as lavaleur from lst_libelle where rtrim(code_liste)='ERPTYPE' order by libelle")

        '4. ERP type 2 
        SQLCE.populateComboBoxManual(Me.lst_erp_type2, "select rtrim(libelle) as laffichage, id_libelle as lavaleur from lst_libelle where rtrim(code_liste)='ERPTYPE' order by libelle")

        '5. Categorie ERP
        SQLCE.populateComboBoxManual(Me.lst_caterp, "select rtrim(libelle) as laffichage, id_libelle as lavaleur from lst_libelle where rtrim(code_liste)='CATERP' order by libelle")

        '6. Categorie IGH
        SQLCE.populateComboBoxManual(Me.lst_catigh, "select rtrim(libelle) as laffichage, id_libelle as lavaleur from lst_libelle where rtrim(code_liste)='CATIGH' order by libelle")


    End Sub

    ''' <summary>
    ''' Stores each combo's displayed text, not its id_libelle value, and returns ledossier.sauver's
    ''' result, which decides whether Button1 closes the form.
    ''' </summary>
    Public Function sauver() As Boolean
        With Me.ledossier
            .batimentHabitation = Me.lst_bathab.Text
            .batimentCodeduTravail = Me.lst_batcdt.Text
            .erpType1 = Me.lst_erp_type1.Text
            .erpType2 = Me.lst_erp_type2.Text
            .categorieERP = Me.lst_caterp.Text
            .categorieIGH = Me.lst_catigh.Text

            sauver = .sauver()
        End With
    End Function

    Public Sub chargerDossier()
        With Me.ledossier
            ' Trimming lets stored values line up with the rtrim'd labels loaded by init.
            Me.lst_bathab.Text = Trim(.batimentHabitation)
            Me.lst_batcdt.Text = Trim(.batimentCodeduTravail)
            Me.lst_erp_type1.Text = Trim(.erpType1)
            Me.lst_erp_type2.Text = Trim(.erpType2)
            Me.lst_caterp.Text = Trim(.categorieERP)
            Me.lst_catigh.Text = Trim(.categorieIGH)
        End With
    End Sub

End Class
