''' <summary>
''' Shows and edits one equipment record held in lemateriel, loaded by id or created new, and
''' possibly a component under a parent record, together with the intervention lines (article code
''' and quantity) attached to it. A caller runs afficher, which loads the record and its dossier,
''' fills the combo boxes and shows the form; most other lists are filled lazily by GotFocus
''' handlers through SQLCE and dbShared. sauver copies the controls back into lemateriel and writes
''' it. The save buttons then either close the form and ask the calling frm_Materiels to reload its
''' row, or chain straight into a fresh entry. The formLoading flag is raised while afficher runs so
''' that change handlers skip their side effects when text is set by code.
''' </summary>
Public Class frm_MaterielSDH
    ''' <summary>
    ''' Key of the record on screen; grid_intervention_charge selects intervention rows by this
    ''' value, so it must hold the saved id before the grid is reloaded, as but_Add ensures after a
    ''' first save.
    ''' </summary>
    Public idMateriel As Long
    ''' <summary>
    ''' True until the record has been inserted; sauver picks sauverNouveau or sauver from it and
    ''' clears it after an insert so a later save updates the same record.
    ''' </summary>
    Public newMateriel As Boolean
    Public lemateriel As clsMateriel
    Public codeClient As String
    Public codeAdresse As String
    ''' <summary>
    ''' Calling list form; the save handlers call its computeRechargement with newMateriel,
    ''' idMateriel and rowIndex_ after this form has closed.
    ''' </summary>
    Public fenAppelante_ As frm_Materiels
    Public ledossier As New clsDossier
    ''' <summary>
    ''' Row of the caller's list, handed back through computeRechargement; component forms opened
    ''' from MenuItem2 get 0.
    ''' </summary>
    Public rowIndex_ As Long
    ''' <summary>
    ''' Raised for the whole of afficher and lowered on every exit from it, both Catch blocks
    ''' included; the change handlers that test it do nothing while it is True.
    ''' </summary>
    Public formLoading As Boolean
    ''' <summary>
    ''' True for a component of another record; new components copy their place fields from
    ''' lematerielparent and take its idUnique as idParent.
    ''' </summary>
    Public estEnfant As Boolean
    Public idMaterielParent As Long
    Public lematerielparent As New clsMateriel
    ''' <summary>
    ''' Second instance of this form, opened by MenuItem2_Click_1 to enter a component of the
    ''' current record.
    ''' </summary>
    Public fenNewComposant As frm_MaterielSDH

    ''' <summary>
    ''' Set True by Button2_Click just before it calls afficher again for the next record; afficher
    ''' sets it back to False.
    ''' </summary>
    Public estEnchainement As Boolean


    ''' <summary>
    ''' Loads the dossier, then either loads an existing record and seeds each combo with its stored
    ''' value, or prepares a new one with defaults, and finally shows the form with focus in the
    ''' barcode field. fenAppelante is only stored here for the save handlers. A SqlCeException or
    ''' any other exception is shown in a message box, and the form keeps whatever state it had
    ''' reached.
    ''' </summary>
    Public Sub afficher(ByVal vidMateriel As Long, ByVal vnewMateriel As Boolean, ByVal vcodeClient As String,
                        ByVal vcodeAdresse As String, ByRef fenAppelante As frm_Materiels, ByVal rowIndex As Long,
                        ByVal idDossier As Long, ByVal vestEnfant As Boolean, ByVal vidMaterielParent As Long)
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

            ' A fresh clsMateriel on each call, so nothing from a record shown before (Button2
            ' chaining calls afficher again) is carried over.
            lemateriel = New clsMateriel
            '
            ' la matériel existe
            '
            ledossier.charger(idDossier)

            If Not newMateriel Then
                lemateriel.charger(idMateriel)
                ' Records flagged as components show lbl_comp, as new components do further down.
                If lemateriel.estEnfant Then
                    lbl_comp.Visible = True
                End If
                ' pour pouvoir le sauver directement
                init_()
                ' Each list gets the stored value as its only item and becomes an editable
                ' DropDown. One item is exactly what the lst_Ref, lst_Techno and lst_Controle*
                ' GotFocus handlers test for (count 0 or 1), so their first focus replaces this
                ' single item with the full list.
                lst_Batiment.Items.Add(lemateriel.batiment)
                lst_Batiment.DropDownStyle = ComboBoxStyle.DropDown
                lst_Niveau.Items.Add(lemateriel.niveau)
                lst_Niveau.DropDownStyle = ComboBoxStyle.DropDown
                lst_localisation.Items.Add(lemateriel.localisation)
                lst_localisation.DropDownStyle = ComboBoxStyle.DropDown
                lst_marque.Items.Add(lemateriel.marque)
                lst_marque.DropDownStyle = ComboBoxStyle.DropDown
                lst_Ref.Items.Add(lemateriel.reference)
                lst_Ref.DropDownStyle = ComboBoxStyle.DropDown

                lst_Techno.Items.Add(lemateriel.technologie)
                lst_Techno.DropDownStyle = ComboBoxStyle.DropDown
                lst_ControleBatterie.Items.Add(lemateriel.controleSignalisationDefautBatterie)
                lst_ControleBatterie.DropDownStyle = ComboBoxStyle.DropDown
                lst_ControleSecteur.Items.Add(lemateriel.controleSignalisationDefautSecteur)
                lst_ControleSecteur.DropDownStyle = ComboBoxStyle.DropDown
                lst_ControleAlarme.Items.Add(lemateriel.controleSignalisationDefautAlarme)
                lst_ControleAlarme.DropDownStyle = ComboBoxStyle.DropDown
                lst_MiseEnService.Items.Add(lemateriel.miseEnService)
                lst_MiseEnService.DropDownStyle = ComboBoxStyle.DropDown
                ' site de rupture

                lst_SiteRupture.Items.Add(lemateriel.siteRupture)
                lst_SiteRupture.DropDownStyle = ComboBoxStyle.DropDown

                ' afficher_materiel then sets every box's text from lemateriel and reloads the
                ' intervention grid for idMateriel; the type list was already built by init_
                ' above.
                afficher_materiel()

                ' Observation phrases for this article code, plus those tied to the article's
                ' family code with no article code. The text is cleared so no phrase is
                ' preselected; Button1 appends the chosen one to the observations.
                If Not lemateriel.typeMateriel = "" Then
                    Dim larticle As New clsArticle
                    larticle.charger(lemateriel.typeMateriel)
                    SQLCE.populateComboBox(lst_Obs, "select rtrim(libelle) as laffichage, id_libobs as lavaleur from lst_libelle_obs where rtrim(art_code)='" & Replace(Trim(lemateriel.typeMateriel), "'", "''") & "' or (rtrim(far_code)='" & Replace(Trim(larticle.farCode), "'", "''") & "' and art_code is null)  order by libelle")
                    lst_Obs.DropDownStyle = ComboBoxStyle.DropDown

                    lst_Obs.Text = ""
                End If

            Else
                ' le matériel est nouveau

                ' gestion enfant
                If estEnfant Then
                    ' New component: linked to the parent through the parent's idUnique, and
                    ' building, level and location are copied from the parent when not blank, each
                    ' added as an item so the copied text also appears as a choice.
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

                ' The grid is built from idMateriel exactly as passed in by the caller.
                grid_intervention_charge()
                lemateriel.codeClient = vcodeClient
                lemateriel.codeAdresse = vcodeAdresse
                ' Defaults: the current year as commissioning year, the current time as last
                ' verification, and a fixed technician value.
                lemateriel.miseEnService = Year(Now())
                lst_MiseEnService.Text = Trim(CStr(Year(Now())))
                lemateriel.dateDerniereVerification = Now()
                lemateriel.nomTechnicien = "@NW"
                ' préchargement du niveau
                If Not estEnfant Then
                    lemateriel.niveau = "RDC"
                    lst_Niveau.Text = Trim(lemateriel.niveau)
                End If

                ' init_ runs after the defaults, so its type lookup compares against
                ' lemateriel.typeMateriel as set so far.
                init_()
                fld_observations.Text = ""
            End If

            estEnchainement = False
            Me.Show()

            ' Focus lands in the barcode field once the form is on screen.
            fld_CBar.Focus()

            formLoading = False
        Catch sqlce As Data.SqlServerCe.SqlCeException
            MessageBox.Show(sqlce.Message)
            formLoading = False
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            formLoading = False
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Closes the form, the shared database connection and the whole application; no Handles clause
    ''' ties it to a control here.
    ''' </summary>
    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
        dbShared.Close()
        Application.Exit()

    End Sub

    ''' <summary>
    ''' Closes without saving, so edits in the controls are dropped and the caller is not asked to
    ''' reload.
    ''' </summary>
    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Copies each field of lemateriel into its control, trimmed, and reloads the intervention
    ''' grid. Booleans go through IIf, so a box is ticked exactly when its field is True. The type
    ''' box gets the bare code; sauver splits on ':' and takes part 0, so a bare "F100" still yields
    ''' "F100".
    ''' </summary>
    Public Sub afficher_materiel()
        With lemateriel

            fld_numExt.Text = Trim(.numeroExtincteur.ToString)
            lst_Batiment.Text = Trim(.batiment)
            lst_Niveau.Text = Trim(.niveau)
            lst_localisation.Text = Trim(.localisation)
            lst_marque.Text = Trim(.marque)
            lst_MiseEnService.Text = Trim(.miseEnService.ToString)
            lst_Type.Text = Trim(.typeMateriel)
            fld_observations.Text = Trim(.observations)
            chk_verif.Checked = IIf(.verificationFaite, True, False)
            chk_ControleOK.Checked = IIf(.controleOK, True, False)
            lst_AmeneeAir.Text = Trim(.ameneeAirNaturelle)
            lst_ExtracFumee.Text = Trim(.extractionFumeeNaturelle)
            lst_raisonnonverifie.Text = Trim(.raisonNonVerification)
            lst_SiteRupture.Text = Trim(.siteRupture)


            lst_Ref.Text = Trim(.reference)


            lst_Techno.Text = Trim(.technologie)
            lst_ControleBatterie.Text = Trim(.controleSignalisationDefautBatterie)
            lst_ControleSecteur.Text = Trim(.controleSignalisationDefautSecteur)
            lst_ControleAlarme.Text = Trim(.controleSignalisationDefautAlarme)
            fld_CBar.Text = Trim(.codeBarre)
            chk_devis.Checked = IIf(.devisRemiseEnEtat, True, False)


            grid_intervention_charge()
        End With

    End Sub

    ''' <summary>
    ''' Fills the reason, air-inlet and smoke-extraction lists, the two sub-family lists through
    ''' initCategorieType, and rebuilds the type list when it holds 0 or 1 items. afficher calls it
    ''' on both the existing and the new path.
    ''' </summary>
    Public Sub init_()
        ' initialisation des comboboxes


        SQLCE.populateComboBox(lst_raisonnonverifie, "select rtrim(laraison) as laffichage, id_raison as lavaleur from lst_raison order by laraison")
        SQLCE.populateComboBoxManual(lst_AmeneeAir, "select rtrim(libelle) as laffichage, id_libelle as lavaleur from lst_libelle where rtrim(code_liste)='AMAIR' order by libelle")
        SQLCE.populateComboBoxManual(lst_ExtracFumee, "select rtrim(libelle) as laffichage, id_libelle as lavaleur from lst_libelle where rtrim(code_liste)='EXFUM' order by libelle")

        lst_raisonnonverifie.DropDownStyle = ComboBoxStyle.DropDown


        initCategorieType()

        Dim compteur As Long
        Dim bTrouve As Boolean
        Dim result As String

        ' The metier loaded here supplies getFarCode, an SQL condition string inserted after "and"
        ' in the type query.
        Dim lemdossier As New clsMetier
        lemdossier.charger("SDH")

        ' Type entries read "code:label" (art_code+':'+art_lib), the form sauver and
        ' lst_Type_SelectedIndexChanged split on ':'.
        If lst_Type.Items.Count = 1 Or lst_Type.Items.Count = 0 Then
            '
            'en cas de retour à l'application, la combo type n'est pas recalculer.
            'du fait que les types sont restricts uniquement au domaine du matériel.
            're-calcul uniquement si vide.
            '
            On Error Resume Next
            lst_Type.Items.Clear()
            Dim mycol As String
            Dim mychaine() As String
            mycol = "select rtrim(art.art_code)+':'+rtrim(art.art_lib) as laffichage, art.art_code as lavaleur from articles art where art.xxx_pdatyp=1 and " & lemdossier.getFarCode() & " order by art.art_code"
            SQLCE.populateComboBox(lst_Type, mycol)

            compteur = 0
            ' The loop compares the first space-separated word of the selected text with the
            ' stored type and ends on a match or once compteur reaches Items.Count; without a
            ' match the selection is cleared.
            mychaine = Split(lst_Type.SelectedText, " ")
            result = mychaine(0)
            Do Until Trim(result) = Trim(lemateriel.typeMateriel) Or compteur = lst_Type.Items.Count
                If Trim(result) = Trim(lemateriel.typeMateriel) Then

                    lst_Type.Text = lemateriel.typeMateriel
                    lst_Type.DropDownStyle = ComboBoxStyle.DropDownList
                    bTrouve = True
                End If
                compteur = compteur + 1
            Loop

            If Not bTrouve Then
                lst_Type.SelectedIndex = -1
            End If
        End If
    End Sub

    ''' <summary>
    ''' Save and close; the wait cursor covers the caller's reload, which is skipped when estEnfant
    ''' is True.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles but_sauver.Click
        If sauver() Then
            Me.Close()
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            If Not estEnfant Then
                fenAppelante_.computeRechargement(newMateriel, idMateriel, rowIndex_)
            End If
            System.Windows.Forms.Cursor.Current = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' Validates the type, copies every control into lemateriel and writes it; returns False
    ''' without writing when the type is blank or unknown. Example: type text "F100:Filter" gives
    ''' code "F100", which must load through clsArticle.charger, otherwise the user sees "Code type
    ''' incorrect !" and focus returns to the type box.
    ''' </summary>
    Public Function sauver() As Boolean


        ' récupération du code du type
        Dim larticle As New clsArticle
        ' modif
        Dim codeTypeSDH As String

        If lst_Type.Text <> "" Then
            Dim mytab() As String
            mytab = Split(lst_Type.Text, ":")
            codeTypeSDH = mytab(0)
            '
            'donc un code valide :
            '
            mytab = Split(lst_Type.Text, ":")
            If mytab.Count > 0 Then
                '

                codeTypeSDH = mytab(0)
                If Not larticle.charger(Trim(codeTypeSDH)) Then
                    MsgBox("Code type incorrect !")
                    lst_Type.Focus()
                    Return False
                End If
            Else
                MsgBox("Code type incorrect !")
                lst_Type.Focus()
                Return False
            End If

            ' Text values are stored as shown, untrimmed; afficher_materiel trims them on the way
            ' back.
            With lemateriel
                .numeroExtincteur = fld_numExt.Text
                .batiment = lst_Batiment.Text
                .niveau = lst_Niveau.Text
                .localisation = lst_localisation.Text
                .marque = lst_marque.Text
                .reference = lst_Ref.Text
                .technologie = lst_Techno.Text
                .controleSignalisationDefautBatterie = lst_ControleBatterie.Text
                .controleSignalisationDefautSecteur = lst_ControleSecteur.Text
                .controleSignalisationDefautAlarme = lst_ControleAlarme.Text

                ' An empty or non-numeric year is stored as 0.
                .miseEnService = If(IsNumeric(lst_MiseEnService.Text), CLng(lst_MiseEnService.Text), 0)

                .typeMateriel = codeTypeSDH


                .observations = fld_observations.Text
                .verificationFaite = chk_verif.Checked
                .raisonNonVerification = lst_raisonnonverifie.Text
                .codeBarre = fld_CBar.Text
                .siteRupture = lst_SiteRupture.Text
                ' estSDNC is set False on every save from this form.
                .estSDNC = False
                .controleOK = chk_ControleOK.Checked


                .ameneeAirNaturelle = lst_AmeneeAir.Text
                .extractionFumeeNaturelle = lst_ExtracFumee.Text


                .devisRemiseEnEtat = chk_devis.Checked
            End With

            ' After an insert newMateriel turns False, so a later save from but_Add, MenuItem2 or
            ' another button updates instead of inserting again.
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
    ''' Second save button: unlike but_sauver it asks the caller to reload even for a component.
    ''' </summary>
    Private Sub Button1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles but_sauver2.Click
        If sauver() Then

            Me.Close()
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            ' rajouter une ligne dans le grid

            fenAppelante_.computeRechargement(newMateriel, idMateriel, rowIndex_)
            System.Windows.Forms.Cursor.Current = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' Adds the chosen article as an intervention line with quantity 1. A new record is saved first
    ''' so lemateriel.idLInvent can serve as the line's parent id; idMateriel is updated as well
    ''' because the grid query reads it.
    ''' </summary>
    Private Sub but_Add_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles but_Add.Click
        '
        'sauvegarde du matériel = > sauver
        '
        If newMateriel Then
            If Not sauver() Then Exit Sub
            idMateriel = lemateriel.idLInvent
            newMateriel = False
        End If

        '
        'ajout d'un article
        '
        Dim elmtofintervention As New clsIntervention
        Dim articleAdded() As String


        ' A blank article box adds nothing.
        If Not Trim(lst_articles.Text) = "" Then
            articleAdded = Split(lst_articles.Text, ":")
            elmtofintervention.idMateriel = lemateriel.idLInvent
            ' Article entries read "label:code", so the code is the last part: "Filter:F100"
            ' gives "F100", and a typed text with no colon is taken as the code itself.
            elmtofintervention.codeArticle = articleAdded(UBound(articleAdded))
            elmtofintervention.quantite = 1
            elmtofintervention.sauverNouveau()
            grid_intervention_charge()
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the intervention grid: reads all rows for idMateriel, copies id, article code and
    ''' quantity into a three-column string table, and binds a read-only DataView with a table
    ''' style. The style's MappingName equals the table name "intervention", which is what makes the
    ''' grid apply these column settings. Errors are shown in a message box.
    ''' </summary>
    Public Sub grid_intervention_charge()
        Dim tableStyle As DataGridTableStyle
        Dim dv As DataView

        Dim cmd As SqlServerCe.SqlCeCommand
        Dim da As SqlServerCe.SqlCeDataAdapter
        Dim ds As DataSet
        Dim tab_equip As DataTable
        Dim elmt() As Object
        Dim i As Integer
        Dim sqlstr As String

        Dim id As DataGridTextBoxColumn
        Dim code As DataGridTextBoxColumn
        Dim qté As DataGridTextBoxColumn

        Try
            tab_equip = New DataTable("intervention")
            tab_equip.Columns.Add("Id", GetType(String))
            tab_equip.Columns.Add("Code", GetType(String))


            tab_equip.Columns.Add("Qté", GetType(String))

            ds = New DataSet

            ' idMateriel is a Long, so Trim turns it into its digits and the value needs no
            ' quoting.
            sqlstr = "select * from intervention where id_l_invent=" & Trim(idMateriel)
            cmd = dbShared.CreateCommand()
            cmd.CommandText = sqlstr
            da = New SqlServerCe.SqlCeDataAdapter(cmd)
            da.Fill(ds)

            ' One three-slot array is reused for every row; Rows.Add copies its values into a new
            ' row, so reuse leaves earlier rows unchanged.
            ReDim elmt(2)
            If ds.Tables(0).Rows.Count > 0 Then
                For i = 0 To ds.Tables(0).Rows.Count - 1
                    With ds.Tables(0)
                        elmt(0) = ds.Tables(0).Rows(i)("id_intervention")
                        elmt(1) = ds.Tables(0).Rows(i)("art_code")
                        elmt(2) = ds.Tables(0).Rows(i)("quantity")


                        tab_equip.Rows.Add(elmt)
                    End With
                Next i
            End If

            ' The view forbids edits, deletes and new rows; quantity changes go through the
            ' double-click InputBox and deletions through but_del, both of which write to the
            ' database and rebuild the grid.
            dv = New DataView(tab_equip)
            dv.AllowDelete = False
            dv.AllowEdit = False
            dv.AllowNew = False

            tableStyle = New DataGridTableStyle()
            Dim dvBindSource As New BindingSource()
            dvBindSource.DataSource = dv
            dvBindSource.DataMember = ""
            grid_intervention.DataSource = dv
            tableStyle.MappingName = "intervention"

            'Initialize the Id column
            id = New DataGridTextBoxColumn
            id.MappingName = "Id"
            id.HeaderText = "Id"
            ' Width 0 hides the id, but it stays column 0, which the double-click and delete
            ' handlers read to load the clsIntervention.
            id.Width = 0

            id.NullText = ""
            '-----------------------------------
            'Initialize the code
            '-----------------------------------
            code = New DataGridTextBoxColumn
            code.MappingName = "Code"
            code.HeaderText = "Code"
            code.Width = 200
            code.NullText = ""

            '-----------------------------------
            'Initialize the quantity column
            '-----------------------------------
            qté = New DataGridTextBoxColumn
            qté.MappingName = "Qté"
            qté.HeaderText = "Qté"
            qté.Width = 50
            qté.NullText = ""

            'Add the DataGridTextBoxColumns to the TableStyle
            tableStyle.GridColumnStyles.Add(id)

            tableStyle.GridColumnStyles.Add(code)
            tableStyle.GridColumnStyles.Add(qté)

            'The tablestyle is added to the DataGrid
            grid_intervention.TableStyles.Clear()
            ' Clearing first keeps exactly one style after repeated reloads.
            grid_intervention.TableStyles.Add(tableStyle)

        Catch sqlce As Data.SqlServerCe.SqlCeException
            MessageBox.Show(sqlce.Message)


        Catch ex As Exception
            MessageBox.Show(ex.Message)

        Finally

        End Try

    End Sub

    Private Sub grid_intervention_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grid_intervention.CurrentCellChanged
    End Sub

    ''' <summary>
    ''' Edits the quantity of the selected line: the hidden id in column 0 of the current row loads
    ''' the intervention. AndAlso stops at the first failed test, so an empty grid or no current row
    ''' never indexes the table.
    ''' </summary>
    Private Sub grid_intervention_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grid_intervention.DoubleClick
        Dim dv As New DataView
        Dim table As DataTable
        Dim val As String
        ' DataSource is the DataView set by grid_intervention_charge; Nothing means the grid was
        ' never loaded.
        dv = grid_intervention.DataSource
        If dv Is Nothing Then Exit Sub
        table = dv.ToTable
        Dim elmtofintervention As New clsIntervention
        If (Not (grid_intervention.CurrentRowIndex = -1) AndAlso table.Rows.Count > 0 AndAlso elmtofintervention.charger(table.Rows(Me.grid_intervention.CurrentRowIndex)(0))) Then
            val = InputBox("Quantité", "Modification de la quantité", elmtofintervention.quantite.ToString)
            ' An empty, cancelled or non-numeric answer leaves the quantity unchanged.
            If IsNumeric(val) Then
                elmtofintervention.quantite = val
                elmtofintervention.sauver()
                grid_intervention_charge()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Deletes the selected line through the same row lookup as the double-click handler, then
    ''' reloads the grid.
    ''' </summary>
    Private Sub but_del_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles but_del.Click
        Dim dv As New DataView
        Dim table As DataTable
        dv = grid_intervention.DataSource
        If dv Is Nothing Then Exit Sub
        table = dv.ToTable
        Dim elmtofintervention As New clsIntervention
        If (Not (grid_intervention.CurrentRowIndex = -1) AndAlso table.Rows.Count > 0 AndAlso elmtofintervention.charger(table.Rows(Me.grid_intervention.CurrentRowIndex)(0))) Then
            elmtofintervention.delete()
            grid_intervention_charge()
        End If
    End Sub

    ''' <summary>
    ''' Closes the splash form and ignores any exception from doing so.
    ''' </summary>
    Public Sub fermeSplash()
        Try
            frm_Splash.Close()
        Catch ex As Exception

        End Try
    End Sub



    ''' <summary>
    ''' Fills the building, location, level, brand, type and year lists, appending a numbered time
    ''' stamp to a local string before each step. Building and location choices are the distinct
    ''' values already recorded for this client and address.
    ''' </summary>
    Public Sub tempo()
        Dim chrono As String
        chrono = "1:" & Format(Now, "hh:mm:ss") & vbCrLf
        ' Single quotes in the client and address codes are doubled so a value containing one
        ' stays inside its SQL literal.
        SQLCE.populateComboBox(lst_Batiment, "select distinct rtrim(batiment) as laffichage, 0 as lavaleur,batiment from bvlinvent where codeclient='" & Replace(Trim(lemateriel.codeClient), "'", "''") & "' and code_adresse='" & Replace(Trim(lemateriel.codeAdresse), "'", "''") & "' order by batiment")
        lst_Batiment.DropDownStyle = ComboBoxStyle.DropDown

        chrono = chrono & "2:" & Format(Now, "hh:mm:ss") & vbCrLf
        SQLCE.populateComboBox(lst_localisation, "select distinct rtrim(localisation) as laffichage, 0 as lavaleur,localisation from bvlinvent where codeclient='" & Replace(Trim(lemateriel.codeClient), "'", "''") & "' and code_adresse='" & Replace(Trim(lemateriel.codeAdresse), "'", "''") & "' order by localisation")
        lst_localisation.DropDownStyle = ComboBoxStyle.DropDown


        chrono = chrono & "3:" & Format(Now, "hh:mm:ss") & vbCrLf
        SQLCE.populateComboBox(lst_Niveau, "select rtrim(leniveau) as laffichage, id_niveau as lavaleur from lst_niveau order by leniveau")
        lst_Niveau.DropDownStyle = ComboBoxStyle.DropDown


        chrono = chrono & "4:" & Format(Now, "hh:mm:ss") & vbCrLf
        SQLCE.populateComboBox(lst_marque, "select rtrim(lamarque) as laffichage, id_marque as lavaleur from lst_marque where rtrim(code_metier)='SDN' or rtrim(code_metier)='SDH' or rtrim(code_metier)='*' order by lamarque")
        lst_marque.DropDownStyle = ComboBoxStyle.DropDown


        chrono = chrono & "5:" & Format(Now, "hh:mm:ss") & vbCrLf
        SQLCE.populateComboBox(lst_Type, "select rtrim(letype) as laffichage, id_type as lavaleur from lst_type order by letype")
        lst_Type.DropDownStyle = ComboBoxStyle.DropDownList

        chrono = chrono & "6:" & Format(Now, "hh:mm:ss") & vbCrLf

        chrono = chrono & "7:" & Format(Now, "hh:mm:ss") & vbCrLf
        SQLCE.populateComboBox(lst_MiseEnService, "select rtrim(lannee) as laffichage, id_annee as lavaleur from lst_annee order by lannee")
        lst_MiseEnService.DropDownStyle = ComboBoxStyle.DropDown

        chrono = chrono & "8:" & Format(Now, "hh:mm:ss") & vbCrLf

    End Sub

    ''' <summary>
    ''' Refills buildings on each focus from the distinct buildings recorded for this client and
    ''' address.
    ''' </summary>
    Private Sub lst_Batiment_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles lst_Batiment.GotFocus
        On Error Resume Next
        Dim texte As String = lst_Batiment.Text
        lst_Batiment.Items.Clear()


        SQLCE.populateComboBox(lst_Batiment, "select distinct rtrim(batiment) as laffichage, 0 as lavaleur,batiment from bvlinvent where codeclient='" & Replace(Trim(lemateriel.codeClient), "'", "''") & "' and code_adresse='" & Replace(Trim(lemateriel.codeAdresse), "'", "''") & "' order by batiment")

        ' The text shown or typed is put back, so nothing typed and not yet saved is lost when the
        ' box regains focus. The other GotFocus handlers below do the same.
        lst_Batiment.Text = texte
        lst_Batiment.DropDownStyle = ComboBoxStyle.DropDown


    End Sub

    Private Sub lst_Batiment_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lst_Batiment.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Levels here are ordered by id_niveau, while tempo orders them by label.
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
    ''' Cleared once, then filled from two queries: locations already used at this client and
    ''' address, and the 'LOC' label list.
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

    Private Sub lst_localisation_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lst_localisation.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Refills brands from the 'MSDH' label list and sets the text to lemateriel.marque, the value
    ''' last loaded or saved, not to the text shown before focus.
    ''' </summary>
    Private Sub lst_marque_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles lst_marque.GotFocus
        On Error Resume Next
        lst_marque.Items.Clear()
        SQLCE.populateComboBox(lst_marque, "select rtrim(libelle) as laffichage, id_libelle as lavaleur from lst_libelle where rtrim(code_liste)='MSDH' order by libelle")

        lst_marque.Text = lemateriel.marque
        lst_marque.DropDownStyle = ComboBoxStyle.DropDown
    End Sub

    Private Sub lst_marque_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lst_marque.SelectedIndexChanged

    End Sub


    ''' <summary>
    ''' Same pattern for the year: the text returns to lemateriel.miseEnService.
    ''' </summary>
    Private Sub lst_MiseEnService_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles lst_MiseEnService.GotFocus
        On Error Resume Next
        lst_MiseEnService.Items.Clear()
        SQLCE.populateComboBox(lst_MiseEnService, "select rtrim(lannee) as laffichage, id_annee as lavaleur from lst_annee order by lannee")
        lst_MiseEnService.Text = lemateriel.miseEnService
        lst_MiseEnService.DropDownStyle = ComboBoxStyle.DropDown
    End Sub


    Private Sub lst_MiseEnService_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lst_MiseEnService.SelectedIndexChanged

    End Sub

    Private Sub lst_Type_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles lst_Type.GotFocus

    End Sub

    ''' <summary>
    ''' Rebuilds the observation list when the user picks a type. Example: "F100:Filter" gives code
    ''' "F100"; the list then holds phrases for art_code F100, phrases for the article's family code
    ''' with no art_code, and phrases whose art_code, read as a LIKE pattern, matches F100, such as
    ''' a stored "F%".
    ''' </summary>
    Private Sub lst_Type_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lst_Type.SelectedIndexChanged
        '
        ' construit la combo des observations possibles 
        Dim codeArtSDH As String
        If Not formLoading Then
            Dim mytab() As String
            mytab = Split(lst_Type.Text, ":")
            codeArtSDH = mytab(0)

            If Not codeArtSDH = "" Then
                Dim leart As New clsArticle
                leart.charger(codeArtSDH)
                SQLCE.populateComboBox(lst_Obs, "select rtrim(libelle) as laffichage, id_libobs as lavaleur from lst_libelle_obs where rtrim(art_code)='" & Replace(Trim(codeArtSDH), "'", "''") & "' or (rtrim(far_code)='" & Replace(leart.farCode, "'", "''") & "' and art_code is null) or ('" & Replace(Trim(codeArtSDH), "'", "''") & "' like rtrim(art_code))  order by libelle")
                lst_Obs.DropDownStyle = ComboBoxStyle.DropDown
                lst_Obs.Text = ""
            End If
        End If


    End Sub

    ''' <summary>
    ''' Fills the article list only while it is empty, so later focuses keep the list built here or
    ''' by lst_codefamop_SelectedValueChanged. Entries read "label:code", the form but_Add splits.
    ''' </summary>
    Private Sub lst_articles_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles lst_articles.GotFocus
        Dim unmetier As New clsMetier
        unmetier.charger(ledossier.codeMetier)

        If lst_articles.Items.Count = 0 Then
            On Error Resume Next
            lst_articles.Items.Clear()
            'QUANTITE

            If lst_codefamop.Text <> "" Then
                Dim mycodefam As String
                Dim mytab() As String
                ' Sub-family entries read "label:id", so index 1 is the id; "Pumps:12" gives "12".
                mytab = Split(lst_codefamop.Text, ":")
                mycodefam = mytab(1)
                SQLCE.populateComboBox(lst_articles, "select rtrim(art.art_lib)+':'+rtrim(art.art_code) as laffichage, art.art_code as lavaleur from articles art where art.xxx_pdaop=1 and " & unmetier.getFarCode() & " and sfa_code='" & Replace(Trim(mycodefam), "'", "''") & "' order by art.art_lib")
            Else
                SQLCE.populateComboBox(lst_articles, "select rtrim(art.art_lib)+':'+rtrim(art.art_code) as laffichage, art.art_code as lavaleur from articles art where art.xxx_pdaop=1 and " & unmetier.getFarCode() & " order by art.art_lib")
            End If

            lst_articles.DropDownStyle = ComboBoxStyle.DropDown
        End If


    End Sub

    ''' <summary>
    ''' Ticking the box stamps the verification time on lemateriel and clears any reason for
    ''' non-verification.
    ''' </summary>
    Private Sub chk_verif_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_verif.Click
        If chk_verif.Checked Then

            lemateriel.dateDerniereVerification = Now()
            '
            'on décoche :
            lst_raisonnonverifie.SelectedIndex = -1
        End If
        '
        'doivent contrer les items du combo vm.
        '
    End Sub

    ''' <summary>
    ''' Choosing a reason unticks the box and puts the reason in front of the observations: reason
    ''' "Locked" with observations "door shut" gives "Locked door shut". The SelectedIndex = -1 set
    ''' by chk_verif_Click also raises this event, and the -1 test makes it do nothing.
    ''' </summary>
    Private Sub lst_raisonnonverifie_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lst_raisonnonverifie.SelectedIndexChanged
        If Not formLoading Then
            If Not lst_raisonnonverifie.SelectedIndex = -1 Then
                chk_verif.Checked = False
                fld_observations.Text = Trim(lst_raisonnonverifie.Text) & " " & Trim(fld_observations.Text)
            End If
        End If
    End Sub

    Private Sub chk_verif_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chk_verif.CheckStateChanged

    End Sub


    ''' <summary>
    ''' Site list from the distinct sites already recorded at this client and address; the text
    ''' returns to lemateriel.siteRupture.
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
    ''' Copies the observations text to the clipboard.
    ''' </summary>
    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
        Dim data As String

        data = fld_observations.Text


        Clipboard.SetDataObject(data)
    End Sub

    ''' <summary>
    ''' Pastes clipboard text into the observations, replacing what was there; clipboard content
    ''' without text is ignored.
    ''' </summary>
    Private Sub PictureBox2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox2.Click
        Dim data As IDataObject = Clipboard.GetDataObject()
        If data.GetDataPresent(DataFormats.Text) Then

            fld_observations.Text = data.GetData(DataFormats.Text)


        End If
    End Sub


    Private Sub Button1_Click_3(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Filled only while it holds 0 or 1 items, the single stored value afficher adds; once the
    ''' full list is in place, later focuses leave the list and the typed text alone.
    ''' </summary>
    Private Sub lst_Ref_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles lst_Ref.GotFocus
        If lst_Ref.Items.Count = 1 Or lst_Ref.Items.Count = 0 Then
            On Error Resume Next
            lst_Ref.Items.Clear()
            SQLCE.populateComboBox(lst_Ref, "select rtrim(libelle) as laffichage, id_libelle as lavaleur from lst_libelle where rtrim(code_liste)='REFSDH' order by libelle")

            lst_Ref.Text = lemateriel.reference
            lst_Ref.DropDownStyle = ComboBoxStyle.DropDown
        End If
    End Sub

    ''' <summary>
    ''' Technology list, filled on the same 0-or-1 item test as the reference list.
    ''' </summary>
    Private Sub lst_Techno_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles lst_Techno.GotFocus
        If lst_Techno.Items.Count = 1 Or lst_Techno.Items.Count = 0 Then
            On Error Resume Next
            lst_Techno.Items.Clear()
            SQLCE.populateComboBox(lst_Techno, "select rtrim(libelle) as laffichage, id_libelle as lavaleur from lst_libelle where rtrim(code_liste)='TECHSDNC' order by libelle")

            lst_Techno.Text = lemateriel.technologie
            lst_Techno.DropDownStyle = ComboBoxStyle.DropDown
        End If
    End Sub

    ''' <summary>
    ''' Appends the selected observation phrase after a space.
    ''' </summary>
    Private Sub Button1_Click_2(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        fld_observations.Text = fld_observations.Text & " " & lst_Obs.Text
    End Sub

    ''' <summary>
    ''' Alarm, battery and mains boxes all draw on the same 'CSD' label list, each filled on first
    ''' focus under the same 0-or-1 item test.
    ''' </summary>
    Private Sub lst_ControleAlarme_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles lst_ControleAlarme.GotFocus
        If lst_ControleAlarme.Items.Count = 1 Or lst_ControleAlarme.Items.Count = 0 Then
            On Error Resume Next
            lst_ControleAlarme.Items.Clear()
            SQLCE.populateComboBox(lst_ControleAlarme, "select rtrim(libelle) as laffichage, 0 as lavaleur from lst_libelle where rtrim(code_liste)='CSD' order by libelle")

            lst_ControleAlarme.Text = lemateriel.controleSignalisationDefautAlarme
            lst_ControleAlarme.DropDownStyle = ComboBoxStyle.DropDown
        End If
    End Sub

    Private Sub lst_ControleBatterie_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles lst_ControleBatterie.GotFocus
        If lst_ControleBatterie.Items.Count = 1 Or lst_ControleBatterie.Items.Count = 0 Then
            On Error Resume Next
            lst_ControleBatterie.Items.Clear()
            SQLCE.populateComboBox(lst_ControleBatterie, "select rtrim(libelle) as laffichage, 0 as lavaleur from lst_libelle where rtrim(code_liste)='CSD' order by libelle")

            lst_ControleBatterie.Text = lemateriel.controleSignalisationDefautBatterie
            lst_ControleBatterie.DropDownStyle = ComboBoxStyle.DropDown
        End If
    End Sub

    Private Sub lst_ControleSecteur_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles lst_ControleSecteur.GotFocus
        If lst_ControleSecteur.Items.Count = 1 Or lst_ControleSecteur.Items.Count = 0 Then
            On Error Resume Next
            lst_ControleSecteur.Items.Clear()
            SQLCE.populateComboBox(lst_ControleSecteur, "select rtrim(libelle) as laffichage, 0 as lavaleur from lst_libelle where rtrim(code_liste)='CSD' order by libelle")

            lst_ControleSecteur.Text = lemateriel.controleSignalisationDefautSecteur
            lst_ControleSecteur.DropDownStyle = ComboBoxStyle.DropDown
        End If
    End Sub

    ''' <summary>
    ''' Choosing a sub-family rebuilds the type list with only that sub-family's types, or all types
    ''' when blank. Skipped while formLoading is True, so filling or setting lst_sfamille from code
    ''' leaves the type list alone.
    ''' </summary>
    Private Sub lst_sfamille_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lst_sfamille.SelectedValueChanged
        ' uniquement si changé
        Dim codefam As String

        Dim unmetier As New clsMetier
        If formLoading Then
            Exit Sub
        End If
        unmetier.charger(ledossier.codeMetier)

        On Error Resume Next
        lst_Type.Items.Clear()
        If lst_sfamille.Text <> "" Then
            Dim mytab() As String
            mytab = Split(lst_sfamille.Text, ":")
            codefam = mytab(1)
            SQLCE.populateComboBox(lst_Type, "select rtrim(art.art_code)+':'+rtrim(art.art_lib) as laffichage, art.art_code as lavaleur from articles art where art.xxx_pdatyp=1 and " & unmetier.getFarCode() & " and sfa_code='" & Replace(Trim(codefam), "'", "''") & "' order by art.art_lib")
        Else
            SQLCE.populateComboBox(lst_Type, "select rtrim(art.art_code)+':'+rtrim(art.art_lib) as laffichage, art.art_code as lavaleur from articles art where art.xxx_pdatyp=1 and " & unmetier.getFarCode() & " order by art.art_lib")
        End If

        lst_Type.DropDownStyle = ComboBoxStyle.DropDown



    End Sub

    ''' <summary>
    ''' Rebuilds the article list for the chosen sub-family, or all articles when blank; this
    ''' handler has no formLoading test.
    ''' </summary>
    Private Sub lst_codefamop_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lst_codefamop.SelectedValueChanged
        Dim codefam As String
        Dim unmetier As New clsMetier
        unmetier.charger(ledossier.codeMetier)

        On Error Resume Next
        lst_articles.Items.Clear()
        If lst_codefamop.Text <> "" Then
            Dim mytab() As String
            mytab = Split(lst_codefamop.Text, ":")
            codefam = mytab(1)
            SQLCE.populateComboBox(lst_articles, "select rtrim(art.art_lib)+':'+rtrim(art.art_code) as laffichage, art.art_code as lavaleur from articles art where art.xxx_pdaop=1 and " & unmetier.getFarCode() & " and sfa_code='" & Replace(Trim(codefam), "'", "''") & "' order by art.art_lib")
        Else
            SQLCE.populateComboBox(lst_articles, "select rtrim(art.art_lib)+':'+rtrim(art.art_code) as laffichage, art.art_code as lavaleur from articles art where art.xxx_pdaop=1 and " & unmetier.getFarCode() & " order by art.art_lib")
        End If

        lst_Type.DropDownStyle = ComboBoxStyle.DropDown
    End Sub


    ''' <summary>
    ''' Saves, and for a top-level record opens a second form for a new component whose parent is
    ''' this record (lemateriel.idLInvent), using the dossier's client and address. And evaluates
    ''' both operands, so sauver always runs first; nothing opens when the current record is itself
    ''' a component.
    ''' </summary>
    Private Sub MenuItem2_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        If sauver() And Not lemateriel.estEnfant Then

            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

            ' rajouter une ligne dans le grid

            fenNewComposant = New frm_MaterielSDH
            fenNewComposant.afficher(0, True, ledossier.codeClient, ledossier.codeAdresse, fenAppelante_, 0, ledossier.idDossier, True, lemateriel.idLInvent)
            System.Windows.Forms.Cursor.Current = Cursors.Default
        End If

    End Sub

#Region "besoin de modif"

    ''' <summary>
    ''' Fills both sub-family lists for the 'SDH' metier code: lst_sfamille from rows flagged
    ''' xxx_pdatyp, which filter types, and lst_codefamop from rows flagged xxx_pdaop, which filter
    ''' articles; each entry reads "label:id".
    ''' </summary>
    Private Sub initCategorieType()
        On Error Resume Next
        lst_sfamille.Items.Clear()

        SQLCE.populateComboBox(lst_sfamille, "select rtrim(libelle)+':'+rtrim(id_sousfamille) as laffichage, id_sousfamille as lavaleur from lst_sfamille where xxx_pdatyp=1 and rtrim(code_metier)='SDH' order by libelle")
        lst_sfamille.DropDownStyle = ComboBoxStyle.DropDown
        lst_codefamop.Items.Clear()
        SQLCE.populateComboBox(lst_codefamop, "select rtrim(libelle)+':'+rtrim(id_sousfamille) as laffichage, id_sousfamille as lavaleur from lst_sfamille where xxx_pdaop=1 and rtrim(code_metier)='SDH' order by libelle")
        lst_codefamop.DropDownStyle = ComboBoxStyle.DropDown

    End Sub

#End Region

    ''' <summary>
    ''' Save and continue: after a successful save the controls are reset and afficher starts a new
    ''' record for the same client and address, a sibling component under the same parent when the
    ''' current record is a component, otherwise a new top-level record.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If lemateriel.estEnfant Then
            ' enregistrement 
            If sauver() Then
                MsgBox("Matériel enregistré")

                initNew()
                grid_intervention_charge()
                estEnchainement = True
                Call afficher(0, True, codeClient, codeAdresse, fenAppelante_, rowIndex_, ledossier.idDossier, True, idMaterielParent)


            End If
        Else

            If sauver() Then
                MsgBox("Matériel enregistré")
                initNew()
                grid_intervention_charge()
                estEnchainement = True
                Call afficher(0, True, codeClient, codeAdresse, fenAppelante_, rowIndex_, ledossier.idDossier, False, 0)

            End If
        End If

    End Sub

    ''' <summary>
    ''' Resets the per-item fields and gives lemateriel a new object; the building, level, location,
    ''' brand, reference and type boxes keep their text here.
    ''' </summary>
    Private Sub initNew()
        lemateriel = New clsMateriel
        fld_CBar.Text = ""
        fld_numExt.Text = ""
        lst_MiseEnService.Text = CStr(Year(Now()))
        fld_observations.Text = ""

        chk_verif.Checked = False
        lst_raisonnonverifie.Text = ""

        chk_ControleOK.Checked = False

        chk_devis.Checked = False
    End Sub

End Class
