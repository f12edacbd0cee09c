<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Materiel
    Inherits frm_MaterielFiche

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.lst_agent = New System.Windows.Forms.ComboBox
        Me.fld_epreuve = New System.Windows.Forms.TextBox
        Me.fld_remplacement = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label1.Location = New System.Drawing.Point(0, 242)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(106, 20)
        Me.Label1.Text = "Agent :"
        '
        'lst_agent
        '
        Me.lst_agent.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.lst_agent.Location = New System.Drawing.Point(106, 240)
        Me.lst_agent.Name = "lst_agent"
        Me.lst_agent.Size = New System.Drawing.Size(112, 22)
        Me.lst_agent.TabIndex = 30
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label2.Location = New System.Drawing.Point(0, 265)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(106, 20)
        Me.Label2.Text = "Epreuve DCH :"
        '
        'fld_epreuve
        '
        Me.fld_epreuve.Location = New System.Drawing.Point(106, 263)
        Me.fld_epreuve.Name = "fld_epreuve"
        Me.fld_epreuve.Size = New System.Drawing.Size(112, 21)
        Me.fld_epreuve.TabIndex = 31
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label3.Location = New System.Drawing.Point(0, 288)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(106, 20)
        Me.Label3.Text = "Remplacement :"
        '
        'fld_remplacement
        '
        Me.fld_remplacement.Location = New System.Drawing.Point(106, 286)
        Me.fld_remplacement.Name = "fld_remplacement"
        Me.fld_remplacement.Size = New System.Drawing.Size(64, 21)
        Me.fld_remplacement.TabIndex = 32
        '
        'pnl_bas
        '
        Me.pnl_bas.Location = New System.Drawing.Point(0, 312)
        '
        'frm_Materiel
        '
        Me.Controls.Add(Me.fld_remplacement)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.fld_epreuve)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lst_agent)
        Me.Controls.Add(Me.Label1)
        Me.Name = "frm_Materiel"
        Me.Text = "Fiche de matériel Extincteur"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lst_agent As System.Windows.Forms.ComboBox
    Friend WithEvents fld_epreuve As System.Windows.Forms.TextBox
    Friend WithEvents fld_remplacement As System.Windows.Forms.TextBox
End Class
