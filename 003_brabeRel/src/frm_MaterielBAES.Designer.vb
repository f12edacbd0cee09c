<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_MaterielBAES
    Inherits frm_MaterielFiche

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.chk_grille = New System.Windows.Forms.CheckBox
        Me.chk_casemat = New System.Windows.Forms.CheckBox
        Me.chk_antivandale = New System.Windows.Forms.CheckBox
        Me.SuspendLayout()
        '
        'chk_grille
        '
        Me.chk_grille.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.chk_grille.Location = New System.Drawing.Point(3, 240)
        Me.chk_grille.Name = "chk_grille"
        Me.chk_grille.Size = New System.Drawing.Size(200, 25)
        Me.chk_grille.TabIndex = 30
        Me.chk_grille.Text = "Présence grille"
        '
        'chk_casemat
        '
        Me.chk_casemat.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.chk_casemat.Location = New System.Drawing.Point(3, 265)
        Me.chk_casemat.Name = "chk_casemat"
        Me.chk_casemat.Size = New System.Drawing.Size(200, 25)
        Me.chk_casemat.TabIndex = 31
        Me.chk_casemat.Text = "Présence casemate"
        '
        'chk_antivandale
        '
        Me.chk_antivandale.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.chk_antivandale.Location = New System.Drawing.Point(3, 290)
        Me.chk_antivandale.Name = "chk_antivandale"
        Me.chk_antivandale.Size = New System.Drawing.Size(200, 25)
        Me.chk_antivandale.TabIndex = 32
        Me.chk_antivandale.Text = "Boîtier antivandale"
        '
        'pnl_bas
        '
        Me.pnl_bas.Location = New System.Drawing.Point(0, 318)
        '
        'frm_MaterielBAES
        '
        Me.Controls.Add(Me.chk_antivandale)
        Me.Controls.Add(Me.chk_casemat)
        Me.Controls.Add(Me.chk_grille)
        Me.Name = "frm_MaterielBAES"
        Me.Text = "Fiche de matériel BAES"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents chk_grille As System.Windows.Forms.CheckBox
    Friend WithEvents chk_casemat As System.Windows.Forms.CheckBox
    Friend WithEvents chk_antivandale As System.Windows.Forms.CheckBox
End Class
