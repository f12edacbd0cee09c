Imports System.ComponentModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_SyntheseGlobale
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.mainMenu1 = New System.Windows.Forms.MainMenu
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.grid_remarques = New System.Windows.Forms.DataGrid
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.grid_materiels = New System.Windows.Forms.DataGrid
        Me.grid_intervention = New System.Windows.Forms.DataGrid
        Me.Label1 = New System.Windows.Forms.Label
        Me.lbl_Client = New System.Windows.Forms.Label
        Me.lbl_Programme = New System.Windows.Forms.Label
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
        'grid_remarques
        '
        Me.grid_remarques.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.grid_remarques.Location = New System.Drawing.Point(20, 563)
        Me.grid_remarques.Name = "grid_remarques"
        Me.grid_remarques.Size = New System.Drawing.Size(191, 172)
        Me.grid_remarques.TabIndex = 365
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 9.0!, CType((System.Drawing.FontStyle.Regular Or System.Drawing.FontStyle.Bold), System.Drawing.FontStyle))
        Me.Label6.Location = New System.Drawing.Point(17, 542)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(194, 20)
        Me.Label6.Text = "Remarques"
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 9.0!, CType((System.Drawing.FontStyle.Regular Or System.Drawing.FontStyle.Bold), System.Drawing.FontStyle))
        Me.Label3.Location = New System.Drawing.Point(17, 290)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(194, 20)
        Me.Label3.Text = "Comptage des matériels"
        '
        'grid_materiels
        '
        Me.grid_materiels.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.grid_materiels.Location = New System.Drawing.Point(17, 323)
        Me.grid_materiels.Name = "grid_materiels"
        Me.grid_materiels.Size = New System.Drawing.Size(194, 200)
        Me.grid_materiels.TabIndex = 364
        '
        'grid_intervention
        '
        Me.grid_intervention.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.grid_intervention.Location = New System.Drawing.Point(17, 76)
        Me.grid_intervention.Name = "grid_intervention"
        Me.grid_intervention.Size = New System.Drawing.Size(196, 203)
        Me.grid_intervention.TabIndex = 363
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.0!, CType((System.Drawing.FontStyle.Regular Or System.Drawing.FontStyle.Bold), System.Drawing.FontStyle))
        Me.Label1.Location = New System.Drawing.Point(20, 54)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(129, 20)
        Me.Label1.Text = "Autres opérations"
        '
        'lbl_Client
        '
        Me.lbl_Client.Location = New System.Drawing.Point(8, 9)
        Me.lbl_Client.Name = "lbl_Client"
        Me.lbl_Client.Size = New System.Drawing.Size(231, 17)
        Me.lbl_Client.Text = "Label2"
        '
        'lbl_Programme
        '
        Me.lbl_Programme.Location = New System.Drawing.Point(7, 32)
        Me.lbl_Programme.Name = "lbl_Programme"
        Me.lbl_Programme.Size = New System.Drawing.Size(231, 17)
        Me.lbl_Programme.Text = "Label4"
        '
        'frm_SyntheseGlobale
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(240, 750)
        Me.Controls.Add(Me.lbl_Programme)
        Me.Controls.Add(Me.lbl_Client)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.grid_remarques)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.grid_materiels)
        Me.Controls.Add(Me.grid_intervention)
        Me.Menu = Me.mainMenu1
        Me.Name = "frm_SyntheseGlobale"
        Me.Text = "Synthèse globale"
        Me.ResumeLayout(False)

    End Sub
    Private mainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents grid_remarques As System.Windows.Forms.DataGrid
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents grid_materiels As System.Windows.Forms.DataGrid
    Friend WithEvents grid_intervention As System.Windows.Forms.DataGrid
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lbl_Client As System.Windows.Forms.Label
    Friend WithEvents lbl_Programme As System.Windows.Forms.Label
End Class
