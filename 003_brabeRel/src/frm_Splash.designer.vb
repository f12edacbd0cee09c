<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Splash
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Splash))
        Me.mainMenu1 = New System.Windows.Forms.MainMenu
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.PictureBoxDalvolia = New System.Windows.Forms.PictureBox
        Me.lbl_Statut = New System.Windows.Forms.Label
        Me.lbl_Assembly = New System.Windows.Forms.Label
        Me.lbl_date = New System.Windows.Forms.Label
        Me.PictureBoxSyroNor = New System.Windows.Forms.PictureBox
        Me.Button1 = New System.Windows.Forms.Button
        Me.PictureBoxAlnomex = New System.Windows.Forms.PictureBox
        Me.PictureBoxZenleno = New System.Windows.Forms.PictureBox
        Me.PictureSyronor31 = New System.Windows.Forms.PictureBox
        Me.SuspendLayout()
        '
        'mainMenu1
        '
        Me.mainMenu1.MenuItems.Add(Me.MenuItem1)
        Me.mainMenu1.MenuItems.Add(Me.MenuItem2)
        '
        'MenuItem1
        '
        Me.MenuItem1.Text = "Quitter"
        '
        'MenuItem2
        '
        Me.MenuItem2.Text = "Suivant"
        '
        'PictureBoxDalvolia
        '
        Me.PictureBoxDalvolia.Image = CType(resources.GetObject("PictureBoxDalvolia.Image"), System.Drawing.Image)
        Me.PictureBoxDalvolia.Location = New System.Drawing.Point(0, 57)
        Me.PictureBoxDalvolia.Name = "PictureBoxDalvolia"
        Me.PictureBoxDalvolia.Size = New System.Drawing.Size(236, 71)
        Me.PictureBoxDalvolia.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'lbl_Statut
        '
        Me.lbl_Statut.Location = New System.Drawing.Point(0, 148)
        Me.lbl_Statut.Name = "lbl_Statut"
        Me.lbl_Statut.Size = New System.Drawing.Size(236, 20)
        Me.lbl_Statut.Text = "Démarrage ..."
        Me.lbl_Statut.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lbl_Assembly
        '
        Me.lbl_Assembly.Location = New System.Drawing.Point(0, 7)
        Me.lbl_Assembly.Name = "lbl_Assembly"
        Me.lbl_Assembly.Size = New System.Drawing.Size(236, 24)
        Me.lbl_Assembly.Text = "Label2"
        Me.lbl_Assembly.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lbl_date
        '
        Me.lbl_date.Location = New System.Drawing.Point(4, 166)
        Me.lbl_date.Name = "lbl_date"
        Me.lbl_date.Size = New System.Drawing.Size(232, 20)
        Me.lbl_date.Text = "Date : "
        Me.lbl_date.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'PictureBoxSyroNor
        '
        Me.PictureBoxSyroNor.Image = CType(resources.GetObject("PictureBoxSyroNor.Image"), System.Drawing.Image)
        Me.PictureBoxSyroNor.Location = New System.Drawing.Point(1, 57)
        Me.PictureBoxSyroNor.Name = "PictureBoxSyroNor"
        Me.PictureBoxSyroNor.Size = New System.Drawing.Size(236, 71)
        Me.PictureBoxSyroNor.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBoxSyroNor.Visible = False
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(201, 172)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(34, 27)
        Me.Button1.TabIndex = 6
        Me.Button1.Text = "S_"
        '
        'PictureBoxAlnomex
        '
        Me.PictureBoxAlnomex.Image = CType(resources.GetObject("PictureBoxAlnomex.Image"), System.Drawing.Image)
        Me.PictureBoxAlnomex.Location = New System.Drawing.Point(2, 65)
        Me.PictureBoxAlnomex.Name = "PictureBoxAlnomex"
        Me.PictureBoxAlnomex.Size = New System.Drawing.Size(233, 71)
        Me.PictureBoxAlnomex.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBoxAlnomex.Visible = False
        '
        'PictureBoxZenleno
        '
        Me.PictureBoxZenleno.Image = CType(resources.GetObject("PictureBoxZenleno.Image"), System.Drawing.Image)
        Me.PictureBoxZenleno.Location = New System.Drawing.Point(41, 49)
        Me.PictureBoxZenleno.Name = "PictureBoxZenleno"
        Me.PictureBoxZenleno.Size = New System.Drawing.Size(167, 96)
        Me.PictureBoxZenleno.Visible = False
        '
        'PictureSyronor31
        '
        Me.PictureSyronor31.Image = CType(resources.GetObject("PictureSyronor31.Image"), System.Drawing.Image)
        Me.PictureSyronor31.Location = New System.Drawing.Point(2, 65)
        Me.PictureSyronor31.Name = "PictureSyronor31"
        Me.PictureSyronor31.Size = New System.Drawing.Size(236, 71)
        Me.PictureSyronor31.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureSyronor31.Visible = False
        '
        'frm_Splash
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(240, 200)
        Me.ControlBox = False
        Me.Controls.Add(Me.PictureBoxAlnomex)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.PictureBoxSyroNor)
        Me.Controls.Add(Me.lbl_date)
        Me.Controls.Add(Me.lbl_Assembly)
        Me.Controls.Add(Me.lbl_Statut)
        Me.Controls.Add(Me.PictureBoxDalvolia)
        Me.Controls.Add(Me.PictureSyronor31)
        Me.Controls.Add(Me.PictureBoxZenleno)
        Me.Menu = Me.mainMenu1
        Me.Name = "frm_Splash"
        Me.Text = "BrabeRel"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PictureBoxDalvolia As System.Windows.Forms.PictureBox
    Friend WithEvents lbl_Statut As System.Windows.Forms.Label
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents lbl_Assembly As System.Windows.Forms.Label
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents lbl_date As System.Windows.Forms.Label
    Friend WithEvents PictureBoxSyroNor As System.Windows.Forms.PictureBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents PictureBoxAlnomex As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBoxZenleno As System.Windows.Forms.PictureBox
    Friend WithEvents PictureSyronor31 As System.Windows.Forms.PictureBox

End Class
