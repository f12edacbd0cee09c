<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_MaterielSDNC
    Inherits frm_MaterielFiche

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.lst_AmeneeAir = New System.Windows.Forms.ComboBox
        Me.lst_ExtracFumee = New System.Windows.Forms.ComboBox
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label1.Location = New System.Drawing.Point(0, 242)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(210, 20)
        Me.Label1.Text = "Amenée d'air naturelle :"
        '
        'lst_AmeneeAir
        '
        Me.lst_AmeneeAir.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.lst_AmeneeAir.Location = New System.Drawing.Point(8, 262)
        Me.lst_AmeneeAir.Name = "lst_AmeneeAir"
        Me.lst_AmeneeAir.Size = New System.Drawing.Size(210, 22)
        Me.lst_AmeneeAir.TabIndex = 30
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label2.Location = New System.Drawing.Point(0, 288)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(210, 20)
        Me.Label2.Text = "Extraction fumée naturelle :"
        '
        'lst_ExtracFumee
        '
        Me.lst_ExtracFumee.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.lst_ExtracFumee.Location = New System.Drawing.Point(8, 308)
        Me.lst_ExtracFumee.Name = "lst_ExtracFumee"
        Me.lst_ExtracFumee.Size = New System.Drawing.Size(210, 22)
        Me.lst_ExtracFumee.TabIndex = 31
        '
        'pnl_bas
        '
        Me.pnl_bas.Location = New System.Drawing.Point(0, 336)
        '
        'frm_MaterielSDNC
        '
        Me.Controls.Add(Me.lst_ExtracFumee)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lst_AmeneeAir)
        Me.Controls.Add(Me.Label1)
        Me.Name = "frm_MaterielSDNC"
        Me.Text = "Fiche de matériel Désenfumage naturel"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lst_AmeneeAir As System.Windows.Forms.ComboBox
    Friend WithEvents lst_ExtracFumee As System.Windows.Forms.ComboBox
End Class
