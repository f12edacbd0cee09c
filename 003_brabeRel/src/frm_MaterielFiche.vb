Imports System.Data.SqlServerCe

''' <summary>
''' What the EXT, BAES, SDN and PLAN equipment screens share: the common fields and their lists,
''' the interventions, Valider, Précédent and the sub-component. Each screen puts its trade's own
''' controls between the common fields and pnl_bas, fills them in afficherMetier and reads them
''' back in sauverMetier.
''' </summary>
Public Class frm_MaterielFiche
    Inherits System.Windows.Forms.Form

    Public idMateriel As Long
    Public newMateriel As Boolean
    Public lemateriel As clsMateriel
    Public codeClient As String
    Public codeAdresse As String
    Public fenAppelante_ As frm_Materiels
    Public ledossier As New clsDossier
    Public rowIndex_ As Long
    Public formLoading As Boolean
    Public estEnfant As Boolean
    Public idMaterielParent As Long
    Public fenNewComposant As frm_MaterielFiche
    ''' <summary>
    ''' The trade whose types, brands and intervention articles the lists offer, whatever the
    ''' dossier's trade ("TOUS" included).
    ''' </summary>
    Protected codeMetierFiche As String

    Public Sub New()
        Me.New("")
    End Sub

    Protected Sub New(ByVal metier As String)
        codeMetierFiche = metier
        Dim mainMenu1 As New System.Windows.Forms.MainMenu
        Dim MenuItem1 As New System.Windows.Forms.MenuItem
        Dim MenuItem4 As New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.fld_CBar = New System.Windows.Forms.TextBox
        Me.fld_CBar.Name = "fld_CBar"
        Me.fld_numExt = New System.Windows.Forms.TextBox
        Me.fld_numExt.Name = "fld_numExt"
        Me.lbl_comp = New System.Windows.Forms.Label
        Me.lbl_comp.Name = "lbl_comp"
        Me.lst_SiteRupture = New System.Windows.Forms.ComboBox
        Me.lst_SiteRupture.Name = "lst_SiteRupture"
        Me.lst_Batiment = New System.Windows.Forms.ComboBox
        Me.lst_Batiment.Name = "lst_Batiment"
        Me.lst_Niveau = New System.Windows.Forms.ComboBox
        Me.lst_Niveau.Name = "lst_Niveau"
        Me.lst_localisation = New System.Windows.Forms.ComboBox
        Me.lst_localisation.Name = "lst_localisation"
        Me.lst_marque = New System.Windows.Forms.ComboBox
        Me.lst_marque.Name = "lst_marque"
        Me.lst_MiseEnService = New System.Windows.Forms.ComboBox
        Me.lst_MiseEnService.Name = "lst_MiseEnService"
        Me.lst_Type = New System.Windows.Forms.ComboBox
        Me.lst_Type.Name = "lst_Type"
        Me.pnl_bas = New System.Windows.Forms.Panel
        Me.pnl_bas.Name = "pnl_bas"
        Me.chk_verif = New System.Windows.Forms.CheckBox
        Me.chk_verif.Name = "chk_verif"
        Me.lst_raisonnonverifie = New System.Windows.Forms.ComboBox
        Me.lst_raisonnonverifie.Name = "lst_raisonnonverifie"
        Me.chk_ControleOK = New System.Windows.Forms.CheckBox
        Me.chk_ControleOK.Name = "chk_ControleOK"
        Me.chk_devis = New System.Windows.Forms.CheckBox
        Me.chk_devis.Name = "chk_devis"
        Me.fld_observations = New System.Windows.Forms.TextBox
        Me.fld_observations.Name = "fld_observations"
        Me.lst_articles = New System.Windows.Forms.ComboBox
        Me.lst_articles.Name = "lst_articles"
        Me.but_Add = New System.Windows.Forms.Button
        Me.but_Add.Name = "but_Add"
        Me.but_del = New System.Windows.Forms.Button
        Me.but_del.Name = "but_del"
        Me.grid_intervention = New System.Windows.Forms.DataGrid
        Me.grid_intervention.Name = "grid_intervention"
        Me.but_sauver = New System.Windows.Forms.Button
        Me.but_sauver.Name = "but_sauver"
        Me.SuspendLayout()

        MenuItem1.Text = "Fichier"
        Me.MenuItem3.Text = "Précédent"
        MenuItem1.MenuItems.Add(Me.MenuItem3)
        MenuItem4.Text = "Actions"
        Me.MenuItem2.Text = "Créer un sous-composant"
        MenuItem4.MenuItems.Add(Me.MenuItem2)
        mainMenu1.MenuItems.Add(MenuItem1)
        mainMenu1.MenuItems.Add(MenuItem4)

        ' Common fields, one line each from the top; a screen's own fields start at y 240.
        ligne(Me, "Code barre :", Me.fld_CBar, 3)
        ligne(Me, "N° matériel :", Me.fld_numExt, 29)
        Me.fld_numExt.Location = New System.Drawing.Point(154, 29)
        Me.fld_numExt.Width = 64
        Me.lbl_comp.BackColor = System.Drawing.Color.Red
        Me.lbl_comp.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lbl_comp.ForeColor = System.Drawing.Color.Yellow
        Me.lbl_comp.Location = New System.Drawing.Point(107, 30)
        Me.lbl_comp.Size = New System.Drawing.Size(45, 19)
        Me.lbl_comp.Text = "COMP"
        Me.lbl_comp.Visible = False
        Me.Controls.Add(Me.lbl_comp)
        ligne(Me, "Saut de page :", Me.lst_SiteRupture, 56)
        ligne(Me, "Bâtiment :", Me.lst_Batiment, 79)
        ligne(Me, "Niveau :", Me.lst_Niveau, 102)
        ligne(Me, "Localisation :", Me.lst_localisation, 125)
        ligne(Me, "Marque :", Me.lst_marque, 148)
        ligne(Me, "Mise en service :", Me.lst_MiseEnService, 171)
        ligne(Me, "Type :", Me.lst_Type, 192, True)
        Me.lst_Type.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular)

        ' Verification, observations, interventions and Valider, in pnl_bas below the trade's fields.
        Me.pnl_bas.Location = New System.Drawing.Point(0, 240)
        Me.pnl_bas.Size = New System.Drawing.Size(220, 370)
        Me.chk_verif.Text = "Vérification effectuée"
        ligne(Me.pnl_bas, "", Me.chk_verif, 3)
        ligne(Me.pnl_bas, "Si non vérifié, raison :", Me.lst_raisonnonverifie, 28, True)
        Me.chk_ControleOK.Text = "Contrôle OK"
        ligne(Me.pnl_bas, "", Me.chk_ControleOK, 76)
        Me.chk_devis.Text = "Devis remise en état"
        ligne(Me.pnl_bas, "", Me.chk_devis, 101)
        Me.fld_observations.Multiline = True
        ligne(Me.pnl_bas, "Observations :", Me.fld_observations, 126, True)
        Me.fld_observations.Height = 48
        ligne(Me.pnl_bas, "Interventions :", Me.lst_articles, 200, True)
        Me.lst_articles.Width = 150
        Me.but_Add.Text = "+"
        Me.but_Add.Location = New System.Drawing.Point(162, 222)
        Me.but_Add.Size = New System.Drawing.Size(26, 22)
        Me.but_del.Text = "-"
        Me.but_del.Location = New System.Drawing.Point(192, 222)
        Me.but_del.Size = New System.Drawing.Size(26, 22)
        Me.grid_intervention.Location = New System.Drawing.Point(8, 250)
        Me.grid_intervention.Size = New System.Drawing.Size(210, 80)
        Me.but_sauver.Text = "Valider"
        Me.but_sauver.Location = New System.Drawing.Point(61, 337)
        Me.but_sauver.Size = New System.Drawing.Size(106, 29)
        Me.pnl_bas.Controls.Add(Me.but_Add)
        Me.pnl_bas.Controls.Add(Me.but_del)
        Me.pnl_bas.Controls.Add(Me.grid_intervention)
        Me.pnl_bas.Controls.Add(Me.but_sauver)
        Me.Controls.Add(Me.pnl_bas)

        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(240, 400)
        Me.ControlBox = False
        Me.Menu = mainMenu1
        Me.ResumeLayout(False)
    End Sub

    ''' <summary>
    ''' Puts ctl at height y of parent: behind its bold label (x 106, width 112), under it when
    ''' dessous (x 8, width 210), or alone at x 3 when there is no label (check boxes).
    ''' </summary>
    Private Sub ligne(ByVal parent As Control, ByVal texte As String, ByVal ctl As Control, ByVal y As Integer, Optional ByVal dessous As Boolean = False)
        Dim police As New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        If texte = "" Then
            ctl.Font = police
            ctl.Location = New System.Drawing.Point(3, y)
            ctl.Size = New System.Drawing.Size(200, 25)
        Else
            Dim lbl As New System.Windows.Forms.Label
            lbl.Font = police
            lbl.Location = New System.Drawing.Point(0, y + 2)
            lbl.Size = New System.Drawing.Size(If(dessous, 210, 106), 20)
            lbl.Text = texte
            parent.Controls.Add(lbl)
            If dessous Then
                ctl.Location = New System.Drawing.Point(8, y + 22)
                ctl.Width = 210
            Else
                ctl.Location = New System.Drawing.Point(106, y)
                ctl.Width = 112
            End If
        End If
        parent.Controls.Add(ctl)
    End Sub

    ''' <summary>
    ''' Loads equipment vidMateriel, or prepares a new one at the client address (as a component of
    ''' vidMaterielParent when vestEnfant, taking its building, level and location), fills the
    ''' controls and shows the form. fenAppelante is the list that Valider reloads.
    ''' </summary>
    Public Sub afficher(ByVal vidMateriel As Long, ByVal vnewMateriel As Boolean, ByVal vcodeClient As String, ByVal vcodeAdresse As String, ByRef fenAppelante As frm_Materiels, ByVal rowIndex As Long, ByVal idDossier As Long, ByVal vestEnfant As Boolean, ByVal vidMaterielParent As Long)
        Try
            formLoading = True
            rowIndex_ = rowIndex
            idMateriel = vidMateriel
            newMateriel = vnewMateriel
            codeClient = vcodeClient
            codeAdresse = vcodeAdresse
            estEnfant = vestEnfant
            idMaterielParent = vidMaterielParent
            fenAppelante_ = fenAppelante
            lemateriel = New clsMateriel
            ledossier.charger(idDossier)
            If Not newMateriel Then
                lemateriel.charger(idMateriel)
            Else
                lemateriel.codeClient = vcodeClient
                lemateriel.codeAdresse = vcodeAdresse
                lemateriel.miseEnService = Year(Now)
                lemateriel.dateDerniereVerification = Now
                lemateriel.nomTechnicien = "@NW"
                lemateriel.niveau = "RDC"
                If estEnfant Then
                    Dim lematerielparent As New clsMateriel
                    lematerielparent.charger(idMaterielParent)
                    lemateriel.estEnfant = True
                    lemateriel.idParent = lematerielparent.idUnique
                    lemateriel.batiment = lematerielparent.batiment
                    lemateriel.niveau = lematerielparent.niveau
                    lemateriel.localisation = lematerielparent.localisation
                End If
            End If
            init_()
            afficher_materiel()
            Me.Show()
            fld_CBar.Focus()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
        formLoading = False
    End Sub

    ''' <summary>
    ''' Fills the lists: the values already recorded at this client address, the reference tables
    ''' and the trade's types, brands and intervention articles; then the trade's own lists.
    ''' </summary>
    Public Sub init_()
        Dim lemetier As New clsMetier
        lemetier.charger(codeMetierFiche)
        dejaSaisis(lst_SiteRupture, "site_rupture")
        dejaSaisis(lst_Batiment, "batiment")
        dejaSaisis(lst_localisation, "localisation")
        populateComboBoxManual(lst_localisation, "select rtrim(libelle) as laffichage, 0 as lavaleur from lst_libelle where rtrim(code_liste)='LOC' order by libelle")
        populateComboBox(lst_Niveau, "select rtrim(leniveau) as laffichage, id_niveau as lavaleur from lst_niveau order by id_niveau")
        populateComboBox(lst_marque, "select rtrim(lamarque) as laffichage, id_marque as lavaleur from lst_marque where rtrim(code_metier)=@p0 or rtrim(code_metier)='*' order by lamarque", codeMetierFiche)
        populateComboBox(lst_MiseEnService, "select rtrim(lannee) as laffichage, id_annee as lavaleur from lst_annee order by lannee")
        populateComboBox(lst_Type, "select rtrim(art.art_code)+':'+rtrim(art.art_lib) as laffichage, art.art_code as lavaleur from articles art where art.xxx_pdatyp=1 and " & lemetier.getFarCode & " order by art.art_code")
        populateComboBox(lst_raisonnonverifie, "select rtrim(laraison) as laffichage, id_raison as lavaleur from lst_raison order by laraison")
        populateComboBox(lst_articles, "select rtrim(art.art_lib)+':'+rtrim(art.art_code) as laffichage, art.art_code as lavaleur from articles art where art.xxx_pdaop=1 and " & lemetier.getFarCode & " order by art.art_lib")
        ' A bound list starts on its first item: none is chosen until the record's value is shown
        ' or the user picks one (even that first item).
        For Each cb As ComboBox In New ComboBox() {lst_Niveau, lst_marque, lst_MiseEnService, lst_Type, lst_raisonnonverifie, lst_articles}
            cb.SelectedIndex = -1
        Next
        initMetier()
    End Sub

    ''' <summary>
    ''' Adds to cb the distinct values of a bvlinvent column already recorded at this client
    ''' address.
    ''' </summary>
    Private Sub dejaSaisis(ByVal cb As ComboBox, ByVal colonne As String)
        Dim ds As New DataSet
        Dim cmd As SqlCeCommand = dbShared.CreateCommand()
        cmd.CommandText = "select distinct rtrim(" & colonne & ") as laffichage from bvlinvent where codeclient=@codeclient and code_adresse=@codeadresse order by laffichage"
        cmd.Parameters.AddWithValue("@codeclient", Trim(codeClient))
        cmd.Parameters.AddWithValue("@codeadresse", Trim(codeAdresse))
        Dim da As New SqlCeDataAdapter(cmd)
        da.Fill(ds)
        For Each r As DataRow In ds.Tables(0).Rows
            cb.Items.Add(r("laffichage").ToString)
        Next
    End Sub

    ''' <summary>
    ''' Copies lemateriel into the controls, text trimmed, then the trade's fields and the
    ''' interventions.
    ''' </summary>
    Public Sub afficher_materiel()
        With lemateriel
            fld_CBar.Text = Trim(.codeBarre)
            fld_numExt.Text = Trim(.numeroExtincteur)
            lbl_comp.Visible = .estEnfant
            lst_SiteRupture.Text = Trim(.siteRupture)
            lst_Batiment.Text = Trim(.batiment)
            lst_Niveau.Text = Trim(.niveau)
            lst_localisation.Text = Trim(.localisation)
            lst_marque.Text = Trim(.marque)
            lst_MiseEnService.Text = .miseEnService.ToString
            lst_Type.Text = Trim(.typeMateriel)
            chk_verif.Checked = .verificationFaite
            lst_raisonnonverifie.Text = Trim(.raisonNonVerification)
            chk_ControleOK.Checked = .controleOK
            chk_devis.Checked = .devisRemiseEnEtat
            fld_observations.Text = Trim(.observations)
        End With
        afficherMetier()
        grid_intervention_charge()
    End Sub

    Protected Overridable Sub initMetier()
    End Sub

    Protected Overridable Sub afficherMetier()
    End Sub

    Protected Overridable Sub sauverMetier()
    End Sub

    ''' <summary>
    ''' Writes the controls into lemateriel and stores it: an insert the first time for a new one,
    ''' an update afterwards. The type is the code before the first ":" ("EX6:Extincteur 6L" gives
    ''' "EX6") and must be a known article. Returns False, with a message, when nothing is stored.
    ''' </summary>
    Public Function sauver() As Boolean
        Dim codeType As String = Trim(Split(lst_Type.Text, ":")(0))
        Dim larticle As New clsArticle
        If codeType = "" Then
            MsgBox("Type obligatoire")
            Return False
        End If
        If Not larticle.charger(codeType) Then
            MsgBox("Code type incorrect !")
            lst_Type.Focus()
            Return False
        End If
        With lemateriel
            .codeBarre = fld_CBar.Text
            .numeroExtincteur = fld_numExt.Text
            .siteRupture = lst_SiteRupture.Text
            .batiment = lst_Batiment.Text
            .niveau = lst_Niveau.Text
            .localisation = lst_localisation.Text
            .marque = lst_marque.Text
            .miseEnService = CInt(Val(lst_MiseEnService.Text))
            .typeMateriel = codeType
            .verificationFaite = chk_verif.Checked
            .raisonNonVerification = lst_raisonnonverifie.Text
            .controleOK = chk_ControleOK.Checked
            .devisRemiseEnEtat = chk_devis.Checked
            .observations = fld_observations.Text
        End With
        sauverMetier()
        If newMateriel Then
            If Not lemateriel.sauverNouveau() Then Return False
            newMateriel = False
            idMateriel = lemateriel.idLInvent
            Return True
        End If
        Return lemateriel.sauver()
    End Function

    ''' <summary>
    ''' Valider: saves, closes and has the list reload with this row selected again.
    ''' </summary>
    Private Sub but_sauver_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles but_sauver.Click
        If sauver() Then
            Me.Close()
            Cursor.Current = Cursors.WaitCursor
            fenAppelante_.computeRechargement(newMateriel, idMateriel, rowIndex_)
            Cursor.Current = Cursors.Default
        End If
    End Sub

    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Saves, then opens the same screen on a new component of this equipment. A component gets no
    ''' component of its own: it is only saved.
    ''' </summary>
    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        If sauver() AndAlso Not lemateriel.estEnfant Then
            Cursor.Current = Cursors.WaitCursor
            fenNewComposant = CType(Activator.CreateInstance(Me.GetType()), frm_MaterielFiche)
            fenNewComposant.afficher(0, True, ledossier.codeClient, ledossier.codeAdresse, fenAppelante_, 0, ledossier.idDossier, True, lemateriel.idLInvent)
            Cursor.Current = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' Ticking the box stamps the verification date and clears the reason.
    ''' </summary>
    Private Sub chk_verif_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles chk_verif.Click
        If chk_verif.Checked Then
            lemateriel.dateDerniereVerification = Now
            lst_raisonnonverifie.SelectedIndex = -1
        End If
    End Sub

    ''' <summary>
    ''' Picking a reason unticks the box and puts the reason in front of the observations.
    ''' </summary>
    Private Sub lst_raisonnonverifie_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lst_raisonnonverifie.SelectedIndexChanged
        If Not formLoading AndAlso lst_raisonnonverifie.SelectedIndex <> -1 Then
            chk_verif.Checked = False
            fld_observations.Text = Trim(lst_raisonnonverifie.Text) & " " & Trim(fld_observations.Text)
        End If
    End Sub

    ''' <summary>
    ''' Lists the equipment's interventions: article code and quantity, the hidden id first.
    ''' </summary>
    Public Sub grid_intervention_charge()
        Dim ds As New DataSet
        Dim cmd As SqlCeCommand = dbShared.CreateCommand()
        cmd.CommandText = "select id_intervention, art_code, quantity from intervention where id_l_invent=@id"
        cmd.Parameters.AddWithValue("@id", lemateriel.idLInvent)
        Dim da As New SqlCeDataAdapter(cmd)
        da.Fill(ds)
        ds.Tables(0).TableName = "intervention"
        Dim ts As New DataGridTableStyle
        ts.MappingName = "intervention"
        ts.GridColumnStyles.Add(colonne("id_intervention", "Id", 0))
        ts.GridColumnStyles.Add(colonne("art_code", "Code", 120))
        ts.GridColumnStyles.Add(colonne("quantity", "Qté", 40))
        grid_intervention.TableStyles.Clear()
        grid_intervention.TableStyles.Add(ts)
        ' Read-only: the quantities are not typed into the grid.
        grid_intervention.DataSource = New DataView(ds.Tables(0)) With {.AllowNew = False, .AllowEdit = False, .AllowDelete = False}
    End Sub

    Private Function colonne(ByVal nom As String, ByVal titre As String, ByVal largeur As Integer) As DataGridTextBoxColumn
        colonne = New DataGridTextBoxColumn
        colonne.MappingName = nom
        colonne.HeaderText = titre
        colonne.Width = largeur
        colonne.NullText = ""
    End Function

    ''' <summary>
    ''' Adds the chosen article ("libellé:code") once; a new equipment is saved first so that the
    ''' intervention has an equipment to belong to.
    ''' </summary>
    Private Sub but_Add_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles but_Add.Click
        If Trim(lst_articles.Text) = "" Then Exit Sub
        If newMateriel AndAlso Not sauver() Then Exit Sub
        Dim morceaux() As String = Split(lst_articles.Text, ":")
        Dim lintervention As New clsIntervention
        lintervention.idMateriel = lemateriel.idLInvent
        lintervention.codeArticle = Trim(morceaux(UBound(morceaux)))
        lintervention.quantite = 1
        lintervention.sauverNouveau()
        grid_intervention_charge()
    End Sub

    ''' <summary>
    ''' Removes the intervention of the selected grid row.
    ''' </summary>
    Private Sub but_del_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles but_del.Click
        Dim vue As DataView = grid_intervention.DataSource
        Dim lintervention As New clsIntervention
        If grid_intervention.CurrentRowIndex <> -1 AndAlso vue.Count > 0 AndAlso lintervention.charger(vue(grid_intervention.CurrentRowIndex)("id_intervention")) Then
            lintervention.delete()
            grid_intervention_charge()
        End If
    End Sub

    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents fld_CBar As System.Windows.Forms.TextBox
    Friend WithEvents fld_numExt As System.Windows.Forms.TextBox
    Friend WithEvents lbl_comp As System.Windows.Forms.Label
    Friend WithEvents lst_SiteRupture As System.Windows.Forms.ComboBox
    Friend WithEvents lst_Batiment As System.Windows.Forms.ComboBox
    Friend WithEvents lst_Niveau As System.Windows.Forms.ComboBox
    Friend WithEvents lst_localisation As System.Windows.Forms.ComboBox
    Friend WithEvents lst_marque As System.Windows.Forms.ComboBox
    Friend WithEvents lst_MiseEnService As System.Windows.Forms.ComboBox
    Friend WithEvents lst_Type As System.Windows.Forms.ComboBox
    Friend WithEvents pnl_bas As System.Windows.Forms.Panel
    Friend WithEvents chk_verif As System.Windows.Forms.CheckBox
    Friend WithEvents lst_raisonnonverifie As System.Windows.Forms.ComboBox
    Friend WithEvents chk_ControleOK As System.Windows.Forms.CheckBox
    Friend WithEvents chk_devis As System.Windows.Forms.CheckBox
    Friend WithEvents fld_observations As System.Windows.Forms.TextBox
    Friend WithEvents lst_articles As System.Windows.Forms.ComboBox
    Friend WithEvents but_Add As System.Windows.Forms.Button
    Friend WithEvents but_del As System.Windows.Forms.Button
    Friend WithEvents grid_intervention As System.Windows.Forms.DataGrid
    Friend WithEvents but_sauver As System.Windows.Forms.Button
End Class
