<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Main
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
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.mainMenu1 = New System.Windows.Forms.MainMenu
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.MenuItem10 = New System.Windows.Forms.MenuItem
        Me.MenuItem5 = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.lbl_AppName = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.lbl_DateBases = New System.Windows.Forms.Label
        Me.lbl_DateDossiers = New System.Windows.Forms.Label
        Me.lbl_DateVerif = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.lbl_NbNonOuverts = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.lbl_NbOuverts = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.lbl_Valides = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.lbl_IdTerminal = New System.Windows.Forms.Label
        Me.lbl_NbDossiers = New System.Windows.Forms.Label
        Me.lbl_progress = New System.Windows.Forms.Label
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel
        Me.LinkLabel2 = New System.Windows.Forms.LinkLabel
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.MenuItem6 = New System.Windows.Forms.MenuItem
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
        Me.MenuItem1.MenuItems.Add(Me.MenuItem4)
        Me.MenuItem1.Text = "Fichier"
        '
        'MenuItem2
        '
        Me.MenuItem2.Text = "Quitter"
        '
        'MenuItem4
        '
        Me.MenuItem4.MenuItems.Add(Me.MenuItem10)
        Me.MenuItem4.MenuItems.Add(Me.MenuItem5)
        Me.MenuItem4.MenuItems.Add(Me.MenuItem6)
        Me.MenuItem4.Text = "Outils"
        '
        'MenuItem10
        '
        Me.MenuItem10.Text = "Initialisation Bases"
        '
        'MenuItem5
        '
        Me.MenuItem5.Text = "Sauvegarde"
        '
        'MenuItem3
        '
        Me.MenuItem3.Text = "Dossiers"
        '
        'lbl_AppName
        '
        Me.lbl_AppName.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lbl_AppName.Location = New System.Drawing.Point(0, 0)
        Me.lbl_AppName.Name = "lbl_AppName"
        Me.lbl_AppName.Size = New System.Drawing.Size(250, 19)
        Me.lbl_AppName.Text = "BELVOZO"
        Me.lbl_AppName.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label1.Location = New System.Drawing.Point(35, 37)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(152, 18)
        Me.Label1.Text = "Dernières mises à jour :"
        '
        'lbl_DateBases
        '
        Me.lbl_DateBases.Location = New System.Drawing.Point(166, 55)
        Me.lbl_DateBases.Name = "lbl_DateBases"
        Me.lbl_DateBases.Size = New System.Drawing.Size(72, 35)
        Me.lbl_DateBases.Text = "01/01/2010"
        '
        'lbl_DateDossiers
        '
        Me.lbl_DateDossiers.Location = New System.Drawing.Point(166, 90)
        Me.lbl_DateDossiers.Name = "lbl_DateDossiers"
        Me.lbl_DateDossiers.Size = New System.Drawing.Size(72, 34)
        Me.lbl_DateDossiers.Text = "01/01/2010"
        '
        'lbl_DateVerif
        '
        Me.lbl_DateVerif.Location = New System.Drawing.Point(166, 124)
        Me.lbl_DateVerif.Name = "lbl_DateVerif"
        Me.lbl_DateVerif.Size = New System.Drawing.Size(72, 36)
        Me.lbl_DateVerif.Text = "01/01/2010"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(49, 124)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(95, 36)
        Me.Label6.Text = "Renvoi vérif :"
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label4.Location = New System.Drawing.Point(35, 151)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(125, 18)
        Me.Label4.Text = "Dossiers chargés :"
        '
        'lbl_NbNonOuverts
        '
        Me.lbl_NbNonOuverts.Location = New System.Drawing.Point(166, 169)
        Me.lbl_NbNonOuverts.Name = "lbl_NbNonOuverts"
        Me.lbl_NbNonOuverts.Size = New System.Drawing.Size(51, 16)
        Me.lbl_NbNonOuverts.Text = "0"
        Me.lbl_NbNonOuverts.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(49, 169)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(81, 16)
        Me.Label7.Text = "Non ouverts :"
        '
        'lbl_NbOuverts
        '
        Me.lbl_NbOuverts.Location = New System.Drawing.Point(166, 185)
        Me.lbl_NbOuverts.Name = "lbl_NbOuverts"
        Me.lbl_NbOuverts.Size = New System.Drawing.Size(51, 16)
        Me.lbl_NbOuverts.Text = "0"
        Me.lbl_NbOuverts.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(49, 185)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(81, 16)
        Me.Label8.Text = "Ouverts :"
        '
        'lbl_Valides
        '
        Me.lbl_Valides.Location = New System.Drawing.Point(166, 201)
        Me.lbl_Valides.Name = "lbl_Valides"
        Me.lbl_Valides.Size = New System.Drawing.Size(51, 16)
        Me.lbl_Valides.Text = "0"
        Me.lbl_Valides.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(49, 201)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(81, 16)
        Me.Label9.Text = "Validés :"
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label5.Location = New System.Drawing.Point(10, 19)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(87, 18)
        Me.Label5.Text = "Id terminal :"
        '
        'lbl_IdTerminal
        '
        Me.lbl_IdTerminal.Location = New System.Drawing.Point(110, 19)
        Me.lbl_IdTerminal.Name = "lbl_IdTerminal"
        Me.lbl_IdTerminal.Size = New System.Drawing.Size(128, 22)
        Me.lbl_IdTerminal.Text = "1234"
        '
        'lbl_NbDossiers
        '
        Me.lbl_NbDossiers.Location = New System.Drawing.Point(166, 151)
        Me.lbl_NbDossiers.Name = "lbl_NbDossiers"
        Me.lbl_NbDossiers.Size = New System.Drawing.Size(51, 18)
        Me.lbl_NbDossiers.Text = "0"
        Me.lbl_NbDossiers.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lbl_progress
        '
        Me.lbl_progress.BackColor = System.Drawing.Color.Blue
        Me.lbl_progress.ForeColor = System.Drawing.Color.Yellow
        Me.lbl_progress.Location = New System.Drawing.Point(12, 237)
        Me.lbl_progress.Name = "lbl_progress"
        Me.lbl_progress.Size = New System.Drawing.Size(225, 21)
        Me.lbl_progress.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'LinkLabel1
        '
        Me.LinkLabel1.Location = New System.Drawing.Point(49, 55)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(92, 21)
        Me.LinkLabel1.TabIndex = 19
        Me.LinkLabel1.Text = "Bases :"
        '
        'LinkLabel2
        '
        Me.LinkLabel2.Location = New System.Drawing.Point(47, 89)
        Me.LinkLabel2.Name = "LinkLabel2"
        Me.LinkLabel2.Size = New System.Drawing.Size(112, 17)
        Me.LinkLabel2.TabIndex = 38
        Me.LinkLabel2.Text = "Dossiers clients :"
        '
        'CheckBox1
        '
        Me.CheckBox1.Location = New System.Drawing.Point(47, 218)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(89, 18)
        Me.CheckBox1.TabIndex = 56
        Me.CheckBox1.Text = "Wifi Siège"
        '
        'MenuItem6
        '
        Me.MenuItem6.Text = "LogAction"
        '
        'frm_Main
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(250, 259)
        Me.ControlBox = False
        Me.Controls.Add(Me.CheckBox1)
        Me.Controls.Add(Me.LinkLabel2)
        Me.Controls.Add(Me.LinkLabel1)
        Me.Controls.Add(Me.lbl_progress)
        Me.Controls.Add(Me.lbl_NbDossiers)
        Me.Controls.Add(Me.lbl_IdTerminal)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.lbl_Valides)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.lbl_NbOuverts)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.lbl_NbNonOuverts)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.lbl_DateVerif)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.lbl_DateDossiers)
        Me.Controls.Add(Me.lbl_DateBases)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lbl_AppName)
        Me.KeyPreview = True
        Me.Menu = Me.mainMenu1
        Me.Name = "frm_Main"
        Me.Text = "belvoZo"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents lbl_AppName As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lbl_DateBases As System.Windows.Forms.Label
    Friend WithEvents lbl_DateDossiers As System.Windows.Forms.Label
    Friend WithEvents lbl_DateVerif As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents lbl_NbNonOuverts As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents lbl_NbOuverts As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents lbl_Valides As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lbl_IdTerminal As System.Windows.Forms.Label
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents lbl_NbDossiers As System.Windows.Forms.Label
    Friend WithEvents MenuItem10 As System.Windows.Forms.MenuItem
    Friend WithEvents lbl_progress As System.Windows.Forms.Label
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel2 As System.Windows.Forms.LinkLabel
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
End Class
