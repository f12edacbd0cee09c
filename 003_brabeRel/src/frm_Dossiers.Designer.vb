<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Dossiers
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
        ' A form already disposed is not closed again: Close would dispose it once more.
        If Not Me.IsDisposed Then Me.Close()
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
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.MenuItem5 = New System.Windows.Forms.MenuItem
        Me.MenuItem7 = New System.Windows.Forms.MenuItem
        Me.MenuItem6 = New System.Windows.Forms.MenuItem
        Me.MenuItem8 = New System.Windows.Forms.MenuItem
        Me.lbl_AppName = New System.Windows.Forms.Label
        Me.grid_Dossiers = New System.Windows.Forms.DataGrid
        Me.MenuItem9 = New System.Windows.Forms.MenuItem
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
        Me.MenuItem4.Text = "Précédent"
        '
        'MenuItem3
        '
        Me.MenuItem3.MenuItems.Add(Me.MenuItem5)
        Me.MenuItem3.MenuItems.Add(Me.MenuItem7)
        Me.MenuItem3.MenuItems.Add(Me.MenuItem6)
        Me.MenuItem3.MenuItems.Add(Me.MenuItem8)
        Me.MenuItem3.MenuItems.Add(Me.MenuItem9)
        Me.MenuItem3.Text = "Actions"
        '
        'MenuItem5
        '
        Me.MenuItem5.Text = "Ajouter"
        '
        'MenuItem7
        '
        Me.MenuItem7.Text = "Accéder"
        '
        'MenuItem6
        '
        Me.MenuItem6.Text = "Envoyer si validé"
        '
        'MenuItem8
        '
        Me.MenuItem8.Text = "Supprimer"
        '
        'lbl_AppName
        '
        Me.lbl_AppName.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lbl_AppName.Location = New System.Drawing.Point(0, 0)
        Me.lbl_AppName.Name = "lbl_AppName"
        Me.lbl_AppName.Size = New System.Drawing.Size(250, 19)
        Me.lbl_AppName.Text = "BELVOZO"
        Me.lbl_AppName.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'grid_Dossiers
        '
        Me.grid_Dossiers.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.grid_Dossiers.Location = New System.Drawing.Point(1, 29)
        Me.grid_Dossiers.Name = "grid_Dossiers"
        Me.grid_Dossiers.Size = New System.Drawing.Size(249, 192)
        Me.grid_Dossiers.TabIndex = 1
        '
        'MenuItem9
        '
        Me.MenuItem9.Text = "Transmettre au client"
        '
        'frm_Dossiers
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(250, 259)
        Me.ControlBox = False
        Me.Controls.Add(Me.grid_Dossiers)
        Me.Controls.Add(Me.lbl_AppName)
        Me.KeyPreview = True
        Me.Menu = Me.mainMenu1
        Me.Name = "frm_Dossiers"
        Me.Text = "belvoZo"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents lbl_AppName As System.Windows.Forms.Label
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents grid_Dossiers As System.Windows.Forms.DataGrid
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem7 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem8 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem9 As System.Windows.Forms.MenuItem
End Class
