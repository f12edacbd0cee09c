<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_MaterielSDH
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

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_MaterielSDH))
        Me.mainMenu1 = New System.Windows.Forms.MainMenu
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.chk_verif = New System.Windows.Forms.CheckBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.grid_intervention = New System.Windows.Forms.DataGrid
        Me.fld_numExt = New System.Windows.Forms.TextBox
        Me.lst_Batiment = New System.Windows.Forms.ComboBox
        Me.lst_Niveau = New System.Windows.Forms.ComboBox
        Me.lst_localisation = New System.Windows.Forms.ComboBox
        Me.lst_marque = New System.Windows.Forms.ComboBox
        Me.lst_MiseEnService = New System.Windows.Forms.ComboBox
        Me.lst_Type = New System.Windows.Forms.ComboBox
        Me.fld_observations = New System.Windows.Forms.TextBox
        Me.but_Add = New System.Windows.Forms.Button
        Me.but_del = New System.Windows.Forms.Button
        Me.lst_raisonnonverifie = New System.Windows.Forms.ComboBox
        Me.lst_articles = New System.Windows.Forms.ComboBox
        Me.but_sauver = New System.Windows.Forms.Button
        Me.but_sauver2 = New System.Windows.Forms.Button
        Me.Label11 = New System.Windows.Forms.Label
        Me.fld_CBar = New System.Windows.Forms.TextBox
        Me.lst_SiteRupture = New System.Windows.Forms.ComboBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.Button1 = New System.Windows.Forms.Button
        Me.Label14 = New System.Windows.Forms.Label
        Me.chk_ControleOK = New System.Windows.Forms.CheckBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.lst_Obs = New System.Windows.Forms.ComboBox
        Me.lst_Ref = New System.Windows.Forms.ComboBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.lst_Techno = New System.Windows.Forms.ComboBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.lst_ControleBatterie = New System.Windows.Forms.ComboBox
        Me.Label19 = New System.Windows.Forms.Label
        Me.lst_ControleSecteur = New System.Windows.Forms.ComboBox
        Me.Label20 = New System.Windows.Forms.Label
        Me.lst_ControleAlarme = New System.Windows.Forms.ComboBox
        Me.Label21 = New System.Windows.Forms.Label
        Me.lst_codefamop = New System.Windows.Forms.ComboBox
        Me.lst_sfamille = New System.Windows.Forms.ComboBox
        Me.lst_AmeneeAir = New System.Windows.Forms.ComboBox
        Me.Label22 = New System.Windows.Forms.Label
        Me.lst_ExtracFumee = New System.Windows.Forms.ComboBox
        Me.Label23 = New System.Windows.Forms.Label
        Me.chk_devis = New System.Windows.Forms.CheckBox
        Me.lbl_comp = New System.Windows.Forms.Label
        Me.Button2 = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'mainMenu1
        '
        Me.mainMenu1.MenuItems.Add(Me.MenuItem1)
        Me.mainMenu1.MenuItems.Add(Me.MenuItem4)
        '
        'MenuItem1
        '
        Me.MenuItem1.MenuItems.Add(Me.MenuItem3)
        Me.MenuItem1.Text = "Fichier"
        '
        'MenuItem3
        '
        Me.MenuItem3.Text = "Précédent"
        '
        'MenuItem4
        '
        Me.MenuItem4.MenuItems.Add(Me.MenuItem2)
        Me.MenuItem4.Text = "Actions"
        '
        'MenuItem2
        '
        Me.MenuItem2.Text = "Créer un sous-composant"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label1.Location = New System.Drawing.Point(0, 32)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(100, 20)
        Me.Label1.Text = "N° matériel :"
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label2.Location = New System.Drawing.Point(0, 81)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(100, 20)
        Me.Label2.Text = "Bâtiment :"
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label3.Location = New System.Drawing.Point(0, 104)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(100, 20)
        Me.Label3.Text = "Niveau :"
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label4.Location = New System.Drawing.Point(-1, 127)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(100, 20)
        Me.Label4.Text = "Localisation :"
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label5.Location = New System.Drawing.Point(3, 293)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(100, 20)
        Me.Label5.Text = "Marque :"
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label6.Location = New System.Drawing.Point(0, 154)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(126, 20)
        Me.Label6.Text = "Mise en service :"
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label7.Location = New System.Drawing.Point(0, 200)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(126, 20)
        Me.Label7.Text = "Type :"
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label8.Location = New System.Drawing.Point(-1, 451)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(126, 20)
        Me.Label8.Text = "Observations :"
        '
        'chk_verif
        '
        Me.chk_verif.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.chk_verif.Location = New System.Drawing.Point(2, 497)
        Me.chk_verif.Name = "chk_verif"
        Me.chk_verif.Size = New System.Drawing.Size(165, 25)
        Me.chk_verif.TabIndex = 15
        Me.chk_verif.Text = "Vérification effectuée"
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label9.Location = New System.Drawing.Point(2, 528)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(148, 20)
        Me.Label9.Text = "Si non vérifié, raison :"
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label10.Location = New System.Drawing.Point(-1, 627)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(165, 20)
        Me.Label10.Text = "Opérations effectuées"
        '
        'grid_intervention
        '
        Me.grid_intervention.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.grid_intervention.Location = New System.Drawing.Point(3, 693)
        Me.grid_intervention.Name = "grid_intervention"
        Me.grid_intervention.Size = New System.Drawing.Size(161, 86)
        Me.grid_intervention.TabIndex = 20
        '
        'fld_numExt
        '
        Me.fld_numExt.Location = New System.Drawing.Point(154, 29)
        Me.fld_numExt.Name = "fld_numExt"
        Me.fld_numExt.Size = New System.Drawing.Size(64, 21)
        Me.fld_numExt.TabIndex = 21
        '
        'lst_Batiment
        '
        Me.lst_Batiment.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.lst_Batiment.Location = New System.Drawing.Point(106, 79)
        Me.lst_Batiment.Name = "lst_Batiment"
        Me.lst_Batiment.Size = New System.Drawing.Size(112, 22)
        Me.lst_Batiment.TabIndex = 22
        '
        'lst_Niveau
        '
        Me.lst_Niveau.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.lst_Niveau.Location = New System.Drawing.Point(106, 101)
        Me.lst_Niveau.Name = "lst_Niveau"
        Me.lst_Niveau.Size = New System.Drawing.Size(112, 22)
        Me.lst_Niveau.TabIndex = 23
        '
        'lst_localisation
        '
        Me.lst_localisation.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.lst_localisation.Location = New System.Drawing.Point(106, 124)
        Me.lst_localisation.Name = "lst_localisation"
        Me.lst_localisation.Size = New System.Drawing.Size(112, 22)
        Me.lst_localisation.TabIndex = 24
        '
        'lst_marque
        '
        Me.lst_marque.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.lst_marque.Location = New System.Drawing.Point(109, 291)
        Me.lst_marque.Name = "lst_marque"
        Me.lst_marque.Size = New System.Drawing.Size(112, 22)
        Me.lst_marque.TabIndex = 25
        '
        'lst_MiseEnService
        '
        Me.lst_MiseEnService.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.lst_MiseEnService.Location = New System.Drawing.Point(155, 152)
        Me.lst_MiseEnService.Name = "lst_MiseEnService"
        Me.lst_MiseEnService.Size = New System.Drawing.Size(63, 22)
        Me.lst_MiseEnService.TabIndex = 26
        '
        'lst_Type
        '
        Me.lst_Type.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.lst_Type.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular)
        Me.lst_Type.Location = New System.Drawing.Point(6, 247)
        Me.lst_Type.Name = "lst_Type"
        Me.lst_Type.Size = New System.Drawing.Size(211, 19)
        Me.lst_Type.TabIndex = 27
        '
        'fld_observations
        '
        Me.fld_observations.Location = New System.Drawing.Point(105, 451)
        Me.fld_observations.Multiline = True
        Me.fld_observations.Name = "fld_observations"
        Me.fld_observations.Size = New System.Drawing.Size(112, 36)
        Me.fld_observations.TabIndex = 28
        '
        'but_Add
        '
        Me.but_Add.Location = New System.Drawing.Point(170, 693)
        Me.but_Add.Name = "but_Add"
        Me.but_Add.Size = New System.Drawing.Size(31, 25)
        Me.but_Add.TabIndex = 29
        Me.but_Add.Text = "+"
        '
        'but_del
        '
        Me.but_del.Location = New System.Drawing.Point(170, 744)
        Me.but_del.Name = "but_del"
        Me.but_del.Size = New System.Drawing.Size(31, 25)
        Me.but_del.TabIndex = 30
        Me.but_del.Text = "-"
        '
        'lst_raisonnonverifie
        '
        Me.lst_raisonnonverifie.Location = New System.Drawing.Point(7, 551)
        Me.lst_raisonnonverifie.Name = "lst_raisonnonverifie"
        Me.lst_raisonnonverifie.Size = New System.Drawing.Size(118, 22)
        Me.lst_raisonnonverifie.TabIndex = 41
        '
        'lst_articles
        '
        Me.lst_articles.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular)
        Me.lst_articles.Location = New System.Drawing.Point(3, 669)
        Me.lst_articles.Name = "lst_articles"
        Me.lst_articles.Size = New System.Drawing.Size(211, 19)
        Me.lst_articles.TabIndex = 52
        '
        'but_sauver
        '
        Me.but_sauver.Location = New System.Drawing.Point(58, 896)
        Me.but_sauver.Name = "but_sauver"
        Me.but_sauver.Size = New System.Drawing.Size(106, 29)
        Me.but_sauver.TabIndex = 63
        Me.but_sauver.Text = "Valider"
        '
        'but_sauver2
        '
        Me.but_sauver2.Location = New System.Drawing.Point(177, 493)
        Me.but_sauver2.Name = "but_sauver2"
        Me.but_sauver2.Size = New System.Drawing.Size(40, 29)
        Me.but_sauver2.TabIndex = 74
        Me.but_sauver2.Text = "OK"
        Me.but_sauver2.Visible = False
        '
        'Label11
        '
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label11.Location = New System.Drawing.Point(3, 4)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(89, 20)
        Me.Label11.Text = "Code barre :"
        '
        'fld_CBar
        '
        Me.fld_CBar.Location = New System.Drawing.Point(106, 3)
        Me.fld_CBar.Name = "fld_CBar"
        Me.fld_CBar.Size = New System.Drawing.Size(112, 21)
        Me.fld_CBar.TabIndex = 87
        '
        'lst_SiteRupture
        '
        Me.lst_SiteRupture.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.lst_SiteRupture.Location = New System.Drawing.Point(106, 56)
        Me.lst_SiteRupture.Name = "lst_SiteRupture"
        Me.lst_SiteRupture.Size = New System.Drawing.Size(112, 22)
        Me.lst_SiteRupture.TabIndex = 114
        '
        'Label13
        '
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label13.Location = New System.Drawing.Point(1, 58)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(100, 20)
        Me.Label13.Text = "Saut de page :"
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(47, 465)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(26, 22)
        Me.PictureBox1.Tag = "Copier"
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(79, 465)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(26, 22)
        Me.PictureBox2.Tag = "Coller"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(200, 426)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(19, 19)
        Me.Button1.TabIndex = 162
        Me.Button1.Text = "+"
        '
        'Label14
        '
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label14.Location = New System.Drawing.Point(2, 428)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(152, 20)
        Me.Label14.Text = "Obs :"
        '
        'chk_ControleOK
        '
        Me.chk_ControleOK.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.chk_ControleOK.Location = New System.Drawing.Point(4, 579)
        Me.chk_ControleOK.Name = "chk_ControleOK"
        Me.chk_ControleOK.Size = New System.Drawing.Size(165, 25)
        Me.chk_ControleOK.TabIndex = 164
        Me.chk_ControleOK.Text = "Contrôle OK"
        '
        'Label15
        '
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label15.Location = New System.Drawing.Point(2, 271)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(152, 20)
        Me.Label15.Text = "Pour la centrale"
        '
        'lst_Obs
        '
        Me.lst_Obs.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.lst_Obs.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular)
        Me.lst_Obs.Location = New System.Drawing.Point(47, 426)
        Me.lst_Obs.Name = "lst_Obs"
        Me.lst_Obs.Size = New System.Drawing.Size(147, 19)
        Me.lst_Obs.TabIndex = 168
        '
        'lst_Ref
        '
        Me.lst_Ref.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.lst_Ref.Location = New System.Drawing.Point(109, 319)
        Me.lst_Ref.Name = "lst_Ref"
        Me.lst_Ref.Size = New System.Drawing.Size(112, 22)
        Me.lst_Ref.TabIndex = 188
        '
        'Label16
        '
        Me.Label16.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label16.Location = New System.Drawing.Point(3, 321)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(100, 20)
        Me.Label16.Text = "Ref :"
        '
        'lst_Techno
        '
        Me.lst_Techno.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.lst_Techno.Location = New System.Drawing.Point(109, 347)
        Me.lst_Techno.Name = "lst_Techno"
        Me.lst_Techno.Size = New System.Drawing.Size(112, 22)
        Me.lst_Techno.TabIndex = 191
        '
        'Label17
        '
        Me.Label17.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label17.Location = New System.Drawing.Point(3, 349)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(100, 20)
        Me.Label17.Text = "Techno :"
        '
        'Label18
        '
        Me.Label18.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label18.Location = New System.Drawing.Point(3, 796)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(217, 20)
        Me.Label18.Text = "Pour centrale, contrôle signalisat."
        '
        'lst_ControleBatterie
        '
        Me.lst_ControleBatterie.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.lst_ControleBatterie.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular)
        Me.lst_ControleBatterie.Location = New System.Drawing.Point(120, 821)
        Me.lst_ControleBatterie.Name = "lst_ControleBatterie"
        Me.lst_ControleBatterie.Size = New System.Drawing.Size(100, 19)
        Me.lst_ControleBatterie.TabIndex = 217
        '
        'Label19
        '
        Me.Label19.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label19.Location = New System.Drawing.Point(6, 821)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(108, 20)
        Me.Label19.Text = "Defaut Batt :"
        '
        'lst_ControleSecteur
        '
        Me.lst_ControleSecteur.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.lst_ControleSecteur.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular)
        Me.lst_ControleSecteur.Location = New System.Drawing.Point(120, 846)
        Me.lst_ControleSecteur.Name = "lst_ControleSecteur"
        Me.lst_ControleSecteur.Size = New System.Drawing.Size(100, 19)
        Me.lst_ControleSecteur.TabIndex = 220
        '
        'Label20
        '
        Me.Label20.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label20.Location = New System.Drawing.Point(6, 846)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(108, 20)
        Me.Label20.Text = "Defaut Secteur :"
        '
        'lst_ControleAlarme
        '
        Me.lst_ControleAlarme.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.lst_ControleAlarme.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular)
        Me.lst_ControleAlarme.Location = New System.Drawing.Point(120, 871)
        Me.lst_ControleAlarme.Name = "lst_ControleAlarme"
        Me.lst_ControleAlarme.Size = New System.Drawing.Size(100, 19)
        Me.lst_ControleAlarme.TabIndex = 223
        '
        'Label21
        '
        Me.Label21.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label21.Location = New System.Drawing.Point(6, 871)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(108, 20)
        Me.Label21.Text = "Defaut Alarme :"
        '
        'lst_codefamop
        '
        Me.lst_codefamop.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.lst_codefamop.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular)
        Me.lst_codefamop.Location = New System.Drawing.Point(3, 644)
        Me.lst_codefamop.Name = "lst_codefamop"
        Me.lst_codefamop.Size = New System.Drawing.Size(170, 19)
        Me.lst_codefamop.TabIndex = 247
        '
        'lst_sfamille
        '
        Me.lst_sfamille.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.lst_sfamille.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular)
        Me.lst_sfamille.Location = New System.Drawing.Point(47, 222)
        Me.lst_sfamille.Name = "lst_sfamille"
        Me.lst_sfamille.Size = New System.Drawing.Size(170, 19)
        Me.lst_sfamille.TabIndex = 249
        '
        'lst_AmeneeAir
        '
        Me.lst_AmeneeAir.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.lst_AmeneeAir.Location = New System.Drawing.Point(109, 375)
        Me.lst_AmeneeAir.Name = "lst_AmeneeAir"
        Me.lst_AmeneeAir.Size = New System.Drawing.Size(112, 22)
        Me.lst_AmeneeAir.TabIndex = 274
        '
        'Label22
        '
        Me.Label22.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label22.Location = New System.Drawing.Point(3, 377)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(100, 20)
        Me.Label22.Text = "Amenée d'air :"
        '
        'lst_ExtracFumee
        '
        Me.lst_ExtracFumee.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.lst_ExtracFumee.Location = New System.Drawing.Point(109, 402)
        Me.lst_ExtracFumee.Name = "lst_ExtracFumee"
        Me.lst_ExtracFumee.Size = New System.Drawing.Size(112, 22)
        Me.lst_ExtracFumee.TabIndex = 277
        '
        'Label23
        '
        Me.Label23.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label23.Location = New System.Drawing.Point(3, 404)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(100, 20)
        Me.Label23.Text = "Extrac fumée :"
        '
        'chk_devis
        '
        Me.chk_devis.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.chk_devis.Location = New System.Drawing.Point(4, 599)
        Me.chk_devis.Name = "chk_devis"
        Me.chk_devis.Size = New System.Drawing.Size(165, 25)
        Me.chk_devis.TabIndex = 305
        Me.chk_devis.Text = "Devis remise en état"
        '
        'lbl_comp
        '
        Me.lbl_comp.BackColor = System.Drawing.Color.Red
        Me.lbl_comp.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lbl_comp.ForeColor = System.Drawing.Color.Yellow
        Me.lbl_comp.Location = New System.Drawing.Point(105, 29)
        Me.lbl_comp.Name = "lbl_comp"
        Me.lbl_comp.Size = New System.Drawing.Size(45, 19)
        Me.lbl_comp.Text = "COMP"
        Me.lbl_comp.Visible = False
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(30, 931)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(152, 29)
        Me.Button2.TabIndex = 333
        Me.Button2.Text = "Valider + Nouveau"
        '
        'frm_MaterielSDH
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(225, 975)
        Me.ControlBox = False
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.lbl_comp)
        Me.Controls.Add(Me.chk_devis)
        Me.Controls.Add(Me.lst_ExtracFumee)
        Me.Controls.Add(Me.Label23)
        Me.Controls.Add(Me.lst_AmeneeAir)
        Me.Controls.Add(Me.Label22)
        Me.Controls.Add(Me.lst_sfamille)
        Me.Controls.Add(Me.lst_codefamop)
        Me.Controls.Add(Me.lst_ControleAlarme)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.lst_ControleSecteur)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.lst_ControleBatterie)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.lst_Techno)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.lst_Ref)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.lst_Obs)
        Me.Controls.Add(Me.Label15)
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
        Me.Controls.Add(Me.lst_MiseEnService)
        Me.Controls.Add(Me.lst_marque)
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
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Menu = Me.mainMenu1
        Me.Name = "frm_MaterielSDH"
        Me.Text = "Fiche Désenf.Horizontal"
        Me.ResumeLayout(False)

    End Sub
    Private mainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents chk_verif As System.Windows.Forms.CheckBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents grid_intervention As System.Windows.Forms.DataGrid
    Friend WithEvents fld_numExt As System.Windows.Forms.TextBox
    Friend WithEvents lst_Batiment As System.Windows.Forms.ComboBox
    Friend WithEvents lst_Niveau As System.Windows.Forms.ComboBox
    Friend WithEvents lst_localisation As System.Windows.Forms.ComboBox
    Friend WithEvents lst_marque As System.Windows.Forms.ComboBox
    Friend WithEvents lst_MiseEnService As System.Windows.Forms.ComboBox
    Friend WithEvents lst_Type As System.Windows.Forms.ComboBox
    Friend WithEvents fld_observations As System.Windows.Forms.TextBox
    Friend WithEvents but_Add As System.Windows.Forms.Button
    Friend WithEvents but_del As System.Windows.Forms.Button
    Friend WithEvents lst_raisonnonverifie As System.Windows.Forms.ComboBox
    Friend WithEvents lst_articles As System.Windows.Forms.ComboBox
    Friend WithEvents but_sauver As System.Windows.Forms.Button
    Friend WithEvents but_sauver2 As System.Windows.Forms.Button
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents fld_CBar As System.Windows.Forms.TextBox
    Friend WithEvents lst_SiteRupture As System.Windows.Forms.ComboBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents chk_ControleOK As System.Windows.Forms.CheckBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents lst_Obs As System.Windows.Forms.ComboBox
    Friend WithEvents lst_Ref As System.Windows.Forms.ComboBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents lst_Techno As System.Windows.Forms.ComboBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents lst_ControleBatterie As System.Windows.Forms.ComboBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents lst_ControleSecteur As System.Windows.Forms.ComboBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents lst_ControleAlarme As System.Windows.Forms.ComboBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents lst_codefamop As System.Windows.Forms.ComboBox
    Friend WithEvents lst_sfamille As System.Windows.Forms.ComboBox
    Friend WithEvents lst_AmeneeAir As System.Windows.Forms.ComboBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents lst_ExtracFumee As System.Windows.Forms.ComboBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents chk_devis As System.Windows.Forms.CheckBox
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents lbl_comp As System.Windows.Forms.Label
    Friend WithEvents Button2 As System.Windows.Forms.Button
End Class
