<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_MaterielCSChkC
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
        Me.mainMenu1 = New System.Windows.Forms.MainMenu
        Me.chk_AntiBellier = New System.Windows.Forms.CheckBox
        Me.chk_PasTraversant = New System.Windows.Forms.CheckBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.chk_RobinetPurgeAir = New System.Windows.Forms.CheckBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.chk_RobinetVidange = New System.Windows.Forms.CheckBox
        Me.lst_TypeRaccord = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.chk_Exterieur = New System.Windows.Forms.CheckBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.chk_moins3mentree = New System.Windows.Forms.CheckBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.chk_Hauteur080a150 = New System.Windows.Forms.CheckBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.chk_incline45degres = New System.Windows.Forms.CheckBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.chk_moins60mpi = New System.Windows.Forms.CheckBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.chk_bouchon = New System.Windows.Forms.CheckBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.chk_chainette = New System.Windows.Forms.CheckBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.chk_panneau = New System.Windows.Forms.CheckBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.fld_StatiqueEpreuve = New System.Windows.Forms.TextBox
        Me.fld_StatiqueService = New System.Windows.Forms.TextBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.fld_DebitMini = New System.Windows.Forms.TextBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.fld_perteMaxi = New System.Windows.Forms.TextBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.fld_pressionMini = New System.Windows.Forms.TextBox
        Me.Label18 = New System.Windows.Forms.Label
        Me.fld_pressionRaccord = New System.Windows.Forms.TextBox
        Me.Label19 = New System.Windows.Forms.Label
        Me.but_sauver = New System.Windows.Forms.Button
        Me.Label20 = New System.Windows.Forms.Label
        Me.chk_manoeuvreRobinets = New System.Windows.Forms.CheckBox
        Me.chk_AntiVandale = New System.Windows.Forms.CheckBox
        Me.SuspendLayout()
        '
        'chk_AntiBellier
        '
        Me.chk_AntiBellier.Location = New System.Drawing.Point(16, 3)
        Me.chk_AntiBellier.Name = "chk_AntiBellier"
        Me.chk_AntiBellier.Size = New System.Drawing.Size(181, 20)
        Me.chk_AntiBellier.TabIndex = 0
        Me.chk_AntiBellier.Text = "Dispositif anti-bellier"
        '
        'chk_PasTraversant
        '
        Me.chk_PasTraversant.Location = New System.Drawing.Point(16, 40)
        Me.chk_PasTraversant.Name = "chk_PasTraversant"
        Me.chk_PasTraversant.Size = New System.Drawing.Size(24, 24)
        Me.chk_PasTraversant.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(38, 44)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(175, 48)
        Me.Label1.Text = "Ne traverse aucun local technique dangereux, ni aucune gaine"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(38, 92)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(175, 20)
        Me.Label2.Text = "Présence robinet de purge d'air"
        '
        'chk_RobinetPurgeAir
        '
        Me.chk_RobinetPurgeAir.Location = New System.Drawing.Point(16, 88)
        Me.chk_RobinetPurgeAir.Name = "chk_RobinetPurgeAir"
        Me.chk_RobinetPurgeAir.Size = New System.Drawing.Size(24, 24)
        Me.chk_RobinetPurgeAir.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(38, 112)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(175, 20)
        Me.Label3.Text = "Présence robinet de vidange"
        '
        'chk_RobinetVidange
        '
        Me.chk_RobinetVidange.Location = New System.Drawing.Point(16, 108)
        Me.chk_RobinetVidange.Name = "chk_RobinetVidange"
        Me.chk_RobinetVidange.Size = New System.Drawing.Size(24, 24)
        Me.chk_RobinetVidange.TabIndex = 7
        '
        'lst_TypeRaccord
        '
        Me.lst_TypeRaccord.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.lst_TypeRaccord.Location = New System.Drawing.Point(20, 157)
        Me.lst_TypeRaccord.Name = "lst_TypeRaccord"
        Me.lst_TypeRaccord.Size = New System.Drawing.Size(176, 22)
        Me.lst_TypeRaccord.TabIndex = 9
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(16, 135)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(175, 20)
        Me.Label4.Text = "Raccord d'alimentation"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(38, 192)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(175, 20)
        Me.Label5.Text = "Situé à l'extérieur du bâtiment"
        '
        'chk_Exterieur
        '
        Me.chk_Exterieur.Location = New System.Drawing.Point(16, 188)
        Me.chk_Exterieur.Name = "chk_Exterieur"
        Me.chk_Exterieur.Size = New System.Drawing.Size(24, 24)
        Me.chk_Exterieur.TabIndex = 16
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(38, 212)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(175, 36)
        Me.Label6.Text = "Situé à moins de 3m de l'entrée"
        '
        'chk_moins3mentree
        '
        Me.chk_moins3mentree.Location = New System.Drawing.Point(16, 208)
        Me.chk_moins3mentree.Name = "chk_moins3mentree"
        Me.chk_moins3mentree.Size = New System.Drawing.Size(24, 24)
        Me.chk_moins3mentree.TabIndex = 19
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(38, 248)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(175, 20)
        Me.Label7.Text = "Hauteur entre 0.80m et 1.50m"
        '
        'chk_Hauteur080a150
        '
        Me.chk_Hauteur080a150.Location = New System.Drawing.Point(16, 244)
        Me.chk_Hauteur080a150.Name = "chk_Hauteur080a150"
        Me.chk_Hauteur080a150.Size = New System.Drawing.Size(24, 24)
        Me.chk_Hauteur080a150.TabIndex = 22
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(38, 268)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(175, 20)
        Me.Label8.Text = "Incline vers le sol à 45°"
        '
        'chk_incline45degres
        '
        Me.chk_incline45degres.Location = New System.Drawing.Point(16, 264)
        Me.chk_incline45degres.Name = "chk_incline45degres"
        Me.chk_incline45degres.Size = New System.Drawing.Size(24, 24)
        Me.chk_incline45degres.TabIndex = 25
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(38, 288)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(175, 36)
        Me.Label9.Text = "Situé à moins de 60m d'un poteau incendie"
        '
        'chk_moins60mpi
        '
        Me.chk_moins60mpi.Location = New System.Drawing.Point(16, 284)
        Me.chk_moins60mpi.Name = "chk_moins60mpi"
        Me.chk_moins60mpi.Size = New System.Drawing.Size(24, 24)
        Me.chk_moins60mpi.TabIndex = 28
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(38, 324)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(175, 20)
        Me.Label10.Text = "Présence de bouchons"
        '
        'chk_bouchon
        '
        Me.chk_bouchon.Location = New System.Drawing.Point(16, 320)
        Me.chk_bouchon.Name = "chk_bouchon"
        Me.chk_bouchon.Size = New System.Drawing.Size(24, 24)
        Me.chk_bouchon.TabIndex = 31
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(38, 344)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(175, 20)
        Me.Label11.Text = "Présence de chaînettes"
        '
        'chk_chainette
        '
        Me.chk_chainette.Location = New System.Drawing.Point(16, 340)
        Me.chk_chainette.Name = "chk_chainette"
        Me.chk_chainette.Size = New System.Drawing.Size(24, 24)
        Me.chk_chainette.TabIndex = 34
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(38, 364)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(175, 20)
        Me.Label12.Text = "Panneau de signalisation"
        '
        'chk_panneau
        '
        Me.chk_panneau.Location = New System.Drawing.Point(16, 360)
        Me.chk_panneau.Name = "chk_panneau"
        Me.chk_panneau.Size = New System.Drawing.Size(24, 24)
        Me.chk_panneau.TabIndex = 37
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(0, 413)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(147, 20)
        Me.Label13.Text = "Essai statique Epreuve :"
        '
        'fld_StatiqueEpreuve
        '
        Me.fld_StatiqueEpreuve.Location = New System.Drawing.Point(153, 412)
        Me.fld_StatiqueEpreuve.Name = "fld_StatiqueEpreuve"
        Me.fld_StatiqueEpreuve.Size = New System.Drawing.Size(47, 21)
        Me.fld_StatiqueEpreuve.TabIndex = 41
        '
        'fld_StatiqueService
        '
        Me.fld_StatiqueService.Location = New System.Drawing.Point(153, 439)
        Me.fld_StatiqueService.Name = "fld_StatiqueService"
        Me.fld_StatiqueService.Size = New System.Drawing.Size(47, 21)
        Me.fld_StatiqueService.TabIndex = 43
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(0, 440)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(147, 20)
        Me.Label14.Text = "Essai statique Service :"
        '
        'Label15
        '
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label15.Location = New System.Drawing.Point(0, 463)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(147, 20)
        Me.Label15.Text = "Essai Dynamique"
        '
        'fld_DebitMini
        '
        Me.fld_DebitMini.Location = New System.Drawing.Point(153, 480)
        Me.fld_DebitMini.Name = "fld_DebitMini"
        Me.fld_DebitMini.Size = New System.Drawing.Size(47, 21)
        Me.fld_DebitMini.TabIndex = 48
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(0, 481)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(147, 20)
        Me.Label16.Text = "Débit mini m3/h"
        '
        'fld_perteMaxi
        '
        Me.fld_perteMaxi.Location = New System.Drawing.Point(153, 507)
        Me.fld_perteMaxi.Name = "fld_perteMaxi"
        Me.fld_perteMaxi.Size = New System.Drawing.Size(47, 21)
        Me.fld_perteMaxi.TabIndex = 51
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(0, 508)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(147, 34)
        Me.Label17.Text = "Perte de charge maxi (bar)"
        '
        'fld_pressionMini
        '
        Me.fld_pressionMini.Location = New System.Drawing.Point(153, 543)
        Me.fld_pressionMini.Name = "fld_pressionMini"
        Me.fld_pressionMini.Size = New System.Drawing.Size(47, 21)
        Me.fld_pressionMini.TabIndex = 54
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(0, 544)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(147, 34)
        Me.Label18.Text = "Pression mini à la prise la plus défavorisée (bar)"
        '
        'fld_pressionRaccord
        '
        Me.fld_pressionRaccord.Location = New System.Drawing.Point(153, 579)
        Me.fld_pressionRaccord.Name = "fld_pressionRaccord"
        Me.fld_pressionRaccord.Size = New System.Drawing.Size(47, 21)
        Me.fld_pressionRaccord.TabIndex = 57
        '
        'Label19
        '
        Me.Label19.Location = New System.Drawing.Point(0, 580)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(147, 34)
        Me.Label19.Text = "Pression au raccord d'alimentation (bar)"
        '
        'but_sauver
        '
        Me.but_sauver.Location = New System.Drawing.Point(57, 618)
        Me.but_sauver.Name = "but_sauver"
        Me.but_sauver.Size = New System.Drawing.Size(106, 29)
        Me.but_sauver.TabIndex = 398
        Me.but_sauver.Text = "Valider"
        '
        'Label20
        '
        Me.Label20.Location = New System.Drawing.Point(38, 384)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(175, 20)
        Me.Label20.Text = "Manoeuvre des robinets"
        '
        'chk_manoeuvreRobinets
        '
        Me.chk_manoeuvreRobinets.Location = New System.Drawing.Point(16, 380)
        Me.chk_manoeuvreRobinets.Name = "chk_manoeuvreRobinets"
        Me.chk_manoeuvreRobinets.Size = New System.Drawing.Size(24, 24)
        Me.chk_manoeuvreRobinets.TabIndex = 421
        '
        'chk_AntiVandale
        '
        Me.chk_AntiVandale.Location = New System.Drawing.Point(16, 21)
        Me.chk_AntiVandale.Name = "chk_AntiVandale"
        Me.chk_AntiVandale.Size = New System.Drawing.Size(181, 20)
        Me.chk_AntiVandale.TabIndex = 422
        Me.chk_AntiVandale.Text = "Dispositif anti-vandale"
        '
        'frm_MaterielCSChkC
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(225, 650)
        Me.Controls.Add(Me.chk_AntiVandale)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.chk_manoeuvreRobinets)
        Me.Controls.Add(Me.but_sauver)
        Me.Controls.Add(Me.fld_pressionRaccord)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.fld_pressionMini)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.fld_perteMaxi)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.fld_DebitMini)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.fld_StatiqueService)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.fld_StatiqueEpreuve)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.chk_panneau)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.chk_chainette)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.chk_bouchon)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.chk_moins60mpi)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.chk_incline45degres)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.chk_Hauteur080a150)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.chk_moins3mentree)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.chk_Exterieur)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.lst_TypeRaccord)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.chk_RobinetVidange)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.chk_RobinetPurgeAir)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.chk_PasTraversant)
        Me.Controls.Add(Me.chk_AntiBellier)
        Me.Menu = Me.mainMenu1
        Me.Name = "frm_MaterielCSChkC"
        Me.Text = "Vérifications de la colonne et raccord"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents chk_AntiBellier As System.Windows.Forms.CheckBox
    Friend WithEvents chk_PasTraversant As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents chk_RobinetPurgeAir As System.Windows.Forms.CheckBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents chk_RobinetVidange As System.Windows.Forms.CheckBox
    Friend WithEvents lst_TypeRaccord As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents chk_Exterieur As System.Windows.Forms.CheckBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents chk_moins3mentree As System.Windows.Forms.CheckBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents chk_Hauteur080a150 As System.Windows.Forms.CheckBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents chk_incline45degres As System.Windows.Forms.CheckBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents chk_moins60mpi As System.Windows.Forms.CheckBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents chk_bouchon As System.Windows.Forms.CheckBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents chk_chainette As System.Windows.Forms.CheckBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents chk_panneau As System.Windows.Forms.CheckBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents fld_StatiqueEpreuve As System.Windows.Forms.TextBox
    Friend WithEvents fld_StatiqueService As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents fld_DebitMini As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents fld_perteMaxi As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents fld_pressionMini As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents fld_pressionRaccord As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents but_sauver As System.Windows.Forms.Button
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents chk_manoeuvreRobinets As System.Windows.Forms.CheckBox
    Friend WithEvents chk_AntiVandale As System.Windows.Forms.CheckBox
End Class
