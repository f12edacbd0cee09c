<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Param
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
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.lbl_AppName = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.lbl_IdTerminal = New System.Windows.Forms.Label
        Me.fld_DateBases = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.fld_DateDossiers = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.fld_DateVerif = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.fld_password = New System.Windows.Forms.TextBox
        Me.chk_NoIntegration = New System.Windows.Forms.CheckBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.fld_onlycustomers = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.fld_onlyToEmail = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        '
        'mainMenu1
        '
        Me.mainMenu1.MenuItems.Add(Me.MenuItem1)
        Me.mainMenu1.MenuItems.Add(Me.MenuItem3)
        '
        'MenuItem1
        '
        Me.MenuItem1.Text = "Précédent"
        '
        'MenuItem3
        '
        Me.MenuItem3.Text = "Sauvegarder"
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
        'fld_DateBases
        '
        Me.fld_DateBases.Location = New System.Drawing.Point(110, 44)
        Me.fld_DateBases.Name = "fld_DateBases"
        Me.fld_DateBases.Size = New System.Drawing.Size(128, 21)
        Me.fld_DateBases.TabIndex = 3
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(10, 45)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(78, 20)
        Me.Label1.Text = "Date Bases"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(10, 72)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(94, 20)
        Me.Label2.Text = "Date Dossiers"
        '
        'fld_DateDossiers
        '
        Me.fld_DateDossiers.Location = New System.Drawing.Point(110, 71)
        Me.fld_DateDossiers.Name = "fld_DateDossiers"
        Me.fld_DateDossiers.Size = New System.Drawing.Size(128, 21)
        Me.fld_DateDossiers.TabIndex = 6
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(10, 99)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(94, 20)
        Me.Label3.Text = "Date Verif"
        '
        'fld_DateVerif
        '
        Me.fld_DateVerif.Location = New System.Drawing.Point(110, 98)
        Me.fld_DateVerif.Name = "fld_DateVerif"
        Me.fld_DateVerif.Size = New System.Drawing.Size(128, 21)
        Me.fld_DateVerif.TabIndex = 9
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(10, 146)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(94, 20)
        Me.Label4.Text = "Mot de passe"
        '
        'fld_password
        '
        Me.fld_password.Location = New System.Drawing.Point(110, 145)
        Me.fld_password.Name = "fld_password"
        Me.fld_password.Size = New System.Drawing.Size(128, 21)
        Me.fld_password.TabIndex = 16
        '
        'chk_NoIntegration
        '
        Me.chk_NoIntegration.Location = New System.Drawing.Point(110, 172)
        Me.chk_NoIntegration.Name = "chk_NoIntegration"
        Me.chk_NoIntegration.Size = New System.Drawing.Size(128, 30)
        Me.chk_NoIntegration.TabIndex = 20
        Me.chk_NoIntegration.Text = "Pas de trans."
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(10, 200)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(94, 20)
        Me.Label6.Text = "Clients (,)"
        '
        'fld_onlycustomers
        '
        Me.fld_onlycustomers.Location = New System.Drawing.Point(110, 199)
        Me.fld_onlycustomers.Name = "fld_onlycustomers"
        Me.fld_onlycustomers.Size = New System.Drawing.Size(128, 21)
        Me.fld_onlycustomers.TabIndex = 22
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(10, 227)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(94, 20)
        Me.Label7.Text = "Email (;)"
        '
        'fld_onlyToEmail
        '
        Me.fld_onlyToEmail.Location = New System.Drawing.Point(110, 226)
        Me.fld_onlyToEmail.Name = "fld_onlyToEmail"
        Me.fld_onlyToEmail.Size = New System.Drawing.Size(128, 21)
        Me.fld_onlyToEmail.TabIndex = 25
        '
        'frm_Param
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(250, 259)
        Me.ControlBox = False
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.fld_onlyToEmail)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.fld_onlycustomers)
        Me.Controls.Add(Me.chk_NoIntegration)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.fld_password)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.fld_DateVerif)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.fld_DateDossiers)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.fld_DateBases)
        Me.Controls.Add(Me.lbl_IdTerminal)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.lbl_AppName)
        Me.KeyPreview = True
        Me.Menu = Me.mainMenu1
        Me.Name = "frm_Param"
        Me.Text = "belvoZo"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents lbl_AppName As System.Windows.Forms.Label
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lbl_IdTerminal As System.Windows.Forms.Label
    Friend WithEvents fld_DateBases As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents fld_DateDossiers As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents fld_DateVerif As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents fld_password As System.Windows.Forms.TextBox
    Friend WithEvents chk_NoIntegration As System.Windows.Forms.CheckBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents fld_onlycustomers As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents fld_onlyToEmail As System.Windows.Forms.TextBox

End Class
