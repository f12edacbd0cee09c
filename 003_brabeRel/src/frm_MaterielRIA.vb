' Edits one equipment record held in a clsMateriel and returns to the frm_Materiels list that
' opened it. afficher either loads an existing record or prepares a new one, possibly as a
' component of a parent record, and fills the combo boxes through SQLCE.populateComboBox. sauver
' checks the inputs, copies every control back into lemateriel and saves it, and the save buttons
' then ask the calling list to reload. The interventions grid lists rows from the intervention
' table for idMateriel, and every add, quantity change or delete rewrites the database and
' rebuilds the grid. While afficher runs, formLoading is True so that change handlers do nothing,
' and most lists are refilled each time their box gets focus.
Option Explicit On 
Imports System.Data.SqlServerCe
Imports OpenNETCF.WindowsCE

Partial Public Class frm_MaterielRIA
    ''' <summary>
    ''' Record id used by the interventions grid query and passed back to the calling list. For a
    ''' new record it is set from idLInvent once but_Add_Click has saved the record silently.
    ''' </summary>
    Public idMateriel As Long
    ''' <summary>
    ''' Chooses between lemateriel.sauverNouveau and lemateriel.sauver in sauver. It is cleared
    ''' after the first save of a new record, so any later save from the same window updates that
    ''' record.
    ''' </summary>
    Public newMateriel As Boolean
    Public lemateriel As clsMateriel
    Public codeClient As String
    Public codeAdresse As String
    ''' <summary>
    ''' The list window whose computeRechargement is called after a successful save and close. It is
    ''' passed on unchanged to component windows and to chained entries.
    ''' </summary>
    Public fenAppelante_ As frm_Materiels
    Public ledossier As New clsDossier
    Public rowIndex_ As Long
    ''' <summary>
    ''' True while afficher fills the controls. The lst_Type, lst_raisonnonverifie,
    ''' lst_riaplusdefavorise, lst_riaerp and lst_sfamille handlers test it, so filling the boxes
    ''' does not reload lists or prefix observations. It must be reset on every exit from afficher,
    ''' which is why both Catch blocks clear it.
    ''' </summary>
    Public formLoading As Boolean
   
    ''' <summary>
    ''' True when a new record is being entered as a component of idMaterielParent. It controls
    ''' whether location fields are copied from the parent and whether the default level is applied.
    ''' </summary>
    Public estEnfant As Boolean
    Public idMaterielParent As Long
    ''' <summary>
    ''' Loaded only for a new component. Its idUnique becomes lemateriel.idParent, and its non-blank
    ''' building, level and location become the starting values.
    ''' </summary>
    Public lematerielparent As New clsMateriel
    ''' <summary>
    ''' Second instance of this form opened by MenuItem2_Click_1 to enter a component of the current
    ''' record.
    ''' </summary>
    Public fenNewComposant As frm_MaterielRIA
    ''' <summary>
    ''' Set True by Button3_Click just before it calls afficher again; afficher sets it back to
    ''' False near its end.
    ''' </summary>
    Public estEnchainement As Boolean

    ''' <summary>
    ''' Doubles each single quote so a value can sit inside a quoted SQL literal; for example,
    ''' l'entrée becomes l''entrée.
    ''' </summary>
    Private Function sqlTexte(ByVal valeur As String) As String
        Return Replace(valeur, "'", "''")
    End Function

    ''' <summary>
    ''' Main entry point: it stores the context, then takes one of two branches. An existing record
    ''' is loaded and shown. A new record gets defaults, and parent values when it is a component.
    ''' formLoading is set first so that change events raised while controls fill are ignored. At
    ''' the end the form is shown and the RIA fields' visibility is worked out from the type code.
    ''' </summary>
    Sub afficher(ByVal vidMateriel As Long, ByVal vnewMateriel As Boolean, ByVal vcodeClient As String, ByVal vcodeAdresse As String, ByRef fenAppelante As frm_Materiels, ByVal rowIndex As Long, ByVal idDossier As Long, ByVal vestEnfant As Boolean, ByVal vidMaterielParent As Long)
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
            ' The folder is loaded before anything else because its codeMetier is read later by
            ' estRIA and by several GotFocus handlers.
            ledossier.charger(idDossier)

            If Not vnewMateriel = True Then
                ' Must come before init_, which compares the type list against
                ' lemateriel.typeMateriel.
                lemateriel.charger(idMateriel)
                If lemateriel.estEnfant = True Then
                    lbl_comp.Visible = True
                End If
                init_()
                ' Each stored value is added as a single item so the DropDown box can show it at
                ' once. The full list is loaded only when the box gets focus.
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

                ' The observation list is filled only when the record has a type. It holds labels
                ' for that exact article code, plus labels for the article's family that have no
                ' article code. The text is then blanked so no observation is preselected.
                If Not lemateriel.typeMateriel = "" Then
                    Dim larticle As New clsArticle
                    larticle.charger(lemateriel.typeMateriel)
                    SQLCE.populateComboBox(lst_Obs, "select rtrim(libelle) as laffichage, id_libobs as lavaleur from lst_libelle_obs where rtrim(art_code)='" & sqlTexte(Trim(lemateriel.typeMateriel)) & "' or (rtrim(far_code)='" & sqlTexte(Trim(larticle.farCode)) & "' and art_code is null)  order by libelle")
                    lst_Obs.DropDownStyle = ComboBoxStyle.DropDown
                    lst_Obs.Text = ""

                End If

            Else
                ' A new component takes its parent link and any non-blank building, level and
                ' location from the parent record.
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

                ' For a new record the grid is loaded with whatever id the caller passed, which is
                ' 0 in this form's own calls.
                grid_intervention_charge()
                lemateriel.codeClient = vcodeClient
                lemateriel.codeAdresse = vcodeAdresse
                ' A new record starts with the current year in service and the current time as its
                ' last verification date.
                lemateriel.miseEnService = Year(Now)
                lst_MiseEnService.Text = Trim(Year(Now))
                lemateriel.dateDerniereVerification = Now

                lemateriel.nomTechnicien = "@NW"
                ' Only top-level equipment gets the default level. A component keeps the level
                ' copied from its parent above.
                If estEnfant = False Then
                    lemateriel.niveau = "RDC"
                    lst_Niveau.Text = Trim(lemateriel.niveau)
                End If

                ' For a new record typeMateriel is still empty, so init_ finds no matching type
                ' and clears the type selection.
                init_()

                fld_observations.Text = ""
            End If
            estEnchainement = False
            Me.Show()
            fld_CBar.Focus()
            ' formLoading is cleared before recomputing RIA visibility from the type code (before ":").
            formLoading = False
            actualiseAffichageRIA(estRIA(Split(lst_Type.Text, ":")(0)))

        Catch ex As SqlCeException
            MessageBox.Show(ex.Message)
            formLoading = False
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            formLoading = False
        Finally

        End Try
    End Sub

    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
        SQLCE.dbShared.Close()
        Application.Exit()

    End Sub

   
    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
        Me.Close()

    End Sub
    ''' <summary>
    ''' Copies every property of lemateriel into its control, trimming text values. Runs while
    ''' formLoading is True, so setting these controls does not trigger the reload handlers.
    ''' </summary>
    Sub afficher_materiel()
        With lemateriel
            fld_numExt.Text = Trim(.numeroExtincteur.ToString)
            lst_Batiment.Text = Trim(.batiment)
            lst_Niveau.Text = Trim(.niveau)
            lst_localisation.Text = Trim(.localisation)
            lst_marque.Text = Trim(.marque)

            
            lst_MiseEnService.Text = Trim(.miseEnService.ToString)
            
            lst_Type.Text = Trim(.typeMateriel)
            fld_observations.Text = Trim(.observations)
            ' IIf turns each stored flag into the checkbox state; for example, verificationFaite
            ' False leaves chk_verif unchecked.
            chk_verif.Checked = IIf(.verificationFaite = True, True, False)
            lst_raisonnonverifie.Text = Trim(.raisonNonVerification)
            lst_SiteRupture.Text = Trim(.siteRupture)
            lst_riaplusdefavorise.Text = Trim(.riaplusdefavorise)
            lst_riamanopresent.Text = Trim(.riamanopresent)
            lst_riaerp.Text = Trim(.riaerp)
            fld_riasecondteste.Text = Trim(.riasecondteste)
            fld_CBar.Text = Trim(.codeBarre)
            chk_ControleOK.Checked = IIf(.controleOK = True, True, False)
            chk_devis.Checked = IIf(.devisRemiseEnEtat = True, True, False)
            ' Called after lst_riaplusdefavorise and lst_riaerp have been filled, so the dependent
            ' fields are shown or hidden from the loaded values and not from blanks.
            actualiseAffichageRIA(estRIA(.typeMateriel))
            lst_PStatique.Text = Trim(.pressionStatique)
            lst_PDyn.Text = Trim(.pressionDynamique)
            lst_riatype.Text = Trim(.riaType)
            chk_riadif.Checked = IIf(.riaDiffuseur = True, True, False)
            chk_riatuyau.Checked = IIf(.riaTuyau = True, True, False)
            chk_riavanne.Checked = IIf(.riaVanne = True, True, False)
            lst_riaaxe.Text = Trim(.riaAxe)
            lst_riamano.Text = Trim(.riaMano)
            lst_pressionsimultanee.Text = Trim(.pressionSimultane)
            chk_riapressionnm.Checked = IIf(.riaPressionNonMesurable = True, True, False)
            ' Refreshes the interventions for idMateriel, which afficher has already set.
            grid_intervention_charge()
        End With
    End Sub
    ''' <summary>
    ''' Fills the fixed O/N style lists, the lists read from database tables and the category lists.
    ''' The type list is then rebuilt only when it has at most one entry, that is, the single stored
    ''' value or nothing.
    ''' </summary>
    Sub init_()

        'init liste oui/non
        lst_riaplusdefavorise.Items.Add("O")
        lst_riaplusdefavorise.Items.Add("N")

        lst_riamanopresent.Items.Add("O")
        lst_riamanopresent.Items.Add("N")


        lst_riaerp.Items.Add("O")
        lst_riaerp.Items.Add("N")

        lst_riatype.Items.Add("Fixe")
        lst_riatype.Items.Add("Pivotant")

        lst_riaaxe.Items.Add("O")
        lst_riaaxe.Items.Add("Fuite")

        lst_riamano.Items.Add("O")
        lst_riamano.Items.Add("N")
        lst_riamano.Items.Add("SO")


        
        ' Reasons for not verifying come from lst_raison. Choosing one triggers
        ' lst_raisonnonverifie_SelectedIndexChanged once loading is over.
        SQLCE.populateComboBox(lst_raisonnonverifie, "select rtrim(laraison) as laffichage, id_raison as lavaleur from lst_raison order by laraison")
        lst_raisonnonverifie.DropDownStyle = ComboBoxStyle.DropDown


        
        ' The three pressure lists read lst_libelle rows selected by their code_liste value.
        SQLCE.populateComboBoxManual(lst_PStatique, "select rtrim(libelle) as laffichage, id_libelle as lavaleur from lst_libelle where rtrim(code_liste)='PSTATIQUE'")
        SQLCE.populateComboBoxManual(lst_PDyn, "select rtrim(libelle) as laffichage, id_libelle as lavaleur from lst_libelle where rtrim(code_liste)='PDYN'")
        SQLCE.populateComboBoxManual(lst_pressionsimultanee, "select rtrim(libelle) as laffichage, id_libelle as lavaleur from lst_libelle where rtrim(code_liste)='PSIM'")

        initCategorieType()

        Dim farCode As String
        Dim lemetier As New clsMetier
        ' The type list is always filtered with the farCode clause of metier "RIA", whatever the
        ' folder's own metier is.
        lemetier.charger("RIA")
        If lst_Type.Items.Count = 1 Or lst_Type.Items.Count = 0 Then

            'Chargement du type en fonction des codes d'opérations possibles
            On Error Resume Next

            Dim existe As Boolean
            lst_Type.Items.Clear()
            ' Each entry is displayed as "code:label", so Split on ":" and taking element 0 gives
            ' back the article code. For example, "A12:Some label" gives "A12", which sauver,
            ' estRIA and lst_Type_SelectedIndexChanged rely on.
            Dim sql As String = "select rtrim(art.art_code)+':'+rtrim(art.art_lib) as laffichage, art.art_code as lavaleur from articles art where art.xxx_pdatyp=1 and " & lemetier.getFarCode & " order by art.art_code"
            SQLCE.populateComboBox(lst_Type, sql)
            Dim i As Long = 0
            Dim iArticle() As String = Split(lst_Type.SelectedText, " ")
            farCode = iArticle(0)
            Do Until Trim(farCode) = Trim(lemateriel.typeMateriel) Or i = lst_Type.Items.Count

                If Trim(farCode) = Trim(lemateriel.typeMateriel) Then
                    lst_Type.Text = lemateriel.typeMateriel
                    lst_Type.DropDownStyle = ComboBoxStyle.DropDownList
                    existe = True
                End If
                i = i + 1
            Loop
            ' When the stored type was not matched, the selection is cleared so no type is shown.
            If Not existe Then lst_Type.SelectedIndex = -1

        End If


    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If sauver() = True Then
            Me.Close()
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            fenAppelante_.computeRechargement(newMateriel, idMateriel, rowIndex_)
            System.Windows.Forms.Cursor.Current = Cursors.Default
        End If
    End Sub
    ''' <summary>
    ''' Returns True only after lemateriel has been saved. The type is always required and must load
    ''' as an article. With silentMode True, the checks that show messages for pressures and RIA
    ''' fields are skipped, which lets but_Add_Click save a partly filled new record.
    ''' </summary>
    Function sauver(Optional ByVal silentMode As Boolean = False) As Boolean
        Dim farCode As String
        Dim lArticle As New clsArticle
        If Not silentMode = True Then
            ' When chk_riapressionnm is ticked, both pressure fields may stay blank.
            If chk_riapressionnm.Checked = False Then
                If Trim(lst_PStatique.Text) = "" Then
                    MsgBox("Vous devez préciser la pression statique")
                    Return False
                End If
                If Trim(lst_PDyn.Text) = "" Then
                    MsgBox("Vous devez préciser la pression dynamique")
                    Return False
                End If

            End If
        End If
        If Not lst_Type.Text = "" Then
            Dim separateur As String() = Split(lst_Type.Text, ":")
            farCode = separateur(0)
            ' Extra rules apply only when the type counts as RIA. Both O/N lists must be answered.
            ' If the first answer is "O", the pressure-gauge list must be answered too, and if the
            ' ERP answer is "O", the second-tested field must not be blank. For example,
            ' plusdefavorise "O" with riamanopresent blank shows a message and returns False.
            If estRIA(farCode) = True Then
                If Not silentMode = True Then
                    If Not Trim(lst_riaplusdefavorise.Text) = "O" And Not Trim(lst_riaplusdefavorise.Text) = "N" Then
                        MsgBox("Renseignez RIA le + défavorisé !")
                        Return False
                    End If

                    If Not Trim(lst_riaerp.Text) = "O" And Not Trim(lst_riaerp.Text) = "N" Then
                        MsgBox("Renseignez ERP !")
                        Return False
                    End If

                    If Trim(lst_riaplusdefavorise.Text) = "O" And Not Trim(lst_riamanopresent.Text) = "O" And Not Trim(lst_riamanopresent.Text) = "N" Then
                        MsgBox("Renseignez Mano présent !")
                        Return False
                    End If

                    If Trim(lst_riaerp.Text) = "O" And Trim(fld_riasecondteste.Text) = "" Then
                        MsgBox("Renseignez second RIA testé !")
                        Return False
                    End If
                   
                End If
            End If


            separateur = Split(lst_Type.Text, ":")
            If separateur.Count > 0 Then
                farCode = separateur(0)
                ' The article is looked up by its trimmed code. If it cannot be loaded, focus goes
                ' back to the type list and nothing is saved.
                If lArticle.charger(Trim(farCode)) = True Then
                Else
                    MsgBox("Code type incorrect !")
                    lst_Type.Focus()
                    Return False
                End If
            Else
                MsgBox("Code type incorrect !")
                lst_Type.Focus()
                Return False
            End If


            With lemateriel
                .numeroExtincteur = fld_numExt.Text
                .batiment = lst_Batiment.Text
                .niveau = lst_Niveau.Text
                .localisation = lst_localisation.Text
                .marque = lst_marque.Text
                ' An empty or non-numeric year is stored as 0.
                .miseEnService = If(IsNumeric(lst_MiseEnService.Text), CLng(lst_MiseEnService.Text), 0)
                ' Only the code part before ":" is stored, not the displayed label.
                .typeMateriel = farCode
                .observations = fld_observations.Text
                .verificationFaite = chk_verif.Checked
                .controleOK = chk_ControleOK.Checked
                .raisonNonVerification = lst_raisonnonverifie.Text
                .codeBarre = fld_CBar.Text
                .siteRupture = lst_SiteRupture.Text
                .riaplusdefavorise = lst_riaplusdefavorise.Text
                .riamanopresent = lst_riamanopresent.Text
                .riaerp = lst_riaerp.Text
                .riasecondteste = fld_riasecondteste.Text
                .devisRemiseEnEtat = chk_devis.Checked
                .pressionStatique = lst_PStatique.Text
                .pressionDynamique = lst_PDyn.Text
                .riaType = lst_riatype.Text
                .riaDiffuseur = chk_riadif.Checked
                .riaTuyau = chk_riatuyau.Checked
                .riaVanne = chk_riavanne.Checked
                .riaAxe = lst_riaaxe.Text
                .riaMano = lst_riamano.Text
                .pressionSimultane = lst_pressionsimultanee.Text
                .riaPressionNonMesurable = chk_riapressionnm.Checked
            End With


            ' An existing record is updated. A new one is inserted once, and newMateriel is then
            ' cleared so the next save updates it.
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
    ''' Closes only when sauver succeeded. The calling list then reloads with newMateriel,
    ''' idMateriel and the original row index, with the wait cursor shown while it does.
    ''' </summary>
    Private Sub Button1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles but_sauver2.Click
        If sauver() = True Then
            Me.Close()
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            fenAppelante_.computeRechargement(newMateriel, idMateriel, rowIndex_)
            System.Windows.Forms.Cursor.Current = Cursors.Default
        End If


    End Sub

    ''' <summary>
    ''' An operation needs the equipment id, so a new record is first saved silently to obtain
    ''' idLInvent. The operation text is "label:code", and its last part is the article code, e.g.
    ''' "Libellé:XYZ" gives "XYZ". Quantity starts at 1 and is changed by double-clicking the grid.
    ''' </summary>
    Private Sub but_Add_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles but_Add.Click
        If newMateriel = True Then
            If Not sauver(True) Then Exit Sub
            idMateriel = lemateriel.idLInvent
            newMateriel = False

        End If
        Dim libelle() As String

        Dim lintervention As New clsIntervention
        ' Nothing is added when no article is chosen; a new record may still have been saved just
        ' above.
        If Not Trim(lst_articles.Text) = "" Then


            libelle = Split(lst_articles.Text, ":")
            lintervention.idMateriel = lemateriel.idLInvent
            lintervention.codeArticle = libelle(UBound(libelle))
            lintervention.quantite = 1
            lintervention.sauverNouveau()
            grid_intervention_charge()

        End If
    End Sub

    ''' <summary>
    ''' Builds a three-column string table (Id, Code, Qté) from the intervention rows of idMateriel
    ''' and binds a read-only DataView of it to the grid. Any error is shown in a message box, and
    ''' the grid then keeps whatever it held before.
    ''' </summary>
    Sub grid_intervention_charge()
        Try

            Dim sql As String
            Dim cmd As SqlCeCommand
            Dim col_id As DataGridTextBoxColumn
            Dim col_code As DataGridTextBoxColumn
            Dim col_quantite As DataGridTextBoxColumn
            Dim tableStyle As DataGridTableStyle
            Dim unDs As DataSet
            Dim leDT As DataTable
            Dim lView As DataView
            Dim adapter As SqlCeDataAdapter
            Dim bindSource As BindingSource
            leDT = New DataTable("intervention")
            leDT.Columns.Add("Id", Type.GetType("System.String"))
            leDT.Columns.Add("Code", Type.GetType("System.String"))
            leDT.Columns.Add("Qté", Type.GetType("System.String"))
            unDs = New DataSet

            ' Trim turns the Long id into text for the query; for example, 42 gives "... where
            ' id_l_invent=42".
            sql = "select * from intervention where id_l_invent=" & Trim(idMateriel)


            cmd = SQLCE.dbShared.CreateCommand
            cmd.CommandText = sql
            adapter = New SqlCeDataAdapter(cmd)
            adapter.Fill(unDs)
            ' One array is reused for every row; Rows.Add copies its values into a new DataRow
            ' each time.
            Dim nouvelle_ligne(2) As Object
            If unDs.Tables(0).Rows.Count > 0 Then
                For i As Integer = 0 To unDs.Tables(0).Rows.Count - 1
                    With unDs.Tables(0)
                        nouvelle_ligne(0) = unDs.Tables(0).Rows(i).Item("id_intervention")
                        nouvelle_ligne(1) = unDs.Tables(0).Rows(i).Item("art_code")
                        nouvelle_ligne(2) = unDs.Tables(0).Rows(i).Item("quantity")
                        leDT.Rows.Add(nouvelle_ligne)
                    End With
                Next
            End If
            lView = New DataView(leDT)
            lView.AllowDelete = False
            lView.AllowEdit = False
            lView.AllowNew = False

            tableStyle = New DataGridTableStyle
            bindSource = New BindingSource
            bindSource.DataSource = lView
            bindSource.DataMember = ""
            grid_intervention.DataSource = lView
            ' Must equal the DataTable name "intervention", or the grid will not apply the column
            ' style.
            tableStyle.MappingName = "intervention"

            col_id = New System.Windows.Forms.DataGridTextBoxColumn
            col_id.MappingName = "Id"
            col_id.HeaderText = "Id"
            ' Width 0 hides the Id column but keeps it as column 0, which the double-click and
            ' delete handlers read to find the intervention.
            col_id.Width = 0
            col_id.NullText = ""

            col_code = New System.Windows.Forms.DataGridTextBoxColumn
            col_code.MappingName = "Code"
            col_code.HeaderText = "Code"
            col_code.Width = 200
            col_code.NullText = ""

            col_quantite = New System.Windows.Forms.DataGridTextBoxColumn
            col_quantite.MappingName = "Qté"
            col_quantite.HeaderText = "Qté"
            col_quantite.Width = 50
            col_quantite.NullText = ""

            tableStyle.GridColumnStyles.Add(col_id)
            tableStyle.GridColumnStyles.Add(col_code)
            tableStyle.GridColumnStyles.Add(col_quantite)
            ' Styles are cleared before the new one is added, so repeated reloads leave a single
            ' style on the grid.
            grid_intervention.TableStyles.Clear()
            grid_intervention.TableStyles.Add(tableStyle)

        Catch ex As SqlCeException
            MessageBox.Show(ex.Message)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            
        End Try
    End Sub

    Private Sub grid_intervention_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grid_intervention.CurrentCellChanged

    End Sub

    ''' <summary>
    ''' Changes the quantity of the selected intervention. The grid's view is copied to a table, and
    ''' CurrentRowIndex picks the row whose hidden Id (column 0) is used to load the
    ''' clsIntervention. The new value is saved only when InputBox returns a number, so cancelling
    ''' or typing text leaves it unchanged.
    ''' </summary>
    Private Sub grid_intervention_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grid_intervention.DoubleClick
       

        Dim ladata As New DataView
        Dim table As DataTable
        ladata = grid_intervention.DataSource
        table = ladata.ToTable()

        Dim lintervention As New clsIntervention

        If Not grid_intervention.CurrentRowIndex = -1 AndAlso table.Rows.Count > 0 Then

            If lintervention.charger(table.Rows(grid_intervention.CurrentRowIndex).Item(0)) = True Then
                Dim qte As String = InputBox("Quantité", "Modification de la quantité", lintervention.quantite.ToString)
                If IsNumeric(qte) Then
                    lintervention.quantite = qte
                    lintervention.sauver()
                    grid_intervention_charge()
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Deletes the intervention in the selected grid row, found by its hidden Id in column 0 as in
    ''' the double-click handler, then rebuilds the grid. Nothing happens when no row is selected or
    ''' the grid is empty.
    ''' </summary>
    Private Sub but_del_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles but_del.Click


        Dim ladata As New DataView
        Dim table As DataTable
        ladata = grid_intervention.DataSource
        table = ladata.ToTable()

        Dim lintervention As New clsIntervention

        If Not grid_intervention.CurrentRowIndex = -1 AndAlso table.Rows.Count > 0 Then

            If lintervention.charger(table.Rows(grid_intervention.CurrentRowIndex).Item(0)) = True Then
                lintervention.delete()
                grid_intervention_charge()
            End If
        End If

    End Sub
    Sub fermeSplash()
        Try
            My.Forms.frm_Splash.Close()
        Catch ex As Exception

        End Try
    End Sub
    Sub tempo()
        Dim resultat As String
        resultat = "1:" & Format(Now, "hh:mm:ss") & vbCrLf

        SQLCE.populateComboBox(lst_Batiment, "select distinct rtrim(batiment) as laffichage, 0 as lavaleur,batiment from bvlinvent where codeclient='" & sqlTexte(Trim(lemateriel.codeClient)) & "' and code_adresse='" & sqlTexte(Trim(lemateriel.codeAdresse)) & "' order by batiment")
        lst_Batiment.DropDownStyle = ComboBoxStyle.DropDown
        resultat = resultat & "2:" & Format(Now, "hh:mm:ss") & vbCrLf

        SQLCE.populateComboBox(lst_localisation, "select distinct rtrim(localisation) as laffichage, 0 as lavaleur,localisation from bvlinvent where codeclient='" & sqlTexte(Trim(lemateriel.codeClient)) & "' and code_adresse='" & sqlTexte(Trim(lemateriel.codeAdresse)) & "' order by localisation")
        lst_localisation.DropDownStyle = ComboBoxStyle.DropDown
        resultat = resultat & "3:" & Format(Now, "hh:mm:ss") & vbCrLf


        SQLCE.populateComboBox(lst_Niveau, "select rtrim(leniveau) as laffichage, id_niveau as lavaleur from lst_niveau order by leniveau")
        lst_Niveau.DropDownStyle = ComboBoxStyle.DropDown

        resultat = resultat & "4:" & Format(Now, "hh:mm:ss") & vbCrLf

        SQLCE.populateComboBox(lst_marque, "select rtrim(lamarque) as laffichage, id_marque as lavaleur from lst_marque where rtrim(code_metier)='RIA' or RTrim(code_metier)='*' order by lamarque")
        lst_marque.DropDownStyle = ComboBoxStyle.DropDown
        resultat = resultat & "5:" & Format(Now, "hh:mm:ss") & vbCrLf

        SQLCE.populateComboBox(lst_Type, "select rtrim(letype) as laffichage, id_type as lavaleur from lst_type order by letype")
        lst_Type.DropDownStyle = ComboBoxStyle.DropDownList
        resultat = resultat & "6:" & Format(Now, "hh:mm:ss") & vbCrLf

        resultat = resultat & "7:" & Format(Now, "hh:mm:ss") & vbCrLf

        SQLCE.populateComboBox(lst_MiseEnService, "select rtrim(lannee) as laffichage, id_annee as lavaleur from lst_annee order by lannee")
        lst_MiseEnService.DropDownStyle = ComboBoxStyle.DropDown
        resultat = resultat & "8:" & Format(Now, "hh:mm:ss") & vbCrLf

    End Sub

    ''' <summary>
    ''' Each time the field gets focus, the list is cleared and reloaded with this client address's
    ''' buildings. The text the box held is then put back. Errors are skipped silently.
    ''' </summary>
    Private Sub lst_Batiment_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles lst_Batiment.GotFocus
        On Error Resume Next
        Dim texte As String = lst_Batiment.Text
        lst_Batiment.Items.Clear()
        SQLCE.populateComboBox(lst_Batiment, "select distinct rtrim(batiment) as laffichage, 0 as lavaleur,batiment from bvlinvent where codeclient='" & sqlTexte(Trim(lemateriel.codeClient)) & "' and code_adresse='" & sqlTexte(Trim(lemateriel.codeAdresse)) & "' order by batiment")
        lst_Batiment.Text = texte
        lst_Batiment.DropDownStyle = ComboBoxStyle.DropDown
    End Sub

    Private Sub lst_Batiment_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lst_Batiment.SelectedIndexChanged

    End Sub
    ''' <summary>
    ''' Same reload pattern as the building list: the typed text is kept across the refill. Levels
    ''' are ordered by id_niveau, not by name.
    ''' </summary>
    Private Sub lst_Niveau_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lst_Niveau.GotFocus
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
    ''' The list is cleared once and then filled from two queries in turn: locations already used at
    ''' this client address, then the lst_libelle rows whose code_liste is LOC. The text the box
    ''' held is put back afterwards.
    ''' </summary>
    Private Sub lst_localisation_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lst_localisation.GotFocus
        On Error Resume Next
        Dim texte As String = lst_localisation.Text
        lst_localisation.Items.Clear()
        SQLCE.populateComboBoxManual(lst_localisation, "select distinct rtrim(localisation) as laffichage, 0 as lavaleur,localisation from bvlinvent where codeclient='" & sqlTexte(Trim(lemateriel.codeClient)) & "' and code_adresse='" & sqlTexte(Trim(lemateriel.codeAdresse)) & "' order by localisation")
        SQLCE.populateComboBoxManual(lst_localisation, "select rtrim(libelle) as laffichage, 0 as lavaleur from lst_libelle where rtrim(code_liste)='LOC' order by libelle")
        lst_localisation.Text = texte
        lst_localisation.DropDownStyle = ComboBoxStyle.DropDown

    End Sub

    Private Sub lst_localisation_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lst_localisation.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Brands are filtered by the folder's codeMetier. After the reload the text is reset to the
    ''' stored lemateriel.marque, not to what the box showed before.
    ''' </summary>
    Private Sub lst_marque_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lst_marque.GotFocus
        On Error Resume Next
        lst_marque.Items.Clear()
        SQLCE.populateComboBox(lst_marque, "select rtrim(lamarque) as laffichage, id_marque as lavaleur from lst_marque where code_metier='" & sqlTexte(Trim(ledossier.codeMetier)) & "' order by lamarque")
        lst_marque.Text = lemateriel.marque
        lst_marque.DropDownStyle = ComboBoxStyle.DropDown
    End Sub

    Private Sub lst_marque_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lst_marque.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Reloads the years and puts back the stored year; for a new record that is the current year
    ''' set in afficher.
    ''' </summary>
    Private Sub lst_MiseEnService_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lst_MiseEnService.GotFocus
        On Error Resume Next
        lst_MiseEnService.Items.Clear()
        SQLCE.populateComboBox(lst_MiseEnService, "select rtrim(lannee) as laffichage, id_annee as lavaleur from lst_annee order by lannee")
        lst_MiseEnService.Text = lemateriel.miseEnService
        lst_MiseEnService.DropDownStyle = ComboBoxStyle.DropDown
    End Sub


    ''' <summary>
    ''' Ignored while loading. When the type changes, the observation list is rebuilt from labels
    ''' whose art_code equals the code, labels for the article's family without an art_code, and
    ''' labels whose art_code works as a LIKE pattern matching the code. For example, art_code "AB%"
    ''' matches code "AB12".
    ''' </summary>
    Private Sub lst_Type_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lst_Type.SelectedIndexChanged
        If Not formLoading Then
            Dim separateur As String() = Split(lst_Type.Text, ":")
            Dim codearticle As String = separateur(0)
            If Not codearticle = "" Then
                Dim larticle As New clsArticle
                larticle.charger(codearticle)
                SQLCE.populateComboBox(lst_Obs, "select rtrim(libelle) as laffichage, id_libobs as lavaleur from lst_libelle_obs where rtrim(art_code)='" & sqlTexte(Trim(codearticle)) & "' or (rtrim(far_code)='" & sqlTexte(larticle.farCode) & "' and art_code is null) or ('" & sqlTexte(Trim(codearticle)) & "' like rtrim(art_code))  order by libelle")
                lst_Obs.DropDownStyle = ComboBoxStyle.DropDown
                lst_Obs.Text = ""
            End If


        End If
    End Sub

    ''' <summary>
    ''' Articles are loaded only when the list is empty, so later focus events keep the current
    ''' entries. When an operation subfamily is chosen, its id, the part after ":" in "label:id",
    ''' narrows the list. Entries are shown as "label:code", and but_Add_Click takes the last part
    ''' back out.
    ''' </summary>
    Private Sub lst_articles_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lst_articles.GotFocus

        Dim farCode As String
        Dim lemetier As New clsMetier
        lemetier.charger(ledossier.codeMetier)
        If lst_articles.Items.Count = 0 Then
            'Chargement de la liste des articles en fonction des codes d'opérations possibles
            On Error Resume Next

            lst_articles.Items.Clear()
            If Not lst_codefamop.Text = "" Then
                Dim iArticle() As String = Split(lst_codefamop.Text, ":")
                farCode = iArticle(1)
                SQLCE.populateComboBox(lst_articles, "select rtrim(art.art_lib)+':'+rtrim(art.art_code) as laffichage, art.art_code as lavaleur from articles art where art.xxx_pdaop=1 and " & lemetier.getFarCode & " and sfa_code='" & sqlTexte(Trim(farCode)) & "' order by art.art_lib")

            Else

                SQLCE.populateComboBox(lst_articles, "select rtrim(art.art_lib)+':'+rtrim(art.art_code) as laffichage, art.art_code as lavaleur from articles art where art.xxx_pdaop=1 and " & lemetier.getFarCode & " order by art.art_lib")
            End If
            lst_articles.DropDownStyle = ComboBoxStyle.DropDown
        End If
    End Sub

    ''' <summary>
    ''' Ticking the box stamps the verification date with the current time and clears any chosen
    ''' reason for not verifying.
    ''' </summary>
    Private Sub chk_verif_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles chk_verif.Click
        If chk_verif.Checked = True Then
            lemateriel.dateDerniereVerification = Now
            lst_raisonnonverifie.SelectedIndex = -1
        End If

    End Sub

    ''' <summary>
    ''' Choosing a reason after loading unticks the verified box and puts the reason in front of the
    ''' observations. For example, reason "Absent" with observations "porte" gives "Absent porte",
    ''' and each further choice adds another prefix.
    ''' </summary>
    Private Sub lst_raisonnonverifie_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lst_raisonnonverifie.SelectedIndexChanged
        If formLoading = False And Not lst_raisonnonverifie.SelectedIndex = -1 Then
            chk_verif.Checked = False
            fld_observations.Text = Trim(lst_raisonnonverifie.Text) & " " & Trim(fld_observations.Text)
        End If

    End Sub

    Private Sub chk_verif_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chk_verif.CheckStateChanged
    End Sub

    ''' <summary>
    ''' Reloads the rupture sites used at this client address and puts back the stored siteRupture.
    ''' </summary>
    Private Sub lst_SiteRupture_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lst_SiteRupture.GotFocus


        On Error Resume Next
        lst_SiteRupture.Items.Clear()

        SQLCE.populateComboBox(lst_SiteRupture, "select distinct rtrim(site_rupture),site_rupture as laffichage, 0 as lavaleur from bvlinvent where codeclient='" & sqlTexte(Trim(lemateriel.codeClient)) & "' and code_adresse='" & sqlTexte(Trim(lemateriel.codeAdresse)) & "' order by site_rupture")
        lst_SiteRupture.Text = lemateriel.siteRupture
        lst_SiteRupture.DropDownStyle = ComboBoxStyle.DropDown
    End Sub

    ''' <summary>
    ''' For a non-RIA type, the four RIA inputs are cleared and hidden with their labels, so sauver
    ''' stores blanks for them. For a RIA type, the two O/N lists are shown. The pressure-gauge
    ''' input appears only when plusdefavorise is neither "N" nor blank, and the second-tested field
    ''' only when riaerp is neither "N" nor blank, matching the rules sauver enforces.
    ''' </summary>
    Private Sub actualiseAffichageRIA(ByVal estRIA As Boolean)

        If Not estRIA Then
            lst_riaplusdefavorise.Text = ""
            lst_riaplusdefavorise.Visible = False
            lbl_riaplusdefavorise.Visible = False
            lst_riamanopresent.Text = ""
            lst_riamanopresent.Visible = False
            lbl_riamanopresent.Visible = False
            lst_riaerp.Text = ""
            lst_riaerp.Visible = False
            lbl_riaerp.Visible = False
            fld_riasecondteste.Text = ""
            fld_riasecondteste.Visible = False
            lbl_riasecondteste.Visible = False

        Else
            lst_riaplusdefavorise.Visible = True
            lbl_riaplusdefavorise.Visible = True
            If lst_riaplusdefavorise.Text = "N" Or lst_riaplusdefavorise.Text = "" Then
                lst_riamanopresent.Text = ""
                lst_riamanopresent.Visible = False
                lbl_riamanopresent.Visible = False
            Else
                lst_riamanopresent.Visible = True
                lbl_riamanopresent.Visible = True
            End If
            lst_riaerp.Visible = True
            lbl_riaerp.Visible = True
            If lst_riaerp.Text = "N" Or lst_riaerp.Text = "" Then
                fld_riasecondteste.Text = ""
                fld_riasecondteste.Visible = False
                lbl_riasecondteste.Visible = False
            Else
                fld_riasecondteste.Visible = True
                lbl_riasecondteste.Visible = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Outside the first test, a type counts as RIA only when both the article and metier "RIA"
    ''' load and the article's trimmed farCode appears anywhere inside metier.farCodes (InStr &gt;
    ''' 0). For example, farCode "F2" found within "F1;F2" gives True.
    ''' </summary>
    Function estRIA(ByVal codeArticle As String) As Boolean
        Dim larticle As New clsArticle
        Dim metier As New clsMetier
        If Trim(ledossier.codeMetier = "RIA") Then
            Return True
        Else
            If larticle.charger(Trim(codeArticle)) = True AndAlso
            metier.charger("RIA") = True Then
                If InStr(Trim(metier.farCodes), Trim(larticle.farCode)) > 0 Then
                    Return True
                Else
                    Return False
                End If
            Else
                Return False
            End If

        End If

    End Function

    ''' <summary>
    ''' Re-evaluates which dependent RIA fields are visible whenever the answer changes after
    ''' loading; the current type code is taken from the part before ":".
    ''' </summary>
    Private Sub lst_riaplusdefavorise_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lst_riaplusdefavorise.SelectedIndexChanged
        Dim separateur As String() = Split(lst_Type.Text, ":")
        Dim codearticle As String = separateur(0)
        If Not formLoading Then
            actualiseAffichageRIA(estRIA(codearticle))
        End If

    End Sub

    ''' <summary>
    ''' Same re-evaluation for the ERP answer, which shows or hides the second-tested field.
    ''' </summary>
    Private Sub lst_riaerp_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lst_riaerp.SelectedIndexChanged
        Dim separateur As String() = Split(lst_Type.Text, ":")
        Dim codearticle As String = separateur(0)
        If Not formLoading Then
            actualiseAffichageRIA(estRIA(codearticle))
        End If
    End Sub

    Private Sub lst_articles_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lst_articles.SelectedIndexChanged

    End Sub

    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click

        ' Copies the observations text to the clipboard.
        Clipboard.SetDataObject(Me.fld_observations.Text)

    End Sub

    Private Sub PictureBox2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox2.Click

        ' Replaces, rather than appends to, the observations with any text on the clipboard;
        ' anything else on the clipboard is ignored.
        Dim irdata As IDataObject = Clipboard.GetDataObject()
        If irdata.GetDataPresent(DataFormats.Text) Then
            fld_observations.Text = CType(irdata.GetData(DataFormats.Text), String)
        End If

    End Sub

    Private Sub Button1_Click_2(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Button1_Click_3(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Appends the chosen standard observation after a space; for example, "porte" plus "Fuite"
        ' gives "porte Fuite".
        fld_observations.Text = fld_observations.Text & " " & lst_Obs.Text
    End Sub

    ''' <summary>
    ''' Ignored while loading. Rebuilds the type list for the chosen subfamily, the part after ":"
    ''' in "label:id", or for every type when nothing is chosen. Entries keep the "code:label" form
    ''' but are ordered by label, and the filter uses the folder's metier, where init_ uses "RIA".
    ''' </summary>
    Private Sub lst_sfamille_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lst_sfamille.SelectedValueChanged
        If formLoading Then Exit Sub

        Dim farCode As String
        Dim lemetier As New clsMetier
        lemetier.charger(ledossier.codeMetier)
        'Chargement du type en fonction des codes d'opérations possibles
        On Error Resume Next

        lst_Type.Items.Clear()

        If Not lst_sfamille.Text = "" Then
            Dim iArticle() As String = Split(lst_sfamille.Text, ":")
            farCode = iArticle(1)
            SQLCE.populateComboBox(lst_Type, "select rtrim(art.art_code)+':'+rtrim(art.art_lib) as laffichage, art.art_code as lavaleur from articles art where art.xxx_pdatyp=1 and " & lemetier.getFarCode & " and sfa_code='" & sqlTexte(Trim(farCode)) & "' order by art.art_lib")

        Else
            SQLCE.populateComboBox(lst_Type, "select rtrim(art.art_code)+':'+rtrim(art.art_lib) as laffichage, art.art_code as lavaleur from articles art where art.xxx_pdatyp=1 and " & lemetier.getFarCode & " order by art.art_lib")
        End If
        lst_Type.DropDownStyle = ComboBoxStyle.DropDown


    End Sub

    ''' <summary>
    ''' Rebuilds the articles list for the chosen operation subfamily, or for all articles when the
    ''' box is blank. Entries are in "label:code" form, the form but_Add_Click expects.
    ''' </summary>
    Private Sub lst_codefamop_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lst_codefamop.SelectedValueChanged
        Dim farCode As String
        Dim lemetier As New clsMetier
        lemetier.charger(ledossier.codeMetier)
        'Chargement de la liste des articles en fonction des codes d'opérations possibles
        On Error Resume Next

        lst_articles.Items.Clear()
        If Not lst_codefamop.Text = "" Then
            Dim iArticle() As String = Split(lst_codefamop.Text, ":")
            farCode = iArticle(1)
            SQLCE.populateComboBox(lst_articles, "select rtrim(art.art_lib)+':'+rtrim(art.art_code) as laffichage, art.art_code as lavaleur from articles art where art.xxx_pdaop=1 and " & lemetier.getFarCode & " and sfa_code='" & sqlTexte(Trim(farCode)) & "' order by art.art_lib")

        Else

            SQLCE.populateComboBox(lst_articles, "select rtrim(art.art_lib)+':'+rtrim(art.art_code) as laffichage, art.art_code as lavaleur from articles art where art.xxx_pdaop=1 and " & lemetier.getFarCode & " order by art.art_lib")
        End If
        lst_Type.DropDownStyle = ComboBoxStyle.DropDown
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If sauver() = True Then
            Me.Close()
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            fenAppelante_.computeRechargement(newMateriel, idMateriel, rowIndex_)
            System.Windows.Forms.Cursor.Current = Cursors.Default
        End If

    End Sub

    ''' <summary>
    ''' sauver runs first in every case, because And does not short-circuit. Only a record that is
    ''' not itself a component then opens a new window for a component whose parent is this record's
    ''' idLInvent.
    ''' </summary>
    Private Sub MenuItem2_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        If sauver() = True And Not lemateriel.estEnfant Then
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            fenNewComposant = New frm_MaterielRIA
            fenNewComposant.afficher(0, True, ledossier.codeClient, ledossier.codeAdresse, fenAppelante_, 0, ledossier.idDossier, True, lemateriel.idLInvent)

            System.Windows.Forms.Cursor.Current = Cursors.Default

        End If
    End Sub

    ''' <summary>
    ''' Fills the two subfamily lists from lst_sfamille, one with rows flagged xxx_pdatyp and one
    ''' with rows flagged xxx_pdaop. Entries read "label:id", which is why the change handlers take
    ''' element 1 after Split.
    ''' </summary>
    Private Sub initCategorieType()
        On Error Resume Next
        lst_sfamille.Items.Clear()
        SQLCE.populateComboBox(lst_sfamille, "select rtrim(libelle)+':'+rtrim(id_sousfamille) as laffichage, id_sousfamille as lavaleur from lst_sfamille where xxx_pdatyp=1 and rtrim(code_metier)='RIA' order by libelle")
        lst_sfamille.DropDownStyle = ComboBoxStyle.DropDown

        lst_codefamop.Items.Clear()
        SQLCE.populateComboBox(lst_codefamop, "select rtrim(libelle)+':'+rtrim(id_sousfamille) as laffichage, id_sousfamille as lavaleur from lst_sfamille where xxx_pdaop=1 and rtrim(code_metier)='RIA' order by libelle")
        lst_codefamop.DropDownStyle = ComboBoxStyle.DropDown

    End Sub
    ''' <summary>
    ''' Starts a fresh clsMateriel and blanks the main inputs, so the next afficher call does not
    ''' show the values of the record just saved.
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
    End Sub

    ''' <summary>
    ''' Save-and-next. After a successful save it resets the form and calls afficher again on this
    ''' same window for a new record. A component keeps the same parent, so several components can
    ''' be entered one after another, while a top-level record starts with no parent.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        If lemateriel.estEnfant = True Then
            If sauver() = True Then

                MsgBox("Matériel enregistré")

                initNew()
                grid_intervention_charge()
                estEnchainement = True
                afficher(0, True, codeClient, codeAdresse, fenAppelante_, rowIndex_, ledossier.idDossier, True, idMaterielParent)

            End If
        Else
            If sauver() = True Then

                MsgBox("Matériel enregistré")
                initNew()
                grid_intervention_charge()
                estEnchainement = True
                afficher(0, True, codeClient, codeAdresse, fenAppelante_, rowIndex_, ledossier.idDossier, False, 0)

            End If
        End If
    End Sub

End Class
