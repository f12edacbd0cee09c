<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Materiels
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso Not components Is Nothing Then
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
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.MenuItem13 = New System.Windows.Forms.MenuItem
        Me.MenuItem6 = New System.Windows.Forms.MenuItem
        Me.Label2 = New System.Windows.Forms.Label
        Me.lbl_Dossier = New System.Windows.Forms.Label
        Me.grid_Materiels = New System.Windows.Forms.DataGrid
        Me.lbl_client = New System.Windows.Forms.Label
        Me.Button1 = New System.Windows.Forms.Button
        Me.lst_Filtre = New System.Windows.Forms.ComboBox
        Me.lst_Valeur = New System.Windows.Forms.ComboBox
        Me.lst_Reset = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.lst_tri = New System.Windows.Forms.ComboBox
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.lbl_Filtre = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        '
        'mainMenu1
        '
        Me.mainMenu1.MenuItems.Add(Me.MenuItem1)
        Me.mainMenu1.MenuItems.Add(Me.MenuItem2)
        '
        'MenuItem1
        '
        Me.MenuItem1.MenuItems.Add(Me.MenuItem3)
        Me.MenuItem1.MenuItems.Add(Me.MenuItem4)
        Me.MenuItem1.Text = "Fichier"
        '
        'MenuItem3
        '
        Me.MenuItem3.Text = "Quitter"
        '
        'MenuItem4
        '
        Me.MenuItem4.Text = "Précédent"
        '
        'MenuItem2
        '
        Me.MenuItem2.MenuItems.Add(Me.MenuItem13)
        Me.MenuItem2.MenuItems.Add(Me.MenuItem6)
        Me.MenuItem2.Text = "Actions"
        '
        'MenuItem13
        '
        Me.MenuItem13.Text = "Nouveau"
        '
        'MenuItem6
        '
        Me.MenuItem6.Text = "Supprimer"
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label2.Location = New System.Drawing.Point(3, 15)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(81, 17)
        Me.Label2.Text = "Le client :"
        '
        'lbl_Dossier
        '
        Me.lbl_Dossier.Location = New System.Drawing.Point(1, 0)
        Me.lbl_Dossier.Name = "lbl_Dossier"
        Me.lbl_Dossier.Size = New System.Drawing.Size(249, 24)
        Me.lbl_Dossier.Text = "Dossier n° "
        Me.lbl_Dossier.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'grid_Materiels
        '
        Me.grid_Materiels.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.grid_Materiels.Location = New System.Drawing.Point(2, 97)
        Me.grid_Materiels.Name = "grid_Materiels"
        Me.grid_Materiels.Size = New System.Drawing.Size(248, 106)
        Me.grid_Materiels.TabIndex = 6
        '
        'lbl_client
        '
        Me.lbl_client.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular)
        Me.lbl_client.Location = New System.Drawing.Point(91, 16)
        Me.lbl_client.Name = "lbl_client"
        Me.lbl_client.Size = New System.Drawing.Size(159, 25)
        Me.lbl_client.Text = "Label1"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(141, 208)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(72, 14)
        Me.Button1.TabIndex = 10
        Me.Button1.Text = "Actualiser"
        '
        'lst_Filtre
        '
        Me.lst_Filtre.Location = New System.Drawing.Point(3, 44)
        Me.lst_Filtre.Name = "lst_Filtre"
        Me.lst_Filtre.Size = New System.Drawing.Size(114, 22)
        Me.lst_Filtre.TabIndex = 16
        '
        'lst_Valeur
        '
        Me.lst_Valeur.Location = New System.Drawing.Point(3, 72)
        Me.lst_Valeur.Name = "lst_Valeur"
        Me.lst_Valeur.Size = New System.Drawing.Size(78, 22)
        Me.lst_Valeur.TabIndex = 17
        '
        'lst_Reset
        '
        Me.lst_Reset.Location = New System.Drawing.Point(91, 72)
        Me.lst_Reset.Name = "lst_Reset"
        Me.lst_Reset.Size = New System.Drawing.Size(28, 22)
        Me.lst_Reset.TabIndex = 18
        Me.lst_Reset.Text = "X"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(3, 206)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(28, 17)
        Me.Label1.Text = "Tri"
        '
        'lst_tri
        '
        Me.lst_tri.Location = New System.Drawing.Point(28, 205)
        Me.lst_tri.Name = "lst_tri"
        Me.lst_tri.Size = New System.Drawing.Size(102, 22)
        Me.lst_tri.TabIndex = 25
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(2, 228)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(210, 21)
        Me.TextBox1.TabIndex = 32
        '
        'lbl_Filtre
        '
        Me.lbl_Filtre.Location = New System.Drawing.Point(167, 44)
        Me.lbl_Filtre.Name = "lbl_Filtre"
        Me.lbl_Filtre.Size = New System.Drawing.Size(72, 21)
        Me.lbl_Filtre.TabIndex = 37
        Me.lbl_Filtre.Visible = False
        '
        'frm_Materiels
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(250, 262)
        Me.ControlBox = False
        Me.Controls.Add(Me.lbl_Filtre)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.lst_tri)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lst_Reset)
        Me.Controls.Add(Me.lst_Valeur)
        Me.Controls.Add(Me.lst_Filtre)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.lbl_client)
        Me.Controls.Add(Me.grid_Materiels)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lbl_Dossier)
        Me.KeyPreview = True
        Me.Menu = Me.mainMenu1
        Me.Name = "frm_Materiels"
        Me.Text = "Liste des matériels"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lbl_Dossier As System.Windows.Forms.Label
    Friend WithEvents grid_Materiels As System.Windows.Forms.DataGrid
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents lbl_client As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents lst_Filtre As System.Windows.Forms.ComboBox
    Friend WithEvents lst_Valeur As System.Windows.Forms.ComboBox
    Friend WithEvents lst_Reset As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lst_tri As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Filtre As System.Windows.Forms.TextBox
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem13 As System.Windows.Forms.MenuItem
End Class
