<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Adresse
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
        Me.lbl_email = New System.Windows.Forms.Label()
        Me.lbl_fax = New System.Windows.Forms.Label()
        Me.lbl_telephone2 = New System.Windows.Forms.Label()
        Me.lbl_telephone1 = New System.Windows.Forms.Label()
        Me.lbl_ville = New System.Windows.Forms.Label()
        Me.lbl_cp = New System.Windows.Forms.Label()
        Me.lbl_adresse2 = New System.Windows.Forms.Label()
        Me.lbl_adresse1 = New System.Windows.Forms.Label()
        Me.lbl_nomclient = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lbl_codeadresse = New System.Windows.Forms.Label()
        Me.but_Quitter = New System.Windows.Forms.Button()
        Me.lbl_titre = New System.Windows.Forms.Label()
        Me.lbl_rs2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lbl_contact = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label1.Location = New System.Drawing.Point(3, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(100, 20)
        Me.Label1.Text = "Code adresse :"
        '
        'lbl_email
        '
        Me.lbl_email.Location = New System.Drawing.Point(60, 209)
        Me.lbl_email.Name = "lbl_email"
        Me.lbl_email.Size = New System.Drawing.Size(177, 20)
        Me.lbl_email.Text = "Label7"
        '
        'lbl_fax
        '
        Me.lbl_fax.Location = New System.Drawing.Point(99, 189)
        Me.lbl_fax.Name = "lbl_fax"
        Me.lbl_fax.Size = New System.Drawing.Size(126, 20)
        Me.lbl_fax.Text = "Label7"
        '
        'lbl_telephone2
        '
        Me.lbl_telephone2.Location = New System.Drawing.Point(99, 170)
        Me.lbl_telephone2.Name = "lbl_telephone2"
        Me.lbl_telephone2.Size = New System.Drawing.Size(126, 20)
        Me.lbl_telephone2.Text = "Label7"
        '
        'lbl_telephone1
        '
        Me.lbl_telephone1.Location = New System.Drawing.Point(99, 150)
        Me.lbl_telephone1.Name = "lbl_telephone1"
        Me.lbl_telephone1.Size = New System.Drawing.Size(126, 20)
        Me.lbl_telephone1.Text = "Label7"
        '
        'lbl_ville
        '
        Me.lbl_ville.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular)
        Me.lbl_ville.Location = New System.Drawing.Point(60, 124)
        Me.lbl_ville.Name = "lbl_ville"
        Me.lbl_ville.Size = New System.Drawing.Size(177, 20)
        Me.lbl_ville.Text = "Label10"
        '
        'lbl_cp
        '
        Me.lbl_cp.Location = New System.Drawing.Point(3, 124)
        Me.lbl_cp.Name = "lbl_cp"
        Me.lbl_cp.Size = New System.Drawing.Size(60, 20)
        Me.lbl_cp.Text = "Label9"
        '
        'lbl_adresse2
        '
        Me.lbl_adresse2.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular)
        Me.lbl_adresse2.Location = New System.Drawing.Point(3, 104)
        Me.lbl_adresse2.Name = "lbl_adresse2"
        Me.lbl_adresse2.Size = New System.Drawing.Size(215, 20)
        Me.lbl_adresse2.Text = "Label8"
        '
        'lbl_adresse1
        '
        Me.lbl_adresse1.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular)
        Me.lbl_adresse1.Location = New System.Drawing.Point(3, 84)
        Me.lbl_adresse1.Name = "lbl_adresse1"
        Me.lbl_adresse1.Size = New System.Drawing.Size(215, 20)
        Me.lbl_adresse1.Text = "Label7"
        '
        'lbl_nomclient
        '
        Me.lbl_nomclient.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular)
        Me.lbl_nomclient.Location = New System.Drawing.Point(49, 31)
        Me.lbl_nomclient.Name = "lbl_nomclient"
        Me.lbl_nomclient.Size = New System.Drawing.Size(188, 20)
        Me.lbl_nomclient.Text = "Label7"
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label6.Location = New System.Drawing.Point(3, 209)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(90, 20)
        Me.Label6.Text = "Email :"
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label5.Location = New System.Drawing.Point(3, 189)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(90, 20)
        Me.Label5.Text = "Fax :"
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label4.Location = New System.Drawing.Point(3, 150)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(90, 20)
        Me.Label4.Text = "Téléphones :"
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label2.Location = New System.Drawing.Point(3, 29)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(49, 20)
        Me.Label2.Text = "Nom :"
        '
        'lbl_codeadresse
        '
        Me.lbl_codeadresse.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular)
        Me.lbl_codeadresse.Location = New System.Drawing.Point(99, 11)
        Me.lbl_codeadresse.Name = "lbl_codeadresse"
        Me.lbl_codeadresse.Size = New System.Drawing.Size(126, 20)
        Me.lbl_codeadresse.Text = "Label7"
        '
        'but_Quitter
        '
        Me.but_Quitter.Location = New System.Drawing.Point(49, 267)
        Me.but_Quitter.Name = "but_Quitter"
        Me.but_Quitter.Size = New System.Drawing.Size(156, 30)
        Me.but_Quitter.TabIndex = 33
        Me.but_Quitter.Text = "Quitter"
        '
        'lbl_titre
        '
        Me.lbl_titre.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular)
        Me.lbl_titre.Location = New System.Drawing.Point(4, 61)
        Me.lbl_titre.Name = "lbl_titre"
        Me.lbl_titre.Size = New System.Drawing.Size(201, 20)
        Me.lbl_titre.Text = "Label3"
        '
        'lbl_rs2
        '
        Me.lbl_rs2.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular)
        Me.lbl_rs2.Location = New System.Drawing.Point(3, 45)
        Me.lbl_rs2.Name = "lbl_rs2"
        Me.lbl_rs2.Size = New System.Drawing.Size(201, 16)
        Me.lbl_rs2.Text = "Label3"
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label3.Location = New System.Drawing.Point(3, 229)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(67, 20)
        Me.Label3.Text = "Contact :"
        '
        'lbl_contact
        '
        Me.lbl_contact.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular)
        Me.lbl_contact.Location = New System.Drawing.Point(60, 229)
        Me.lbl_contact.Name = "lbl_contact"
        Me.lbl_contact.Size = New System.Drawing.Size(177, 20)
        Me.lbl_contact.Text = "Label7"
        '
        'frm_Adresse
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(250, 300)
        Me.ControlBox = False
        Me.Controls.Add(Me.lbl_contact)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.lbl_rs2)
        Me.Controls.Add(Me.lbl_titre)
        Me.Controls.Add(Me.but_Quitter)
        Me.Controls.Add(Me.lbl_codeadresse)
        Me.Controls.Add(Me.lbl_email)
        Me.Controls.Add(Me.lbl_fax)
        Me.Controls.Add(Me.lbl_telephone2)
        Me.Controls.Add(Me.lbl_telephone1)
        Me.Controls.Add(Me.lbl_ville)
        Me.Controls.Add(Me.lbl_cp)
        Me.Controls.Add(Me.lbl_adresse2)
        Me.Controls.Add(Me.lbl_adresse1)
        Me.Controls.Add(Me.lbl_nomclient)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Menu = Me.mainMenu1
        Me.Name = "frm_Adresse"
        Me.Text = "Adresse d'intervention"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lbl_email As System.Windows.Forms.Label
    Friend WithEvents lbl_fax As System.Windows.Forms.Label
    Friend WithEvents lbl_telephone2 As System.Windows.Forms.Label
    Friend WithEvents lbl_telephone1 As System.Windows.Forms.Label
    Friend WithEvents lbl_ville As System.Windows.Forms.Label
    Friend WithEvents lbl_cp As System.Windows.Forms.Label
    Friend WithEvents lbl_adresse2 As System.Windows.Forms.Label
    Friend WithEvents lbl_adresse1 As System.Windows.Forms.Label
    Friend WithEvents lbl_nomclient As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lbl_codeadresse As System.Windows.Forms.Label
    Friend WithEvents but_Quitter As System.Windows.Forms.Button
    Friend WithEvents lbl_titre As System.Windows.Forms.Label
    Friend WithEvents lbl_rs2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lbl_contact As System.Windows.Forms.Label
End Class
