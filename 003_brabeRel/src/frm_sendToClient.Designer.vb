<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_SendToClient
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
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.fld_email = New System.Windows.Forms.TextBox
        Me.chk_csv = New System.Windows.Forms.RadioButton
        Me.chk_html = New System.Windows.Forms.RadioButton
        Me.Button1 = New System.Windows.Forms.Button
        Me.Smtp1 = New Dratalin.Email.Smtp
        Me.chk_observations = New System.Windows.Forms.CheckBox
        Me.chk_codebarre = New System.Windows.Forms.CheckBox
        Me.chk_operations = New System.Windows.Forms.CheckBox
        Me.SuspendLayout()
        '
        'mainMenu1
        '
        Me.mainMenu1.MenuItems.Add(Me.MenuItem1)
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
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label1.Location = New System.Drawing.Point(3, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(244, 20)
        Me.Label1.Text = "Envoi immédiat par email"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(20, 51)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(50, 23)
        Me.Label2.Text = "Email :"
        '
        'fld_email
        '
        Me.fld_email.Location = New System.Drawing.Point(76, 51)
        Me.fld_email.Name = "fld_email"
        Me.fld_email.Size = New System.Drawing.Size(124, 21)
        Me.fld_email.TabIndex = 2
        '
        'chk_csv
        '
        Me.chk_csv.Checked = True
        Me.chk_csv.Location = New System.Drawing.Point(32, 159)
        Me.chk_csv.Name = "chk_csv"
        Me.chk_csv.Size = New System.Drawing.Size(185, 23)
        Me.chk_csv.TabIndex = 3
        Me.chk_csv.Text = "Format CSV/Excel"
        '
        'chk_html
        '
        Me.chk_html.Location = New System.Drawing.Point(32, 188)
        Me.chk_html.Name = "chk_html"
        Me.chk_html.Size = New System.Drawing.Size(207, 20)
        Me.chk_html.TabIndex = 4
        Me.chk_html.TabStop = False
        Me.chk_html.Text = "Format HTML"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(62, 218)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(119, 26)
        Me.Button1.TabIndex = 5
        Me.Button1.Text = "Envoyer"
        '
        'chk_observations
        '
        Me.chk_observations.Location = New System.Drawing.Point(32, 78)
        Me.chk_observations.Name = "chk_observations"
        Me.chk_observations.Size = New System.Drawing.Size(190, 23)
        Me.chk_observations.TabIndex = 8
        Me.chk_observations.Text = "Observations"
        '
        'chk_codebarre
        '
        Me.chk_codebarre.Location = New System.Drawing.Point(32, 98)
        Me.chk_codebarre.Name = "chk_codebarre"
        Me.chk_codebarre.Size = New System.Drawing.Size(186, 24)
        Me.chk_codebarre.TabIndex = 9
        Me.chk_codebarre.Text = "Code-barre"
        '
        'chk_operations
        '
        Me.chk_operations.Location = New System.Drawing.Point(32, 117)
        Me.chk_operations.Name = "chk_operations"
        Me.chk_operations.Size = New System.Drawing.Size(186, 27)
        Me.chk_operations.TabIndex = 10
        Me.chk_operations.Text = "Opérations effectuées"
        '
        'frm_SendToClient
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(250, 259)
        Me.ControlBox = False
        Me.Controls.Add(Me.chk_operations)
        Me.Controls.Add(Me.chk_codebarre)
        Me.Controls.Add(Me.chk_observations)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.chk_html)
        Me.Controls.Add(Me.chk_csv)
        Me.Controls.Add(Me.fld_email)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Menu = Me.mainMenu1
        Me.Name = "frm_SendToClient"
        Me.Text = "Envoi du rapport au client"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents fld_email As System.Windows.Forms.TextBox
    Friend WithEvents chk_csv As System.Windows.Forms.RadioButton
    Friend WithEvents chk_html As System.Windows.Forms.RadioButton
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Smtp1 As Dratalin.Email.Smtp
    Friend WithEvents chk_observations As System.Windows.Forms.CheckBox
    Friend WithEvents chk_codebarre As System.Windows.Forms.CheckBox
    Friend WithEvents chk_operations As System.Windows.Forms.CheckBox
End Class
