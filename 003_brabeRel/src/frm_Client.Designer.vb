<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Client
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.but_Quitter = New System.Windows.Forms.Button()
        Me.lbl_codeclient = New System.Windows.Forms.Label()
        Me.lbl_nomclient = New System.Windows.Forms.Label()
        Me.lbl_adresse1 = New System.Windows.Forms.Label()
        Me.lbl_adresse2 = New System.Windows.Forms.Label()
        Me.lbl_cp = New System.Windows.Forms.Label()
        Me.lbl_ville = New System.Windows.Forms.Label()
        Me.lbl_telephone1 = New System.Windows.Forms.Label()
        Me.lbl_telephone2 = New System.Windows.Forms.Label()
        Me.lbl_fax = New System.Windows.Forms.Label()
        Me.lbl_email = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label1.Location = New System.Drawing.Point(3, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(90, 20)
        Me.Label1.Text = "Code client :"
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label2.Location = New System.Drawing.Point(3, 32)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(90, 20)
        Me.Label2.Text = "Nom :"
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label3.Location = New System.Drawing.Point(3, 68)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(90, 20)
        Me.Label3.Text = "Adresse :"
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label4.Location = New System.Drawing.Point(3, 151)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(90, 20)
        Me.Label4.Text = "Téléphones :"
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label5.Location = New System.Drawing.Point(3, 197)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(90, 20)
        Me.Label5.Text = "Fax :"
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label6.Location = New System.Drawing.Point(3, 217)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(90, 20)
        Me.Label6.Text = "Email :"
        '
        'but_Quitter
        '
        Me.but_Quitter.Location = New System.Drawing.Point(43, 235)
        Me.but_Quitter.Name = "but_Quitter"
        Me.but_Quitter.Size = New System.Drawing.Size(156, 30)
        Me.but_Quitter.TabIndex = 11
        Me.but_Quitter.Text = "Quitter"
        '
        'lbl_codeclient
        '
        Me.lbl_codeclient.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular)
        Me.lbl_codeclient.Location = New System.Drawing.Point(92, 14)
        Me.lbl_codeclient.Name = "lbl_codeclient"
        Me.lbl_codeclient.Size = New System.Drawing.Size(126, 20)
        Me.lbl_codeclient.Text = "Label7"
        '
        'lbl_nomclient
        '
        Me.lbl_nomclient.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular)
        Me.lbl_nomclient.Location = New System.Drawing.Point(92, 34)
        Me.lbl_nomclient.Name = "lbl_nomclient"
        Me.lbl_nomclient.Size = New System.Drawing.Size(155, 34)
        Me.lbl_nomclient.Text = "Label7"
        '
        'lbl_adresse1
        '
        Me.lbl_adresse1.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular)
        Me.lbl_adresse1.Location = New System.Drawing.Point(3, 84)
        Me.lbl_adresse1.Name = "lbl_adresse1"
        Me.lbl_adresse1.Size = New System.Drawing.Size(215, 20)
        Me.lbl_adresse1.Text = "Label7"
        '
        'lbl_adresse2
        '
        Me.lbl_adresse2.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular)
        Me.lbl_adresse2.Location = New System.Drawing.Point(3, 104)
        Me.lbl_adresse2.Name = "lbl_adresse2"
        Me.lbl_adresse2.Size = New System.Drawing.Size(215, 20)
        Me.lbl_adresse2.Text = "Label8"
        '
        'lbl_cp
        '
        Me.lbl_cp.Location = New System.Drawing.Point(3, 124)
        Me.lbl_cp.Name = "lbl_cp"
        Me.lbl_cp.Size = New System.Drawing.Size(60, 20)
        Me.lbl_cp.Text = "Label9"
        '
        'lbl_ville
        '
        Me.lbl_ville.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular)
        Me.lbl_ville.Location = New System.Drawing.Point(60, 124)
        Me.lbl_ville.Name = "lbl_ville"
        Me.lbl_ville.Size = New System.Drawing.Size(177, 20)
        Me.lbl_ville.Text = "Label10"
        '
        'lbl_telephone1
        '
        Me.lbl_telephone1.Location = New System.Drawing.Point(99, 151)
        Me.lbl_telephone1.Name = "lbl_telephone1"
        Me.lbl_telephone1.Size = New System.Drawing.Size(126, 20)
        Me.lbl_telephone1.Text = "Label7"
        '
        'lbl_telephone2
        '
        Me.lbl_telephone2.Location = New System.Drawing.Point(99, 171)
        Me.lbl_telephone2.Name = "lbl_telephone2"
        Me.lbl_telephone2.Size = New System.Drawing.Size(126, 20)
        Me.lbl_telephone2.Text = "Label7"
        '
        'lbl_fax
        '
        Me.lbl_fax.Location = New System.Drawing.Point(99, 197)
        Me.lbl_fax.Name = "lbl_fax"
        Me.lbl_fax.Size = New System.Drawing.Size(126, 20)
        Me.lbl_fax.Text = "Label7"
        '
        'lbl_email
        '
        Me.lbl_email.Location = New System.Drawing.Point(60, 217)
        Me.lbl_email.Name = "lbl_email"
        Me.lbl_email.Size = New System.Drawing.Size(177, 20)
        Me.lbl_email.Text = "Label7"
        '
        'frm_Client
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(250, 268)
        Me.ControlBox = False
        Me.Controls.Add(Me.lbl_email)
        Me.Controls.Add(Me.lbl_fax)
        Me.Controls.Add(Me.lbl_telephone2)
        Me.Controls.Add(Me.lbl_telephone1)
        Me.Controls.Add(Me.lbl_ville)
        Me.Controls.Add(Me.lbl_cp)
        Me.Controls.Add(Me.lbl_adresse2)
        Me.Controls.Add(Me.lbl_adresse1)
        Me.Controls.Add(Me.lbl_nomclient)
        Me.Controls.Add(Me.lbl_codeclient)
        Me.Controls.Add(Me.but_Quitter)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Menu = Me.mainMenu1
        Me.Name = "frm_Client"
        Me.Text = "Fiche client"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents but_Quitter As System.Windows.Forms.Button
    Friend WithEvents lbl_codeclient As System.Windows.Forms.Label
    Friend WithEvents lbl_nomclient As System.Windows.Forms.Label
    Friend WithEvents lbl_adresse1 As System.Windows.Forms.Label
    Friend WithEvents lbl_adresse2 As System.Windows.Forms.Label
    Friend WithEvents lbl_cp As System.Windows.Forms.Label
    Friend WithEvents lbl_ville As System.Windows.Forms.Label
    Friend WithEvents lbl_telephone1 As System.Windows.Forms.Label
    Friend WithEvents lbl_telephone2 As System.Windows.Forms.Label
    Friend WithEvents lbl_fax As System.Windows.Forms.Label
    Friend WithEvents lbl_email As System.Windows.Forms.Label
End Class
