<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Dossier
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
        Me.mainMenu1 = New System.Windows.Forms.MainMenu
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.lbl_AppName = New System.Windows.Forms.Label
        Me.lbl_Dossier = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.chk_R4 = New System.Windows.Forms.CheckBox
        Me.chk_R5 = New System.Windows.Forms.CheckBox
        Me.chk_R17 = New System.Windows.Forms.CheckBox
        Me.lbl_DateN4 = New System.Windows.Forms.Label
        Me.lbl_DateN5 = New System.Windows.Forms.Label
        Me.lbl_DateN17 = New System.Windows.Forms.Label
        Me.lbl_DateQ17 = New System.Windows.Forms.Label
        Me.lbl_DateQ5 = New System.Windows.Forms.Label
        Me.lbl_DateQ4 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.lbl_Statut = New System.Windows.Forms.Label
        Me.lbl_DateStatut = New System.Windows.Forms.Label
        Me.lbl_client = New System.Windows.Forms.LinkLabel
        Me.lbl_adresse = New System.Windows.Forms.LinkLabel
        Me.lbl_materiels = New System.Windows.Forms.LinkLabel
        Me.Label1 = New System.Windows.Forms.Label
        Me.lbl_Metier = New System.Windows.Forms.Label
        Me.lbl_derniereverif = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.but_classification = New System.Windows.Forms.Button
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
        Me.MenuItem4.Text = "Synthèse"
        '
        'lbl_AppName
        '
        Me.lbl_AppName.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lbl_AppName.Location = New System.Drawing.Point(0, 0)
        Me.lbl_AppName.Name = "lbl_AppName"
        Me.lbl_AppName.Size = New System.Drawing.Size(213, 19)
        Me.lbl_AppName.Text = "BELVOZO"
        Me.lbl_AppName.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl_Dossier
        '
        Me.lbl_Dossier.Location = New System.Drawing.Point(0, 19)
        Me.lbl_Dossier.Name = "lbl_Dossier"
        Me.lbl_Dossier.Size = New System.Drawing.Size(213, 24)
        Me.lbl_Dossier.Text = "Dossier n° "
        Me.lbl_Dossier.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label2.Location = New System.Drawing.Point(1, 43)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(81, 17)
        Me.Label2.Text = "Le client :"
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label3.Location = New System.Drawing.Point(1, 66)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(81, 17)
        Me.Label3.Text = "L'adresse :"
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label4.Location = New System.Drawing.Point(1, 102)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(152, 20)
        Me.Label4.Text = "Nombre de matériels :"
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label5.Location = New System.Drawing.Point(3, 146)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(136, 20)
        Me.Label5.Text = "Statut du dossier :"
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label6.Location = New System.Drawing.Point(3, 166)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(136, 20)
        Me.Label6.Text = "Date accès :"
        '
        'chk_R4
        '
        Me.chk_R4.Enabled = False
        Me.chk_R4.Location = New System.Drawing.Point(3, 272)
        Me.chk_R4.Name = "chk_R4"
        Me.chk_R4.Size = New System.Drawing.Size(140, 20)
        Me.chk_R4.TabIndex = 19
        Me.chk_R4.Text = "R4"
        '
        'chk_R5
        '
        Me.chk_R5.Enabled = False
        Me.chk_R5.Location = New System.Drawing.Point(3, 289)
        Me.chk_R5.Name = "chk_R5"
        Me.chk_R5.Size = New System.Drawing.Size(140, 20)
        Me.chk_R5.TabIndex = 20
        Me.chk_R5.Text = "R5"
        '
        'chk_R17
        '
        Me.chk_R17.Enabled = False
        Me.chk_R17.Location = New System.Drawing.Point(3, 307)
        Me.chk_R17.Name = "chk_R17"
        Me.chk_R17.Size = New System.Drawing.Size(140, 20)
        Me.chk_R17.TabIndex = 21
        Me.chk_R17.Text = "R17"
        '
        'lbl_DateN4
        '
        Me.lbl_DateN4.Location = New System.Drawing.Point(88, 275)
        Me.lbl_DateN4.Name = "lbl_DateN4"
        Me.lbl_DateN4.Size = New System.Drawing.Size(76, 20)
        Me.lbl_DateN4.Text = "N/A"
        '
        'lbl_DateN5
        '
        Me.lbl_DateN5.Location = New System.Drawing.Point(88, 294)
        Me.lbl_DateN5.Name = "lbl_DateN5"
        Me.lbl_DateN5.Size = New System.Drawing.Size(76, 20)
        Me.lbl_DateN5.Text = "N/A"
        '
        'lbl_DateN17
        '
        Me.lbl_DateN17.Location = New System.Drawing.Point(88, 312)
        Me.lbl_DateN17.Name = "lbl_DateN17"
        Me.lbl_DateN17.Size = New System.Drawing.Size(76, 20)
        Me.lbl_DateN17.Text = "N/A"
        '
        'lbl_DateQ17
        '
        Me.lbl_DateQ17.Location = New System.Drawing.Point(164, 313)
        Me.lbl_DateQ17.Name = "lbl_DateQ17"
        Me.lbl_DateQ17.Size = New System.Drawing.Size(61, 20)
        Me.lbl_DateQ17.Text = "N/A"
        '
        'lbl_DateQ5
        '
        Me.lbl_DateQ5.Location = New System.Drawing.Point(164, 295)
        Me.lbl_DateQ5.Name = "lbl_DateQ5"
        Me.lbl_DateQ5.Size = New System.Drawing.Size(61, 20)
        Me.lbl_DateQ5.Text = "N/A"
        '
        'lbl_DateQ4
        '
        Me.lbl_DateQ4.Location = New System.Drawing.Point(164, 276)
        Me.lbl_DateQ4.Name = "lbl_DateQ4"
        Me.lbl_DateQ4.Size = New System.Drawing.Size(61, 20)
        Me.lbl_DateQ4.Text = "N/A"
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label7.Location = New System.Drawing.Point(85, 258)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(55, 20)
        Me.Label7.Text = "Date N"
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label8.Location = New System.Drawing.Point(164, 259)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(55, 20)
        Me.Label8.Text = "Date Q"
        '
        'lbl_Statut
        '
        Me.lbl_Statut.Location = New System.Drawing.Point(126, 147)
        Me.lbl_Statut.Name = "lbl_Statut"
        Me.lbl_Statut.Size = New System.Drawing.Size(94, 16)
        Me.lbl_Statut.Text = "Label5"
        '
        'lbl_DateStatut
        '
        Me.lbl_DateStatut.Location = New System.Drawing.Point(126, 166)
        Me.lbl_DateStatut.Name = "lbl_DateStatut"
        Me.lbl_DateStatut.Size = New System.Drawing.Size(94, 30)
        Me.lbl_DateStatut.Text = "Label5"
        '
        'lbl_client
        '
        Me.lbl_client.Location = New System.Drawing.Point(79, 43)
        Me.lbl_client.Name = "lbl_client"
        Me.lbl_client.Size = New System.Drawing.Size(134, 17)
        Me.lbl_client.TabIndex = 32
        Me.lbl_client.Text = "LinkLabel1"
        '
        'lbl_adresse
        '
        Me.lbl_adresse.Location = New System.Drawing.Point(79, 66)
        Me.lbl_adresse.Name = "lbl_adresse"
        Me.lbl_adresse.Size = New System.Drawing.Size(134, 17)
        Me.lbl_adresse.TabIndex = 33
        Me.lbl_adresse.Text = "LinkLabel1"
        '
        'lbl_materiels
        '
        Me.lbl_materiels.Location = New System.Drawing.Point(144, 102)
        Me.lbl_materiels.Name = "lbl_materiels"
        Me.lbl_materiels.Size = New System.Drawing.Size(69, 17)
        Me.lbl_materiels.TabIndex = 34
        Me.lbl_materiels.Text = "LinkLabel1"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label1.Location = New System.Drawing.Point(2, 85)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(81, 17)
        Me.Label1.Text = "Métier :"
        '
        'lbl_Metier
        '
        Me.lbl_Metier.Location = New System.Drawing.Point(79, 85)
        Me.lbl_Metier.Name = "lbl_Metier"
        Me.lbl_Metier.Size = New System.Drawing.Size(140, 17)
        '
        'lbl_derniereverif
        '
        Me.lbl_derniereverif.Location = New System.Drawing.Point(127, 127)
        Me.lbl_derniereverif.Name = "lbl_derniereverif"
        Me.lbl_derniereverif.Size = New System.Drawing.Size(94, 16)
        Me.lbl_derniereverif.Text = "Label5"
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label10.Location = New System.Drawing.Point(4, 126)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(136, 20)
        Me.Label10.Text = "Dernière vérif :"
        '
        'but_classification
        '
        Me.but_classification.Location = New System.Drawing.Point(30, 209)
        Me.but_classification.Name = "but_classification"
        Me.but_classification.Size = New System.Drawing.Size(157, 34)
        Me.but_classification.TabIndex = 52
        Me.but_classification.Text = "Classification site"
        '
        'frm_Dossier
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(225, 350)
        Me.ControlBox = False
        Me.Controls.Add(Me.but_classification)
        Me.Controls.Add(Me.lbl_derniereverif)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.lbl_Metier)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lbl_materiels)
        Me.Controls.Add(Me.lbl_adresse)
        Me.Controls.Add(Me.lbl_client)
        Me.Controls.Add(Me.lbl_DateStatut)
        Me.Controls.Add(Me.lbl_Statut)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.lbl_DateQ17)
        Me.Controls.Add(Me.lbl_DateQ5)
        Me.Controls.Add(Me.lbl_DateQ4)
        Me.Controls.Add(Me.lbl_DateN17)
        Me.Controls.Add(Me.lbl_DateN5)
        Me.Controls.Add(Me.lbl_DateN4)
        Me.Controls.Add(Me.chk_R17)
        Me.Controls.Add(Me.chk_R5)
        Me.Controls.Add(Me.chk_R4)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lbl_Dossier)
        Me.Controls.Add(Me.lbl_AppName)
        Me.Menu = Me.mainMenu1
        Me.Name = "frm_Dossier"
        Me.Text = "BelvoZo"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lbl_AppName As System.Windows.Forms.Label
    Friend WithEvents lbl_Dossier As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents chk_R4 As System.Windows.Forms.CheckBox
    Friend WithEvents chk_R5 As System.Windows.Forms.CheckBox
    Friend WithEvents chk_R17 As System.Windows.Forms.CheckBox
    Friend WithEvents lbl_DateN4 As System.Windows.Forms.Label
    Friend WithEvents lbl_DateN5 As System.Windows.Forms.Label
    Friend WithEvents lbl_DateN17 As System.Windows.Forms.Label
    Friend WithEvents lbl_DateQ17 As System.Windows.Forms.Label
    Friend WithEvents lbl_DateQ5 As System.Windows.Forms.Label
    Friend WithEvents lbl_DateQ4 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents lbl_Statut As System.Windows.Forms.Label
    Friend WithEvents lbl_DateStatut As System.Windows.Forms.Label
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents lbl_client As System.Windows.Forms.LinkLabel
    Friend WithEvents lbl_adresse As System.Windows.Forms.LinkLabel
    Friend WithEvents lbl_materiels As System.Windows.Forms.LinkLabel
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lbl_Metier As System.Windows.Forms.Label
    Friend WithEvents lbl_derniereverif As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents but_classification As Button
End Class
