<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_DossierSynthese
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Private mainMenu1 As System.Windows.Forms.MainMenu

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.mainMenu1 = New System.Windows.Forms.MainMenu()
        Me.MenuItem1 = New System.Windows.Forms.MenuItem()
        Me.MenuItem2 = New System.Windows.Forms.MenuItem()
        Me.MenuItem3 = New System.Windows.Forms.MenuItem()
        Me.MenuItem4 = New System.Windows.Forms.MenuItem()
        Me.MenuItem6 = New System.Windows.Forms.MenuItem()
        Me.MenuItem7 = New System.Windows.Forms.MenuItem()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lbl_Dossier = New System.Windows.Forms.Label()
        Me.lbl_AppName = New System.Windows.Forms.Label()
        Me.lbl_materiels = New System.Windows.Forms.Label()
        Me.lbl_verif = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lbl_non_verifies_justifies = New System.Windows.Forms.LinkLabel()
        Me.lbl_non_verifies_non_justifies = New System.Windows.Forms.LinkLabel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.grid_intervention = New System.Windows.Forms.DataGrid()
        Me.chk_livraison = New System.Windows.Forms.CheckBox()
        Me.lbl_NumBV = New System.Windows.Forms.Label()
        Me.fld_docref = New System.Windows.Forms.TextBox()
        Me.lbl_format = New System.Windows.Forms.Label()
        Me.grid_materiels = New System.Windows.Forms.DataGrid()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.chk_registrevise = New System.Windows.Forms.CheckBox()
        Me.lst_EcartReg = New System.Windows.Forms.ComboBox()
        Me.but_ecart = New System.Windows.Forms.Button()
        Me.fld_ecartreglementaire = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.chk_devis = New System.Windows.Forms.CheckBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.grid_remarques = New System.Windows.Forms.DataGrid()
        Me.lst_BonFonctionnement = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.lst_InstallConforme = New System.Windows.Forms.ComboBox()
        Me.chk_intervention = New System.Windows.Forms.CheckBox()
        Me.SuspendLayout()
        '
        'mainMenu1
        '
        Me.mainMenu1.MenuItems.Add(Me.MenuItem1)
        Me.mainMenu1.MenuItems.Add(Me.MenuItem4)
        '
        'MenuItem1
        '
        Me.MenuItem1.MenuItems.Add(Me.MenuItem2)
        Me.MenuItem1.MenuItems.Add(Me.MenuItem3)
        Me.MenuItem1.Text = "Fichier"
        '
        'MenuItem2
        '
        Me.MenuItem2.Text = "Quitter"
        '
        'MenuItem3
        '
        Me.MenuItem3.Text = "Précédent"
        '
        'MenuItem4
        '
        Me.MenuItem4.MenuItems.Add(Me.MenuItem6)
        Me.MenuItem4.MenuItems.Add(Me.MenuItem7)
        Me.MenuItem4.Text = "Valider"
        '
        'MenuItem6
        '
        Me.MenuItem6.Text = "Valider"
        '
        'MenuItem7
        '
        Me.MenuItem7.Text = "Dévalider"
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label4.Location = New System.Drawing.Point(3, 43)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(152, 20)
        Me.Label4.Text = "Nombre de matériels :"
        '
        'lbl_Dossier
        '
        Me.lbl_Dossier.Location = New System.Drawing.Point(3, 19)
        Me.lbl_Dossier.Name = "lbl_Dossier"
        Me.lbl_Dossier.Size = New System.Drawing.Size(241, 24)
        Me.lbl_Dossier.Text = "Dossier n° "
        Me.lbl_Dossier.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lbl_AppName
        '
        Me.lbl_AppName.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lbl_AppName.Location = New System.Drawing.Point(3, 0)
        Me.lbl_AppName.Name = "lbl_AppName"
        Me.lbl_AppName.Size = New System.Drawing.Size(241, 19)
        Me.lbl_AppName.Text = "BELVOZO"
        Me.lbl_AppName.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lbl_materiels
        '
        Me.lbl_materiels.Location = New System.Drawing.Point(184, 43)
        Me.lbl_materiels.Name = "lbl_materiels"
        Me.lbl_materiels.Size = New System.Drawing.Size(57, 20)
        Me.lbl_materiels.Text = "Label1"
        '
        'lbl_verif
        '
        Me.lbl_verif.Location = New System.Drawing.Point(184, 63)
        Me.lbl_verif.Name = "lbl_verif"
        Me.lbl_verif.Size = New System.Drawing.Size(63, 20)
        Me.lbl_verif.Text = "Label1"
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label2.Location = New System.Drawing.Point(3, 63)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(167, 20)
        Me.Label2.Text = "Nombre de vérifications :"
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label5.Location = New System.Drawing.Point(3, 83)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(167, 20)
        Me.Label5.Text = "Non vérifiés justifiés :"
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label7.Location = New System.Drawing.Point(3, 103)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(167, 20)
        Me.Label7.Text = "Non vérifiés non justifiés :"
        '
        'lbl_non_verifies_justifies
        '
        Me.lbl_non_verifies_justifies.Location = New System.Drawing.Point(184, 83)
        Me.lbl_non_verifies_justifies.Name = "lbl_non_verifies_justifies"
        Me.lbl_non_verifies_justifies.Size = New System.Drawing.Size(57, 22)
        Me.lbl_non_verifies_justifies.TabIndex = 55
        Me.lbl_non_verifies_justifies.Text = "LinkLabel1"
        '
        'lbl_non_verifies_non_justifies
        '
        Me.lbl_non_verifies_non_justifies.Location = New System.Drawing.Point(184, 101)
        Me.lbl_non_verifies_non_justifies.Name = "lbl_non_verifies_non_justifies"
        Me.lbl_non_verifies_non_justifies.Size = New System.Drawing.Size(57, 22)
        Me.lbl_non_verifies_non_justifies.TabIndex = 56
        Me.lbl_non_verifies_non_justifies.Text = "LinkLabel2"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label1.Location = New System.Drawing.Point(3, 416)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(129, 20)
        Me.Label1.Text = "Autres opérations"
        '
        'grid_intervention
        '
        Me.grid_intervention.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.grid_intervention.Location = New System.Drawing.Point(3, 439)
        Me.grid_intervention.Name = "grid_intervention"
        Me.grid_intervention.Size = New System.Drawing.Size(196, 169)
        Me.grid_intervention.TabIndex = 59
        '
        'chk_livraison
        '
        Me.chk_livraison.Location = New System.Drawing.Point(7, 138)
        Me.chk_livraison.Name = "chk_livraison"
        Me.chk_livraison.Size = New System.Drawing.Size(226, 21)
        Me.chk_livraison.TabIndex = 69
        Me.chk_livraison.Text = "LIVRAISON / TRAVAUX"
        '
        'lbl_NumBV
        '
        Me.lbl_NumBV.Location = New System.Drawing.Point(6, 195)
        Me.lbl_NumBV.Name = "lbl_NumBV"
        Me.lbl_NumBV.Size = New System.Drawing.Size(48, 36)
        Me.lbl_NumBV.Text = "N°BV :"
        '
        'fld_docref
        '
        Me.fld_docref.Location = New System.Drawing.Point(63, 192)
        Me.fld_docref.Name = "fld_docref"
        Me.fld_docref.Size = New System.Drawing.Size(147, 21)
        Me.fld_docref.TabIndex = 80
        '
        'lbl_format
        '
        Me.lbl_format.Location = New System.Drawing.Point(65, 218)
        Me.lbl_format.Name = "lbl_format"
        Me.lbl_format.Size = New System.Drawing.Size(144, 39)
        Me.lbl_format.Text = "aa-dd-mm-99999"
        '
        'grid_materiels
        '
        Me.grid_materiels.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.grid_materiels.Location = New System.Drawing.Point(3, 656)
        Me.grid_materiels.Name = "grid_materiels"
        Me.grid_materiels.Size = New System.Drawing.Size(194, 200)
        Me.grid_materiels.TabIndex = 91
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label3.Location = New System.Drawing.Point(3, 623)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(194, 20)
        Me.Label3.Text = "Comptage des matériels"
        '
        'chk_registrevise
        '
        Me.chk_registrevise.Location = New System.Drawing.Point(6, 389)
        Me.chk_registrevise.Name = "chk_registrevise"
        Me.chk_registrevise.Size = New System.Drawing.Size(226, 21)
        Me.chk_registrevise.TabIndex = 103
        Me.chk_registrevise.Text = "Registre visé"
        '
        'lst_EcartReg
        '
        Me.lst_EcartReg.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.lst_EcartReg.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular)
        Me.lst_EcartReg.Location = New System.Drawing.Point(3, 331)
        Me.lst_EcartReg.Name = "lst_EcartReg"
        Me.lst_EcartReg.Size = New System.Drawing.Size(190, 19)
        Me.lst_EcartReg.TabIndex = 341
        '
        'but_ecart
        '
        Me.but_ecart.Location = New System.Drawing.Point(199, 331)
        Me.but_ecart.Name = "but_ecart"
        Me.but_ecart.Size = New System.Drawing.Size(19, 19)
        Me.but_ecart.TabIndex = 340
        Me.but_ecart.Text = "+"
        '
        'fld_ecartreglementaire
        '
        Me.fld_ecartreglementaire.Location = New System.Drawing.Point(1, 358)
        Me.fld_ecartreglementaire.Multiline = True
        Me.fld_ecartreglementaire.Name = "fld_ecartreglementaire"
        Me.fld_ecartreglementaire.Size = New System.Drawing.Size(217, 31)
        Me.fld_ecartreglementaire.TabIndex = 339
        '
        'Label24
        '
        Me.Label24.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label24.Location = New System.Drawing.Point(29, 308)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(188, 20)
        Me.Label24.Text = "Ecart règlementaire"
        '
        'chk_devis
        '
        Me.chk_devis.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.chk_devis.Location = New System.Drawing.Point(3, 260)
        Me.chk_devis.Name = "chk_devis"
        Me.chk_devis.Size = New System.Drawing.Size(165, 25)
        Me.chk_devis.TabIndex = 343
        Me.chk_devis.Text = "Devis remise en état"
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label6.Location = New System.Drawing.Point(3, 875)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(194, 20)
        Me.Label6.Text = "Remarques"
        '
        'grid_remarques
        '
        Me.grid_remarques.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.grid_remarques.Location = New System.Drawing.Point(6, 896)
        Me.grid_remarques.Name = "grid_remarques"
        Me.grid_remarques.Size = New System.Drawing.Size(191, 172)
        Me.grid_remarques.TabIndex = 359
        '
        'lst_BonFonctionnement
        '
        Me.lst_BonFonctionnement.Location = New System.Drawing.Point(163, 235)
        Me.lst_BonFonctionnement.Name = "lst_BonFonctionnement"
        Me.lst_BonFonctionnement.Size = New System.Drawing.Size(55, 22)
        Me.lst_BonFonctionnement.TabIndex = 374
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label8.Location = New System.Drawing.Point(7, 237)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(146, 20)
        Me.Label8.Text = "Bon fonctionnement"
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label9.Location = New System.Drawing.Point(7, 288)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(146, 20)
        Me.Label9.Text = "Installation conforme"
        '
        'lst_InstallConforme
        '
        Me.lst_InstallConforme.Location = New System.Drawing.Point(163, 286)
        Me.lst_InstallConforme.Name = "lst_InstallConforme"
        Me.lst_InstallConforme.Size = New System.Drawing.Size(55, 22)
        Me.lst_InstallConforme.TabIndex = 378
        '
        'chk_intervention
        '
        Me.chk_intervention.Location = New System.Drawing.Point(7, 165)
        Me.chk_intervention.Name = "chk_intervention"
        Me.chk_intervention.Size = New System.Drawing.Size(226, 21)
        Me.chk_intervention.TabIndex = 394
        Me.chk_intervention.Text = "INTERVENTION"
        '
        'frm_DossierSynthese
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(240, 1092)
        Me.ControlBox = False
        Me.Controls.Add(Me.chk_intervention)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.lst_InstallConforme)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.lst_BonFonctionnement)
        Me.Controls.Add(Me.grid_remarques)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.chk_devis)
        Me.Controls.Add(Me.lst_EcartReg)
        Me.Controls.Add(Me.but_ecart)
        Me.Controls.Add(Me.fld_ecartreglementaire)
        Me.Controls.Add(Me.Label24)
        Me.Controls.Add(Me.chk_registrevise)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.grid_materiels)
        Me.Controls.Add(Me.lbl_format)
        Me.Controls.Add(Me.fld_docref)
        Me.Controls.Add(Me.lbl_NumBV)
        Me.Controls.Add(Me.chk_livraison)
        Me.Controls.Add(Me.grid_intervention)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lbl_non_verifies_non_justifies)
        Me.Controls.Add(Me.lbl_non_verifies_justifies)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.lbl_verif)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lbl_materiels)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.lbl_Dossier)
        Me.Controls.Add(Me.lbl_AppName)
        Me.Menu = Me.mainMenu1
        Me.Name = "frm_DossierSynthese"
        Me.Text = "Synthèse du dossier"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lbl_Dossier As System.Windows.Forms.Label
    Friend WithEvents lbl_AppName As System.Windows.Forms.Label
    Friend WithEvents lbl_materiels As System.Windows.Forms.Label
    Friend WithEvents lbl_verif As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents lbl_non_verifies_justifies As System.Windows.Forms.LinkLabel
    Friend WithEvents lbl_non_verifies_non_justifies As System.Windows.Forms.LinkLabel
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents grid_intervention As System.Windows.Forms.DataGrid
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem7 As System.Windows.Forms.MenuItem
    Friend WithEvents chk_livraison As System.Windows.Forms.CheckBox
    Friend WithEvents lbl_NumBV As System.Windows.Forms.Label
    Friend WithEvents fld_docref As System.Windows.Forms.TextBox
    Friend WithEvents lbl_format As System.Windows.Forms.Label
    Friend WithEvents grid_materiels As System.Windows.Forms.DataGrid
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents chk_registrevise As System.Windows.Forms.CheckBox
    Friend WithEvents lst_EcartReg As System.Windows.Forms.ComboBox
    Friend WithEvents but_ecart As System.Windows.Forms.Button
    Friend WithEvents fld_ecartreglementaire As System.Windows.Forms.TextBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents chk_devis As System.Windows.Forms.CheckBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents grid_remarques As System.Windows.Forms.DataGrid
    Friend WithEvents lst_BonFonctionnement As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents lst_InstallConforme As System.Windows.Forms.ComboBox
    Friend WithEvents chk_intervention As System.Windows.Forms.CheckBox
End Class
