<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_MaterielPCF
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
          Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_MaterielPCF))
          Me.mainMenu1 = New System.Windows.Forms.MainMenu
          Me.MenuItem1 = New System.Windows.Forms.MenuItem
          Me.MenuItem3 = New System.Windows.Forms.MenuItem
          Me.MenuItem4 = New System.Windows.Forms.MenuItem
          Me.MenuItem2 = New System.Windows.Forms.MenuItem
          Me.Label1 = New System.Windows.Forms.Label
          Me.Label2 = New System.Windows.Forms.Label
          Me.Label3 = New System.Windows.Forms.Label
          Me.Label4 = New System.Windows.Forms.Label
          Me.Label7 = New System.Windows.Forms.Label
          Me.Label8 = New System.Windows.Forms.Label
          Me.chk_verif = New System.Windows.Forms.CheckBox
          Me.Label9 = New System.Windows.Forms.Label
          Me.fld_numExt = New System.Windows.Forms.TextBox
          Me.lst_Batiment = New System.Windows.Forms.ComboBox
          Me.lst_Niveau = New System.Windows.Forms.ComboBox
          Me.lst_localisation = New System.Windows.Forms.ComboBox
          Me.lst_Type = New System.Windows.Forms.ComboBox
          Me.fld_observations = New System.Windows.Forms.TextBox
          Me.lst_raisonnonverifie = New System.Windows.Forms.ComboBox
          Me.but_sauver = New System.Windows.Forms.Button
          Me.but_sauver2 = New System.Windows.Forms.Button
          Me.Label11 = New System.Windows.Forms.Label
          Me.fld_CBar = New System.Windows.Forms.TextBox
          Me.lst_SiteRupture = New System.Windows.Forms.ComboBox
          Me.Label13 = New System.Windows.Forms.Label
          Me.PictureBox1 = New System.Windows.Forms.PictureBox
          Me.PictureBox2 = New System.Windows.Forms.PictureBox
          Me.Button1 = New System.Windows.Forms.Button
          Me.lst_Obs = New System.Windows.Forms.ComboBox
          Me.Label14 = New System.Windows.Forms.Label
          Me.chk_ControleOK = New System.Windows.Forms.CheckBox
          Me.chk_pcfok = New System.Windows.Forms.CheckBox
          Me.chk_poigneeok = New System.Windows.Forms.CheckBox
          Me.chk_gacheok = New System.Windows.Forms.CheckBox
          Me.chk_groomok = New System.Windows.Forms.CheckBox
          Me.lst_pcfokobs = New System.Windows.Forms.ComboBox
          Me.lst_poigneeokobs = New System.Windows.Forms.ComboBox
          Me.lst_gacheokobs = New System.Windows.Forms.ComboBox
          Me.lst_groomokobs = New System.Windows.Forms.ComboBox
          Me.lst_sfamille = New System.Windows.Forms.ComboBox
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
          'Label7
          '
          Me.Label7.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
          Me.Label7.Location = New System.Drawing.Point(3, 161)
          Me.Label7.Name = "Label7"
          Me.Label7.Size = New System.Drawing.Size(126, 20)
          Me.Label7.Text = "Type :"
          '
          'Label8
          '
          Me.Label8.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
          Me.Label8.Location = New System.Drawing.Point(4, 595)
          Me.Label8.Name = "Label8"
          Me.Label8.Size = New System.Drawing.Size(126, 20)
          Me.Label8.Text = "Observations :"
          '
          'chk_verif
          '
          Me.chk_verif.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
          Me.chk_verif.Location = New System.Drawing.Point(3, 242)
          Me.chk_verif.Name = "chk_verif"
          Me.chk_verif.Size = New System.Drawing.Size(165, 25)
          Me.chk_verif.TabIndex = 15
          Me.chk_verif.Text = "Vérification effectuée"
          '
          'Label9
          '
          Me.Label9.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
          Me.Label9.Location = New System.Drawing.Point(3, 273)
          Me.Label9.Name = "Label9"
          Me.Label9.Size = New System.Drawing.Size(148, 20)
          Me.Label9.Text = "Si non vérifié, raison :"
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
          'lst_Type
          '
          Me.lst_Type.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
          Me.lst_Type.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular)
          Me.lst_Type.Location = New System.Drawing.Point(8, 208)
          Me.lst_Type.Name = "lst_Type"
          Me.lst_Type.Size = New System.Drawing.Size(210, 19)
          Me.lst_Type.TabIndex = 27
          '
          'fld_observations
          '
          Me.fld_observations.Location = New System.Drawing.Point(110, 595)
          Me.fld_observations.Multiline = True
          Me.fld_observations.Name = "fld_observations"
          Me.fld_observations.Size = New System.Drawing.Size(112, 36)
          Me.fld_observations.TabIndex = 28
          '
          'lst_raisonnonverifie
          '
          Me.lst_raisonnonverifie.Location = New System.Drawing.Point(8, 296)
          Me.lst_raisonnonverifie.Name = "lst_raisonnonverifie"
          Me.lst_raisonnonverifie.Size = New System.Drawing.Size(118, 22)
          Me.lst_raisonnonverifie.TabIndex = 41
          '
          'but_sauver
          '
          Me.but_sauver.Location = New System.Drawing.Point(61, 637)
          Me.but_sauver.Name = "but_sauver"
          Me.but_sauver.Size = New System.Drawing.Size(106, 29)
          Me.but_sauver.TabIndex = 63
          Me.but_sauver.Text = "Valider"
          '
          'but_sauver2
          '
          Me.but_sauver2.Location = New System.Drawing.Point(178, 238)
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
          Me.PictureBox1.Location = New System.Drawing.Point(52, 609)
          Me.PictureBox1.Name = "PictureBox1"
          Me.PictureBox1.Size = New System.Drawing.Size(26, 22)
          Me.PictureBox1.Tag = "Copier"
          '
          'PictureBox2
          '
          Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
          Me.PictureBox2.Location = New System.Drawing.Point(84, 609)
          Me.PictureBox2.Name = "PictureBox2"
          Me.PictureBox2.Size = New System.Drawing.Size(26, 22)
          Me.PictureBox2.Tag = "Coller"
          '
          'Button1
          '
          Me.Button1.Location = New System.Drawing.Point(205, 570)
          Me.Button1.Name = "Button1"
          Me.Button1.Size = New System.Drawing.Size(19, 19)
          Me.Button1.TabIndex = 162
          Me.Button1.Text = "+"
          '
          'lst_Obs
          '
          Me.lst_Obs.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
          Me.lst_Obs.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular)
          Me.lst_Obs.Location = New System.Drawing.Point(52, 570)
          Me.lst_Obs.Name = "lst_Obs"
          Me.lst_Obs.Size = New System.Drawing.Size(147, 19)
          Me.lst_Obs.TabIndex = 161
          '
          'Label14
          '
          Me.Label14.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
          Me.Label14.Location = New System.Drawing.Point(7, 572)
          Me.Label14.Name = "Label14"
          Me.Label14.Size = New System.Drawing.Size(152, 20)
          Me.Label14.Text = "Obs :"
          '
          'chk_ControleOK
          '
          Me.chk_ControleOK.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
          Me.chk_ControleOK.Location = New System.Drawing.Point(3, 319)
          Me.chk_ControleOK.Name = "chk_ControleOK"
          Me.chk_ControleOK.Size = New System.Drawing.Size(165, 25)
          Me.chk_ControleOK.TabIndex = 164
          Me.chk_ControleOK.Text = "Contrôle OK"
          '
          'chk_pcfok
          '
          Me.chk_pcfok.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
          Me.chk_pcfok.Location = New System.Drawing.Point(8, 370)
          Me.chk_pcfok.Name = "chk_pcfok"
          Me.chk_pcfok.Size = New System.Drawing.Size(165, 25)
          Me.chk_pcfok.TabIndex = 181
          Me.chk_pcfok.Text = "PCF OK"
          '
          'chk_poigneeok
          '
          Me.chk_poigneeok.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
          Me.chk_poigneeok.Location = New System.Drawing.Point(9, 417)
          Me.chk_poigneeok.Name = "chk_poigneeok"
          Me.chk_poigneeok.Size = New System.Drawing.Size(165, 25)
          Me.chk_poigneeok.TabIndex = 182
          Me.chk_poigneeok.Text = "Poignée OK"
          '
          'chk_gacheok
          '
          Me.chk_gacheok.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
          Me.chk_gacheok.Location = New System.Drawing.Point(8, 465)
          Me.chk_gacheok.Name = "chk_gacheok"
          Me.chk_gacheok.Size = New System.Drawing.Size(165, 25)
          Me.chk_gacheok.TabIndex = 183
          Me.chk_gacheok.Text = "Gache OK"
          '
          'chk_groomok
          '
          Me.chk_groomok.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
          Me.chk_groomok.Location = New System.Drawing.Point(8, 513)
          Me.chk_groomok.Name = "chk_groomok"
          Me.chk_groomok.Size = New System.Drawing.Size(165, 25)
          Me.chk_groomok.TabIndex = 184
          Me.chk_groomok.Text = "Groom OK"
          '
          'lst_pcfokobs
          '
          Me.lst_pcfokobs.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
          Me.lst_pcfokobs.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular)
          Me.lst_pcfokobs.Location = New System.Drawing.Point(63, 393)
          Me.lst_pcfokobs.Name = "lst_pcfokobs"
          Me.lst_pcfokobs.Size = New System.Drawing.Size(147, 19)
          Me.lst_pcfokobs.TabIndex = 185
          '
          'lst_poigneeokobs
          '
          Me.lst_poigneeokobs.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
          Me.lst_poigneeokobs.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular)
          Me.lst_poigneeokobs.Location = New System.Drawing.Point(63, 441)
          Me.lst_poigneeokobs.Name = "lst_poigneeokobs"
          Me.lst_poigneeokobs.Size = New System.Drawing.Size(147, 19)
          Me.lst_poigneeokobs.TabIndex = 186
          '
          'lst_gacheokobs
          '
          Me.lst_gacheokobs.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
          Me.lst_gacheokobs.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular)
          Me.lst_gacheokobs.Location = New System.Drawing.Point(63, 492)
          Me.lst_gacheokobs.Name = "lst_gacheokobs"
          Me.lst_gacheokobs.Size = New System.Drawing.Size(147, 19)
          Me.lst_gacheokobs.TabIndex = 187
          '
          'lst_groomokobs
          '
          Me.lst_groomokobs.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
          Me.lst_groomokobs.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular)
          Me.lst_groomokobs.Location = New System.Drawing.Point(63, 535)
          Me.lst_groomokobs.Name = "lst_groomokobs"
          Me.lst_groomokobs.Size = New System.Drawing.Size(147, 19)
          Me.lst_groomokobs.TabIndex = 188
          '
          'lst_sfamille
          '
          Me.lst_sfamille.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
          Me.lst_sfamille.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular)
          Me.lst_sfamille.Location = New System.Drawing.Point(48, 183)
          Me.lst_sfamille.Name = "lst_sfamille"
          Me.lst_sfamille.Size = New System.Drawing.Size(170, 19)
          Me.lst_sfamille.TabIndex = 207
          Me.lst_sfamille.Visible = False
          '
          'chk_devis
          '
          Me.chk_devis.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
          Me.chk_devis.Location = New System.Drawing.Point(2, 339)
          Me.chk_devis.Name = "chk_devis"
          Me.chk_devis.Size = New System.Drawing.Size(165, 25)
          Me.chk_devis.TabIndex = 226
          Me.chk_devis.Text = "Devis remise en état"
          '
          'lbl_comp
          '
          Me.lbl_comp.BackColor = System.Drawing.Color.Red
          Me.lbl_comp.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
          Me.lbl_comp.ForeColor = System.Drawing.Color.Yellow
          Me.lbl_comp.Location = New System.Drawing.Point(107, 30)
          Me.lbl_comp.Name = "lbl_comp"
          Me.lbl_comp.Size = New System.Drawing.Size(45, 19)
          Me.lbl_comp.Text = "COMP"
          Me.lbl_comp.Visible = False
          '
          'Button2
          '
          Me.Button2.Location = New System.Drawing.Point(24, 672)
          Me.Button2.Name = "Button2"
          Me.Button2.Size = New System.Drawing.Size(169, 29)
          Me.Button2.TabIndex = 245
          Me.Button2.Text = "Valider + Nouveau"
          '
          'frm_MaterielPCF
          '
          Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
          Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
          Me.AutoScroll = True
          Me.ClientSize = New System.Drawing.Size(225, 725)
          Me.ControlBox = False
          Me.Controls.Add(Me.Button2)
          Me.Controls.Add(Me.lbl_comp)
          Me.Controls.Add(Me.chk_devis)
          Me.Controls.Add(Me.lst_sfamille)
          Me.Controls.Add(Me.lst_groomokobs)
          Me.Controls.Add(Me.lst_gacheokobs)
          Me.Controls.Add(Me.lst_poigneeokobs)
          Me.Controls.Add(Me.lst_pcfokobs)
          Me.Controls.Add(Me.chk_groomok)
          Me.Controls.Add(Me.chk_gacheok)
          Me.Controls.Add(Me.chk_poigneeok)
          Me.Controls.Add(Me.chk_pcfok)
          Me.Controls.Add(Me.chk_ControleOK)
          Me.Controls.Add(Me.Button1)
          Me.Controls.Add(Me.lst_Obs)
          Me.Controls.Add(Me.Label14)
          Me.Controls.Add(Me.PictureBox2)
          Me.Controls.Add(Me.PictureBox1)
          Me.Controls.Add(Me.lst_SiteRupture)
          Me.Controls.Add(Me.Label13)
          Me.Controls.Add(Me.fld_CBar)
          Me.Controls.Add(Me.Label11)
          Me.Controls.Add(Me.but_sauver2)
          Me.Controls.Add(Me.but_sauver)
          Me.Controls.Add(Me.lst_raisonnonverifie)
          Me.Controls.Add(Me.fld_observations)
          Me.Controls.Add(Me.lst_Type)
          Me.Controls.Add(Me.lst_localisation)
          Me.Controls.Add(Me.lst_Niveau)
          Me.Controls.Add(Me.lst_Batiment)
          Me.Controls.Add(Me.fld_numExt)
          Me.Controls.Add(Me.Label9)
          Me.Controls.Add(Me.chk_verif)
          Me.Controls.Add(Me.Label8)
          Me.Controls.Add(Me.Label7)
          Me.Controls.Add(Me.Label4)
          Me.Controls.Add(Me.Label3)
          Me.Controls.Add(Me.Label2)
          Me.Controls.Add(Me.Label1)
          Me.Menu = Me.mainMenu1
          Me.Name = "frm_MaterielPCF"
          Me.Text = "Fiche de matériel Porte Coupe Feu"
          Me.ResumeLayout(False)

      End Sub
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents chk_verif As System.Windows.Forms.CheckBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents fld_numExt As System.Windows.Forms.TextBox
    Friend WithEvents lst_Batiment As System.Windows.Forms.ComboBox
    Friend WithEvents lst_Niveau As System.Windows.Forms.ComboBox
    Friend WithEvents lst_localisation As System.Windows.Forms.ComboBox
    Friend WithEvents lst_Type As System.Windows.Forms.ComboBox
    Friend WithEvents fld_observations As System.Windows.Forms.TextBox
    Friend WithEvents lst_raisonnonverifie As System.Windows.Forms.ComboBox
    Friend WithEvents but_sauver As System.Windows.Forms.Button
    Friend WithEvents but_sauver2 As System.Windows.Forms.Button
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents fld_CBar As System.Windows.Forms.TextBox
    Friend WithEvents lst_SiteRupture As System.Windows.Forms.ComboBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents lst_Obs As System.Windows.Forms.ComboBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents chk_ControleOK As System.Windows.Forms.CheckBox
    Friend WithEvents chk_pcfok As System.Windows.Forms.CheckBox
    Friend WithEvents chk_poigneeok As System.Windows.Forms.CheckBox
    Friend WithEvents chk_gacheok As System.Windows.Forms.CheckBox
    Friend WithEvents chk_groomok As System.Windows.Forms.CheckBox
    Friend WithEvents lst_pcfokobs As System.Windows.Forms.ComboBox
    Friend WithEvents lst_poigneeokobs As System.Windows.Forms.ComboBox
    Friend WithEvents lst_gacheokobs As System.Windows.Forms.ComboBox
    Friend WithEvents lst_groomokobs As System.Windows.Forms.ComboBox
    Friend WithEvents lst_sfamille As System.Windows.Forms.ComboBox
    Friend WithEvents chk_devis As System.Windows.Forms.CheckBox
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents lbl_comp As System.Windows.Forms.Label
    Friend WithEvents Button2 As System.Windows.Forms.Button
End Class
