<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_AddDossier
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
        Me.Label1 = New System.Windows.Forms.Label
        Me.lst_Client = New System.Windows.Forms.ComboBox
        Me.lst_Adresse = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Button2 = New System.Windows.Forms.Button
        Me.lbl_Progress = New System.Windows.Forms.Label
        Me.lbl_CodeClient = New System.Windows.Forms.Label
        Me.lbl_codeAdresse = New System.Windows.Forms.Label
        Me.Button3 = New System.Windows.Forms.Button
        Me.lst_metier = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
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
        Me.MenuItem4.Text = "Purger"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(15, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(208, 20)
        Me.Label1.Text = "Client :"
        '
        'lst_Client
        '
        Me.lst_Client.Location = New System.Drawing.Point(15, 23)
        Me.lst_Client.Name = "lst_Client"
        Me.lst_Client.Size = New System.Drawing.Size(183, 22)
        Me.lst_Client.TabIndex = 1
        '
        'lst_Adresse
        '
        Me.lst_Adresse.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.lst_Adresse.Location = New System.Drawing.Point(15, 71)
        Me.lst_Adresse.Name = "lst_Adresse"
        Me.lst_Adresse.Size = New System.Drawing.Size(208, 20)
        Me.lst_Adresse.TabIndex = 4
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(15, 48)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(208, 20)
        Me.Label2.Text = "Adresse :"
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(68, 214)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(88, 25)
        Me.Button2.TabIndex = 8
        Me.Button2.Text = "Télécharger"
        '
        'lbl_Progress
        '
        Me.lbl_Progress.BackColor = System.Drawing.Color.Blue
        Me.lbl_Progress.ForeColor = System.Drawing.Color.Yellow
        Me.lbl_Progress.Location = New System.Drawing.Point(3, 242)
        Me.lbl_Progress.Name = "lbl_Progress"
        Me.lbl_Progress.Size = New System.Drawing.Size(232, 17)
        Me.lbl_Progress.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lbl_CodeClient
        '
        Me.lbl_CodeClient.Location = New System.Drawing.Point(149, 0)
        Me.lbl_CodeClient.Name = "lbl_CodeClient"
        Me.lbl_CodeClient.Size = New System.Drawing.Size(74, 16)
        Me.lbl_CodeClient.Visible = False
        '
        'lbl_codeAdresse
        '
        Me.lbl_codeAdresse.Location = New System.Drawing.Point(149, 156)
        Me.lbl_codeAdresse.Name = "lbl_codeAdresse"
        Me.lbl_codeAdresse.Size = New System.Drawing.Size(74, 16)
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(203, 23)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(20, 22)
        Me.Button3.TabIndex = 11
        Me.Button3.Text = "+"
        '
        'lst_metier
        '
        Me.lst_metier.Activation = System.Windows.Forms.ItemActivation.OneClick
        Me.lst_metier.CheckBoxes = True
        Me.lst_metier.Columns.Add(Me.ColumnHeader1)
        Me.lst_metier.FullRowSelect = True
        Me.lst_metier.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.lst_metier.Location = New System.Drawing.Point(16, 97)
        Me.lst_metier.Name = "lst_metier"
        Me.lst_metier.Size = New System.Drawing.Size(207, 105)
        Me.lst_metier.TabIndex = 24
        Me.lst_metier.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Métier"
        Me.ColumnHeader1.Width = 200
        '
        'frm_AddDossier
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(240, 268)
        Me.ControlBox = False
        Me.Controls.Add(Me.lst_metier)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.lbl_codeAdresse)
        Me.Controls.Add(Me.lbl_CodeClient)
        Me.Controls.Add(Me.lbl_Progress)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.lst_Adresse)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lst_Client)
        Me.Controls.Add(Me.Label1)
        Me.Menu = Me.mainMenu1
        Me.Name = "frm_AddDossier"
        Me.Text = "Télécharger un dossier client"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lst_Client As System.Windows.Forms.ComboBox
    Friend WithEvents lst_Adresse As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents lbl_Progress As System.Windows.Forms.Label
    Friend WithEvents lbl_CodeClient As System.Windows.Forms.Label
    Friend WithEvents lbl_codeAdresse As System.Windows.Forms.Label
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents lst_metier As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
End Class
