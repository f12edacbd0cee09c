<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_MaterielCS
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer
    Private mainMenu1 As System.Windows.Forms.MainMenu

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_MaterielCS))
        Me.mainMenu1 = New System.Windows.Forms.MainMenu
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.Button2 = New System.Windows.Forms.Button
        Me.lbl_comp = New System.Windows.Forms.Label
        Me.chk_devis = New System.Windows.Forms.CheckBox
        Me.lst_codefamop = New System.Windows.Forms.ComboBox
        Me.lst_Obs = New System.Windows.Forms.ComboBox
        Me.chk_ControleOK = New System.Windows.Forms.CheckBox
        Me.Button1 = New System.Windows.Forms.Button
        Me.Label14 = New System.Windows.Forms.Label
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.lst_SiteRupture = New System.Windows.Forms.ComboBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.fld_CBar = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.but_sauver2 = New System.Windows.Forms.Button
        Me.but_sauver = New System.Windows.Forms.Button
        Me.lst_articles = New System.Windows.Forms.ComboBox
        Me.lst_raisonnonverifie = New System.Windows.Forms.ComboBox
        Me.but_del = New System.Windows.Forms.Button
        Me.but_Add = New System.Windows.Forms.Button
        Me.fld_observations = New System.Windows.Forms.TextBox
        Me.lst_Type = New System.Windows.Forms.ComboBox
        Me.lst_localisation = New System.Windows.Forms.ComboBox
        Me.lst_Niveau = New System.Windows.Forms.ComboBox
        Me.lst_Batiment = New System.Windows.Forms.ComboBox
        Me.fld_numExt = New System.Windows.Forms.TextBox
        Me.grid_intervention = New System.Windows.Forms.DataGrid
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.chk_verif = New System.Windows.Forms.CheckBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.lbl_Niveau = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.lst_sfamille = New System.Windows.Forms.ComboBox
        Me.Button3 = New System.Windows.Forms.Button
        Me.fld_nbpt40s = New System.Windows.Forms.TextBox
        Me.fld_nbpt40d = New System.Windows.Forms.TextBox
        Me.fld_nbpt65s = New System.Windows.Forms.TextBox
        Me.fld_nbpt65d = New System.Windows.Forms.TextBox
        Me.fld_nbpe65d = New System.Windows.Forms.TextBox
        Me.fld_nbpe65s = New System.Windows.Forms.TextBox
        Me.fld_nbpe40d = New System.Windows.Forms.TextBox
        Me.fld_nbpe40s = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.lst_RaisonDevis = New System.Windows.Forms.ComboBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'mainMenu1
        '
        Me.mainMenu1.MenuItems.Add(Me.MenuItem1)
        Me.mainMenu1.MenuItems.Add(Me.MenuItem3)
        '
        'MenuItem1
        '
        Me.MenuItem1.MenuItems.Add(Me.MenuItem2)
        Me.MenuItem1.Text = "Fichier"
        '
        'MenuItem2
        '
        Me.MenuItem2.Text = "Précédent"
        '
        'MenuItem3
        '
        Me.MenuItem3.MenuItems.Add(Me.MenuItem4)
        Me.MenuItem3.Text = "Action"
        '
        'MenuItem4
        '
        Me.MenuItem4.Text = "Créer un sous-composant"
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(36, 763)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(164, 29)
        Me.Button2.TabIndex = 407
        Me.Button2.Text = "Valider + Nouveau"
        '
        'lbl_comp
        '
        Me.lbl_comp.BackColor = System.Drawing.Color.Red
        Me.lbl_comp.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lbl_comp.ForeColor = System.Drawing.Color.Yellow
        Me.lbl_comp.Location = New System.Drawing.Point(108, 36)
        Me.lbl_comp.Name = "lbl_comp"
        Me.lbl_comp.Size = New System.Drawing.Size(45, 19)
        Me.lbl_comp.Text = "COMP"
        Me.lbl_comp.Visible = False
        '
        'chk_devis
        '
        Me.chk_devis.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.chk_devis.Location = New System.Drawing.Point(7, 491)
        Me.chk_devis.Name = "chk_devis"
        Me.chk_devis.Size = New System.Drawing.Size(165, 25)
        Me.chk_devis.TabIndex = 406
        Me.chk_devis.Text = "Devis remise en état"
        '
        'lst_codefamop
        '
        Me.lst_codefamop.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.lst_codefamop.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular)
        Me.lst_codefamop.Location = New System.Drawing.Point(9, 587)
        Me.lst_codefamop.Name = "lst_codefamop"
        Me.lst_codefamop.Size = New System.Drawing.Size(170, 19)
        Me.lst_codefamop.TabIndex = 404
        '
        'lst_Obs
        '
        Me.lst_Obs.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.lst_Obs.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular)
        Me.lst_Obs.Location = New System.Drawing.Point(50, 321)
        Me.lst_Obs.Name = "lst_Obs"
        Me.lst_Obs.Size = New System.Drawing.Size(147, 19)
        Me.lst_Obs.TabIndex = 403
        '
        'chk_ControleOK
        '
        Me.chk_ControleOK.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.chk_ControleOK.Location = New System.Drawing.Point(7, 470)
        Me.chk_ControleOK.Name = "chk_ControleOK"
        Me.chk_ControleOK.Size = New System.Drawing.Size(165, 25)
        Me.chk_ControleOK.TabIndex = 402
        Me.chk_ControleOK.Text = "Contrôle OK"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(203, 321)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(19, 19)
        Me.Button1.TabIndex = 401
        Me.Button1.Text = "+"
        '
        'Label14
        '
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label14.Location = New System.Drawing.Point(5, 323)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(152, 20)
        Me.Label14.Text = "Obs :"
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(82, 360)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(26, 22)
        Me.PictureBox2.Tag = "Coller"
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(50, 360)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(26, 22)
        Me.PictureBox1.Tag = "Copier"
        '
        'lst_SiteRupture
        '
        Me.lst_SiteRupture.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.lst_SiteRupture.Location = New System.Drawing.Point(109, 63)
        Me.lst_SiteRupture.Name = "lst_SiteRupture"
        Me.lst_SiteRupture.Size = New System.Drawing.Size(112, 22)
        Me.lst_SiteRupture.TabIndex = 400
        '
        'Label13
        '
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label13.Location = New System.Drawing.Point(4, 65)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(100, 20)
        Me.Label13.Text = "Saut de page :"
        '
        'fld_CBar
        '
        Me.fld_CBar.Location = New System.Drawing.Point(109, 10)
        Me.fld_CBar.Name = "fld_CBar"
        Me.fld_CBar.Size = New System.Drawing.Size(112, 21)
        Me.fld_CBar.TabIndex = 399
        '
        'Label11
        '
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label11.Location = New System.Drawing.Point(6, 11)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(89, 20)
        Me.Label11.Text = "Code barre :"
        '
        'but_sauver2
        '
        Me.but_sauver2.Location = New System.Drawing.Point(180, 384)
        Me.but_sauver2.Name = "but_sauver2"
        Me.but_sauver2.Size = New System.Drawing.Size(40, 29)
        Me.but_sauver2.TabIndex = 398
        Me.but_sauver2.Text = "OK"
        Me.but_sauver2.Visible = False
        '
        'but_sauver
        '
        Me.but_sauver.Location = New System.Drawing.Point(67, 728)
        Me.but_sauver.Name = "but_sauver"
        Me.but_sauver.Size = New System.Drawing.Size(106, 29)
        Me.but_sauver.TabIndex = 397
        Me.but_sauver.Text = "Valider"
        '
        'lst_articles
        '
        Me.lst_articles.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular)
        Me.lst_articles.Location = New System.Drawing.Point(9, 612)
        Me.lst_articles.Name = "lst_articles"
        Me.lst_articles.Size = New System.Drawing.Size(211, 19)
        Me.lst_articles.TabIndex = 396
        '
        'lst_raisonnonverifie
        '
        Me.lst_raisonnonverifie.Location = New System.Drawing.Point(10, 442)
        Me.lst_raisonnonverifie.Name = "lst_raisonnonverifie"
        Me.lst_raisonnonverifie.Size = New System.Drawing.Size(118, 22)
        Me.lst_raisonnonverifie.TabIndex = 395
        '
        'but_del
        '
        Me.but_del.Location = New System.Drawing.Point(176, 668)
        Me.but_del.Name = "but_del"
        Me.but_del.Size = New System.Drawing.Size(31, 25)
        Me.but_del.TabIndex = 394
        Me.but_del.Text = "-"
        '
        'but_Add
        '
        Me.but_Add.Location = New System.Drawing.Point(176, 637)
        Me.but_Add.Name = "but_Add"
        Me.but_Add.Size = New System.Drawing.Size(31, 25)
        Me.but_Add.TabIndex = 393
        Me.but_Add.Text = "+"
        '
        'fld_observations
        '
        Me.fld_observations.Location = New System.Drawing.Point(108, 346)
        Me.fld_observations.Multiline = True
        Me.fld_observations.Name = "fld_observations"
        Me.fld_observations.Size = New System.Drawing.Size(112, 36)
        Me.fld_observations.TabIndex = 392
        '
        'lst_Type
        '
        Me.lst_Type.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.lst_Type.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular)
        Me.lst_Type.Location = New System.Drawing.Point(9, 195)
        Me.lst_Type.Name = "lst_Type"
        Me.lst_Type.Size = New System.Drawing.Size(211, 19)
        Me.lst_Type.TabIndex = 391
        '
        'lst_localisation
        '
        Me.lst_localisation.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.lst_localisation.Location = New System.Drawing.Point(109, 131)
        Me.lst_localisation.Name = "lst_localisation"
        Me.lst_localisation.Size = New System.Drawing.Size(112, 22)
        Me.lst_localisation.TabIndex = 389
        '
        'lst_Niveau
        '
        Me.lst_Niveau.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.lst_Niveau.Location = New System.Drawing.Point(109, 108)
        Me.lst_Niveau.Name = "lst_Niveau"
        Me.lst_Niveau.Size = New System.Drawing.Size(112, 22)
        Me.lst_Niveau.TabIndex = 388
        '
        'lst_Batiment
        '
        Me.lst_Batiment.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.lst_Batiment.Location = New System.Drawing.Point(109, 86)
        Me.lst_Batiment.Name = "lst_Batiment"
        Me.lst_Batiment.Size = New System.Drawing.Size(112, 22)
        Me.lst_Batiment.TabIndex = 387
        '
        'fld_numExt
        '
        Me.fld_numExt.Location = New System.Drawing.Point(157, 36)
        Me.fld_numExt.Name = "fld_numExt"
        Me.fld_numExt.Size = New System.Drawing.Size(64, 21)
        Me.fld_numExt.TabIndex = 386
        '
        'grid_intervention
        '
        Me.grid_intervention.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.grid_intervention.Location = New System.Drawing.Point(9, 636)
        Me.grid_intervention.Name = "grid_intervention"
        Me.grid_intervention.Size = New System.Drawing.Size(161, 86)
        Me.grid_intervention.TabIndex = 385
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label10.Location = New System.Drawing.Point(5, 570)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(165, 20)
        Me.Label10.Text = "Opérations effectuées"
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label9.Location = New System.Drawing.Point(5, 419)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(148, 20)
        Me.Label9.Text = "Si non vérifié, raison :"
        '
        'chk_verif
        '
        Me.chk_verif.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.chk_verif.Location = New System.Drawing.Point(5, 388)
        Me.chk_verif.Name = "chk_verif"
        Me.chk_verif.Size = New System.Drawing.Size(165, 25)
        Me.chk_verif.TabIndex = 384
        Me.chk_verif.Text = "Vérification effectuée"
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label8.Location = New System.Drawing.Point(2, 346)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(126, 20)
        Me.Label8.Text = "Observations :"
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label7.Location = New System.Drawing.Point(4, 156)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(126, 20)
        Me.Label7.Text = "Type :"
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label4.Location = New System.Drawing.Point(2, 134)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(100, 20)
        Me.Label4.Text = "Localisation :"
        '
        'lbl_Niveau
        '
        Me.lbl_Niveau.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lbl_Niveau.Location = New System.Drawing.Point(3, 111)
        Me.lbl_Niveau.Name = "lbl_Niveau"
        Me.lbl_Niveau.Size = New System.Drawing.Size(100, 20)
        Me.lbl_Niveau.Text = "Nb niveaux:"
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label2.Location = New System.Drawing.Point(3, 88)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(100, 20)
        Me.Label2.Text = "Bâtiment :"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label1.Location = New System.Drawing.Point(3, 39)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(100, 20)
        Me.Label1.Text = "N° matériel :"
        '
        'lst_sfamille
        '
        Me.lst_sfamille.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.lst_sfamille.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular)
        Me.lst_sfamille.Location = New System.Drawing.Point(50, 170)
        Me.lst_sfamille.Name = "lst_sfamille"
        Me.lst_sfamille.Size = New System.Drawing.Size(170, 19)
        Me.lst_sfamille.TabIndex = 424
        Me.lst_sfamille.Visible = False
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(8, 286)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(213, 29)
        Me.Button3.TabIndex = 439
        Me.Button3.Text = "Vérifications à effectuer..."
        '
        'fld_nbpt40s
        '
        Me.fld_nbpt40s.Location = New System.Drawing.Point(75, 236)
        Me.fld_nbpt40s.Name = "fld_nbpt40s"
        Me.fld_nbpt40s.Size = New System.Drawing.Size(32, 21)
        Me.fld_nbpt40s.TabIndex = 454
        '
        'fld_nbpt40d
        '
        Me.fld_nbpt40d.Location = New System.Drawing.Point(113, 236)
        Me.fld_nbpt40d.Name = "fld_nbpt40d"
        Me.fld_nbpt40d.Size = New System.Drawing.Size(32, 21)
        Me.fld_nbpt40d.TabIndex = 455
        '
        'fld_nbpt65s
        '
        Me.fld_nbpt65s.Location = New System.Drawing.Point(150, 236)
        Me.fld_nbpt65s.Name = "fld_nbpt65s"
        Me.fld_nbpt65s.Size = New System.Drawing.Size(32, 21)
        Me.fld_nbpt65s.TabIndex = 456
        '
        'fld_nbpt65d
        '
        Me.fld_nbpt65d.Location = New System.Drawing.Point(188, 236)
        Me.fld_nbpt65d.Name = "fld_nbpt65d"
        Me.fld_nbpt65d.Size = New System.Drawing.Size(32, 21)
        Me.fld_nbpt65d.TabIndex = 457
        '
        'fld_nbpe65d
        '
        Me.fld_nbpe65d.Location = New System.Drawing.Point(188, 259)
        Me.fld_nbpe65d.Name = "fld_nbpe65d"
        Me.fld_nbpe65d.Size = New System.Drawing.Size(32, 21)
        Me.fld_nbpe65d.TabIndex = 461
        '
        'fld_nbpe65s
        '
        Me.fld_nbpe65s.Location = New System.Drawing.Point(150, 259)
        Me.fld_nbpe65s.Name = "fld_nbpe65s"
        Me.fld_nbpe65s.Size = New System.Drawing.Size(32, 21)
        Me.fld_nbpe65s.TabIndex = 460
        '
        'fld_nbpe40d
        '
        Me.fld_nbpe40d.Location = New System.Drawing.Point(113, 259)
        Me.fld_nbpe40d.Name = "fld_nbpe40d"
        Me.fld_nbpe40d.Size = New System.Drawing.Size(32, 21)
        Me.fld_nbpe40d.TabIndex = 459
        '
        'fld_nbpe40s
        '
        Me.fld_nbpe40s.Location = New System.Drawing.Point(75, 259)
        Me.fld_nbpe40s.Name = "fld_nbpe40s"
        Me.fld_nbpe40s.Size = New System.Drawing.Size(32, 21)
        Me.fld_nbpe40s.TabIndex = 458
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(5, 237)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(64, 20)
        Me.Label3.Text = "Nb prises"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(5, 257)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(64, 20)
        Me.Label5.Text = "Pr/Etage"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(76, 217)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(31, 16)
        Me.Label6.Text = "40S"
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(114, 217)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(31, 16)
        Me.Label12.Text = "40D"
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(151, 217)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(31, 16)
        Me.Label15.Text = "65S"
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(191, 217)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(31, 16)
        Me.Label16.Text = "65D"
        '
        'lst_RaisonDevis
        '
        Me.lst_RaisonDevis.Location = New System.Drawing.Point(36, 542)
        Me.lst_RaisonDevis.Name = "lst_RaisonDevis"
        Me.lst_RaisonDevis.Size = New System.Drawing.Size(118, 22)
        Me.lst_RaisonDevis.TabIndex = 477
        '
        'Label17
        '
        Me.Label17.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label17.Location = New System.Drawing.Point(31, 519)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(148, 20)
        Me.Label17.Text = "Raison :"
        '
        'frm_MaterielCS
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(225, 800)
        Me.Controls.Add(Me.lst_RaisonDevis)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.fld_nbpe65d)
        Me.Controls.Add(Me.fld_nbpe65s)
        Me.Controls.Add(Me.fld_nbpe40d)
        Me.Controls.Add(Me.fld_nbpe40s)
        Me.Controls.Add(Me.fld_nbpt65d)
        Me.Controls.Add(Me.fld_nbpt65s)
        Me.Controls.Add(Me.fld_nbpt40d)
        Me.Controls.Add(Me.fld_nbpt40s)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.lst_sfamille)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.lbl_comp)
        Me.Controls.Add(Me.chk_devis)
        Me.Controls.Add(Me.lst_codefamop)
        Me.Controls.Add(Me.lst_Obs)
        Me.Controls.Add(Me.chk_ControleOK)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.lst_SiteRupture)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.fld_CBar)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.but_sauver2)
        Me.Controls.Add(Me.but_sauver)
        Me.Controls.Add(Me.lst_articles)
        Me.Controls.Add(Me.lst_raisonnonverifie)
        Me.Controls.Add(Me.but_del)
        Me.Controls.Add(Me.but_Add)
        Me.Controls.Add(Me.fld_observations)
        Me.Controls.Add(Me.lst_Type)
        Me.Controls.Add(Me.lst_localisation)
        Me.Controls.Add(Me.lst_Niveau)
        Me.Controls.Add(Me.lst_Batiment)
        Me.Controls.Add(Me.fld_numExt)
        Me.Controls.Add(Me.grid_intervention)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.chk_verif)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.lbl_Niveau)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Menu = Me.mainMenu1
        Me.Name = "frm_MaterielCS"
        Me.Text = "Colonne sèche et composants"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents lbl_comp As System.Windows.Forms.Label
    Friend WithEvents chk_devis As System.Windows.Forms.CheckBox
    Friend WithEvents lst_codefamop As System.Windows.Forms.ComboBox
    Friend WithEvents lst_Obs As System.Windows.Forms.ComboBox
    Friend WithEvents chk_ControleOK As System.Windows.Forms.CheckBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents lst_SiteRupture As System.Windows.Forms.ComboBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents fld_CBar As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents but_sauver2 As System.Windows.Forms.Button
    Friend WithEvents but_sauver As System.Windows.Forms.Button
    Friend WithEvents lst_articles As System.Windows.Forms.ComboBox
    Friend WithEvents lst_raisonnonverifie As System.Windows.Forms.ComboBox
    Friend WithEvents but_del As System.Windows.Forms.Button
    Friend WithEvents but_Add As System.Windows.Forms.Button
    Friend WithEvents fld_observations As System.Windows.Forms.TextBox
    Friend WithEvents lst_Type As System.Windows.Forms.ComboBox
    Friend WithEvents lst_localisation As System.Windows.Forms.ComboBox
    Friend WithEvents lst_Niveau As System.Windows.Forms.ComboBox
    Friend WithEvents lst_Batiment As System.Windows.Forms.ComboBox
    Friend WithEvents fld_numExt As System.Windows.Forms.TextBox
    Friend WithEvents grid_intervention As System.Windows.Forms.DataGrid
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents chk_verif As System.Windows.Forms.CheckBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lbl_Niveau As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents lst_sfamille As System.Windows.Forms.ComboBox
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents fld_nbpt40s As System.Windows.Forms.TextBox
    Friend WithEvents fld_nbpt40d As System.Windows.Forms.TextBox
    Friend WithEvents fld_nbpt65s As System.Windows.Forms.TextBox
    Friend WithEvents fld_nbpt65d As System.Windows.Forms.TextBox
    Friend WithEvents fld_nbpe65d As System.Windows.Forms.TextBox
    Friend WithEvents fld_nbpe65s As System.Windows.Forms.TextBox
    Friend WithEvents fld_nbpe40d As System.Windows.Forms.TextBox
    Friend WithEvents fld_nbpe40s As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents lst_RaisonDevis As System.Windows.Forms.ComboBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
End Class
