' Edits one piece of equipment in a dossier, and the interventions recorded against it, on a
' Windows Forms screen backed by SQL Server Compact. afficher either loads a stored item or sets
' defaults for a new one, which may be a component copying its parent's place, then shows the
' form. sauver copies the controls back into lemateriel and inserts or updates it; the save
' buttons then close the form and ask the calling list form to reload its row. formLoading stays
' true while afficher fills the controls, so the selection handlers that reload lists or rewrite
' fields do nothing during that time. Most lookup lists are reloaded when they get focus, and the
' text the user typed or the stored value is put back afterwards.
Imports System.Data.SqlServerCe
Public Class frm_MaterielEALVO
    ''' <summary>
    ''' Id of the item being edited, 0 for a new one; the intervention grid queries by it and it is
    ''' passed back to the calling form.
    ''' </summary>
    Public idMateriel As Long
    ''' <summary>
    ''' Chooses between sauverNouveau and sauver; it is cleared after the first insert so that later
    ''' saves of the same item update it.
    ''' </summary>
    Public newMateriel As Boolean
    Public lemateriel As clsMateriel
    Public codeClient As String
    Public codeAdresse As String
    ''' <summary>
    ''' List form that called afficher; after a save it is told which row to reload through
    ''' computeRechargement.
    ''' </summary>
    Public fenAppelante_ As frm_Materiels
    Public ledossier As New clsDossier
    Public rowIndex_ As Long
    ''' <summary>
    ''' True while afficher fills the controls; handlers that react to selection changes check it
    ''' and skip their work.
    ''' </summary>
    Public formLoading As Boolean
    ''' <summary>
    ''' Kept with idMaterielParent so that Button2 can reopen the form for another component of the
    ''' same parent.
    ''' </summary>
    Public estEnfant As Boolean
    Public idMaterielParent As Long
    ''' <summary>
    ''' Loaded only for a new component; it supplies the default building, level and location and
    ''' the idParent.
    ''' </summary>
    Public lematerielparent As New clsMateriel
    Public fenNewComposant As frm_Materiel
    Public estEnchainement As Boolean
    ''' <summary>
    ''' Prepares the form for one item and shows it. The dossier is loaded first because init_ uses
    ''' its codeMetier and later calls reuse its idDossier. Any exception is shown in a message box
    ''' and clears formLoading; if that happens, the form may not have been shown.
    ''' </summary>
    Public Sub afficher(ByVal vidMateriel As Long, ByVal vnewMateriel As Boolean, ByVal vcodeClient As String, ByVal vcodeAdresse As String, ByRef fenAppelante As frm_Materiels, ByVal rowIndex As Long, ByVal idDossier As Long, ByVal vestEnfant As Boolean, ByVal vidMaterielParent As Long)
        Dim leMateriel_ As clsArticle
        Try
            ' Set before any list is filled, so events raised by data binding do not reload
            ' observations or uncheck the verification box.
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
            If vnewMateriel = False Then
                lemateriel.charger(idMateriel)
                ' lbl_comp marks the item as a component of another item.
                If lemateriel.estEnfant = True Then
                    lbl_comp.Visible = True
                End If
                ' init_ binds the reason and type lists first. The stored building, level, place,
                ' brand, year and break site are then added as single items, so
                ' afficher_materiel's text assignments match an entry. The GotFocus handlers load
                ' the full lists later.
                init_()
                lst_Batiment.Items.Add(lemateriel.batiment)
                lst_Batiment.DropDownStyle = ComboBoxStyle.DropDown
                lst_Niveau.Items.Add(lemateriel.niveau)
                lst_Niveau.DropDownStyle = ComboBoxStyle.DropDown
                lst_localisation.Items.Add(lemateriel.localisation)
                lst_localisation.DropDownStyle = ComboBoxStyle.DropDown
                lst_marque.Items.Add(lemateriel.marque)
                lst_marque.DropDownStyle = ComboBoxStyle.DropDown

                lst_MiseEnService.Items.Add(lemateriel.miseEnService)
                lst_MiseEnService.DropDownStyle = ComboBoxStyle.DropDown
                lst_SiteRupture.Items.Add(lemateriel.siteRupture)
                lst_SiteRupture.DropDownStyle = ComboBoxStyle.DropDown
                afficher_materiel()
                ' The observation list needs the item's article family, so the article is loaded
                ' to read its farCode. A line matches either on the article code itself or, when
                ' its art_code is null, on the family.
                If Not lemateriel.typeMateriel = "" Then
                    leMateriel_ = New clsArticle
                    leMateriel_.charger(lemateriel.typeMateriel)

                    SQLCE.populateComboBox(lst_Obs, "select rtrim(libelle) as laffichage, id_libobs as lavaleur from lst_libelle_obs where rtrim(art_code)='" & sqlTexte(Trim(lemateriel.typeMateriel)) & "' or (rtrim(far_code)='" & sqlTexte(Trim(leMateriel_.farCode)) & "' and art_code is null)  order by libelle")

                    lst_Obs.DropDownStyle = ComboBoxStyle.DropDown
                    lst_Obs.Text = ""
                End If
            Else
                ' For a new item idMateriel is normally 0, so the grid is usually shown with no
                ' rows.
                grid_intervention_charge()
                ' A new component takes its parent's idUnique as idParent and copies each of the
                ' parent's building, level and location that is not blank. Blank values leave the
                ' box empty.
                If estEnfant = True Then
                    lemateriel.estEnfant = True
                    lematerielparent.charger(idMaterielParent)
                    lemateriel.idParent = lematerielparent.idUnique
                    If Not Trim(lematerielparent.batiment) = "" Then
                        lst_Batiment.Items.Add(lematerielparent.batiment)
                        lst_Batiment.Text = Trim(lematerielparent.batiment)
                        lst_Batiment.DropDownStyle = ComboBoxStyle.DropDown
                    End If
                    If Not Trim(lematerielparent.niveau) = "" Then
                        lst_Niveau.Items.Add(lematerielparent.niveau)
                        lst_Niveau.Text = Trim(lematerielparent.niveau)
                        lst_Niveau.DropDownStyle = ComboBoxStyle.DropDown
                    End If
                    If Not Trim(lematerielparent.localisation) = "" Then
                        lst_localisation.Items.Add(lematerielparent.localisation)
                        lst_localisation.Text = Trim(lematerielparent.localisation)
                        lst_localisation.DropDownStyle = ComboBoxStyle.DropDown
                    End If
                    lbl_comp.Visible = True
                End If
                lemateriel.codeClient = vcodeClient
                lemateriel.codeAdresse = vcodeAdresse
                ' New items default to the current year in service and to now as the last
                ' verification. "@NW" is stored as the technician name as it stands.
                lemateriel.miseEnService = Year(Now)
                lst_MiseEnService.Text = Trim(Year(Now))
                lemateriel.dateDerniereVerification = Now
                lemateriel.nomTechnicien = "@NW"
                ' Only a stand-alone item gets the "RDC" level default; a component keeps the
                ' level copied from its parent.
                If Not estEnfant Then
                    lemateriel.niveau = "RDC"
                    lst_Niveau.Text = Trim(lemateriel.niveau)

                End If


                init_()
                fld_observations.Text = ""
            End If
            ' Cleared on every display, including the call that Button2 makes after setting it.
            estEnchainement = False
            Me.Show()
            fld_CBar.Focus()
            formLoading = False
        Catch ex As SqlCeException
            MessageBox.Show(ex.Message)
            formLoading = False
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            formLoading = False
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Doubles each single quote so that a value can sit inside a quoted SQL literal without ending
    ''' it; for example "l'entrée" becomes "l''entrée". Every text built into a query in this form
    ''' passes through it except getFarCode's fragment.
    ''' </summary>
    Private Function sqlTexte(ByVal valeur As String) As String
        Return Replace(valeur, "'", "''")
    End Function

    ''' <summary>
    ''' Closes the form, then the shared database connection, then ends the application, in that
    ''' order.
    ''' </summary>
    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
        dbShared.Close()
        Application.Exit()
    End Sub

    ''' <summary>
    ''' Closes without saving; nothing is sent back to the calling form.
    ''' </summary>
    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Copies every stored field of lemateriel into its control, trimmed, and then reloads the
    ''' intervention grid for idMateriel. The IIf calls turn each stored flag into a plain True or
    ''' False for the check boxes.
    ''' </summary>
    Public Sub afficher_materiel()
        With lemateriel
            Me.fld_numExt.Text = Trim(.numeroExtincteur.ToString)
            lst_Batiment.Text = Trim(.batiment)
            lst_Niveau.Text = Trim(.niveau)
            lst_localisation.Text = Trim(.localisation)
            lst_marque.Text = Trim(.marque)
            lst_MiseEnService.Text = Trim(.miseEnService.ToString)
            lst_Type.Text = Trim(.typeMateriel)
            fld_observations.Text = Trim(.observations)
            chk_verif.Checked = IIf(.verificationFaite = True, True, False)
            chk_ControleOK.Checked = IIf(.controleOK = True, True, False)
            lst_raisonnonverifie.Text = Trim(.raisonNonVerification)
            lst_RaisonDevis.Text = Trim(.raisonDevis)
            lst_SiteRupture.Text = Trim(.siteRupture)
            fld_CBar.Text = Trim(.codeBarre)
            chk_devis.Checked = IIf(.devisRemiseEnEtat = True, True, False)

            grid_intervention_charge()
        End With
    End Sub
    ''' <summary>
    ''' Binds the subfamily lists, the two reason lists and, when it has not been loaded yet, the
    ''' type list.
    ''' </summary>
    Public Sub init_()
        initCategorieType()
        SQLCE.populateComboBox(Me.lst_raisonnonverifie, "select rtrim(laraison) as laffichage, id_raison as lavaleur from lst_raison order by laraison")
        Me.lst_raisonnonverifie.DropDownStyle = ComboBoxStyle.DropDown
        ' DropDownList limits the quote reason to values from the RESDEV list. It is set before the
        ' list is bound: a list bound first keeps its first row under Mono.
        Me.lst_RaisonDevis.DropDownStyle = ComboBoxStyle.DropDownList
        SQLCE.populateComboBox(Me.lst_RaisonDevis, "select rtrim(libelle) as laffichage, id_libelle as lavaleur from lst_libelle where code_liste='RESDEV' order by libelle")
        ' Binding selects the first row: no reason is chosen until the user or the stored value picks one.
        Me.lst_raisonnonverifie.SelectedIndex = -1
        Me.lst_RaisonDevis.SelectedIndex = -1
        Dim code_metier As String
        Dim myMetier As clsMetier
        myMetier = New clsMetier
        ' getFarCode returns a SQL condition that is spliced after "and" in the article queries,
        ' so it limits the types to the dossier's trade.
        myMetier.charger(ledossier.codeMetier)
        Dim aux1 As Long
        Dim flag As Boolean
        ' The type list is loaded only when it holds no more than one entry. When Button2 reopens
        ' the form, the loaded list and the current choice are kept.
        If lst_Type.Items.Count = 1 Or lst_Type.Items.Count = 0 Then
            ' From here on, any runtime error moves on to the next statement instead of stopping
            ' the procedure.
            On Error Resume Next
            lst_Type.Items.Clear()
            ' Entries read "code:label" with the code as the value; sauver and
            ' lst_Type_SelectedIndexChanged take the text before ':' as the code. For example,
            ' "A1:Label" gives "A1".
            Dim strRequete As String = "select rtrim(art.art_code)+':'+rtrim(art.art_lib) as laffichage, art.art_code as lavaleur from articles art where art.xxx_pdatyp=1 and " & myMetier.getFarCode() & " order by art.art_code"
            SQLCE.populateComboBox(Me.lst_Type, strRequete)
            aux1 = 0
            Dim lesMorceaux As String() = Split(Me.lst_Type.SelectedText, " ")
            code_metier = lesMorceaux(0)
            While Not (Trim(code_metier) = Trim(lemateriel.typeMateriel) Or aux1 = lst_Type.Items.Count)
                If Trim(code_metier) = Trim(lemateriel.typeMateriel) Then
                    Me.lst_Type.Text = lemateriel.typeMateriel
                    Me.lst_Type.DropDownStyle = ComboBoxStyle.DropDownList
                    flag = True
                End If
                aux1 = aux1 + 1
            End While
            If flag = False Then
                lst_Type.SelectedIndex = -1
            End If
        End If
    End Sub

    ''' <summary>
    ''' Saves and closes. The cursor shows a wait state while the calling form reloads the row given
    ''' by newMateriel, idMateriel and rowIndex_.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles but_sauver.Click
        If sauver() Then
            Me.Close()
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            fenAppelante_.computeRechargement(newMateriel, idMateriel, rowIndex_)
            System.Windows.Forms.Cursor.Current = Cursors.Default
        End If
    End Sub
    ''' <summary>
    ''' Checks the type and the quote rule, then writes the controls into lemateriel and inserts or
    ''' updates it. It returns False without saving when a check fails, after showing a message. An
    ''' empty type text is refused first.
    ''' </summary>
    Public Function sauver() As Boolean
        Dim strResultat As String
        Dim lapiece_ As New clsArticle

        If Not lst_Type.Text = "" Then
            Dim lesResultats As String()
            lesResultats = Split(lst_Type.Text, ":")
            strResultat = lesResultats(0)

            lesResultats = Split(lst_Type.Text, ":")
            If lesResultats.Count > 0 Then
                strResultat = lesResultats(0)
                ' The code before ':' must load as an article. Otherwise the save stops and focus
                ' returns to the type box.
                If lapiece_.charger(Trim(strResultat)) = False Then
                    MsgBox("Code type incorrect !")
                    lst_Type.Focus()
                    Return False
                End If
            Else
                MsgBox("Code type incorrect !")
                lst_Type.Focus()
                Return False
            End If
            ' A check that failed with a repair quote requested must give a quote reason. Any
            ' other combination may leave the reason blank.
            If chk_ControleOK.Checked = False And chk_devis.Checked = True And Trim(lst_RaisonDevis.Text) = "" Then
                MsgBox("Veuillez préciser la raison du système non fonctionnel")
                Return False
            End If
            With lemateriel
                .numeroExtincteur = Me.fld_numExt.Text
                .batiment = Me.lst_Batiment.Text
                .niveau = Me.lst_Niveau.Text
                .localisation = Me.lst_localisation.Text
                .marque = Me.lst_marque.Text
                ' A blank or non-numeric year is stored as 0, as the CS counts are.
                .miseEnService = If(IsNumeric(Me.lst_MiseEnService.Text), CLng(Me.lst_MiseEnService.Text), 0)
                ' Only the article code is stored, not the label that follows ':'.
                .typeMateriel = strResultat
                .observations = Me.fld_observations.Text
                .verificationFaite = Me.chk_verif.Checked
                .raisonNonVerification = Me.lst_raisonnonverifie.Text
                .codeBarre = fld_CBar.Text
                .siteRupture = lst_SiteRupture.Text
                .controleOK = chk_ControleOK.Checked
                .devisRemiseEnEtat = chk_devis.Checked
                .raisonDevis = lst_RaisonDevis.Text
            End With

            If newMateriel = False Then
                lemateriel.sauver()
            Else
                lemateriel.sauverNouveau()
                ' Cleared after the insert, so a later save from Button2, but_Add or MenuItem2
                ' updates this row instead of inserting it again.
                newMateriel = False
            End If
            Return True

        Else
            MsgBox("Type obligatoire")
            Return False
        End If

    End Function

    ''' <summary>
    ''' Same behaviour as but_sauver, for the second save button.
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
    ''' Adds one unit of the chosen article as an intervention. Interventions refer to the item by
    ''' idLInvent, so a new item is saved first; if that save fails, nothing is added.
    ''' </summary>
    Private Sub but_Add_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles but_Add.Click
        Dim resultat() As String
        Dim lintervention As clsIntervention

        If newMateriel = True Then
            If Not sauver() Then Exit Sub
            ' The grid query uses idMateriel, so it takes the new id here; otherwise the added row
            ' would not be listed.
            idMateriel = lemateriel.idLInvent
            newMateriel = False
        End If

        lintervention = New clsIntervention

        ' An empty article box adds nothing.
        If Trim(lst_articles.Text) <> "" Then
            ' Articles read "art_lib:art_code", so the code is the second part. For example,
            ' "Recharge:RC01" gives "RC01". Text without ':' is taken as the code itself.
            resultat = Split(lst_articles.Text, ":")
            lintervention.idMateriel = lemateriel.idLInvent
            lintervention.codeArticle = resultat(UBound(resultat))
            ' Each add starts at quantity 1; a double-click on the grid changes it.
            lintervention.quantite = 1
            lintervention.sauverNouveau()
            grid_intervention_charge()
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds the grid from the intervention rows of idMateriel. The rows go into an in-memory
    ''' table named "intervention" with three text columns, shown through a read-only view. Errors
    ''' are shown in a message box and leave the grid as it was.
    ''' </summary>
    Public Sub grid_intervention_charge()
        Try
            Dim command As System.Data.SqlServerCe.SqlCeCommand
            Dim aux As Integer
            Dim tableStyle As DataGridTableStyle
            Dim aDataSet As DataSet
            Dim aDataTable As DataTable
            Dim dvModeleIntervention As DataView
            Dim aDataAdapter As System.Data.SqlServerCe.SqlCeDataAdapter
            Dim bindingSource1 As BindingSource
            Dim strRequete As String
            Dim columnTextBoxStyleMAtElemId As DataGridTextBoxColumn
            Dim columnTextBoxStyleCode As DataGridTextBoxColumn
            Dim columnTextBoxStyleQuantite As DataGridTextBoxColumn
            aDataTable = New DataTable("intervention")
            aDataTable.Columns.Add("Id", Type.GetType("System.String"))
            aDataTable.Columns.Add("Code", Type.GetType("System.String"))
            aDataTable.Columns.Add("Qté", Type.GetType("System.String"))
            aDataSet = New DataSet
            ' idMateriel is a number, so it is put into the query without quotes.
            strRequete = "select * from intervention where id_l_invent=" & Trim(idMateriel)
            command = dbShared.CreateCommand
            command.CommandText = strRequete
            aDataAdapter = New SqlCeDataAdapter(command)
            aDataAdapter.Fill(aDataSet)
            ' Three slots, 0 to 2, one for each column of aDataTable.
            Dim nouvelle_ligne(2) As Object
            If aDataSet.Tables(0).Rows.Count > 0 Then
                For aux = 0 To aDataSet.Tables(0).Rows.Count - 1
                    With aDataSet.Tables(0)
                        nouvelle_ligne(0) = aDataSet.Tables(0).Rows(aux).Item("id_intervention")
                        nouvelle_ligne(1) = aDataSet.Tables(0).Rows(aux).Item("art_code")
                        nouvelle_ligne(2) = aDataSet.Tables(0).Rows(aux).Item("quantity")
                        aDataTable.Rows.Add(nouvelle_ligne)
                    End With
                Next
            End If
            dvModeleIntervention = New DataView(aDataTable)
            dvModeleIntervention.AllowDelete = False
            dvModeleIntervention.AllowEdit = False
            dvModeleIntervention.AllowNew = False
            tableStyle = New DataGridTableStyle
            bindingSource1 = New BindingSource
            bindingSource1.DataSource = dvModeleIntervention
            bindingSource1.DataMember = ""
            grid_intervention.DataSource = dvModeleIntervention
            ' The style applies only because this name matches the DataTable name given above.
            tableStyle.MappingName = "intervention"
            columnTextBoxStyleMAtElemId = New DataGridTextBoxColumn
            columnTextBoxStyleMAtElemId.MappingName = "Id"
            columnTextBoxStyleMAtElemId.HeaderText = "Id"
            ' A width of 0 hides the id, but it stays column 0; the double-click and delete
            ' handlers read it from there.
            columnTextBoxStyleMAtElemId.Width = 0
            columnTextBoxStyleMAtElemId.NullText = ""
            columnTextBoxStyleCode = New DataGridTextBoxColumn
            columnTextBoxStyleCode.MappingName = "Code"
            columnTextBoxStyleCode.HeaderText = "Code"
            columnTextBoxStyleCode.Width = 200
            columnTextBoxStyleCode.NullText = ""
            columnTextBoxStyleQuantite = New DataGridTextBoxColumn
            columnTextBoxStyleQuantite.MappingName = "Qté"
            columnTextBoxStyleQuantite.HeaderText = "Qté"
            columnTextBoxStyleQuantite.Width = 50
            columnTextBoxStyleQuantite.NullText = ""
            tableStyle.GridColumnStyles.Add(columnTextBoxStyleMAtElemId)

            tableStyle.GridColumnStyles.Add(columnTextBoxStyleCode)
            tableStyle.GridColumnStyles.Add(columnTextBoxStyleQuantite)
            ' Cleared before adding, so repeated reloads do not stack table styles.
            grid_intervention.TableStyles.Clear()

            grid_intervention.TableStyles.Add(tableStyle)
        Catch ex As SqlCeException
            MessageBox.Show(ex.Message)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
        End Try
    End Sub
    Private Sub grid_intervention_CurrentCellChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles grid_intervention.CurrentCellChanged
    End Sub
    ''' <summary>
    ''' Opens a quantity prompt for the intervention on the current row. The grid's DataSource is
    ''' the view set by grid_intervention_charge, and item 0 of the row is id_intervention.
    ''' Cancelling returns an empty string, which IsNumeric rejects, so nothing is saved.
    ''' </summary>
    Private Sub grid_intervention_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles grid_intervention.DoubleClick
        Dim table As DataTable
        Dim dataview As DataView
        dataview = New DataView
        dataview = grid_intervention.DataSource
        table = dataview.ToTable
        Dim lintervention As clsIntervention
        lintervention = New clsIntervention

        ' Nothing happens without a current row or when the grid is empty.
        If grid_intervention.CurrentRowIndex <> -1 AndAlso table.Rows.Count > 0 Then
            If lintervention.charger(table.Rows(grid_intervention.CurrentRowIndex).Item(0)) Then
                Dim aux As String
                aux = InputBox("Quantité", "Modification de la quantité", lintervention.quantite.ToString)
                If IsNumeric(aux) Then
                    lintervention.quantite = aux
                    lintervention.sauver()
                    grid_intervention_charge()
                End If
            End If
        End If


    End Sub

    ''' <summary>
    ''' Deletes the intervention on the current row, found the same way as on double-click, with no
    ''' confirmation, then reloads the grid.
    ''' </summary>
    Private Sub but_del_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles but_del.Click
        Dim table As DataTable
        Dim dataview As DataView
        dataview = New DataView
        dataview = grid_intervention.DataSource
        table = dataview.ToTable
        Dim lintervention As clsIntervention
        lintervention = New clsIntervention

        If grid_intervention.CurrentRowIndex <> -1 AndAlso table.Rows.Count > 0 Then
            If lintervention.charger(table.Rows(grid_intervention.CurrentRowIndex).Item(0)) Then
                lintervention.delete()
                grid_intervention_charge()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Closes the splash form; any exception from the close is ignored.
    ''' </summary>
    Public Sub fermeSplash()
        Try
            frm_Splash.Close()
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Fills the building, location, level, brand, type and year lists from the database in one
    ''' pass.
    ''' </summary>
    Public Sub tempo()
        Dim message As String
        message = "1:" & Format(Now, "hh:mm:ss") & vbCrLf
        ' With SELECT DISTINCT, SQL requires the ORDER BY column in the select list, hence the
        ' extra raw batiment column next to the trimmed display one.
        SQLCE.populateComboBox(Me.lst_Batiment, "select distinct rtrim(batiment) as laffichage, 0 as lavaleur,batiment from bvlinvent where codeclient='" & sqlTexte(Trim(lemateriel.codeClient)) & "' and code_adresse='" & sqlTexte(Trim(lemateriel.codeAdresse)) & "' order by batiment")
        Me.lst_Batiment.DropDownStyle = ComboBoxStyle.DropDown
        message = message & "2:" & Format(Now, "hh:mm:ss") & vbCrLf
        SQLCE.populateComboBox(Me.lst_localisation, "select distinct rtrim(localisation) as laffichage, 0 as lavaleur,localisation from bvlinvent where codeclient='" & sqlTexte(Trim(lemateriel.codeClient)) & "' and code_adresse='" & sqlTexte(Trim(lemateriel.codeAdresse)) & "' order by localisation")
        Me.lst_localisation.DropDownStyle = ComboBoxStyle.DropDown
        message = message & "3:" & Format(Now, "hh:mm:ss") & vbCrLf
        SQLCE.populateComboBox(Me.lst_Niveau, "select rtrim(leniveau) as laffichage, id_niveau as lavaleur from lst_niveau order by leniveau")
        Me.lst_Niveau.DropDownStyle = ComboBoxStyle.DropDown
        message = message & "4:" & Format(Now, "hh:mm:ss") & vbCrLf
        SQLCE.populateComboBox(Me.lst_marque, "select rtrim(lamarque) as laffichage, id_marque as lavaleur from lst_marque where rtrim(code_metier)='" & sqlTexte(Trim(ledossier.codeMetier)) & "' order by lamarque")
        Me.lst_marque.DropDownStyle = ComboBoxStyle.DropDown
        message = message & "5:" & Format(Now, "hh:mm:ss") & vbCrLf
        SQLCE.populateComboBox(Me.lst_Type, "select rtrim(letype) as laffichage, id_type as lavaleur from lst_type order by letype")
        Me.lst_Type.DropDownStyle = ComboBoxStyle.DropDownList

        message = message & "6:" & Format(Now, "hh:mm:ss") & vbCrLf
        message = message & "7:" & Format(Now, "hh:mm:ss") & vbCrLf

        SQLCE.populateComboBox(Me.lst_MiseEnService, "select rtrim(lannee) as laffichage, id_annee as lavaleur from lst_annee order by lannee")
        Me.lst_MiseEnService.DropDownStyle = ComboBoxStyle.DropDown
        message = message & "8:" & Format(Now, "hh:mm:ss") & vbCrLf

    End Sub


    ''' <summary>
    ''' The building list is reloaded on every focus from buildings already used at this client
    ''' address. The text the box held is then put back.
    ''' </summary>
    Private Sub lst_Batiment_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles lst_Batiment.GotFocus
        ' With Resume Next the saved text is still put back even if the query fails.
        On Error Resume Next
        Dim texte As String = lst_Batiment.Text
        lst_Batiment.Items.Clear()
        SQLCE.populateComboBox(Me.lst_Batiment, "select distinct rtrim(batiment) as laffichage, 0 as lavaleur,batiment from bvlinvent where codeclient='" & sqlTexte(Trim(lemateriel.codeClient)) & "' and code_adresse='" & sqlTexte(Trim(lemateriel.codeAdresse)) & "' order by batiment")
        lst_Batiment.Text = texte
        lst_Batiment.DropDownStyle = ComboBoxStyle.DropDown
    End Sub

    Private Sub lst_Batiment_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lst_Batiment.SelectedIndexChanged
    End Sub
    Private Sub lst_Niveau_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles lst_Niveau.GotFocus
        On Error Resume Next
        Dim texte As String = lst_Niveau.Text
        lst_Niveau.Items.Clear()
        ' Levels are sorted by id_niveau here, not by name.
        SQLCE.populateComboBox(Me.lst_Niveau, "select rtrim(leniveau) as laffichage, id_niveau as lavaleur from lst_niveau order by id_niveau")
        lst_Niveau.Text = texte
        lst_Niveau.DropDownStyle = ComboBoxStyle.DropDown
    End Sub

    Private Sub lst_Niveau_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lst_Niveau.SelectedIndexChanged
    End Sub

    Private Sub lst_localisation_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles lst_localisation.GotFocus
        On Error Resume Next
        Dim texte As String = lst_localisation.Text
        lst_localisation.Items.Clear()

        ' The place box is fed by two queries in turn: places already used at this client address,
        ' then the entries of list 'LOC'. Both go through populateComboBoxManual after a single
        ' Clear.
        SQLCE.populateComboBoxManual(Me.lst_localisation, "select distinct rtrim(localisation) as laffichage, 0 as lavaleur,localisation from bvlinvent where codeclient='" & sqlTexte(Trim(lemateriel.codeClient)) & "' and code_adresse='" & sqlTexte(Trim(lemateriel.codeAdresse)) & "' order by localisation")
        SQLCE.populateComboBoxManual(Me.lst_localisation, "select rtrim(libelle) as laffichage, 0 as lavaleur from lst_libelle where rtrim(code_liste)='LOC' order by libelle")
        lst_localisation.Text = texte
        lst_localisation.DropDownStyle = ComboBoxStyle.DropDown
    End Sub

    Private Sub lst_localisation_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lst_localisation.SelectedIndexChanged
    End Sub

    Private Sub lst_marque_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles lst_marque.GotFocus
        ' afficher leaves at most the stored brand in the box, so 0 or 1 entries means the full
        ' list is not loaded yet. Once it is loaded, later focuses keep it and the current choice.
        If lst_marque.Items.Count = 1 Or lst_marque.Items.Count = 0 Then
            On Error Resume Next
            lst_marque.Items.Clear()
            SQLCE.populateComboBox(Me.lst_marque, "select rtrim(lamarque) as laffichage, id_marque as lavaleur from lst_marque where code_metier='" & sqlTexte(Trim(ledossier.codeMetier)) & "' order by lamarque")
            ' After loading, the box shows the stored brand of lemateriel again.
            lst_marque.Text = lemateriel.marque
            lst_marque.DropDownStyle = ComboBoxStyle.DropDown
        End If
    End Sub

    Private Sub lst_marque_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lst_marque.SelectedIndexChanged
    End Sub

    ''' <summary>
    ''' Reloaded on every focus; the box then shows lemateriel.miseEnService, converted to text,
    ''' rather than what was typed.
    ''' </summary>
    Private Sub lst_MiseEnService_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles lst_MiseEnService.GotFocus
        On Error Resume Next
        lst_MiseEnService.Items.Clear()

        SQLCE.populateComboBox(Me.lst_MiseEnService, "select rtrim(lannee) as laffichage, id_annee as lavaleur from lst_annee order by lannee")
        lst_MiseEnService.Text = lemateriel.miseEnService
        lst_MiseEnService.DropDownStyle = ComboBoxStyle.DropDown

    End Sub

    ''' <summary>
    ''' Reloads the observation list for the chosen type, except while afficher is filling the form.
    ''' Split returns one empty string for empty text, so that case is caught by the check on
    ''' strResultat.
    ''' </summary>
    Private Sub lst_Type_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lst_Type.SelectedIndexChanged
        Dim strResultat As String

        Dim leMateriel_ As clsArticle

        If formLoading = False Then
            Dim lesResultats As String()
            lesResultats = Split(lst_Type.Text, ":")
            strResultat = lesResultats(0)
            If strResultat <> "" Then
                leMateriel_ = New clsArticle
                leMateriel_.charger(strResultat)
                ' The extra LIKE test lets art_code hold a pattern; for example, an art_code of
                ' "A%" matches the type "A12".
                SQLCE.populateComboBox(Me.lst_Obs, "select rtrim(libelle) as laffichage, id_libobs as lavaleur from lst_libelle_obs where rtrim(art_code)='" & sqlTexte(Trim(strResultat)) & "' or (rtrim(far_code)='" & sqlTexte(leMateriel_.farCode) & "' and art_code is null) or ('" & sqlTexte(Trim(strResultat)) & "' like rtrim(art_code)) order by libelle")

                lst_Obs.DropDownStyle = ComboBoxStyle.DropDown
                lst_Obs.Text = ""
            End If


        End If


    End Sub

    ''' <summary>
    ''' Loads the article list once, on the first focus while it is empty. With an operation
    ''' subfamily chosen, the text after ':' in its "label:id" entry filters on sfa_code. For
    ''' example, "Label:S1" gives "S1".
    ''' </summary>
    Private Sub lst_articles_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles lst_articles.GotFocus
        Dim code_metier As String
        Dim myMetier As clsMetier
        myMetier = New clsMetier
        myMetier.charger(ledossier.codeMetier)

        If lst_articles.Items.Count = 0 Then
            On Error Resume Next
            lst_articles.Items.Clear()
            If lst_codefamop.Text <> "" Then
                Dim lesMorceaux As String() = Split(lst_codefamop.Text, ":")
                code_metier = lesMorceaux(1)
                ' Articles read "label:code", the reverse of types, which is why but_Add takes the
                ' last part.
                SQLCE.populateComboBox(Me.lst_articles, "select rtrim(art.art_lib)+':'+rtrim(art.art_code) as laffichage, art.art_code as lavaleur from articles art where art.xxx_pdaop=1 and " & myMetier.getFarCode() & " and sfa_code='" & sqlTexte(Trim(code_metier)) & "' order by art.art_lib")
            Else
                SQLCE.populateComboBox(Me.lst_articles, "select rtrim(art.art_lib)+':'+rtrim(art.art_code) as laffichage, art.art_code as lavaleur from articles art where art.xxx_pdaop=1 and " & myMetier.getFarCode() & " order by art.art_lib")
            End If
            lst_articles.DropDownStyle = ComboBoxStyle.DropDown
        End If

    End Sub

    ''' <summary>
    ''' Checking the box records now as the last verification and clears any reason for not
    ''' verifying. Clearing the reason sets the index to -1, which the reason handler ignores.
    ''' </summary>
    Private Sub chk_verif_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles chk_verif.Click
        If chk_verif.Checked = True Then
            lemateriel.dateDerniereVerification = Now()
            lst_raisonnonverifie.SelectedIndex = -1
        End If
    End Sub

    ''' <summary>
    ''' Choosing a reason unchecks the verification box and puts the reason in front of the
    ''' observations. For example, reason "Absent" with observations "porte" gives "Absent porte".
    ''' Each pick adds the reason again.
    ''' </summary>
    Private Sub lst_raisonnonverifie_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lst_raisonnonverifie.SelectedIndexChanged
        If formLoading = False Then
            If lst_raisonnonverifie.SelectedIndex <> -1 Then
                chk_verif.Checked = False
                fld_observations.Text = Trim(lst_raisonnonverifie.Text) & " " & Trim(fld_observations.Text)
            End If
        End If
    End Sub

    Private Sub chk_verif_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chk_verif.CheckStateChanged
    End Sub

    ''' <summary>
    ''' Reloaded on every focus from the break sites already used at this client address, and then
    ''' shows the stored value.
    ''' </summary>
    Private Sub lst_SiteRupture_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles lst_SiteRupture.GotFocus
        On Error Resume Next
        lst_SiteRupture.Items.Clear()
        SQLCE.populateComboBox(Me.lst_SiteRupture, "select distinct rtrim(site_rupture),site_rupture as laffichage, 0 as lavaleur from bvlinvent where codeclient='" & sqlTexte(Trim(lemateriel.codeClient)) & "' and code_adresse='" & sqlTexte(Trim(lemateriel.codeAdresse)) & "' order by site_rupture")
        lst_SiteRupture.Text = lemateriel.siteRupture
        lst_SiteRupture.DropDownStyle = ComboBoxStyle.DropDown
    End Sub

    ''' <summary>
    ''' Copies the observations text to the clipboard.
    ''' </summary>
    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
        Clipboard.SetDataObject(fld_observations.Text)
    End Sub

    Private Sub PictureBox2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox2.Click
        Dim iData As IDataObject = Clipboard.GetDataObject()
        ' Collage de données de type texte
        If iData.GetDataPresent(DataFormats.Text) Then
            ' The pasted text replaces the observations instead of being added to them.
            fld_observations.Text = CStr(iData.GetData(DataFormats.Text))
        End If
    End Sub

    ''' <summary>
    ''' Adds the chosen observation line after the current text, with a space between them.
    ''' </summary>
    Private Sub Button1_Click_2(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        fld_observations.Text = fld_observations.Text & " " & lst_Obs.Text
    End Sub

    ''' <summary>
    ''' Reloads the type list filtered by the chosen type subfamily, whose id follows ':'. It does
    ''' nothing while the form is loading, because binding the subfamily list in initCategorieType
    ''' raises this event. An empty choice lists every type of the trade.
    ''' </summary>
    Private Sub lst_sfamille_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lst_sfamille.SelectedValueChanged
        Dim code_metier As String
        Dim myMetier As clsMetier
        myMetier = New clsMetier
        If formLoading Then
            Exit Sub
        End If
        myMetier.charger(ledossier.codeMetier)
        On Error Resume Next
        lst_Type.Items.Clear()
        If lst_sfamille.Text <> "" Then
            Dim lesMorceaux As String() = Split(lst_sfamille.Text, ":")
            code_metier = lesMorceaux(1)
            SQLCE.populateComboBox(Me.lst_Type, "select rtrim(art.art_code)+':'+rtrim(art.art_lib) as laffichage, art.art_code as lavaleur from articles art where art.xxx_pdatyp=1 and " & myMetier.getFarCode() & " and sfa_code='" & sqlTexte(Trim(code_metier)) & "' order by art.art_lib")
        Else
            SQLCE.populateComboBox(Me.lst_Type, "select rtrim(art.art_code)+':'+rtrim(art.art_lib) as laffichage, art.art_code as lavaleur from articles art where art.xxx_pdatyp=1 and " & myMetier.getFarCode() & " order by art.art_lib")
        End If
        Me.lst_Type.DropDownStyle = ComboBoxStyle.DropDown

    End Sub

    Private Sub lst_sfamille_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lst_sfamille.SelectedIndexChanged
    End Sub

    Private Sub lst_codeMetier_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    ''' <summary>
    ''' Reloads the article list filtered by the chosen operation subfamily, whose id follows ':'.
    ''' An empty choice lists every operation article of the trade. There is no formLoading check
    ''' here.
    ''' </summary>
    Private Sub lst_codefamop_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lst_codefamop.SelectedValueChanged
        Dim code_metier As String

        Dim myMetier As clsMetier
        myMetier = New clsMetier
        myMetier.charger(ledossier.codeMetier)
        On Error Resume Next
        lst_articles.Items.Clear()
        If lst_codefamop.Text <> "" Then
            Dim lesMorceaux As String() = Split(lst_codefamop.Text, ":")
            code_metier = lesMorceaux(1)
            SQLCE.populateComboBox(Me.lst_articles, "select rtrim(art.art_lib)+':'+rtrim(art.art_code) as laffichage, art.art_code as lavaleur from articles art where art.xxx_pdaop=1 and " & myMetier.getFarCode() & " and sfa_code='" & sqlTexte(Trim(code_metier)) & "' order by art.art_lib")
        Else
            SQLCE.populateComboBox(Me.lst_articles, "select rtrim(art.art_lib)+':'+rtrim(art.art_code) as laffichage, art.art_code as lavaleur from articles art where art.xxx_pdaop=1 and " & myMetier.getFarCode() & " order by art.art_lib")
        End If
        Me.lst_Type.DropDownStyle = ComboBoxStyle.DropDown
    End Sub

    ''' <summary>
    ''' Saves the item and, when it is not itself a component, opens a new frm_Materiel for a
    ''' component whose parent is this item's idLInvent. And evaluates both sides, so a component is
    ''' still saved.
    ''' </summary>
    Private Sub MenuItem2_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        If sauver() And Not lemateriel.estEnfant Then
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            fenNewComposant = New frm_Materiel
            MsgBox("test")
            fenNewComposant.afficher(0, True, ledossier.codeClient, ledossier.codeAdresse, fenAppelante_, 0, ledossier.idDossier, True, lemateriel.idLInvent)

            System.Windows.Forms.Cursor.Current = Cursors.Default
        End If
    End Sub
    ''' <summary>
    ''' Fills the type subfamily list (xxx_pdatyp=1) and the operation subfamily list (xxx_pdaop=1)
    ''' for code_metier 'EALVO'. Entries read "label:id".
    ''' </summary>
    Private Sub initCategorieType()
        On Error Resume Next
        lst_sfamille.Items.Clear()
        SQLCE.populateComboBox(lst_sfamille, "select rtrim(libelle)+':'+rtrim(id_sousfamille) as laffichage, id_sousfamille as lavaleur from lst_sfamille where xxx_pdatyp=1 and rtrim(code_metier)='EALVO' order by libelle")
        lst_sfamille.DropDownStyle = ComboBoxStyle.DropDown
        lst_codefamop.Items.Clear()
        SQLCE.populateComboBox(lst_codefamop, "select rtrim(libelle)+':'+rtrim(id_sousfamille) as laffichage, id_sousfamille as lavaleur from lst_sfamille where xxx_pdaop=1 and rtrim(code_metier)='EALVO' order by libelle")
        lst_codefamop.DropDownStyle = ComboBoxStyle.DropDown

    End Sub
    
    Private Sub lst_codefamop_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lst_codefamop.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Saves and reopens this same form empty for the next item. A component passes its
    ''' idMaterielParent, so the next item is another component of the same parent; otherwise the
    ''' next item stands alone.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If lemateriel.estEnfant Then
            If sauver() Then
                MsgBox("Matériel enregistré")
                initNew()
                ' initNew has set idMateriel to 0, so the reloaded grid is empty.
                grid_intervention_charge()
                estEnchainement = True
                afficher(0, True, codeClient, codeAdresse, fenAppelante_, rowIndex_, ledossier.idDossier, True, idMaterielParent)
            End If
        Else
            If sauver() Then
                MsgBox("Matériel enregistré")
                initNew()
                grid_intervention_charge()
                estEnchainement = True
                afficher(0, True, codeClient, codeAdresse, fenAppelante_, rowIndex_, ledossier.idDossier, False, 0)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Clears the fields that belong to one item and starts a fresh clsMateriel. It leaves the
    ''' building, place, brand and type untouched, so they carry over to the next item.
    ''' </summary>
    Private Sub initNew()
        lemateriel = New clsMateriel
        fld_CBar.Text = ""
        fld_numExt.Text = ""
        lst_MiseEnService.Text = Year(Now)
        fld_observations.Text = ""
        chk_verif.Checked = False
        lst_raisonnonverifie.Text = ""
        chk_ControleOK.Checked = False
        chk_devis.Checked = False
        idMateriel = 0
    End Sub
End Class
