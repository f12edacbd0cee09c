<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_MaterielRIA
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_MaterielRIA))
        Me.mainMenu1 = New System.Windows.Forms.MainMenu()
        Me.MenuItem1 = New System.Windows.Forms.MenuItem()
        Me.MenuItem3 = New System.Windows.Forms.MenuItem()
        Me.MenuItem4 = New System.Windows.Forms.MenuItem()
        Me.MenuItem2 = New System.Windows.Forms.MenuItem()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.chk_verif = New System.Windows.Forms.CheckBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.grid_intervention = New System.Windows.Forms.DataGrid()
        Me.fld_numExt = New System.Windows.Forms.TextBox()
        Me.lst_Batiment = New System.Windows.Forms.ComboBox()
        Me.lst_Niveau = New System.Windows.Forms.ComboBox()
        Me.lst_localisation = New System.Windows.Forms.ComboBox()
        Me.lst_marque = New System.Windows.Forms.ComboBox()
        Me.lst_MiseEnService = New System.Windows.Forms.ComboBox()
        Me.lst_Type = New System.Windows.Forms.ComboBox()
        Me.fld_observations = New System.Windows.Forms.TextBox()
        Me.but_Add = New System.Windows.Forms.Button()
        Me.but_del = New System.Windows.Forms.Button()
        Me.lst_raisonnonverifie = New System.Windows.Forms.ComboBox()
        Me.lst_articles = New System.Windows.Forms.ComboBox()
        Me.but_sauver2 = New System.Windows.Forms.Button()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.fld_CBar = New System.Windows.Forms.TextBox()
        Me.lst_SiteRupture = New System.Windows.Forms.ComboBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.lst_riaplusdefavorise = New System.Windows.Forms.ComboBox()
        Me.lbl_riaplusdefavorise = New System.Windows.Forms.Label()
        Me.lst_riamanopresent = New System.Windows.Forms.ComboBox()
        Me.lbl_riamanopresent = New System.Windows.Forms.Label()
        Me.lst_riaerp = New System.Windows.Forms.ComboBox()
        Me.lbl_riaerp = New System.Windows.Forms.Label()
        Me.fld_riasecondteste = New System.Windows.Forms.TextBox()
        Me.lbl_riasecondteste = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.chk_ControleOK = New System.Windows.Forms.CheckBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.lst_Obs = New System.Windows.Forms.ComboBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.lst_codefamop = New System.Windows.Forms.ComboBox()
        Me.lst_sfamille = New System.Windows.Forms.ComboBox()
        Me.chk_devis = New System.Windows.Forms.CheckBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.lbl_comp = New System.Windows.Forms.Label()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.lst_riatype = New System.Windows.Forms.ComboBox()
        Me.chk_riadif = New System.Windows.Forms.CheckBox()
        Me.chk_riatuyau = New System.Windows.Forms.CheckBox()
        Me.chk_riavanne = New System.Windows.Forms.CheckBox()
        Me.lst_riaaxe = New System.Windows.Forms.ComboBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.lst_riamano = New System.Windows.Forms.ComboBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.lst_PDyn = New System.Windows.Forms.ComboBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.lst_PStatique = New System.Windows.Forms.ComboBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.lst_pressionsimultanee = New System.Windows.Forms.ComboBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.chk_riapressionnm = New System.Windows.Forms.CheckBox()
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
        Me.Label5.Location = New System.Drawing.Point(0, 151)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(100, 20)
        Me.Label5.Text = "Marque :"
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label6.Location = New System.Drawing.Point(0, 178)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(126, 20)
        Me.Label6.Text = "Mise en service :"
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label7.Location = New System.Drawing.Point(4, 259)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(126, 20)
        Me.Label7.Text = "Type :"
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label8.Location = New System.Drawing.Point(2, 327)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(126, 20)
        Me.Label8.Text = "Observations :"
        '
        'chk_verif
        '
        Me.chk_verif.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.chk_verif.Location = New System.Drawing.Point(5, 373)
        Me.chk_verif.Name = "chk_verif"
        Me.chk_verif.Size = New System.Drawing.Size(165, 25)
        Me.chk_verif.TabIndex = 15
        Me.chk_verif.Text = "Vérification effectuée"
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label9.Location = New System.Drawing.Point(5, 404)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(148, 20)
        Me.Label9.Text = "Si non vérifié, raison :"
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label10.Location = New System.Drawing.Point(5, 503)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(165, 20)
        Me.Label10.Text = "Opérations effectuées"
        '
        'grid_intervention
        '
        Me.grid_intervention.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.grid_intervention.Location = New System.Drawing.Point(10, 571)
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
        Me.lst_marque.Location = New System.Drawing.Point(106, 149)
        Me.lst_marque.Name = "lst_marque"
        Me.lst_marque.Size = New System.Drawing.Size(112, 22)
        Me.lst_marque.TabIndex = 25
        '
        'lst_MiseEnService
        '
        Me.lst_MiseEnService.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.lst_MiseEnService.Location = New System.Drawing.Point(155, 176)
        Me.lst_MiseEnService.Name = "lst_MiseEnService"
        Me.lst_MiseEnService.Size = New System.Drawing.Size(63, 22)
        Me.lst_MiseEnService.TabIndex = 26
        '
        'lst_Type
        '
        Me.lst_Type.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.lst_Type.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular)
        Me.lst_Type.Location = New System.Drawing.Point(6, 277)
        Me.lst_Type.Name = "lst_Type"
        Me.lst_Type.Size = New System.Drawing.Size(213, 19)
        Me.lst_Type.TabIndex = 27
        '
        'fld_observations
        '
        Me.fld_observations.Location = New System.Drawing.Point(108, 327)
        Me.fld_observations.Multiline = True
        Me.fld_observations.Name = "fld_observations"
        Me.fld_observations.Size = New System.Drawing.Size(112, 36)
        Me.fld_observations.TabIndex = 28
        '
        'but_Add
        '
        Me.but_Add.Location = New System.Drawing.Point(177, 581)
        Me.but_Add.Name = "but_Add"
        Me.but_Add.Size = New System.Drawing.Size(31, 25)
        Me.but_Add.TabIndex = 29
        Me.but_Add.Text = "+"
        '
        'but_del
        '
        Me.but_del.Location = New System.Drawing.Point(177, 632)
        Me.but_del.Name = "but_del"
        Me.but_del.Size = New System.Drawing.Size(31, 25)
        Me.but_del.TabIndex = 30
        Me.but_del.Text = "-"
        '
        'lst_raisonnonverifie
        '
        Me.lst_raisonnonverifie.Location = New System.Drawing.Point(10, 427)
        Me.lst_raisonnonverifie.Name = "lst_raisonnonverifie"
        Me.lst_raisonnonverifie.Size = New System.Drawing.Size(118, 22)
        Me.lst_raisonnonverifie.TabIndex = 41
        '
        'lst_articles
        '
        Me.lst_articles.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular)
        Me.lst_articles.Location = New System.Drawing.Point(10, 547)
        Me.lst_articles.Name = "lst_articles"
        Me.lst_articles.Size = New System.Drawing.Size(211, 19)
        Me.lst_articles.TabIndex = 52
        '
        'but_sauver2
        '
        Me.but_sauver2.Location = New System.Drawing.Point(180, 369)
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
        'lst_riaplusdefavorise
        '
        Me.lst_riaplusdefavorise.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.lst_riaplusdefavorise.Location = New System.Drawing.Point(132, 663)
        Me.lst_riaplusdefavorise.Name = "lst_riaplusdefavorise"
        Me.lst_riaplusdefavorise.Size = New System.Drawing.Size(63, 22)
        Me.lst_riaplusdefavorise.TabIndex = 129
        '
        'lbl_riaplusdefavorise
        '
        Me.lbl_riaplusdefavorise.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lbl_riaplusdefavorise.Location = New System.Drawing.Point(5, 665)
        Me.lbl_riaplusdefavorise.Name = "lbl_riaplusdefavorise"
        Me.lbl_riaplusdefavorise.Size = New System.Drawing.Size(126, 20)
        Me.lbl_riaplusdefavorise.Text = "RIA + défavorisé :"
        '
        'lst_riamanopresent
        '
        Me.lst_riamanopresent.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.lst_riamanopresent.Location = New System.Drawing.Point(144, 691)
        Me.lst_riamanopresent.Name = "lst_riamanopresent"
        Me.lst_riamanopresent.Size = New System.Drawing.Size(63, 22)
        Me.lst_riamanopresent.TabIndex = 132
        '
        'lbl_riamanopresent
        '
        Me.lbl_riamanopresent.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lbl_riamanopresent.Location = New System.Drawing.Point(10, 693)
        Me.lbl_riamanopresent.Name = "lbl_riamanopresent"
        Me.lbl_riamanopresent.Size = New System.Drawing.Size(126, 20)
        Me.lbl_riamanopresent.Text = "Mano présent  :"
        '
        'lst_riaerp
        '
        Me.lst_riaerp.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.lst_riaerp.Location = New System.Drawing.Point(132, 719)
        Me.lst_riaerp.Name = "lst_riaerp"
        Me.lst_riaerp.Size = New System.Drawing.Size(63, 22)
        Me.lst_riaerp.TabIndex = 135
        '
        'lbl_riaerp
        '
        Me.lbl_riaerp.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lbl_riaerp.Location = New System.Drawing.Point(4, 721)
        Me.lbl_riaerp.Name = "lbl_riaerp"
        Me.lbl_riaerp.Size = New System.Drawing.Size(126, 20)
        Me.lbl_riaerp.Text = "ERP  :"
        '
        'fld_riasecondteste
        '
        Me.fld_riasecondteste.Location = New System.Drawing.Point(36, 764)
        Me.fld_riasecondteste.Name = "fld_riasecondteste"
        Me.fld_riasecondteste.Size = New System.Drawing.Size(185, 21)
        Me.fld_riasecondteste.TabIndex = 138
        '
        'lbl_riasecondteste
        '
        Me.lbl_riasecondteste.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lbl_riasecondteste.Location = New System.Drawing.Point(9, 746)
        Me.lbl_riasecondteste.Name = "lbl_riasecondteste"
        Me.lbl_riasecondteste.Size = New System.Drawing.Size(118, 20)
        Me.lbl_riasecondteste.Text = "2eme RIA testé :"
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(50, 341)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(26, 22)
        Me.PictureBox1.Tag = "Copier"
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(82, 341)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(26, 22)
        Me.PictureBox2.Tag = "Coller"
        '
        'chk_ControleOK
        '
        Me.chk_ControleOK.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.chk_ControleOK.Location = New System.Drawing.Point(4, 455)
        Me.chk_ControleOK.Name = "chk_ControleOK"
        Me.chk_ControleOK.Size = New System.Drawing.Size(165, 25)
        Me.chk_ControleOK.TabIndex = 156
        Me.chk_ControleOK.Text = "Contrôle OK"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(201, 302)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(19, 19)
        Me.Button1.TabIndex = 159
        Me.Button1.Text = "+"
        '
        'lst_Obs
        '
        Me.lst_Obs.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.lst_Obs.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular)
        Me.lst_Obs.Location = New System.Drawing.Point(48, 302)
        Me.lst_Obs.Name = "lst_Obs"
        Me.lst_Obs.Size = New System.Drawing.Size(147, 19)
        Me.lst_Obs.TabIndex = 158
        '
        'Label14
        '
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label14.Location = New System.Drawing.Point(3, 304)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(152, 20)
        Me.Label14.Text = "Obs :"
        '
        'lst_codefamop
        '
        Me.lst_codefamop.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.lst_codefamop.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular)
        Me.lst_codefamop.Location = New System.Drawing.Point(10, 522)
        Me.lst_codefamop.Name = "lst_codefamop"
        Me.lst_codefamop.Size = New System.Drawing.Size(170, 19)
        Me.lst_codefamop.TabIndex = 206
        Me.lst_codefamop.Visible = False
        '
        'lst_sfamille
        '
        Me.lst_sfamille.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.lst_sfamille.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular)
        Me.lst_sfamille.Location = New System.Drawing.Point(52, 215)
        Me.lst_sfamille.Name = "lst_sfamille"
        Me.lst_sfamille.Size = New System.Drawing.Size(170, 19)
        Me.lst_sfamille.TabIndex = 209
        Me.lst_sfamille.Visible = False
        '
        'chk_devis
        '
        Me.chk_devis.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.chk_devis.Location = New System.Drawing.Point(4, 475)
        Me.chk_devis.Name = "chk_devis"
        Me.chk_devis.Size = New System.Drawing.Size(165, 25)
        Me.chk_devis.TabIndex = 232
        Me.chk_devis.Text = "Devis remise en état"
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(63, 981)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(106, 29)
        Me.Button2.TabIndex = 236
        Me.Button2.Text = "Valider"
        '
        'lbl_comp
        '
        Me.lbl_comp.BackColor = System.Drawing.Color.Red
        Me.lbl_comp.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lbl_comp.ForeColor = System.Drawing.Color.Yellow
        Me.lbl_comp.Location = New System.Drawing.Point(106, 29)
        Me.lbl_comp.Name = "lbl_comp"
        Me.lbl_comp.Size = New System.Drawing.Size(45, 19)
        Me.lbl_comp.Text = "COMP"
        Me.lbl_comp.Visible = False
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(36, 1016)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(159, 29)
        Me.Button3.TabIndex = 257
        Me.Button3.Text = "Valider + Nouveau"
        '
        'Label12
        '
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label12.Location = New System.Drawing.Point(0, 237)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(48, 20)
        Me.Label12.Text = "F/P :"
        '
        'lst_riatype
        '
        Me.lst_riatype.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.lst_riatype.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular)
        Me.lst_riatype.Location = New System.Drawing.Point(51, 237)
        Me.lst_riatype.Name = "lst_riatype"
        Me.lst_riatype.Size = New System.Drawing.Size(170, 19)
        Me.lst_riatype.TabIndex = 280
        '
        'chk_riadif
        '
        Me.chk_riadif.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.chk_riadif.Location = New System.Drawing.Point(5, 791)
        Me.chk_riadif.Name = "chk_riadif"
        Me.chk_riadif.Size = New System.Drawing.Size(71, 25)
        Me.chk_riadif.TabIndex = 281
        Me.chk_riadif.Text = "Dif OK"
        '
        'chk_riatuyau
        '
        Me.chk_riatuyau.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.chk_riatuyau.Location = New System.Drawing.Point(84, 791)
        Me.chk_riatuyau.Name = "chk_riatuyau"
        Me.chk_riatuyau.Size = New System.Drawing.Size(96, 25)
        Me.chk_riatuyau.TabIndex = 282
        Me.chk_riatuyau.Text = "Tuyau OK"
        '
        'chk_riavanne
        '
        Me.chk_riavanne.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.chk_riavanne.Location = New System.Drawing.Point(5, 812)
        Me.chk_riavanne.Name = "chk_riavanne"
        Me.chk_riavanne.Size = New System.Drawing.Size(131, 25)
        Me.chk_riavanne.TabIndex = 283
        Me.chk_riavanne.Text = "Vanne OK"
        '
        'lst_riaaxe
        '
        Me.lst_riaaxe.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.lst_riaaxe.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular)
        Me.lst_riaaxe.Location = New System.Drawing.Point(63, 834)
        Me.lst_riaaxe.Name = "lst_riaaxe"
        Me.lst_riaaxe.Size = New System.Drawing.Size(155, 19)
        Me.lst_riaaxe.TabIndex = 285
        '
        'Label15
        '
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label15.Location = New System.Drawing.Point(7, 836)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(69, 20)
        Me.Label15.Text = "Axe OK :"
        '
        'lst_riamano
        '
        Me.lst_riamano.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.lst_riamano.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular)
        Me.lst_riamano.Location = New System.Drawing.Point(84, 858)
        Me.lst_riamano.Name = "lst_riamano"
        Me.lst_riamano.Size = New System.Drawing.Size(134, 19)
        Me.lst_riamano.TabIndex = 288
        '
        'Label16
        '
        Me.Label16.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label16.Location = New System.Drawing.Point(7, 860)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(69, 20)
        Me.Label16.Text = "Mano OK :"
        '
        'lst_PDyn
        '
        Me.lst_PDyn.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.lst_PDyn.Location = New System.Drawing.Point(130, 905)
        Me.lst_PDyn.Name = "lst_PDyn"
        Me.lst_PDyn.Size = New System.Drawing.Size(88, 22)
        Me.lst_PDyn.TabIndex = 293
        '
        'Label17
        '
        Me.Label17.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label17.Location = New System.Drawing.Point(130, 882)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(88, 20)
        Me.Label17.Text = "P dynamique"
        '
        'lst_PStatique
        '
        Me.lst_PStatique.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.lst_PStatique.Location = New System.Drawing.Point(6, 905)
        Me.lst_PStatique.Name = "lst_PStatique"
        Me.lst_PStatique.Size = New System.Drawing.Size(90, 22)
        Me.lst_PStatique.TabIndex = 292
        '
        'Label18
        '
        Me.Label18.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label18.Location = New System.Drawing.Point(6, 882)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(76, 20)
        Me.Label18.Text = "P statique"
        '
        'lst_pressionsimultanee
        '
        Me.lst_pressionsimultanee.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.lst_pressionsimultanee.Location = New System.Drawing.Point(5, 953)
        Me.lst_pressionsimultanee.Name = "lst_pressionsimultanee"
        Me.lst_pressionsimultanee.Size = New System.Drawing.Size(90, 22)
        Me.lst_pressionsimultanee.TabIndex = 297
        '
        'Label19
        '
        Me.Label19.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label19.Location = New System.Drawing.Point(5, 930)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(103, 20)
        Me.Label19.Text = "P simultanée"
        '
        'chk_riapressionnm
        '
        Me.chk_riapressionnm.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.chk_riapressionnm.Location = New System.Drawing.Point(101, 947)
        Me.chk_riapressionnm.Name = "chk_riapressionnm"
        Me.chk_riapressionnm.Size = New System.Drawing.Size(121, 28)
        Me.chk_riapressionnm.TabIndex = 299
        Me.chk_riapressionnm.Text = "Non mesurable"
        '
        'frm_MaterielRIA
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(225, 1050)
        Me.ControlBox = False
        Me.Controls.Add(Me.chk_riapressionnm)
        Me.Controls.Add(Me.lst_pressionsimultanee)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.lst_PDyn)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.lst_PStatique)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.lst_riamano)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.lst_riaaxe)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.chk_riavanne)
        Me.Controls.Add(Me.chk_riatuyau)
        Me.Controls.Add(Me.chk_riadif)
        Me.Controls.Add(Me.lst_riatype)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.lbl_comp)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.chk_devis)
        Me.Controls.Add(Me.lst_sfamille)
        Me.Controls.Add(Me.lst_codefamop)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.lst_Obs)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.chk_ControleOK)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.fld_riasecondteste)
        Me.Controls.Add(Me.lbl_riasecondteste)
        Me.Controls.Add(Me.lst_riaerp)
        Me.Controls.Add(Me.lbl_riaerp)
        Me.Controls.Add(Me.lst_riamanopresent)
        Me.Controls.Add(Me.lbl_riamanopresent)
        Me.Controls.Add(Me.lst_riaplusdefavorise)
        Me.Controls.Add(Me.lbl_riaplusdefavorise)
        Me.Controls.Add(Me.lst_SiteRupture)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.fld_CBar)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.but_sauver2)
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
        Me.Name = "frm_MaterielRIA"
        Me.Text = "Fiche de matériel RIA"
        Me.ResumeLayout(False)

    End Sub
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
    Friend WithEvents but_sauver2 As System.Windows.Forms.Button
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents fld_CBar As System.Windows.Forms.TextBox
    Friend WithEvents lst_SiteRupture As System.Windows.Forms.ComboBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents lst_riaplusdefavorise As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_riaplusdefavorise As System.Windows.Forms.Label
    Friend WithEvents lst_riamanopresent As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_riamanopresent As System.Windows.Forms.Label
    Friend WithEvents lst_riaerp As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_riaerp As System.Windows.Forms.Label
    Friend WithEvents fld_riasecondteste As System.Windows.Forms.TextBox
    Friend WithEvents lbl_riasecondteste As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents chk_ControleOK As System.Windows.Forms.CheckBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents lst_Obs As System.Windows.Forms.ComboBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents lst_codefamop As System.Windows.Forms.ComboBox
    Friend WithEvents lst_sfamille As System.Windows.Forms.ComboBox
    Friend WithEvents chk_devis As System.Windows.Forms.CheckBox
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents lbl_comp As System.Windows.Forms.Label
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents lst_riatype As System.Windows.Forms.ComboBox
    Friend WithEvents chk_riadif As System.Windows.Forms.CheckBox
    Friend WithEvents chk_riatuyau As System.Windows.Forms.CheckBox
    Friend WithEvents chk_riavanne As System.Windows.Forms.CheckBox
    Friend WithEvents lst_riaaxe As System.Windows.Forms.ComboBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents lst_riamano As System.Windows.Forms.ComboBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents lst_PDyn As System.Windows.Forms.ComboBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents lst_PStatique As System.Windows.Forms.ComboBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents lst_pressionsimultanee As System.Windows.Forms.ComboBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents chk_riapressionnm As System.Windows.Forms.CheckBox
End Class
