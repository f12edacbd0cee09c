Option Strict Off
Option Explicit On

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frm_SendDossier
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Private mainMenu1 As System.Windows.Forms.MainMenu
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
    Me.mainMenu1 = New System.Windows.Forms.MainMenu
    Me.lbl_progress = New System.Windows.Forms.Label
    Me.but_envoyer = New System.Windows.Forms.Button
    Me.lbl_dossier = New System.Windows.Forms.Label
    Me.Button2 = New System.Windows.Forms.Button
    Me.SuspendLayout()
    '
    'lbl_progress
    '
    Me.lbl_progress.Location = New System.Drawing.Point(3, 161)
    Me.lbl_progress.Name = "lbl_progress"
    Me.lbl_progress.Size = New System.Drawing.Size(225, 21)
    Me.lbl_progress.Text = "Progression"
    Me.lbl_progress.TextAlign = System.Drawing.ContentAlignment.TopCenter
    '
    'but_envoyer
    '
    Me.but_envoyer.Location = New System.Drawing.Point(13, 104)
    Me.but_envoyer.Name = "but_envoyer"
    Me.but_envoyer.Size = New System.Drawing.Size(210, 26)
    Me.but_envoyer.TabIndex = 2
    Me.but_envoyer.Text = "Envoyer"
    '
    'lbl_dossier
    '
    Me.lbl_dossier.Location = New System.Drawing.Point(11, 31)
    Me.lbl_dossier.Name = "lbl_dossier"
    Me.lbl_dossier.Size = New System.Drawing.Size(211, 54)
    Me.lbl_dossier.Text = "Label1"
    Me.lbl_dossier.TextAlign = System.Drawing.ContentAlignment.TopCenter
    '
    'Button2
    '
    Me.Button2.Location = New System.Drawing.Point(13, 227)
    Me.Button2.Name = "Button2"
    Me.Button2.Size = New System.Drawing.Size(208, 21)
    Me.Button2.TabIndex = 4
    Me.Button2.Text = "Quitter"
    '
    'frm_SendDossier
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
    Me.AutoScroll = True
    Me.ClientSize = New System.Drawing.Size(240, 268)
    Me.ControlBox = False
    Me.Controls.Add(Me.Button2)
    Me.Controls.Add(Me.lbl_dossier)
    Me.Controls.Add(Me.but_envoyer)
    Me.Controls.Add(Me.lbl_progress)
    Me.Menu = Me.mainMenu1
    Me.Name = "frm_SendDossier"
    Me.Text = "Envoi d'un dossier"
    Me.ResumeLayout(False)

  End Sub
  Friend WithEvents lbl_progress As System.Windows.Forms.Label
  Friend WithEvents but_envoyer As System.Windows.Forms.Button
  Friend WithEvents lbl_dossier As System.Windows.Forms.Label
  Friend WithEvents Button2 As System.Windows.Forms.Button
#End Region
End Class
