<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_MaterielPLAN
    Inherits frm_MaterielFiche

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'frm_MaterielPLAN
        '
        Me.Name = "frm_MaterielPLAN"
        Me.Text = "Fiche de matériel Plan"
        Me.ResumeLayout(False)

    End Sub
End Class
