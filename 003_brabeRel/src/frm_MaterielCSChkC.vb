''' <summary>
''' Edits the checklist data of one materiel object. afficher stores the caller's object, fills the
''' connection-type combo from the database, copies the object's flags and texts into the controls,
''' then shows the form non-modally. The save button runs sauver, which writes every control back
''' into that same object, and then closes the form. The object is a class instance, so the caller
''' sees the saved changes. init must run before afficherEnreg, or the combo has no items to select.
''' </summary>
Public Class frm_MaterielCSChkC
    ''' <summary>
    ''' Starts as a fresh instance; afficher replaces it with the caller's object, and sauver writes
    ''' into whichever object it holds.
    ''' </summary>
    Public lemateriellocal As New clsMateriel
    Public Sub afficher(ByRef lemateriel As clsMateriel)
        Me.lemateriellocal = lemateriel
        Call init()
        Call afficherEnreg()
        Me.Show()
    End Sub


    Public Sub afficherEnreg()
        ' IIf turns each stored value into a strict Boolean, so any value that evaluates False
        ' leaves the box unchecked.
        Me.chk_AntiVandale.Checked = IIf(lemateriellocal.presenceBAntivandale, True, False)
        Me.chk_AntiBellier.Checked = IIf(Me.lemateriellocal.CSAntiBellier, True, False)
        Me.chk_PasTraversant.Checked = IIf(Me.lemateriellocal.CSPasTraversant, True, False)
        Me.chk_RobinetPurgeAir.Checked = IIf(Me.lemateriellocal.CSRobinetPurgeAir, True, False)
        Me.chk_RobinetVidange.Checked = IIf(Me.lemateriellocal.CSRobinetVidange, True, False)
        ' Combo items read "code:label", so the search text is the code plus a colon. FindString
        ' matches by prefix, and the colon stops code "X" from matching an item "XY:…". If nothing
        ' matches, FindString returns -1, which clears the selection.
        Me.lst_TypeRaccord.SelectedIndex = Me.lst_TypeRaccord.FindString(Me.lemateriellocal.CSRaccordAlimentation & ":")
        Me.chk_Exterieur.Checked = IIf(Me.lemateriellocal.CSSitueExterieur, True, False)
        Me.chk_moins3mentree.Checked = IIf(Me.lemateriellocal.CSSitueMoins3m, True, False)
        Me.chk_Hauteur080a150.Checked = IIf(Me.lemateriellocal.CSHauteur080a150, True, False)
        Me.chk_incline45degres.Checked = IIf(Me.lemateriellocal.CSIncline45degres, True, False)
        Me.chk_moins60mpi.Checked = IIf(Me.lemateriellocal.CSSitueMoins60mPI, True, False)
        Me.chk_bouchon.Checked = IIf(Me.lemateriellocal.CSPresenceBouchon, True, False)
        Me.chk_chainette.Checked = IIf(Me.lemateriellocal.CSPresenceChainette, True, False)
        Me.chk_panneau.Checked = IIf(Me.lemateriellocal.CSPresencePanneau, True, False)
        Me.chk_manoeuvreRobinets.Checked = IIf(Me.lemateriellocal.CSPriseManoeuvreRobinet, True, False)

        ' Trim strips padding from the stored text before display.
        Me.fld_StatiqueEpreuve.Text = Trim(Me.lemateriellocal.CSStatiqueEpreuve)
        Me.fld_StatiqueService.Text = Trim(Me.lemateriellocal.CSStatiqueService)
        Me.fld_DebitMini.Text = Trim(Me.lemateriellocal.CSDynDebitMin)
        Me.fld_perteMaxi.Text = Trim(Me.lemateriellocal.CSDynPerteMaxi)
        Me.fld_pressionMini.Text = Trim(Me.lemateriellocal.CSDynPressionMiniDefav)
        Me.fld_pressionRaccord.Text = Trim(Me.lemateriellocal.CSDynPressionRaccord)
    End Sub

    Public Sub sauver()
        Dim typeRaccord As String
        Dim larticle As New clsArticle
        Dim tablib As String()
        ' Only the text before the first colon is stored, so the item "A:Label" keeps "A". Empty
        ' combo text clears the stored code.
        If Me.lst_TypeRaccord.Text <> "" Then
            tablib = Split(Me.lst_TypeRaccord.Text, ":")
            typeRaccord = tablib(0)
            Me.lemateriellocal.CSRaccordAlimentation = typeRaccord
        Else
            Me.lemateriellocal.CSRaccordAlimentation = ""
        End If
        With Me.lemateriellocal
            .CSAntiBellier = Me.chk_AntiBellier.Checked
            .presenceBAntivandale = Me.chk_AntiVandale.Checked
            .CSPasTraversant = Me.chk_PasTraversant.Checked
            .CSRobinetPurgeAir = Me.chk_RobinetPurgeAir.Checked
            .CSRobinetVidange = Me.chk_RobinetVidange.Checked
            .CSSitueExterieur = Me.chk_Exterieur.Checked
            .CSSitueMoins3m = Me.chk_moins3mentree.Checked
            .CSHauteur080a150 = Me.chk_Hauteur080a150.Checked
            .CSIncline45degres = Me.chk_incline45degres.Checked
            .CSSitueMoins60mPI = Me.chk_moins60mpi.Checked
            .CSPresenceBouchon = Me.chk_bouchon.Checked
            .CSPresenceChainette = Me.chk_chainette.Checked
            .CSPresencePanneau = Me.chk_panneau.Checked
            .CSPriseManoeuvreRobinet = Me.chk_manoeuvreRobinets.Checked
            ' Text fields are saved as typed, without Trim.
            .CSStatiqueEpreuve = Me.fld_StatiqueEpreuve.Text
            .CSStatiqueService = Me.fld_StatiqueService.Text
            .CSDynDebitMin = Me.fld_DebitMini.Text
            .CSDynPerteMaxi = Me.fld_perteMaxi.Text
            .CSDynPressionMiniDefav = Me.fld_pressionMini.Text
            .CSDynPressionRaccord = Me.fld_pressionRaccord.Text
        End With
    End Sub

    ''' <summary>
    ''' Saving happens only through this button; closing the form any other way leaves the object
    ''' unchanged.
    ''' </summary>
    Private Sub but_sauver_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles but_sauver.Click
        Call Me.sauver()
        Me.Close()
    End Sub

    Public Sub init()
        Dim larequete As String
        Dim unMetier As New clsMetier
        unMetier.charger("CS") ' init objet
        ' Builds each item as "trimmed code:trimmed label", so the same format serves
        ' afficherEnreg and sauver. It keeps articles with pdatyp 1 and codes starting ZCS-RALIM,
        ' sorted by code. getFarCode is concatenated in as a condition, so it must return valid
        ' SQL.
        larequete = "select rtrim(art.art_code)+':'+rtrim(art.art_lib) as laffichage, art.art_code as lavaleur from articles art where art.xxx_pdatyp=1 and " + unMetier.getFarCode + " and art.art_code like 'ZCS-RALIM%' order by art.art_code"
        SQLCE.populateComboBox(Me.lst_TypeRaccord, larequete)
    End Sub


End Class
