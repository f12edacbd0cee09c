' Edits one equipment record, either a top-level column or a component under a parent, for a
' client address within a dossier. The record is held in lemateriel. afficher is the entry point.
' It loads the dossier, then either loads and displays an existing record or fills a new one with
' defaults, copying building, level and location from the parent when the record is a child.
' sauver validates the controls, copies them back into lemateriel and inserts or updates it. The
' intervention grid lists the rows linked to idMateriel and is rebuilt after every add, edit or
' delete. While afficher runs, formLoading stops the selection-change handlers from rebuilding
' lists or editing text, and the chaining buttons call afficher again on this same form to start
' the next record.
Imports System.Data.SqlServerCe

Public Class frm_MaterielCS
    ''' <summary>
    ''' Record id used by the intervention grid query and passed back to the calling list. It is 0
    ''' for a new record until but_Add copies lemateriel.idLInvent into it.
    ''' </summary>
    Public idMateriel As Long
    ''' <summary>
    ''' Chooses sauverNouveau over sauver. It is set to False after the first insert so that later
    ''' saves on this form update the same record.
    ''' </summary>
    Public newMateriel As Boolean
    Public lemateriel As clsMateriel
    Public codeClient As String
    Public codeAdresse As String
    Public fenAppelante_ As frm_Materiels
    Public ledossier As New clsDossier
    Public rowIndex_ As Long
    ''' <summary>
    ''' True only while afficher runs, and reset in both Catch branches so a failed load does not
    ''' leave the handlers disabled. lst_Type_SelectedIndexChanged,
    ''' lst_raisonnonverifie_SelectedIndexChanged and lst_sfamille_SelectedValueChanged do nothing
    ''' while it is set.
    ''' </summary>
    Public formLoading As Boolean
    ''' <summary>
    ''' Marks the record as a component of a parent. It selects the level label text, the default
    ''' level and location, and whether the "sauver" button asks the calling list to refresh.
    ''' </summary>
    Public estEnfant As Boolean
    Public idMaterielParent As Long
    ''' <summary>
    ''' Loaded only when a new child is created. It supplies idParent and the inherited building,
    ''' level and location.
    ''' </summary>
    Public lematerielparent As New clsMateriel
    Public fenNewComposant As frm_MaterielCS
    ''' <summary>
    ''' Set to True by Button2 just before it re-enters afficher. afficher puts it back to False
    ''' once the record is displayed.
    ''' </summary>
    Public estEnchainement As Boolean
    Public fenCSChkC As frm_MaterielCSChkC
    Public fenCSChkSC As frm_MaterielCSChkSC
    ''' <summary>
    ''' Initialises the form for vidMateriel, or for a new record when vnewMateriel is True.
    ''' vidMaterielParent is read only when vestEnfant is True. Button2 calls it again on a form
    ''' that is already open.
    ''' </summary>
    Public Sub afficher(ByVal vidMateriel As Long, ByVal vnewMateriel As Boolean, ByVal vcodeClient As String, ByVal vcodeAdresse As String, ByRef fenAppelante As frm_Materiels, ByVal rowIndex As Long, ByVal idDossier As Long, ByVal vestEnfant As Boolean, ByVal vidMaterielParent As Long)
        Try
            ' Set before any list is filled, so that bindings and Text assignments during loading
            ' do not run the change handlers.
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
            ' The dossier is loaded first. Its idDossier, codeClient and codeAdresse are reused
            ' when chaining records, and its codeMetier filters the article lists.
            ledossier.charger(idDossier)

            If Not vnewMateriel Then
                ' modification d'un élément existant
                lemateriel.charger(idMateriel)
                ' on teste si ce matériel est un enfant pour l'afficher ou pas
                If lemateriel.estEnfant Then
                    lbl_comp.Visible = True
                End If
                ' init_ runs after charger, so its type lookup compares against the loaded
                ' typeMateriel.
                init_()
                ' Each stored value is added as the only list item before afficher_materiel sets
                ' Text. The full lists are loaded later, when each box gets focus.
                lst_Batiment.Items.Add(lemateriel.batiment)
                lst_Batiment.DropDownStyle = ComboBoxStyle.DropDown
                lst_Niveau.Items.Add(lemateriel.niveau)
                lst_Niveau.DropDownStyle = ComboBoxStyle.DropDown
                lst_localisation.Items.Add(lemateriel.localisation)
                lst_localisation.DropDownStyle = ComboBoxStyle.DropDown
                lst_SiteRupture.Items.Add(lemateriel.siteRupture)
                lst_SiteRupture.DropDownStyle = ComboBoxStyle.DropDown
                afficher_materiel()
                ' The observation list keeps rows whose art_code is the type code, plus rows of
                ' the article's family that have no art_code. For example, type X in family F
                ' lists the observations of X and the unassigned observations of F.
                If lemateriel.typeMateriel <> "" Then
                    Dim lart As New clsArticle
                    lart.charger(lemateriel.typeMateriel)
                    SQLCE.populateComboBox(lst_Obs, "select rtrim(libelle) as laffichage, id_libobs as lavaleur from lst_libelle_obs where rtrim(art_code)='" & Replace(Trim(lemateriel.typeMateriel), "'", "''") & "' or (rtrim(far_code)='" & Replace(Trim(lart.FarCode), "'", "''") & "' and art_code is null)  order by libelle")
                    lst_Obs.DropDownStyle = ComboBoxStyle.DropDown
                    lst_Obs.Text = ""
                End If

                ' A component shows its own level. A top-level record shows the number of levels.
                If estEnfant Then
                    lbl_Niveau.Text = "Niveau"
                Else
                    lbl_Niveau.Text = "Nb niveaux"
                End If
            Else
                ' creation d'un nouvel élément
                ' si un enfant, on déride de tout auto

                If estEnfant Then
                    lemateriel.estEnfant = True
                    lematerielparent.charger(idMaterielParent)
                    ' The link to the parent uses the idUnique of the loaded parent, not the
                    ' idMaterielParent argument.
                    lemateriel.idParent = lematerielparent.idUnique
                    If Trim(lematerielparent.batiment) <> "" Then
                        lst_Batiment.Items.Add(lematerielparent.batiment)
                        lst_Batiment.Text = Trim(lematerielparent.batiment)
                        lst_Batiment.DropDownStyle = ComboBoxStyle.DropDown
                    End If
                    If Trim(lematerielparent.niveau) <> "" Then
                        lst_Niveau.Items.Add(lematerielparent.niveau)
                        lst_Niveau.Text = Trim(lematerielparent.niveau)
                        lst_Niveau.DropDownStyle = ComboBoxStyle.DropDown
                    End If
                    If Trim(lematerielparent.localisation) <> "" Then
                        lst_localisation.Items.Add(lematerielparent.localisation)
                        lst_localisation.Text = Trim(lematerielparent.localisation)
                        lst_localisation.DropDownStyle = ComboBoxStyle.DropDown
                    End If
                    lbl_comp.Visible = True
                End If
                ' Loads the grid with the idMateriel just passed in, which is 0 when chaining from
                ' Button2 or MenuItem4.
                grid_intervention_charge()
                lemateriel.codeClient = vcodeClient
                lemateriel.codeAdresse = vcodeAdresse
                ' miseEnService receives only the current year as a number, while the last
                ' verification date gets the full current date and time.
                lemateriel.miseEnService = Year(Now())
                lemateriel.dateDerniereVerification = Now()
                lemateriel.nomTechnicien = "@NW"
                ' Only a top-level record defaults to "RDC". A component keeps the level copied
                ' from its parent.
                If Not estEnfant Then
                    lemateriel.niveau = "RDC"
                    lst_Niveau.Text = Trim(lemateriel.niveau)
                End If
                ' init_ runs after the defaults, so its type lookup sees the empty typeMateriel of
                ' the new record.
                init_()
                fld_observations.Text = ""
                ' As for the level, a component keeps the location inherited from its riser.
                If Not estEnfant Then lst_localisation.Text = "Escalier"
                ' All twelve CS flags start True on a new record. They are not shown on this form;
                ' Button3 opens the checklist forms that work on lemateriel.
                lemateriel.CSPasTraversant = True
                lemateriel.CSRobinetPurgeAir = True
                lemateriel.CSRobinetVidange = True
                lemateriel.CSSitueExterieur = True
                lemateriel.CSSitueMoins3m = True
                lemateriel.CSHauteur080a150 = True
                lemateriel.CSIncline45degres = True
                lemateriel.CSSitueMoins60mPI = True
                lemateriel.CSPresenceBouchon = True
                lemateriel.CSPresenceChainette = True
                lemateriel.CSPresencePanneau = True
                lemateriel.CSPriseManoeuvreRobinet = True
                If estEnfant Then
                    lbl_Niveau.Text = "Niveau"
                Else
                    lbl_Niveau.Text = "Nb niveaux"
                End If
            End If
            estEnchainement = False
            ' The form is shown before focus moves to the barcode field, and formLoading is
            ' cleared only after that.
            Me.Show()
            fld_CBar.Focus()
            formLoading = False
        Catch myerror As SqlCeException
            MessageBox.Show(myerror.Message)
            formLoading = False
        Catch myerror As Exception
            MessageBox.Show(myerror.Message & myerror.StackTrace)
            formLoading = False
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Closes this form, then the shared database connection, then ends the application, in that
    ''' order.
    ''' </summary>
    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Close()
        SQLCE.dbShared.Close()
        System.Windows.Forms.Application.Exit()
    End Sub

    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
        Close()
    End Sub
    ''' <summary>
    ''' Copies lemateriel into the controls. The eight numeric counts are assigned to Text and
    ''' converted implicitly, and IIf returns an Object that is converted back to Boolean for
    ''' Checked.
    ''' </summary>
    Public Sub afficher_materiel()

        With lemateriel
            fld_numExt.Text = Trim(.numeroExtincteur.ToString)
            lst_Batiment.Text = Trim(.batiment)
            lst_Niveau.Text = Trim(.niveau)
            lst_localisation.Text = Trim(.localisation)
            lst_Type.Text = Trim(.typeMateriel)
            fld_observations.Text = Trim(.observations)
            chk_verif.Checked = IIf(.verificationFaite, True, False)
            chk_ControleOK.Checked = IIf(.controleOK, True, False)
            lst_raisonnonverifie.Text = Trim(.raisonNonVerification)
            lst_RaisonDevis.Text = Trim(.raisonDevis)
            lst_SiteRupture.Text = Trim(.siteRupture)
            fld_CBar.Text = Trim(.codeBarre)
            chk_devis.Checked = IIf(.devisRemiseEnEtat, True, False)

            fld_nbpt40s.Text = .CSNbPT40s
            fld_nbpt40d.Text = .CSNbPT40d
            fld_nbpt65s.Text = .CSNbPT65s
            fld_nbpt65d.Text = .CSNbPT65d
            fld_nbpe40s.Text = .CSNbPE40s
            fld_nbpe40d.Text = .CSNbPE40d
            fld_nbpe65s.Text = .CSNbPE65s
            fld_nbpe65d.Text = .CSNbPE65d


        End With

        ' Reloads the intervention grid for the current idMateriel after the fields are filled.
        grid_intervention_charge()
    End Sub

    ''' <summary>
    ''' Fills the reason lists, the two sub-family lists and the type list. The type list is filled
    ''' only when it holds at most one item.
    ''' </summary>
    Public Sub init_()
        SQLCE.populateComboBox(lst_raisonnonverifie, "select rtrim(laraison) as laffichage, id_raison as lavaleur from lst_raison order by laraison")
        lst_raisonnonverifie.DropDownStyle = ComboBoxStyle.DropDown

        ' DropDownList limits the quote reason to entries of the RESDEV list. It is set before the
        ' list is bound: under Mono, setting it after picks the first row.
        lst_RaisonDevis.DropDownStyle = ComboBoxStyle.DropDownList
        SQLCE.populateComboBox(lst_RaisonDevis, "select rtrim(libelle) as laffichage, id_libelle as lavaleur from lst_libelle where code_liste='RESDEV' order by libelle")
        ' Binding selects the first row: no reason is chosen until the user or the stored value picks one.
        lst_raisonnonverifie.SelectedIndex = -1
        lst_RaisonDevis.SelectedIndex = -1

        initCategorieType()

        'remplissage de la liste d'articles pour l'item sélectionné

        Dim myMetier As New clsMetier
        ' The trade is loaded with the fixed code "CS". getFarCode supplies a condition that is
        ' pasted into the WHERE clause of the type query.
        myMetier.charger("CS")
        ' initialisation du champ Type matériel
        Dim contadd As Long
        Dim currText As String
        Dim trouve As Boolean
        ' With 0 or 1 items, the list holds only the seeded current value or nothing, so it is
        ' rebuilt. A list already filled, as when Button2 chains, keeps its items.
        If (lst_Type.Items.Count = 1 Or lst_Type.Items.Count = 0) Then
            ' From here to the end of the procedure, any error is skipped silently and the next
            ' statement runs.
            On Error Resume Next
            lst_Type.Items.Clear()
            SQLCE.populateComboBox(lst_Type, "select rtrim(art.art_code)+':'+rtrim(art.art_lib) as laffichage, art.art_code as lavaleur from articles art where art.xxx_pdatyp=1 and " & myMetier.getFarCode() & " order by art.art_code")
            contadd = 0
            Dim tabString() As String
            tabString = Split(lst_Type.SelectedText, " ")
            currText = tabString(0)
            Do While Trim(currText) <> Trim(lemateriel.typeMateriel) And contadd <> lst_Type.Items.Count
                If Trim(currText) = Trim(lemateriel.typeMateriel) Then
                    lst_Type.Text = lemateriel.typeMateriel
                    lst_Type.DropDownStyle = ComboBoxStyle.DropDownList
                    trouve = True

                End If
                contadd = contadd + 1
            Loop
            ' When no entry matched the record's type, the selection is cleared so the first bound
            ' row is not taken as the type.
            If Not trouve Then
                lst_Type.SelectedIndex = -1
            End If
        End If
    End Sub

    ''' <summary>
    ''' Saves and closes. Only for a top-level record, the calling list is asked to refresh, using
    ''' newMateriel, idMateriel and rowIndex_. A component closes without any refresh.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles but_sauver.Click
        If sauver() Then
            Close()
            ' The wait cursor is shown only during the refresh of the calling list.
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            If Not estEnfant Then
                fenAppelante_.computeRechargement(newMateriel, idMateriel, rowIndex_)
            End If
            System.Windows.Forms.Cursor.Current = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' Returns False, with a message, when the type is empty or unknown, or when a quote is asked
    ''' for a failed check without a reason. Otherwise it copies every control into lemateriel and
    ''' writes it.
    ''' </summary>
    Public Function sauver() As Boolean
        Dim larticle As New clsArticle
        Dim typemat As String
        If lst_Type.Text <> "" Then
            Dim tabString() As String
            ' Entries read "code:libellé", so the first element is the code. For example,
            ' "ABC:Colonne" gives "ABC", and typed text with no colon is taken as the code itself.
            tabString = Split(lst_Type.Text, ":")
            typemat = tabString(0)

            tabString = Split(lst_Type.Text, ":")
            If tabString.Count > 0 Then
                typemat = tabString(0)
                ' charger returning False means no article has this code, so the save stops and
                ' focus goes back to the type box.
                If larticle.charger(Trim(typemat)) = False Then
                    MsgBox("Code type incorrect !")
                    lst_Type.Focus()
                    Return False
                End If
            Else
                MsgBox("Code type incorrect !")
                lst_Type.Focus()
                Return False
            End If
            ' A quote for a check that is not OK needs a reason. If the check is OK or no quote is
            ' asked, the reason may stay blank.
            If chk_ControleOK.Checked = False And chk_devis.Checked = True And Trim(lst_RaisonDevis.Text) = "" Then
                MsgBox("Veuillez préciser la raison du système non fonctionnel")
                Return False
            End If
            With lemateriel
                .numeroExtincteur = fld_numExt.Text
                .batiment = lst_Batiment.Text
                .niveau = lst_Niveau.Text
                .localisation = lst_localisation.Text
                .typeMateriel = typemat
                .observations = fld_observations.Text
                .verificationFaite = chk_verif.Checked
                .raisonNonVerification = lst_raisonnonverifie.Text
                .codeBarre = fld_CBar.Text
                .siteRupture = lst_SiteRupture.Text
                .controleOK = chk_ControleOK.Checked
                .devisRemiseEnEtat = chk_devis.Checked

                ' Each count is stored as 0 when its text is blank or not numeric. For example,
                ' "3" is stored as 3 and "abc" as 0.
                .CSNbPT40s = If(IsNumeric(fld_nbpt40s.Text), CLng(fld_nbpt40s.Text), 0)
                .CSNbPT40d = If(IsNumeric(fld_nbpt40d.Text), CLng(fld_nbpt40d.Text), 0)
                .CSNbPT65s = If(IsNumeric(fld_nbpt65s.Text), CLng(fld_nbpt65s.Text), 0)
                .CSNbPT65d = If(IsNumeric(fld_nbpt65d.Text), CLng(fld_nbpt65d.Text), 0)
                .CSNbPE40s = If(IsNumeric(fld_nbpe40s.Text), CLng(fld_nbpe40s.Text), 0)
                .CSNbPE40d = If(IsNumeric(fld_nbpe40d.Text), CLng(fld_nbpe40d.Text), 0)
                .CSNbPE65s = If(IsNumeric(fld_nbpe65s.Text), CLng(fld_nbpe65s.Text), 0)
                .CSNbPE65d = If(IsNumeric(fld_nbpe65d.Text), CLng(fld_nbpe65d.Text), 0)


                .raisonDevis = lst_RaisonDevis.Text

            End With

            ' An existing record is updated. A new one is inserted once, and the flag is cleared
            ' so a second save on this form updates it.
            If Not newMateriel Then
                lemateriel.sauver()
            Else
                lemateriel.sauverNouveau()
                newMateriel = False
            End If
            Return True
        Else
            MsgBox("Type obligatoire")
            Return False
        End If
    End Function

    ''' <summary>
    ''' Same as the other save button, except that the calling list is refreshed even when the
    ''' record is a component.
    ''' </summary>
    Private Sub Button1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles but_sauver2.Click
        If sauver() Then
            Me.Close()
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            fenAppelante_.computeRechargement(newMateriel, idMateriel, rowIndex_)
            System.Windows.Forms.Cursor.Current = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' An intervention needs the record's id, so a new record is saved first. If that save fails,
    ''' nothing is added. idMateriel is then updated so the grid query finds the new rows.
    ''' </summary>
    Private Sub but_Add_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles but_Add.Click
        Dim splitintervention As String()
        If newMateriel Then
            If Not sauver() Then Exit Sub
            idMateriel = lemateriel.idLInvent
            newMateriel = False

        End If
        Dim linterv As New clsIntervention
        'on gère ici les auto incrémentations 
        ' l'appel de clsintervention engendre (appel au sauverNouveau) une incrément de quantité de l'objet intervention
        If Trim(lst_articles.Text) <> "" Then
            splitintervention = Split(lst_articles.Text, ":")
            linterv.idMateriel = lemateriel.idLInvent
            ' lst_articles shows "libellé:code", so the last element is the article code; a typed
            ' text with no colon is taken as the code itself.
            linterv.codeArticle = splitintervention(UBound(splitintervention))
            ' Each add creates one intervention with quantity 1, and its quantity can then be
            ' changed by double-clicking the row.
            linterv.quantite = 1
            linterv.sauverNouveau()
            grid_intervention_charge()
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the grid from the intervention rows whose id_l_invent equals idMateriel. It copies
    ''' id_intervention, art_code and quantity into a three-column text table behind a read-only
    ''' view and a table style.
    ''' </summary>
    Public Sub grid_intervention_charge()
        Try

            Dim dt_intervention As New DataTable("intervention")

            dt_intervention.Columns.Add("Id", Type.GetType("System.String"))
            dt_intervention.Columns.Add("Code", Type.GetType("System.String"))
            dt_intervention.Columns.Add("Qté", Type.GetType("System.String"))
            Dim ds As New DataSet
            ' Trim turns the Long into text, so idMateriel 42 gives "...where id_l_invent=42". For
            ' a new record the value is 0.
            Dim sql As String = "select * from intervention where id_l_invent=" & Trim(idMateriel)
            Dim cmd As SqlCeCommand = SQLCE.dbShared.CreateCommand()
            cmd.CommandText = sql
            Dim ad As New SqlCeDataAdapter(cmd)
            ad.Fill(ds)


            ' A three-element array filled in column order Id, Code, Qté for each result row.
            Dim datarow(2) As Object
            Dim i As Integer
            If ds.Tables(0).Rows.Count > 0 Then
                For i = 0 To ds.Tables(0).Rows.Count - 1
                    With ds.Tables(0)
                        datarow(0) = ds.Tables(0).Rows(i).Item("id_intervention")
                        datarow(1) = ds.Tables(0).Rows(i).Item("art_code")
                        datarow(2) = ds.Tables(0).Rows(i).Item("quantity")
                        dt_intervention.Rows.Add(datarow)
                    End With
                Next
            End If
            Dim ds_v_i As New DataView(dt_intervention)
            ds_v_i.AllowDelete = False
            ds_v_i.AllowEdit = False
            ds_v_i.AllowNew = False
            Dim ts_i As New DataGridTableStyle
            Dim bs_i As New BindingSource
            bs_i.DataSource = ds_v_i
            bs_i.DataMember = ""
            grid_intervention.DataSource = ds_v_i
            ' The style's MappingName matches the DataTable name "intervention", which is what
            ' makes the grid apply these columns.
            ts_i.MappingName = "intervention"

            ' this is the first column; hidden
            Dim idCol_i As New DataGridTextBoxColumn
            'give your column the same name as the corresponding column in your table
            idCol_i.MappingName = "Id"
            'give your column something less awkward as a title 
            idCol_i.HeaderText = "Id"

            ' Width 0 hides the Id column while keeping it as item 0 of each row, which the
            ' double-click and delete handlers read.
            idCol_i.Width = 0
            idCol_i.NullText = ""

            Dim codeCol_i As New DataGridTextBoxColumn
            codeCol_i.MappingName = "Code"
            codeCol_i.HeaderText = "Code"
            codeCol_i.Width = 200
            codeCol_i.NullText = ""

            Dim qteCol_i As New DataGridTextBoxColumn
            qteCol_i.MappingName = "Qté"
            qteCol_i.HeaderText = "Qté"
            qteCol_i.Width = 50
            qteCol_i.NullText = ""

            ts_i.GridColumnStyles.Add(idCol_i)
            ts_i.GridColumnStyles.Add(codeCol_i)
            ts_i.GridColumnStyles.Add(qteCol_i)

            ' The old styles are cleared first so that repeated reloads do not add duplicate
            ' styles.
            grid_intervention.TableStyles.Clear()
            grid_intervention.TableStyles.Add(ts_i)
        Catch myerror As SqlCeException
            MessageBox.Show(myerror.Message)
        Catch myerror As Exception
            MessageBox.Show(myerror.Message)
        Finally

        End Try

    End Sub

    Private Sub grid_intervention_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grid_intervention.CurrentCellChanged

    End Sub

    ''' <summary>
    ''' The grid's DataSource is read back as the DataView set by grid_intervention_charge. The row
    ''' at CurrentRowIndex gives its Id in item 0.
    ''' </summary>
    Private Sub grid_intervention_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grid_intervention.DoubleClick
        Dim DataView1 As New DataView
        Dim mydatatable As DataTable
        DataView1 = grid_intervention.DataSource
        mydatatable = DataView1.ToTable
        Dim newQUantite As String
        Dim linterv As New clsIntervention
        If grid_intervention.CurrentRowIndex <> -1 AndAlso mydatatable.Rows.Count > 0 Then
            If linterv.charger(mydatatable.Rows(grid_intervention.CurrentRowIndex).Item(0)) Then
                ' The current quantity is offered as the default answer.
                newQUantite = InputBox("Quantité", "Modification de la quantité", linterv.quantite.ToString())
                ' An empty answer, which is also what Cancel returns, or one that is not a number
                ' leaves the quantity unchanged.
                If IsNumeric(newQUantite) Then
                    ' The numeric text is converted implicitly to the quantity type, then saved,
                    ' and the grid is reloaded.
                    linterv.quantite = newQUantite
                    linterv.sauver()
                    grid_intervention_charge()
                End If
            End If
        End If


    End Sub

    ''' <summary>
    ''' Finds the selected row the same way as the double-click handler, deletes that intervention,
    ''' then reloads the grid.
    ''' </summary>
    Private Sub but_del_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles but_del.Click
        Dim DataView1 As New DataView
        Dim mydatatable As DataTable
        DataView1 = grid_intervention.DataSource
        mydatatable = DataView1.ToTable
        Dim linterv As New clsIntervention
        If grid_intervention.CurrentRowIndex <> -1 AndAlso mydatatable.Rows.Count > 0 Then
            If linterv.charger(mydatatable.Rows(grid_intervention.CurrentRowIndex).Item(0)) Then
                linterv.delete()
                grid_intervention_charge()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Any error from closing the splash form is ignored, so this can be called whether or not the
    ''' splash is still open.
    ''' </summary>
    Public Sub fermeSplash()
        Try
            frm_Splash.Close()
        Catch myerror As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Fills the building, location, level and type lists. It records a numbered timestamp line in
    ''' the local str after each step.
    ''' </summary>
    Public Sub tempo()
        Dim str As String = "1:" & Format(Now, "hh:mm:ss") & vbCrLf


        ' Buildings are the distinct values already recorded for this client and address. Single
        ' quotes are doubled so each value stays inside its SQL literal.
        SQLCE.populateComboBox(lst_Batiment, "select distinct rtrim(batiment) as laffichage, 0 as lavaleur,batiment from bvlinvent where codeclient='" & Replace(Trim(lemateriel.codeClient), "'", "''") & "' and code_adresse='" & Replace(Trim(lemateriel.codeAdresse), "'", "''") & "' order by batiment")
        lst_Batiment.DropDownStyle = ComboBoxStyle.DropDown

        str = str & "2:" & Format(Now, "hh:mm:ss") & vbCrLf
        SQLCE.populateComboBox(lst_localisation, "select distinct rtrim(localisation) as laffichage, 0 as lavaleur,localisation from bvlinvent where codeclient='" & Replace(Trim(lemateriel.codeClient), "'", "''") & "' and code_adresse='" & Replace(Trim(lemateriel.codeAdresse), "'", "''") & "' order by localisation")
        lst_localisation.DropDownStyle = ComboBoxStyle.DropDown

        str = str & "3:" & Format(Now, "hh:mm:ss") & vbCrLf
        SQLCE.populateComboBox(lst_Niveau, "select rtrim(leniveau) as laffichage, id_niveau as lavaleur from lst_niveau order by leniveau")
        lst_Niveau.DropDownStyle = ComboBoxStyle.DropDown

        str = str & "4:" & Format(Now, "hh:mm:ss") & vbCrLf

        str = str & "5:" & Format(Now, "hh:mm:ss") & vbCrLf

        SQLCE.populateComboBox(lst_Type, "select rtrim(letype) as laffichage, id_type as lavaleur from lst_type order by letype")
        lst_Type.DropDownStyle = ComboBoxStyle.DropDownList


        str = str & "6:" & Format(Now, "hh:mm:ss") & vbCrLf

        str = str & "7:" & Format(Now, "hh:mm:ss") & vbCrLf

        str = str & "8:" & Format(Now, "hh:mm:ss") & vbCrLf

    End Sub


    ''' <summary>
    ''' Each focus reloads the list from records of the current client and address, then puts back
    ''' the text the box held. With On Error Resume Next, a failed query leaves the list
    ''' empty with no message.
    ''' </summary>
    Private Sub lst_Batiment_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles lst_Batiment.GotFocus
        On Error Resume Next
        Dim texte As String = lst_Batiment.Text
        lst_Batiment.Items.Clear()
        SQLCE.populateComboBox(lst_Batiment, "select distinct rtrim(batiment) as laffichage, 0 as lavaleur,batiment from bvlinvent where codeclient='" & Replace(Trim(lemateriel.codeClient), "'", "''") & "' and code_adresse='" & Replace(Trim(lemateriel.codeAdresse), "'", "''") & "' order by batiment")
        lst_Batiment.Text = texte
        lst_Batiment.DropDownStyle = ComboBoxStyle.DropDown

    End Sub

    Private Sub lst_Batiment_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lst_Batiment.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Same reload-and-restore pattern as the building box, but the levels come from lst_niveau
    ''' ordered by id_niveau.
    ''' </summary>
    Private Sub lst_Niveau_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles lst_Niveau.GotFocus
        On Error Resume Next
        Dim texte As String = lst_Niveau.Text
        lst_Niveau.Items.Clear()
        SQLCE.populateComboBox(lst_Niveau, "select rtrim(leniveau) as laffichage, id_niveau as lavaleur from lst_niveau order by id_niveau")
        lst_Niveau.Text = texte
        lst_Niveau.DropDownStyle = ComboBoxStyle.DropDown
    End Sub

    Private Sub lst_Niveau_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lst_Niveau.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' The list is rebuilt by two manual fills: first the locations already recorded for this
    ''' client and address, then the entries of list LOC. The text typed before focus is then put
    ''' back.
    ''' </summary>
    Private Sub lst_localisation_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles lst_localisation.GotFocus
        On Error Resume Next
        Dim texte As String = lst_localisation.Text
        lst_localisation.Items.Clear()
        SQLCE.populateComboBoxManual(lst_localisation, "select distinct rtrim(localisation) as laffichage, 0 as lavaleur,localisation from bvlinvent where codeclient='" & Replace(Trim(lemateriel.codeClient), "'", "''") & "' and code_adresse='" & Replace(Trim(lemateriel.codeAdresse), "'", "''") & "' order by localisation")
        SQLCE.populateComboBoxManual(lst_localisation, "select rtrim(libelle) as laffichage, 0 as lavaleur from lst_libelle where rtrim(code_liste)='LOC' order by libelle")
        lst_localisation.Text = texte
        lst_localisation.DropDownStyle = ComboBoxStyle.DropDown

    End Sub

    Private Sub lst_MiseEnService_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub lst_Type_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles lst_Type.GotFocus
    End Sub

    ''' <summary>
    ''' After loading, each type change rebuilds the observation list. Besides the art_code and
    ''' family matches, it also keeps rows whose art_code is a LIKE pattern that the code matches.
    ''' For example, art_code "AB%" matches type "AB12".
    ''' </summary>
    Private Sub lst_Type_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lst_Type.SelectedIndexChanged
        If Not formLoading Then
            Dim laval As String

            Dim tabString() As String
            tabString = Split(lst_Type.Text, ":")
            laval = tabString(0)

            If laval <> "" Then
                Dim lart As New clsArticle
                lart.charger(laval)
                SQLCE.populateComboBox(lst_Obs, "select rtrim(libelle) as laffichage, id_libobs as lavaleur from lst_libelle_obs where rtrim(art_code)='" & Replace(Trim(laval), "'", "''") & "' or (rtrim(far_code)='" & Replace(lart.FarCode, "'", "''") & "' and art_code is null) or ('" & Replace(Trim(laval), "'", "''") & "' like rtrim(art_code))  order by libelle")
                lst_Obs.DropDownStyle = ComboBoxStyle.DropDown
                lst_Obs.Text = ""
            End If

        End If
    End Sub

    ''' <summary>
    ''' Fills the article list only when it is empty, filtered by the trade of the dossier rather
    ''' than the fixed "CS" used by init_.
    ''' </summary>
    Private Sub lst_articles_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles lst_articles.GotFocus
        'remplissage de la liste d'articles pour l'item sélectionné

        Dim myMetier As New clsMetier
        myMetier.charger(ledossier.codeMetier)
        Dim currText As String
        If lst_articles.Items.Count = 0 Then
            On Error Resume Next
            lst_articles.Items.Clear()
            If lst_codefamop.Text <> "" Then
                Dim tabString() As String
                ' lst_codefamop entries read "libellé:id", so element 1 is the sub-family id. For
                ' example, "Libelle:12" filters on sfa_code '12'.
                tabString = Split(lst_codefamop.Text, ":")
                currText = tabString(1)
                SQLCE.populateComboBox(lst_articles, "select rtrim(art.art_lib)+':'+rtrim(art.art_code) as laffichage, art.art_code as lavaleur from articles art where art.xxx_pdaop=1 and " & myMetier.getFarCode() & " and sfa_code='" & Replace(Trim(currText), "'", "''") & "' order by art.art_lib")
            Else
                SQLCE.populateComboBox(lst_articles, "select rtrim(art.art_lib)+':'+rtrim(art.art_code) as laffichage, art.art_code as lavaleur from articles art where art.xxx_pdaop=1 and " & myMetier.getFarCode() & " order by art.art_lib")
            End If
            lst_articles.DropDownStyle = ComboBoxStyle.DropDown
        End If

    End Sub

    ''' <summary>
    ''' Checking the box stamps the verification time and clears any reason for non-verification.
    ''' Unchecking it changes neither.
    ''' </summary>
    Private Sub chk_verif_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles chk_verif.Click
        If chk_verif.Checked Then
            lemateriel.dateDerniereVerification = Now()
            lst_raisonnonverifie.SelectedIndex = -1
        End If
    End Sub

    ''' <summary>
    ''' Choosing a reason unchecks the verification and puts the reason in front of the
    ''' observations. For example, reason "Absent" with observations "porte" gives "Absent porte".
    ''' </summary>
    Private Sub lst_raisonnonverifie_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lst_raisonnonverifie.SelectedIndexChanged
        If Not formLoading Then
            If lst_raisonnonverifie.SelectedIndex <> -1 Then
                chk_verif.Checked = False
                fld_observations.Text = Trim(lst_raisonnonverifie.Text) & " " & Trim(fld_observations.Text)
            End If

        End If
    End Sub

    Private Sub chk_verif_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chk_verif.CheckStateChanged

    End Sub

    ''' <summary>
    ''' Unlike the other boxes, this one puts back the stored lemateriel.siteRupture, not the text
    ''' the box held. The displayed column is the untrimmed site_rupture.
    ''' </summary>
    Private Sub lst_SiteRupture_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles lst_SiteRupture.GotFocus
        On Error Resume Next
        lst_SiteRupture.Items.Clear()
        SQLCE.populateComboBox(lst_SiteRupture, "select distinct rtrim(site_rupture),site_rupture as laffichage, 0 as lavaleur from bvlinvent where codeclient='" & Replace(Trim(lemateriel.codeClient), "'", "''") & "' and code_adresse='" & Replace(Trim(lemateriel.codeAdresse), "'", "''") & "' order by site_rupture")
        lst_SiteRupture.Text = lemateriel.siteRupture
        lst_SiteRupture.DropDownStyle = ComboBoxStyle.DropDown

    End Sub

    Private Sub lst_articles_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lst_articles.SelectedIndexChanged

    End Sub


    ''' <summary>
    ''' Copies the whole observation text to the clipboard.
    ''' </summary>
    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
        Clipboard.SetDataObject(fld_observations.Text)
    End Sub

    ''' <summary>
    ''' Pasting replaces the observation text and does not append to it. Nothing changes when the
    ''' clipboard holds no text.
    ''' </summary>
    Private Sub PictureBox2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox2.Click
        Dim IData As IDataObject
        IData = Clipboard.GetDataObject()
        If (IData.GetDataPresent(DataFormats.Text)) Then
            fld_observations.Text = CStr(IData.GetData(DataFormats.Text))
        End If
    End Sub

    ''' <summary>
    ''' Appends the selected standard observation after a space.
    ''' </summary>
    Private Sub Button1_Click_2(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        fld_observations.Text = fld_observations.Text & " " & lst_Obs.Text
    End Sub

    ''' <summary>
    ''' Rebuilds the type list from the articles of the chosen sub-family, whose id follows the
    ''' colon, or from all type articles of the trade when the box is blank.
    ''' </summary>
    Private Sub lst_sfamille_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim myMetier As New clsMetier
        If formLoading Then
            Exit Sub
        End If
        myMetier.charger(ledossier.codeMetier)
        Dim currText As String
        On Error Resume Next
        lst_Type.Items.Clear()
        If lst_sfamille.Text <> "" Then
            Dim tabString() As String
            tabString = Split(lst_sfamille.Text, ":")
            currText = tabString(1)
            SQLCE.populateComboBox(lst_Type, "select rtrim(art.art_code)+':'+rtrim(art.art_lib) as laffichage, art.art_code as lavaleur from articles art where art.xxx_pdatyp=1 and " & myMetier.getFarCode() & " and sfa_code='" & Replace(Trim(currText), "'", "''") & "' order by art.art_lib")
        Else
            SQLCE.populateComboBox(lst_Type, "select rtrim(art.art_code)+':'+rtrim(art.art_lib) as laffichage, art.art_code as lavaleur from articles art where art.xxx_pdatyp=1 and " & myMetier.getFarCode() & " order by art.art_lib")
        End If
        lst_Type.DropDownStyle = ComboBoxStyle.DropDown
    End Sub

    ''' <summary>
    ''' Rebuilds the article list for the chosen sub-family. Because the list is then non-empty,
    ''' lst_articles_GotFocus leaves it as it is.
    ''' </summary>
    Private Sub lst_codefamop_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lst_codefamop.SelectedValueChanged
        'remplissage de la liste d'articles pour l'item sélectionné

        Dim myMetier As New clsMetier
        myMetier.charger(ledossier.codeMetier)
        Dim currText As String
        On Error Resume Next
        lst_articles.Items.Clear()
        If lst_codefamop.Text <> "" Then
            Dim tabString() As String
            tabString = Split(lst_codefamop.Text, ":")
            currText = tabString(1)
            SQLCE.populateComboBox(lst_articles, "select rtrim(art.art_lib)+':'+rtrim(art.art_code) as laffichage, art.art_code as lavaleur from articles art where art.xxx_pdaop=1 and " & myMetier.getFarCode() & " and sfa_code='" & Replace(Trim(currText), "'", "''") & "' order by art.art_lib")
        Else
            SQLCE.populateComboBox(lst_articles, "select rtrim(art.art_lib)+':'+rtrim(art.art_code) as laffichage, art.art_code as lavaleur from articles art where art.xxx_pdaop=1 and " & myMetier.getFarCode() & " order by art.art_lib")
        End If
        lst_Type.DropDownStyle = ComboBoxStyle.DropDown


    End Sub


    Private Sub MenuItem2_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Both sub-family lists come from lst_sfamille for code_metier 'CS'. One lists the rows
    ''' flagged xxx_pdatyp, used to filter types; the other lists those flagged xxx_pdaop, used to
    ''' filter articles. Entries read "libellé:id" for the colon split done by the handlers.
    ''' </summary>
    Private Sub initCategorieType()
        On Error Resume Next
        lst_sfamille.Items.Clear()
        SQLCE.populateComboBox(lst_sfamille, "select rtrim(libelle)+':'+rtrim(id_sousfamille) as laffichage, id_sousfamille as lavaleur from lst_sfamille where xxx_pdatyp=1 and rtrim(code_metier)='CS' order by libelle")
        lst_sfamille.DropDownStyle = ComboBoxStyle.DropDown

        lst_codefamop.Items.Clear()
        SQLCE.populateComboBox(lst_codefamop, "select rtrim(libelle)+':'+rtrim(id_sousfamille) as laffichage, id_sousfamille as lavaleur from lst_sfamille where xxx_pdaop=1 and rtrim(code_metier)='CS' order by libelle")
        lst_codefamop.DropDownStyle = ComboBoxStyle.DropDown
    End Sub

    ''' <summary>
    ''' Saves, resets the fields and re-enters afficher on this same form for a new record. The new
    ''' record is a sibling under the same parent for a component, or a fresh top-level record
    ''' otherwise.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        If lemateriel.estEnfant Then
            If sauver() Then
                MsgBox("Sous-composant enregistré. Retour à la colonne")
                initNew()
                grid_intervention_charge()
                estEnchainement = True
                ' Passing idMaterielParent hangs the next component under the same parent.
                afficher(0, True, codeClient, codeAdresse, fenAppelante_, rowIndex_, ledossier.idDossier, True, idMaterielParent)
            End If
        Else
            If sauver() Then
                MsgBox("Colonne enregistrée. Début d'une nouvelle colonne")
                initNew()
                grid_intervention_charge()
                estEnchainement = True
                afficher(0, True, codeClient, codeAdresse, fenAppelante_, rowIndex_, ledossier.idDossier, False, 0)
            End If
        End If


    End Sub
    ''' <summary>
    ''' Replaces lemateriel and clears the fields, setting the counts to "0". The building, level
    ''' and location texts are not cleared, so afficher either overwrites them with defaults or
    ''' inherited values or keeps them.
    ''' </summary>
    Private Sub initNew()
        lemateriel = New clsMateriel
        fld_CBar.Text = ""
        fld_numExt.Text = ""
        fld_observations.Text = ""
        chk_verif.Checked = False
        lst_raisonnonverifie.Text = ""
        chk_ControleOK.Checked = False
        chk_devis.Checked = False
        fld_nbpt40s.Text = "0"
        fld_nbpt40d.Text = "0"
        fld_nbpt65s.Text = "0"
        fld_nbpt65d.Text = "0"
        fld_nbpe40s.Text = "0"
        fld_nbpe40d.Text = "0"
        fld_nbpe65s.Text = "0"
        fld_nbpe65d.Text = "0"
    End Sub

    Private Sub MenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem4.Click

        ' And evaluates both sides, so sauver runs even for a component. Only a top-level record
        ' then gets a new form that creates a component under its idLInvent.
        If sauver() And Not lemateriel.estEnfant Then
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            fenNewComposant = New frm_MaterielCS
            fenNewComposant.afficher(0, True, ledossier.codeClient, ledossier.codeAdresse, fenAppelante_, 0, ledossier.idDossier, True, lemateriel.idLInvent)
            System.Windows.Forms.Cursor.Current = Cursors.Default
        End If


    End Sub


    ''' <summary>
    ''' Opens the checklist form that matches the record kind, either component or column, and hands
    ''' it lemateriel.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        If lemateriel.estEnfant Then
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            fenCSChkSC = New frm_MaterielCSChkSC
            fenCSChkSC.afficher(lemateriel)
            System.Windows.Forms.Cursor.Current = Cursors.Default
        Else
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            fenCSChkC = New frm_MaterielCSChkC
            fenCSChkC.afficher(lemateriel)
            System.Windows.Forms.Cursor.Current = Cursors.Default
        End If
    End Sub
End Class
