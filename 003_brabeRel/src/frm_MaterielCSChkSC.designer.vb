<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_MaterielCSChkSC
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
        Me.mainMenu1 = New System.Windows.Forms.MainMenu()
        Me.but_sauver = New System.Windows.Forms.Button()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.chk_panneau = New System.Windows.Forms.CheckBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.chk_chainette = New System.Windows.Forms.CheckBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.chk_bouchon = New System.Windows.Forms.CheckBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.chk_incline45degres = New System.Windows.Forms.CheckBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.chk_Hauteur080a150 = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.chk_manoeuvreRobinets = New System.Windows.Forms.CheckBox()
        Me.SuspendLayout()
        '
        'but_sauver
        '
        Me.but_sauver.Location = New System.Drawing.Point(48, 178)
        Me.but_sauver.Name = "but_sauver"
        Me.but_sauver.Size = New System.Drawing.Size(106, 29)
        Me.but_sauver.TabIndex = 411
        Me.but_sauver.Text = "Valider"
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(31, 122)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(175, 20)
        Me.Label12.Text = "Panneau de signalisation"
        '
        'chk_panneau
        '
        Me.chk_panneau.Location = New System.Drawing.Point(9, 118)
        Me.chk_panneau.Name = "chk_panneau"
        Me.chk_panneau.Size = New System.Drawing.Size(24, 24)
        Me.chk_panneau.TabIndex = 410
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(31, 102)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(175, 20)
        Me.Label11.Text = "Présence de chaînettes"
        '
        'chk_chainette
        '
        Me.chk_chainette.Location = New System.Drawing.Point(9, 98)
        Me.chk_chainette.Name = "chk_chainette"
        Me.chk_chainette.Size = New System.Drawing.Size(24, 24)
        Me.chk_chainette.TabIndex = 409
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(31, 82)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(175, 20)
        Me.Label10.Text = "Présence de bouchons"
        '
        'chk_bouchon
        '
        Me.chk_bouchon.Location = New System.Drawing.Point(9, 78)
        Me.chk_bouchon.Name = "chk_bouchon"
        Me.chk_bouchon.Size = New System.Drawing.Size(24, 24)
        Me.chk_bouchon.TabIndex = 408
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(31, 59)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(175, 20)
        Me.Label8.Text = "Incline vers le sol à 45°"
        '
        'chk_incline45degres
        '
        Me.chk_incline45degres.Location = New System.Drawing.Point(9, 55)
        Me.chk_incline45degres.Name = "chk_incline45degres"
        Me.chk_incline45degres.Size = New System.Drawing.Size(24, 24)
        Me.chk_incline45degres.TabIndex = 406
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(31, 11)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(175, 20)
        Me.Label7.Text = "Hauteur entre 0.80m et 1.50m"
        '
        'chk_Hauteur080a150
        '
        Me.chk_Hauteur080a150.Location = New System.Drawing.Point(9, 7)
        Me.chk_Hauteur080a150.Name = "chk_Hauteur080a150"
        Me.chk_Hauteur080a150.Size = New System.Drawing.Size(24, 24)
        Me.chk_Hauteur080a150.TabIndex = 405
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(31, 34)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(175, 20)
        Me.Label1.Text = "Manoeuvre des robinets"
        '
        'chk_manoeuvreRobinets
        '
        Me.chk_manoeuvreRobinets.Location = New System.Drawing.Point(9, 30)
        Me.chk_manoeuvreRobinets.Name = "chk_manoeuvreRobinets"
        Me.chk_manoeuvreRobinets.Size = New System.Drawing.Size(24, 24)
        Me.chk_manoeuvreRobinets.TabIndex = 419
        '
        'frm_MaterielCSChkSC
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(225, 225)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.chk_manoeuvreRobinets)
        Me.Controls.Add(Me.but_sauver)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.chk_panneau)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.chk_chainette)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.chk_bouchon)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.chk_incline45degres)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.chk_Hauteur080a150)
        Me.Menu = Me.mainMenu1
        Me.Name = "frm_MaterielCSChkSC"
        Me.Text = "Vérification prise incendie"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents but_sauver As System.Windows.Forms.Button
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents chk_panneau As System.Windows.Forms.CheckBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents chk_chainette As System.Windows.Forms.CheckBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents chk_bouchon As System.Windows.Forms.CheckBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents chk_incline45degres As System.Windows.Forms.CheckBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents chk_Hauteur080a150 As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents chk_manoeuvreRobinets As System.Windows.Forms.CheckBox
End Class
