<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_QualificationSite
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
        Me.lst_bathab = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.fld_adrmemo = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.lst_batcdt = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.lst_erp_type1 = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.lst_erp_type2 = New System.Windows.Forms.ComboBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.lst_caterp = New System.Windows.Forms.ComboBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.lst_catigh = New System.Windows.Forms.ComboBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.Button1 = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lst_bathab
        '
        Me.lst_bathab.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.lst_bathab.Location = New System.Drawing.Point(11, 148)
        Me.lst_bathab.Name = "lst_bathab"
        Me.lst_bathab.Size = New System.Drawing.Size(193, 22)
        Me.lst_bathab.TabIndex = 24
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label2.Location = New System.Drawing.Point(11, 125)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(100, 20)
        Me.Label2.Text = "Bat Habitat :"
        '
        'fld_adrmemo
        '
        Me.fld_adrmemo.Location = New System.Drawing.Point(11, 31)
        Me.fld_adrmemo.Multiline = True
        Me.fld_adrmemo.Name = "fld_adrmemo"
        Me.fld_adrmemo.Size = New System.Drawing.Size(193, 86)
        Me.fld_adrmemo.TabIndex = 26
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label1.Location = New System.Drawing.Point(11, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(193, 20)
        Me.Label1.Text = "Informations connues :"
        '
        'lst_batcdt
        '
        Me.lst_batcdt.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.lst_batcdt.Location = New System.Drawing.Point(11, 212)
        Me.lst_batcdt.Name = "lst_batcdt"
        Me.lst_batcdt.Size = New System.Drawing.Size(193, 22)
        Me.lst_batcdt.TabIndex = 30
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label3.Location = New System.Drawing.Point(11, 173)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(100, 36)
        Me.Label3.Text = "Bat Code Travail :"
        '
        'lst_erp_type1
        '
        Me.lst_erp_type1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.lst_erp_type1.Location = New System.Drawing.Point(11, 260)
        Me.lst_erp_type1.Name = "lst_erp_type1"
        Me.lst_erp_type1.Size = New System.Drawing.Size(193, 22)
        Me.lst_erp_type1.TabIndex = 33
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label4.Location = New System.Drawing.Point(11, 237)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(100, 20)
        Me.Label4.Text = "ERP Type 1 :"
        '
        'lst_erp_type2
        '
        Me.lst_erp_type2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.lst_erp_type2.Location = New System.Drawing.Point(11, 315)
        Me.lst_erp_type2.Name = "lst_erp_type2"
        Me.lst_erp_type2.Size = New System.Drawing.Size(193, 22)
        Me.lst_erp_type2.TabIndex = 36
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label5.Location = New System.Drawing.Point(11, 292)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(100, 20)
        Me.Label5.Text = "ERP Type 2 :"
        '
        'lst_caterp
        '
        Me.lst_caterp.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.lst_caterp.Location = New System.Drawing.Point(11, 363)
        Me.lst_caterp.Name = "lst_caterp"
        Me.lst_caterp.Size = New System.Drawing.Size(193, 22)
        Me.lst_caterp.TabIndex = 39
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label6.Location = New System.Drawing.Point(11, 340)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(100, 20)
        Me.Label6.Text = "Cat ERP :"
        '
        'lst_catigh
        '
        Me.lst_catigh.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.lst_catigh.Location = New System.Drawing.Point(11, 418)
        Me.lst_catigh.Name = "lst_catigh"
        Me.lst_catigh.Size = New System.Drawing.Size(193, 22)
        Me.lst_catigh.TabIndex = 42
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label7.Location = New System.Drawing.Point(11, 395)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(100, 20)
        Me.Label7.Text = "Cat IGH :"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(51, 461)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(121, 25)
        Me.Button1.TabIndex = 50
        Me.Button1.Text = "Valider"
        '
        'frm_QualificationSite
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(225, 500)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.lst_catigh)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.lst_caterp)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.lst_erp_type2)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.lst_erp_type1)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.lst_batcdt)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.fld_adrmemo)
        Me.Controls.Add(Me.lst_bathab)
        Me.Controls.Add(Me.Label2)
        Me.Menu = Me.mainMenu1
        Me.Name = "frm_QualificationSite"
        Me.Text = "Classification du site visité"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents lst_bathab As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents fld_adrmemo As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lst_batcdt As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lst_erp_type1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lst_erp_type2 As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lst_caterp As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lst_catigh As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button

End Class
