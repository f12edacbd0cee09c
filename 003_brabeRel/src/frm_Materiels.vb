' Lists the inventory items of one dossier's client and address in a DataGrid, with filter and
' sort choices, and opens an item's detail form from a double-click or a scanned code. The item
' rows come from bvlinvent joined to articles. afficher loads the dossier, client, address and
' trade, stamps the dossier's dateStatut, fills the filter and sort lists, shows the form and
' triggers the first load. Every reload goes through computeRechargement, which turns the chosen
' filter field and value into a SQL fragment and passes it with ordre_tri to
' grid_materiels_charge. That method builds the query, copies the rows into a twelve-column string
' table and rebinds the grid. The detail forms receive this form and the current grid row, and
' every query runs on the shared dbShared connection.
Imports System.data.SqlServerCe


Public Class frm_Materiels

    ''' <summary>
    ''' Exits the whole application, not just this form: the form is closed first, then the shared
    ''' dbShared connection, then Application.Exit ends the message loop.
    ''' </summary>
    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
        Me.Close()
        dbShared.Close()
        Application.Exit()
    End Sub

    ''' <summary>
    ''' Returns to the calling dossier form, which is asked to refresh through mywinrefresh before
    ''' this form closes; the call is skipped when no caller was given to afficher.
    ''' </summary>
    Private Sub MenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem4.Click
        If fen_appelante_ IsNot Nothing Then
            fen_appelante_.mywinrefresh()
        End If

        Me.Close()
    End Sub

    Public vidDossier As Long


    ''' <summary>
    ''' Dossier loaded by afficher; its codeClient, codeAdresse and codeMetier feed every query and
    ''' choose which detail form opens on double-click or creation.
    ''' </summary>
    Public ledossier As New clsDossier
    ''' <summary>
    ''' Column name written after ORDER BY; afficher starts it at id_l_invent and
    ''' lst_tri_SelectedIndexChanged replaces it. An empty value makes grid_materiels_charge build
    ''' the query with no ORDER BY clause.
    ''' </summary>
    Public ordre_tri As String
    ''' <summary>
    ''' Sort column and filter fragment from the latest grid_materiels_charge call, stored at the
    ''' start of each load.
    ''' </summary>
    Public orderby_, filterstr_ As String
    ''' <summary>
    ''' Calling dossier form, kept so MenuItem4 can ask it to refresh on the way back.
    ''' </summary>
    Public fen_appelante_ As frm_Dossier
    Public startindex As Long

    'variables
    Public leclient As New clsClient
    ''' <summary>
    ''' Loaded from the dossier's client and address codes. The grid query uses this object's
    ''' codeAdresse, while the value lists in lst_Filtre_SelectedValueChanged use the dossier's
    ''' codeAdresse directly.
    ''' </summary>
    Public ladresse As New clsAdresse
    ''' <summary>
    ''' Trade whose getFarCode condition is appended to the grid query. grid_materiels_charge
    ''' reloads it from the filter trade or the dossier trade whenever that condition is needed, so
    ''' it holds the last trade used.
    ''' </summary>
    Public lemetier As New clsMetier
    ''' <summary>
    ''' Item found by scanned code in the TextBox1 handlers; the double-click and delete handlers
    ''' each use their own local clsMateriel instead.
    ''' </summary>
    Public lemat As New clsMateriel

    ''' <summary>
    ''' One field per trade-specific detail form. Every place that opens one first assigns a new
    ''' instance, so each open gets a fresh form.
    ''' </summary>
    Public mywinMat As New frm_Materiel
    Public mywinMatBAES As New frm_MaterielBAES
    Public mywinMatSDH As New frm_MaterielSDH
    Public mywinMatRIA As New frm_MaterielRIA
    Public mywinMatSDNC As New frm_MaterielSDNC
    Public mywinMatPCF As New frm_MaterielPCF
    Public mywinMatPLAN As New frm_MaterielPLAN
    Public mywinMatCS As New frm_MaterielCS

    ''' <summary>
    ''' Row to reselect after the next reload. It is set by computeRechargement and by the delete
    ''' handler, and grid_materiels_charge applies it only when it receives a nonzero idMateriel.
    ''' </summary>
    Public rowIndex_ As Long

    ''' <summary>
    ''' Entry point, called with the dossier id and the calling form. The dossier must be loaded
    ''' before the client, address and trade because their codes come from it. The filter and sort
    ''' lists must be filled before the first load.
    ''' </summary>
    Public Sub afficher(ByVal idDossier As Long, ByRef fen_appelante As frm_Dossier)
        fen_appelante_ = fen_appelante
        'filtres, valeurs et ordre par défaut
        Me.vidDossier = idDossier
        ordre_tri = "id_l_invent"

        'le dossier
        ledossier.charger(idDossier)

        ' Stamps the dossier with the current time and saves it at once, so merely opening the
        ' list updates the stored dossier.
        Me.ledossier.dateStatut = Now()
        ledossier.sauver()

        ' Heading joins the device id from getIMEI and the dossier id with a dash; e.g. device id
        ' 123 and dossier 45 give "Dossier n° PDA123-45".
        Me.lbl_Dossier.Text = "Dossier n° PDA" & getIMEI() & "-" & Me.ledossier.idDossier.ToString
        leclient.charger(Me.ledossier.codeClient)
        Me.lbl_client.Text = Me.leclient.raisonSociale
        ladresse.charger(Me.ledossier.codeClient, Me.ledossier.codeAdresse)

        lemetier.charger(Me.ledossier.codeMetier)


        'ajouter les zones par lesquelles on peut filtrer
        Me.lst_Filtre.Items.Add("Vérifié")
        ' Each filter label, from Vérifié on, must match a Case in computeRechargement and in
        ' lst_Filtre_SelectedValueChanged exactly. A label that matches neither loads with no
        ' filter and leaves lst_Valeur empty.
        Me.lst_Filtre.Items.Add("Bâtiment")
        Me.lst_Filtre.Items.Add("Niveau")
        Me.lst_Filtre.Items.Add("Marque")
        Me.lst_Filtre.Items.Add("Type")
        Me.lst_Filtre.Items.Add("Métier")
        Me.lst_Filtre.Items.Add("Saut de page")
        ' DropDown style lets the user type a value that is not in the list, in addition to
        ' picking one.
        Me.lst_Valeur.DropDownStyle = ComboBoxStyle.DropDown

        'ajouter les champs par lesquels on peut trier

        Me.lst_tri.Items.Add("Ordre saisie")
        Me.lst_tri.Items.Add("N° ext")
        Me.lst_tri.Items.Add("Bâtiment")
        Me.lst_tri.Items.Add("Niveau")
        Me.lst_tri.Items.Add("Localisation")
        Me.lst_tri.Items.Add("Marque")
        Me.lst_tri.Items.Add("Type")
        Me.lst_tri.Items.Add("Année")
        Me.lst_tri.Items.Add("Saut de page")
        Me.lst_tri.DropDownStyle = ComboBoxStyle.DropDownList
        ' Moving the selection from none to index 0 raises SelectedIndexChanged. That handler sets
        ' ordre_tri to id_l_invent and calls computeRechargement, so a first load already happens
        ' here, before Show.
        Me.lst_tri.SelectedIndex = 0

        ' Form width follows the screen working area; the Resize handler later sets the grid 30
        ' pixels narrower.
        Me.Width = Screen.PrimaryScreen.WorkingArea.Width
        Me.grid_Materiels.Width = Me.Width

        'récupérer les matériels


        startindex = 0


        Me.Show()
        ' Explicit load after Show. No filter field is chosen yet, so Case Else loads every item
        ' for the client and address; idMateriel 0 means rowIndex -1 is never applied.
        computeRechargement(True, 0, -1)

    End Sub

    ''' <summary>
    ''' Runs the item query, copies the result into a new DataTable named bv_l_invent and rebinds
    ''' the grid with a matching table style. orderby is a column name or empty, and filterstr is a
    ''' SQL fragment appended after the client and address conditions. A nonzero idMateriel
    ''' reselects rowIndex_, and a codeMetierFiltre other than empty or TOUS overrides the dossier
    ''' trade. A query error is raised by Fill before the grid is rebound, so the previous rows stay
    ''' on screen behind the message.
    ''' </summary>
    Public Sub grid_materiels_charge(ByVal orderby As String, ByVal filterstr As String, ByVal idMateriel As Long, Optional ByVal codeMetierFiltre As String = "")

        Dim myddc As SqlCeCommand


        Try
            Cursor.Current = Cursors.WaitCursor
            Dim MyDataAdapter As SqlCeDataAdapter
            Dim mytable As DataTable
            Dim iload As Integer
            Dim Vstrsql As String

            orderby_ = orderby
            filterstr_ = filterstr
            ' The table name must equal ts.MappingName below; the DataGrid applies a table style
            ' only to a table whose name matches.
            mytable = New DataTable("bv_l_invent")

            ' All twelve columns are strings, and their order matches the myrow slots filled
            ' below.
            mytable.Columns.Add("Id", Type.GetType("System.String"))
            mytable.Columns.Add("Verif", Type.GetType("System.String"))
            mytable.Columns.Add("P", Type.GetType("System.String"))
            mytable.Columns.Add("controleok", Type.GetType("System.String"))
            mytable.Columns.Add("N°", Type.GetType("System.String"))
            mytable.Columns.Add("Bat.", Type.GetType("System.String"))
            mytable.Columns.Add("Niveau", Type.GetType("System.String"))
            mytable.Columns.Add("Loc.", Type.GetType("System.String"))
            mytable.Columns.Add("Type", Type.GetType("System.String"))
            mytable.Columns.Add("Libelle", Type.GetType("System.String"))
            mytable.Columns.Add("An", Type.GetType("System.String"))
            mytable.Columns.Add("Marque", Type.GetType("System.String"))

            Dim mydataset As New DataSet
            ' Four query variants: with or without ORDER BY, and with or without the trade
            ' condition. The trade condition is left out only when both the dossier trade and the
            ' filter trade are empty or TOUS. For example, dossier trade TOUS with filter trade
            ' RIA still adds the RIA condition.
            If Trim(orderby) = "" Then
                'pas de tri spécifique
                If (Trim(ledossier.codeMetier) = "" Or Trim(ledossier.codeMetier) = "TOUS") And (Trim(codeMetierFiltre) = "" Or Trim(codeMetierFiltre) = "TOUS") Then
                    ' Client and address codes are trimmed and single quotes doubled before going
                    ' into the literals; e.g. AB'C becomes AB''C. Unlike the other three variants,
                    ' this one compares bv.type and art.art_code without rtrim.
                    Vstrsql = "select bv.id_l_invent,case bv.verifie when 1 then 'O' else 'N' end as vverifie,case bv.est_enfant when 1 then '' else 'O' end as vestenfant, case bv.controleok when 1 then 'O' else 'N' end as vcontroleok,bv.num_ext,bv.batiment,bv.niveau,bv.localisation,bv.type,bv.mise_en_service,bv.marque,art.art_lib from bvlinvent bv, articles art where bv.type=art.art_code and bv.codeclient='" & Replace(Trim(ledossier.codeClient), "'", "''") & "' and bv.code_adresse='" & Replace(Trim(ladresse.codeAdresse), "'", "''") & "' " & filterstr
                Else

                    'métier
                    If Trim(codeMetierFiltre) <> "" And Trim(codeMetierFiltre) <> "TOUS" Then
                        ' A specific filter trade wins over the dossier trade; lemetier is
                        ' reloaded so that getFarCode returns the condition for the chosen one.
                        lemetier.charger(codeMetierFiltre)
                    Else
                        lemetier.charger(ledossier.codeMetier)
                    End If
                    Vstrsql = "select bv.id_l_invent,case bv.verifie when 1 then 'O' else 'N' end as vverifie,case bv.est_enfant when 1 then '' else 'O' end as vestenfant,case bv.controleok when 1 then 'O' else 'N' end as vcontroleok,bv.num_ext,bv.batiment,bv.niveau,bv.localisation,bv.type,bv.mise_en_service,bv.marque,art.art_lib from bvlinvent bv, articles art where rtrim(bv.type)=rtrim(art.art_code) and  " & lemetier.getFarCode & " and bv.codeclient='" & Replace(Trim(ledossier.codeClient), "'", "''") & "' and bv.code_adresse='" & Replace(Trim(ladresse.codeAdresse), "'", "''") & "' " & filterstr
                End If
            Else
                ' Same trade test as the unsorted branch; the only difference in these two queries
                ' is the trailing ORDER BY on the trimmed orderby.
                If (Trim(ledossier.codeMetier) = "" Or Trim(ledossier.codeMetier) = "TOUS") And (Trim(codeMetierFiltre) = "" Or Trim(codeMetierFiltre) = "TOUS") Then
                    'pas de métier
                    Vstrsql = "select bv.id_l_invent,case bv.verifie when 1 then 'O' else 'N' end as vverifie,case bv.est_enfant when 1 then '' else 'O' end as vestenfant,case bv.controleok when 1 then 'O' else 'N' end as vcontroleok, bv.num_ext,bv.batiment,bv.niveau,bv.localisation,bv.type,bv.mise_en_service,bv.marque,art.art_lib from bvlinvent bv, articles art where rtrim(bv.type)=rtrim(art.art_code) and bv.codeclient='" & Replace(Trim(ledossier.codeClient), "'", "''") & "' and bv.code_adresse='" & Replace(Trim(ladresse.codeAdresse), "'", "''") & "' " & filterstr & " order by " & Trim(orderby)
                Else

                    'métier
                    If Trim(codeMetierFiltre) <> "" And Trim(codeMetierFiltre) <> "TOUS" Then
                        lemetier.charger(codeMetierFiltre)
                    Else
                        lemetier.charger(ledossier.codeMetier)
                    End If
                    Vstrsql = "select bv.id_l_invent,case bv.verifie when 1 then 'O' else 'N' end as vverifie,case bv.est_enfant when 1 then '' else 'O' end as vestenfant,case bv.controleok when 1 then 'O' else 'N' end as vcontroleok,bv.num_ext,bv.batiment,bv.niveau,bv.localisation,bv.type,bv.mise_en_service,bv.marque,art.art_lib from bvlinvent bv, articles art where rtrim(bv.type)=rtrim(art.art_code) and " & lemetier.getFarCode & " and bv.codeclient='" & Replace(Trim(ledossier.codeClient), "'", "''") & "' and bv.code_adresse='" & Replace(Trim(ladresse.codeAdresse), "'", "''") & "' " & filterstr & " order by " & Trim(orderby)
                End If
            End If

            ' The command runs on the shared dbShared connection, and the adapter puts the result
            ' into the first table of a new DataSet, with columns in select order.
            myddc = dbShared.CreateCommand
            myddc.CommandText = Vstrsql

            MyDataAdapter = New SqlCeDataAdapter(myddc)
            MyDataAdapter.Fill(mydataset)
            ' Dim myrow(11) gives twelve slots, 0 to 11, one per DataTable column. Slots 1 to 3
            ' are read by position because they hold the computed vverifie, vestenfant and
            ' vcontroleok values (O, N or empty). art_lib goes into Libelle and mise_en_service
            ' into An.
            Dim myrow(11) As Object

            ' DataRowCollection.Add copies the array values into a new row, so one myrow array is
            ' reused for every row. An empty result leaves the table with no rows, and the grid is
            ' still rebound to it.
            If mydataset.Tables(0).Rows.Count > 0 Then
                For iload = 0 To mydataset.Tables(0).Rows.Count - 1
                    With mydataset.Tables(0)
                        myrow(0) = mydataset.Tables(0).Rows(iload)("id_l_invent")
                        myrow(1) = mydataset.Tables(0).Rows(iload)(1)
                        myrow(2) = mydataset.Tables(0).Rows(iload)(2)
                        myrow(3) = mydataset.Tables(0).Rows(iload)(3)
                        myrow(4) = mydataset.Tables(0).Rows(iload)("num_ext")
                        myrow(5) = mydataset.Tables(0).Rows(iload)("batiment")
                        myrow(6) = mydataset.Tables(0).Rows(iload)("niveau")
                        myrow(7) = mydataset.Tables(0).Rows(iload)("localisation")
                        myrow(8) = mydataset.Tables(0).Rows(iload)("type")
                        myrow(9) = mydataset.Tables(0).Rows(iload)("art_lib")
                        myrow(10) = mydataset.Tables(0).Rows(iload)("mise_en_service")
                        myrow(11) = mydataset.Tables(0).Rows(iload)("marque")
                        mytable.Rows.Add(myrow)
                    End With
                Next iload
            End If

            ' The grid is bound to a view that refuses adding and deleting rows. Edits only change
            ' this in-memory table, which nothing in this form writes back to the database.
            Dim myref_view As New DataView(mytable)
            myref_view.AllowDelete = False
            myref_view.AllowEdit = True
            myref_view.AllowNew = False


            Dim ts As New System.Windows.Forms.DataGridTableStyle
            Dim cm As System.Windows.Forms.DataGridTextBoxColumn


            Dim bs As BindingSource
            bs = New BindingSource

            bs.DataSource = myref_view
            bs.DataMember = ""


            Me.grid_Materiels.DataSource = myref_view
            ' Matches the DataTable name so the column styles built below take effect.
            ts.MappingName = "bv_l_invent"


            'id
            cm = New System.Windows.Forms.DataGridTextBoxColumn
            cm.MappingName = "Id" ' Nom de la colonne dans la DataTable
            cm.HeaderText = "Id"
            ' Width 0 hides the id column on screen. The id stays as column 0 of the data, which
            ' the double-click, delete and scrollToRow handlers read.
            cm.Width = 0
            cm.NullText = ""


            'vérifie
            Dim cm_verifie As New System.Windows.Forms.DataGridTextBoxColumn
            cm_verifie.MappingName = "Verif" ' Nom de la colonne dans la DataTable
            cm_verifie.HeaderText = "Verif"
            cm_verifie.NullText = ""


            'enfant
            Dim cm_enfant As New System.Windows.Forms.DataGridTextBoxColumn
            cm_enfant.MappingName = "P" ' Nom de la colonne dans la DataTable
            cm_enfant.HeaderText = "P"
            cm_enfant.NullText = ""

            'controle OK
            Dim cm_controleok As New System.Windows.Forms.DataGridTextBoxColumn
            cm_controleok.MappingName = "controleok" ' Nom de la colonne dans la DataTable
            cm_controleok.HeaderText = "OK"
            cm_controleok.NullText = ""

            'N°ext
            Dim cm_num_ext As New System.Windows.Forms.DataGridTextBoxColumn
            cm_num_ext.MappingName = "N°" ' Nom de la colonne dans la DataTable
            cm_num_ext.HeaderText = "N°"
            cm_num_ext.Width = 100
            cm_num_ext.NullText = ""

            'batiment
            Dim cm_batiment As New System.Windows.Forms.DataGridTextBoxColumn
            cm_batiment.MappingName = "Bat." ' Nom de la colonne dans la DataTable
            cm_batiment.HeaderText = "Bat."
            cm_batiment.NullText = ""

            'niveau
            Dim cm_niveau As New System.Windows.Forms.DataGridTextBoxColumn
            cm_niveau.MappingName = "Niveau" ' Nom de la colonne dans la DataTable
            cm_niveau.HeaderText = "Niveau"
            cm_niveau.Width = 100
            cm_niveau.NullText = ""

            'localisation
            Dim cm_loc As New System.Windows.Forms.DataGridTextBoxColumn
            cm_loc.MappingName = "Loc." ' Nom de la colonne dans la DataTable
            cm_loc.HeaderText = "Loc."
            cm_loc.Width = 100
            cm_loc.NullText = ""

            'type
            Dim cm_type As New System.Windows.Forms.DataGridTextBoxColumn
            cm_type.MappingName = "Type" ' Nom de la colonne dans la DataTable
            cm_type.HeaderText = "Type"
            cm_type.Width = 200
            cm_type.NullText = ""

            'libelle
            Dim cm_libelle As New System.Windows.Forms.DataGridTextBoxColumn
            cm_libelle.MappingName = "Libelle" ' Nom de la colonne dans la DataTable
            cm_libelle.HeaderText = "Libelle"
            cm_libelle.Width = 200
            cm_libelle.NullText = ""

            'annee
            Dim cm_an As New System.Windows.Forms.DataGridTextBoxColumn
            cm_an.MappingName = "An" ' Nom de la colonne dans la DataTable
            cm_an.HeaderText = "An"
            cm_an.Width = 100
            cm_an.NullText = ""


            Dim cm_marque As New DataGridTextBoxColumn
            cm_marque.MappingName = "Marque"
            cm_marque.HeaderText = "Marque"
            cm_marque.Width = 100
            cm_marque.NullText = ""

            ' Styles are added in the same order as the DataTable columns, which sets the column
            ' order on screen; styles without a Width use the grid's default width.
            ts.GridColumnStyles.Add(cm)
            ts.GridColumnStyles.Add(cm_verifie)
            ts.GridColumnStyles.Add(cm_enfant)
            ts.GridColumnStyles.Add(cm_controleok)
            ts.GridColumnStyles.Add(cm_num_ext)
            ts.GridColumnStyles.Add(cm_batiment)
            ts.GridColumnStyles.Add(cm_niveau)
            ts.GridColumnStyles.Add(cm_loc)
            ts.GridColumnStyles.Add(cm_type)
            ts.GridColumnStyles.Add(cm_libelle)
            ts.GridColumnStyles.Add(cm_an)
            ts.GridColumnStyles.Add(cm_marque)

            ' Each reload builds a new style, so the old one is cleared first to keep a single
            ' style for bv_l_invent.
            Me.grid_Materiels.TableStyles.Clear()
            Me.grid_Materiels.TableStyles.Add(ts)

            ' computeRechargement forwards its own idMateriel here, and the calls made from this
            ' form all pass 0. Only a caller with a nonzero id gets rowIndex_ restored, converted
            ' from Long with CInt.
            If idMateriel <> 0 Then
                grid_Materiels.CurrentRowIndex = CInt(rowIndex_)
            End If

            Cursor.Current = Cursors.Default

        Catch x As SqlServerCe.SqlCeException
            ' SqlCeException is caught before Exception because it derives from it; both only show
            ' the message, and Finally restores the cursor.
            MessageBox.Show(x.Message)

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            Cursor.Current = Cursors.Default
        End Try


    End Sub


    ''' <summary>
    ''' Keeps the grid 30 pixels narrower than the screen working area and the dossier label at full
    ''' width whenever the form is resized.
    ''' </summary>
    Private Sub frm_Materiels_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.grid_Materiels.Width = Screen.PrimaryScreen.WorkingArea.Width - 30
        Me.lbl_Dossier.Width = Screen.PrimaryScreen.WorkingArea.Width
    End Sub


    ''' <summary>
    ''' Opens the detail form for the dossier's trade on the current row, for an existing item. The
    ''' id comes from column 0 of dv.ToTable, a copy of the bound view in its current order, taken
    ''' at the grid's current row index.
    ''' </summary>
    Private Sub grid_Materiels_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grid_Materiels.DoubleClick
        Dim dv As DataView = New DataView
        Dim dt As DataTable
        Dim vpere As Long
        Dim lemat_enfant As New clsMateriel
        Dim lemat As New clsMateriel

        dv = grid_Materiels.DataSource
        dt = dv.ToTable

        ' CurrentRowIndex -1 means no current row; together with the row count check, this guards
        ' the indexed read below.
        If grid_Materiels.CurrentRowIndex <> -1 AndAlso dt.Rows.Count > 0 Then
            ' Nothing opens, and the cursor is not changed, when charger returns False for that
            ' id.
            If lemat.charger(dt.Rows(grid_Materiels.CurrentRowIndex).Item(0)) Then

                Cursor.Current = Cursors.WaitCursor


                ' For a child item, the parent is looked up by its unique id within the same
                ' client and address, and its idLInvent is passed on as vpere. A parent item, or a
                ' child whose parent is not found, passes 0.
                If lemat.estEnfant Then
                    If lemat_enfant.chargerParIdUnique(lemat.idParent, lemat.codeClient, lemat.codeAdresse) Then
                        vpere = lemat_enfant.idLInvent
                    Else
                        vpere = 0
                    End If
                Else
                    vpere = 0
                End If

                ' Trade codes are compared trimmed and exactly, and each matching code opens its
                ' own form. A dossier with trade TOUS or an empty trade opens nothing on
                ' double-click. The arguments are the item id, False, the client and address, this
                ' form, the current row, the dossier id, the child flag and the parent id.
                If Trim(ledossier.codeMetier) = "EXT" Then
                    mywinMat = New frm_Materiel
                    mywinMat.afficher(dt.Rows(grid_Materiels.CurrentRowIndex).Item(0), False, Me.ledossier.codeClient, Me.ledossier.codeAdresse, Me, grid_Materiels.CurrentRowIndex, Me.ledossier.idDossier, lemat.estEnfant, vpere)
                End If

                If Trim(ledossier.codeMetier) = "BAES" Then
                    mywinMatBAES = New frm_MaterielBAES
                    mywinMatBAES.afficher(dt.Rows(grid_Materiels.CurrentRowIndex).Item(0), False, Me.ledossier.codeClient, Me.ledossier.codeAdresse, Me, grid_Materiels.CurrentRowIndex, Me.ledossier.idDossier, lemat.estEnfant, vpere)
                End If

                If Trim(ledossier.codeMetier) = "RIA" Then
                    mywinMatRIA = New frm_MaterielRIA
                    mywinMatRIA.afficher(dt.Rows(grid_Materiels.CurrentRowIndex).Item(0), False, Me.ledossier.codeClient, Me.ledossier.codeAdresse, Me, grid_Materiels.CurrentRowIndex, Me.ledossier.idDossier, lemat.estEnfant, vpere)
                End If

                ' Trade code SDN opens the SDNC form.
                If Trim(ledossier.codeMetier) = "SDN" Then
                    mywinMatSDNC = New frm_MaterielSDNC
                    mywinMatSDNC.afficher(dt.Rows(grid_Materiels.CurrentRowIndex).Item(0), False, Me.ledossier.codeClient, Me.ledossier.codeAdresse, Me, grid_Materiels.CurrentRowIndex, Me.ledossier.idDossier, lemat.estEnfant, vpere)

                End If

                If Trim(ledossier.codeMetier) = "SDH" Then
                    mywinMatSDH = New frm_MaterielSDH
                    mywinMatSDH.afficher(dt.Rows(grid_Materiels.CurrentRowIndex).Item(0), False, Me.ledossier.codeClient, Me.ledossier.codeAdresse, Me, grid_Materiels.CurrentRowIndex, Me.ledossier.idDossier, lemat.estEnfant, vpere)

                End If

                If Trim(ledossier.codeMetier) = "PCF" Then
                    mywinMatPCF = New frm_MaterielPCF
                    mywinMatPCF.afficher(dt.Rows(grid_Materiels.CurrentRowIndex).Item(0), False, Me.ledossier.codeClient, Me.ledossier.codeAdresse, Me, grid_Materiels.CurrentRowIndex, Me.ledossier.idDossier, lemat.estEnfant, vpere)

                End If

                If Trim(ledossier.codeMetier) = "PLAN" Then
                    mywinMatPLAN = New frm_MaterielPLAN
                    mywinMatPLAN.afficher(dt.Rows(grid_Materiels.CurrentRowIndex).Item(0), False, Me.ledossier.codeClient, Me.ledossier.codeAdresse, Me, grid_Materiels.CurrentRowIndex, Me.ledossier.idDossier, lemat.estEnfant, vpere)

                End If

                If Trim(ledossier.codeMetier) = "CS" Then
                    mywinMatCS = New frm_MaterielCS
                    mywinMatCS.afficher(dt.Rows(grid_Materiels.CurrentRowIndex).Item(0), False, Me.ledossier.codeClient, Me.ledossier.codeAdresse, Me, grid_Materiels.CurrentRowIndex, Me.ledossier.idDossier, lemat.estEnfant, vpere)

                End If

                Cursor.Current = Cursors.Default
            End If
        End If


    End Sub


    ''' <summary>
    ''' Reloads with the current filter and sort, remembering the current grid row in rowIndex_.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        computeRechargement(False, 0, Me.grid_Materiels.CurrentRowIndex)
    End Sub


    ''' <summary>
    ''' Choosing a value in lst_Valeur reloads the grid at once with the filter field already
    ''' selected.
    ''' </summary>
    Private Sub lst_Valeur_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lst_Valeur.SelectedIndexChanged
        computeRechargement(True, 0, Me.grid_Materiels.CurrentRowIndex)
    End Sub

    ''' <summary>
    ''' Only clears the filter field choice; this handler itself calls no reload.
    ''' </summary>
    Private Sub lst_Reset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lst_Reset.Click
        Me.lst_Filtre.SelectedIndex = -1
    End Sub

    ''' <summary>
    ''' Central reload. It stores rowIndex first so grid_materiels_charge can use it, then maps the
    ''' filter field and value to a SQL fragment and loads with ordre_tri. When a field is chosen
    ''' but its value is empty or unmatched, no load happens and the grid keeps its previous rows.
    ''' For example, Vérifié with value X matches none of its three tests.
    ''' </summary>
    Public Sub computeRechargement(ByVal newmateriel As Boolean, ByVal idMateriel As Long, ByVal rowIndex As Long)


        Me.rowIndex_ = rowIndex


        Select Case lst_Filtre.Text
            Case "Vérifié"
                If Me.lst_Valeur.Text = "O" Then
                    ' Verified O keeps rows with verifie equal to 1 only.
                    Me.grid_materiels_charge(Me.ordre_tri, " and bv.verifie=1", idMateriel)
                End If
                If Me.lst_Valeur.Text = "N" Then
                    ' Not verified also keeps rows where verifie is NULL, not just 0.
                    Me.grid_materiels_charge(Me.ordre_tri, " and (bv.verifie=0 or bv.verifie is null)", idMateriel)
                End If
                If Me.lst_Valeur.Text = "N ss justif" Then
                    ' N ss justif narrows the unverified rows to those whose raison_non_verif is
                    ' NULL or blank after rtrim.
                    Me.grid_materiels_charge(Me.ordre_tri, " and (bv.verifie=0 or bv.verifie is null) and (rtrim(bv.raison_non_verif)='' or bv.raison_non_verif is null)", idMateriel)
                End If

            ' Text values are trimmed and their single quotes doubled, and the column is compared
            ' after rtrim. Trailing spaces stored in the column therefore do not prevent a match.
            Case "Bâtiment"
                If Trim(Me.lst_Valeur.Text) <> "" Then
                    Me.grid_materiels_charge(Me.ordre_tri, " and rtrim(bv.batiment)='" & Replace(Trim(Me.lst_Valeur.Text), "'", "''") & "'", idMateriel)
                End If
            Case "Niveau"
                If Trim(Me.lst_Valeur.Text) <> "" Then
                    Me.grid_materiels_charge(Me.ordre_tri, " and rtrim(bv.niveau)='" & Replace(Trim(Me.lst_Valeur.Text), "'", "''") & "'", idMateriel)
                End If
            Case "Marque"
                If Trim(Me.lst_Valeur.Text) <> "" Then
                    Me.grid_materiels_charge(Me.ordre_tri, " and rtrim(bv.marque)='" & Replace(Trim(Me.lst_Valeur.Text), "'", "''") & "'", idMateriel)
                End If
            Case "Type"
                If Trim(Me.lst_Valeur.Text) <> "" Then
                    Me.grid_materiels_charge(Me.ordre_tri, " and rtrim(bv.type)='" & Replace(Trim(Me.lst_Valeur.Text), "'", "''") & "'", idMateriel)
                End If
            ' Saut de page filters on the site_rupture column.
            Case "Saut de page"
                If Trim(Me.lst_Valeur.Text) <> "" Then
                    Me.grid_materiels_charge(Me.ordre_tri, " and rtrim(bv.site_rupture)='" & Replace(Trim(Me.lst_Valeur.Text), "'", "''") & "'", idMateriel)
                End If
            ' The trade filter adds no SQL fragment here. Its value is passed as codeMetierFiltre,
            ' which grid_materiels_charge turns into the getFarCode condition.
            Case "Métier"
                If Trim(Me.lst_Valeur.Text) <> "" Then
                    Me.grid_materiels_charge(Me.ordre_tri, " ", idMateriel, Me.lst_Valeur.Text)
                End If
            ' No filter field chosen, or an unmatched one: every item for the client and address
            ' is loaded.
            Case Else
                Me.grid_materiels_charge(Me.ordre_tri, "", idMateriel)
        End Select
        ' After each reload, any text left in the scan box is selected, so the next typed code
        ' replaces it.
        If (Trim(Me.TextBox1.Text) <> "") Then
            Me.TextBox1.SelectAll()
        End If
    End Sub

    Private Sub Label1_ParentChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label1.ParentChanged

    End Sub

    ''' <summary>
    ''' Maps the sort label to a bvlinvent column name for ORDER BY; an unmatched label sorts by
    ''' num_ext. Each change reloads at once with the current filter and the current grid row.
    ''' </summary>
    Private Sub lst_tri_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lst_tri.SelectedIndexChanged
        Select Case Trim(Me.lst_tri.Text)
            Case "Ordre saisie"
                ordre_tri = "id_l_invent"
            Case "N° ext"
                ordre_tri = "num_ext"
            Case "Bâtiment"
                ordre_tri = "batiment"
            Case "Niveau"
                ordre_tri = "niveau"
            Case "Localisation"
                ordre_tri = "localisation"
            Case "Marque"
                ordre_tri = "marque"
            Case "Type"
                ordre_tri = "type"
            Case "Année"
                ordre_tri = "mise_en_service"
            Case "Saut de page"
                ordre_tri = "site_rupture"
            Case Else
                ordre_tri = "num_ext"

        End Select

        Me.computeRechargement(False, 0, Me.grid_Materiels.CurrentRowIndex)

    End Sub


    ''' <summary>
    ''' Enter in TextBox1 looks up the trimmed text with chargerParCbar for the dossier's client and
    ''' address. When it is found, the box is cleared and a detail form opens. Unlike double-click,
    ''' the form is chosen from the item's type through the getEst tests, not from the dossier
    ''' trade, and the parent id passed is always 0. The tests are separate Ifs, so a type passing
    ''' several of them opens several forms.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress

        Dim lebool As Boolean = True

        ' Chr(13) is the carriage return sent by the Enter key; other keys go through unchanged.
        If (e.KeyChar = Chr(13)) Then
            ' It's Enter

            If lemat.chargerParCbar(Trim(Me.TextBox1.Text), ledossier.codeClient, ledossier.codeAdresse) Then
                ' Clearing the box raises TextChanged, whose 12-character test fails on an empty
                ' box, so no second lookup follows.
                Me.TextBox1.Text = ""
                Cursor.Current = Cursors.WaitCursor

                If lemat.getEstRIA(lemat.typeMateriel) Then
                    lebool = False
                    mywinMatRIA = New frm_MaterielRIA
                    mywinMatRIA.afficher(lemat.idLInvent, False, Me.ledossier.codeClient, Me.ledossier.codeAdresse, Me, grid_Materiels.CurrentRowIndex, Me.ledossier.idDossier, lemat.estEnfant, 0)
                End If
                If lemat.getEstSDNC(lemat.typeMateriel) Then
                    lebool = False
                    mywinMatSDNC = New frm_MaterielSDNC
                    mywinMatSDNC.afficher(lemat.idLInvent, False, Me.ledossier.codeClient, Me.ledossier.codeAdresse, Me, grid_Materiels.CurrentRowIndex, Me.ledossier.idDossier, lemat.estEnfant, 0)
                End If
                If lemat.getEstPCF(lemat.typeMateriel) Then
                    lebool = False
                    mywinMatPCF = New frm_MaterielPCF
                    mywinMatPCF.afficher(lemat.idLInvent, False, Me.ledossier.codeClient, Me.ledossier.codeAdresse, Me, grid_Materiels.CurrentRowIndex, Me.ledossier.idDossier, lemat.estEnfant, 0)
                End If
                If lemat.getEstEXT(lemat.typeMateriel) Then
                    mywinMat = New frm_Materiel
                    mywinMat.afficher(lemat.idLInvent, False, Me.ledossier.codeClient, Me.ledossier.codeAdresse, Me, grid_Materiels.CurrentRowIndex, Me.ledossier.idDossier, lemat.estEnfant, 0)
                End If
                If lemat.getEstBAES(lemat.typeMateriel) Then
                    mywinMatBAES = New frm_MaterielBAES
                    mywinMatBAES.afficher(lemat.idLInvent, False, Me.ledossier.codeClient, Me.ledossier.codeAdresse, Me, grid_Materiels.CurrentRowIndex, Me.ledossier.idDossier, lemat.estEnfant, 0)
                End If
                If lemat.getEstPLAN(lemat.typeMateriel) Then
                    mywinMatPLAN = New frm_MaterielPLAN
                    mywinMatPLAN.afficher(lemat.idLInvent, False, Me.ledossier.codeClient, Me.ledossier.codeAdresse, Me, grid_Materiels.CurrentRowIndex, Me.ledossier.idDossier, lemat.estEnfant, 0)
                End If
                If lemat.getEstSDH(lemat.typeMateriel) Then
                    mywinMatSDH = New frm_MaterielSDH
                    mywinMatSDH.afficher(lemat.idLInvent, False, Me.ledossier.codeClient, Me.ledossier.codeAdresse, Me, grid_Materiels.CurrentRowIndex, Me.ledossier.idDossier, lemat.estEnfant, 0)
                End If
                If lemat.getEstCS(lemat.typeMateriel) Then
                    mywinMatCS = New frm_MaterielCS
                    mywinMatCS.afficher(lemat.idLInvent, False, Me.ledossier.codeClient, Me.ledossier.codeAdresse, Me, grid_Materiels.CurrentRowIndex, Me.ledossier.idDossier, lemat.estEnfant, 0)
                End If


                Cursor.Current = Cursors.Default

            End If
        End If
    End Sub

    ''' <summary>
    ''' Same lookup as the Enter handler, but it fires without Enter as soon as the box holds
    ''' exactly 12 characters. For example, an 11-character code waits for Enter or one more
    ''' character. The length is taken on the untrimmed text.
    ''' </summary>
    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        Dim lebool As Boolean = True

        If Me.TextBox1.Text.Length = 12 Then
            If lemat.chargerParCbar(Trim(Me.TextBox1.Text), ledossier.codeClient, ledossier.codeAdresse) Then
                ' Emptying the box re-enters this handler with length 0, which returns without a
                ' lookup.
                Me.TextBox1.Text = ""
                Cursor.Current = Cursors.WaitCursor

                If lemat.getEstRIA(lemat.typeMateriel) Then
                    lebool = False
                    mywinMatRIA = New frm_MaterielRIA
                    mywinMatRIA.afficher(lemat.idLInvent, False, Me.ledossier.codeClient, Me.ledossier.codeAdresse, Me, grid_Materiels.CurrentRowIndex, Me.ledossier.idDossier, lemat.estEnfant, 0)
                End If
                If lemat.getEstSDNC(lemat.typeMateriel) Then
                    lebool = False
                    mywinMatSDNC = New frm_MaterielSDNC
                    mywinMatSDNC.afficher(lemat.idLInvent, False, Me.ledossier.codeClient, Me.ledossier.codeAdresse, Me, grid_Materiels.CurrentRowIndex, Me.ledossier.idDossier, lemat.estEnfant, 0)
                End If
                If lemat.getEstPCF(lemat.typeMateriel) Then
                    lebool = False
                    mywinMatPCF = New frm_MaterielPCF
                    mywinMatPCF.afficher(lemat.idLInvent, False, Me.ledossier.codeClient, Me.ledossier.codeAdresse, Me, grid_Materiels.CurrentRowIndex, Me.ledossier.idDossier, lemat.estEnfant, 0)
                End If
                If lemat.getEstEXT(lemat.typeMateriel) Then
                    mywinMat = New frm_Materiel
                    mywinMat.afficher(lemat.idLInvent, False, Me.ledossier.codeClient, Me.ledossier.codeAdresse, Me, grid_Materiels.CurrentRowIndex, Me.ledossier.idDossier, lemat.estEnfant, 0)
                End If
                If lemat.getEstBAES(lemat.typeMateriel) Then
                    mywinMatBAES = New frm_MaterielBAES
                    mywinMatBAES.afficher(lemat.idLInvent, False, Me.ledossier.codeClient, Me.ledossier.codeAdresse, Me, grid_Materiels.CurrentRowIndex, Me.ledossier.idDossier, lemat.estEnfant, 0)
                End If
                If lemat.getEstPLAN(lemat.typeMateriel) Then
                    mywinMatPLAN = New frm_MaterielPLAN
                    mywinMatPLAN.afficher(lemat.idLInvent, False, Me.ledossier.codeClient, Me.ledossier.codeAdresse, Me, grid_Materiels.CurrentRowIndex, Me.ledossier.idDossier, lemat.estEnfant, 0)
                End If
                If lemat.getEstSDH(lemat.typeMateriel) Then
                    mywinMatSDH = New frm_MaterielSDH
                    mywinMatSDH.afficher(lemat.idLInvent, False, Me.ledossier.codeClient, Me.ledossier.codeAdresse, Me, grid_Materiels.CurrentRowIndex, Me.ledossier.idDossier, lemat.estEnfant, 0)
                End If
                If lemat.getEstCS(lemat.typeMateriel) Then
                    mywinMatCS = New frm_MaterielCS
                    mywinMatCS.afficher(lemat.idLInvent, False, Me.ledossier.codeClient, Me.ledossier.codeAdresse, Me, grid_Materiels.CurrentRowIndex, Me.ledossier.idDossier, lemat.estEnfant, 0)
                End If


                Cursor.Current = Cursors.Default

            End If
        End If
    End Sub

    ''' <summary>
    ''' Refills lst_Valeur with the values that fit the newly chosen filter field. The cursor is
    ''' reset at the end in every case.
    ''' </summary>
    Private Sub lst_Filtre_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lst_Filtre.SelectedValueChanged
        Cursor.Current = Cursors.WaitCursor

        ' lbl_Filtre mirrors the choice, and its trimmed text drives the Select Case below.
        Me.lbl_Filtre.Text = Me.lst_Filtre.Text

        ' From here on any error, including one raised inside populateComboBox, is skipped without
        ' a message and execution continues with the next statement.
        On Error Resume Next
        ' The list may still be bound by populateComboBox from the previous filter.
        Me.lst_Valeur.DataSource = Nothing
        Me.lst_Valeur.Items.Clear()

        ' A local clsMetier is used so the form-level lemetier, which grid_materiels_charge may
        ' have set to a filter trade, is not changed here.
        Dim lemetier As New clsMetier

        lemetier.charger(ledossier.codeMetier)

        Select Case Trim(Me.lbl_Filtre.Text)
            Case "Vérifié"
                Me.lst_Valeur.Items.Add("O")
                Me.lst_Valeur.Items.Add("N")
                Me.lst_Valeur.Items.Add("N ss justif")
            Case "Bâtiment"
                ' Buildings and page breaks are the distinct values already stored for this client
                ' and address, while Niveau and Marque come from the reference lists lst_niveau
                ' and lst_marque. Every query given to populateComboBox names its columns
                ' laffichage and lavaleur.
                SQLCE.populateComboBox(Me.lst_Valeur, "select distinct rtrim(batiment) as laffichage, 0 as lavaleur,batiment from bvlinvent where rtrim(codeclient)='" & Replace(Trim(ledossier.codeClient), "'", "''") & "' and rtrim(code_adresse)='" & Replace(Trim(ledossier.codeAdresse), "'", "''") & "' order by batiment")
            Case "Niveau"
                SQLCE.populateComboBox(Me.lst_Valeur, "select rtrim(leniveau) as laffichage, id_niveau as lavaleur from lst_niveau")
            Case "Marque"
                SQLCE.populateComboBox(Me.lst_Valeur, "select rtrim(lamarque) as laffichage, id_marque as lavaleur,lamarque from lst_marque order by lamarque")
            Case "Type"
                If Trim(ledossier.codeMetier) = "" Or Trim(ledossier.codeMetier) = "TOUS" Then
                    ' Types are limited to articles with xxx_pdatyp=1. They are also limited by the
                    ' dossier trade condition, unless the dossier trade is empty or "TOUS".
                    SQLCE.populateComboBox(Me.lst_Valeur, "select rtrim(art.art_code) as laffichage, art.art_code as lavaleur from articles art where art.xxx_pdatyp=1 order by art.art_lib")
                Else
                    SQLCE.populateComboBox(Me.lst_Valeur, "select rtrim(art.art_code) as laffichage, art.art_code as lavaleur from articles art where art.xxx_pdatyp=1 and " & lemetier.getFarCode & " order by art.art_lib")
                End If
            Case "Métier"
                ' Trades are listed by code in descending order; the chosen text is later passed
                ' on as codeMetierFiltre.
                SQLCE.populateComboBox(Me.lst_Valeur, "select rtrim(code_metier) as laffichage, 0 as lavaleur,code_metier from metiers order by code_metier desc")
            Case "Saut de page"
                SQLCE.populateComboBox(Me.lst_Valeur, "select distinct rtrim(site_rupture) as laffichage, 0 as lavaleur,site_rupture from bvlinvent where rtrim(codeclient)='" & Replace(Trim(ledossier.codeClient), "'", "''") & "' and rtrim(code_adresse)='" & Replace(Trim(ledossier.codeAdresse), "'", "''") & "' order by site_rupture")
        End Select
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Moves the grid selection toward the row whose id equals vidMateriel. There must be a current
    ''' row before the call, since the loop reads the table at CurrentRowIndex.
    ''' </summary>
    Public Sub scrollToRow(ByVal vidMateriel As Long)

        Dim dv As DataView = New DataView
        Dim dt As DataTable

        dv = grid_Materiels.DataSource
        dt = dv.ToTable
        ' The search runs forward from the current row, not from the top. The text id in column 0
        ' is converted to Long for the comparison. It stops on the last row when the id is not found.
        While grid_Materiels.CurrentRowIndex < dt.Rows.Count - 1 AndAlso CLng(dt.Rows(grid_Materiels.CurrentRowIndex).Item(0)) <> vidMateriel
            grid_Materiels.CurrentRowIndex = grid_Materiels.CurrentRowIndex + 1
        End While
    End Sub

    ''' <summary>
    ''' Deletes the item on the current row after a Yes/No confirmation, then reloads with the
    ''' current filter and sort. Any answer other than No goes ahead.
    ''' </summary>
    Private Sub MenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem6.Click
        Dim dv As DataView = New DataView
        Dim dt As DataTable
        Dim lemat As New clsMateriel

        dv = grid_Materiels.DataSource
        dt = dv.ToTable
        If grid_Materiels.CurrentRowIndex <> -1 AndAlso dt.Rows.Count > 0 Then

            If MsgBox("Etes-vous sûr de vouloir supprimer ?", MsgBoxStyle.YesNo) <> MsgBoxResult.No Then
                Cursor.Current = Cursors.WaitCursor

                ' Row kept for after the reload is one above the deleted row when that row was at
                ' index 2 or more, otherwise the top row. For example, deleting row 5 keeps 4, and
                ' deleting row 1 keeps 0.
                If grid_Materiels.CurrentRowIndex > 1 Then
                    rowIndex_ = grid_Materiels.CurrentRowIndex - 1
                Else
                    rowIndex_ = 0
                End If


                ' The item is deleted and the list reloaded only when charger finds the id;
                ' otherwise the grid is left as it was.
                If lemat.charger(dt.Rows(grid_Materiels.CurrentRowIndex).Item(0)) Then
                    lemat.supprimer()
                    Me.computeRechargement(False, 0, Me.rowIndex_)
                End If

                Cursor.Current = Cursors.Default
            End If


        End If
    End Sub

    Private Sub lst_Filtre_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lst_Filtre.SelectedIndexChanged
    End Sub

    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated

    End Sub



    ''' <summary>
    ''' Creates an item with frm_Materiel, allowed only when the dossier trade is TOUS or EXT;
    ''' otherwise a message names the dossier trade. The form opens with id 0, True, row 0, not a
    ''' child and parent 0.
    ''' </summary>
    Private Sub MenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Trim(ledossier.codeMetier) = "TOUS" Or Trim(ledossier.codeMetier) = "EXT" Then
            Cursor.Current = Cursors.WaitCursor
            mywinMat = New frm_Materiel
            mywinMat.afficher(0, True, Me.ledossier.codeClient, Me.ledossier.codeAdresse, Me, 0, Me.ledossier.idDossier, False, 0)
            Cursor.Current = Cursors.Default
        Else
            MsgBox("Interdit dans un dossier " + ledossier.codeMetier)
        End If
    End Sub

    ''' <summary>
    ''' Same rule for RIA dossiers, opening frm_MaterielRIA.
    ''' </summary>
    Private Sub MenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Trim(ledossier.codeMetier) = "TOUS" Or Trim(ledossier.codeMetier) = "RIA" Then
            Cursor.Current = Cursors.WaitCursor
            mywinMatRIA = New frm_MaterielRIA
            mywinMatRIA.afficher(0, True, Me.ledossier.codeClient, Me.ledossier.codeAdresse, Me, 0, Me.ledossier.idDossier, False, 0)
            Cursor.Current = Cursors.Default
        Else
            MsgBox("Interdit dans un dossier " + ledossier.codeMetier)
        End If
    End Sub

    ''' <summary>
    ''' Same rule for SDN dossiers, which open the SDNC form.
    ''' </summary>
    Private Sub MenuItem9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Trim(ledossier.codeMetier) = "TOUS" Or Trim(ledossier.codeMetier) = "SDN" Then
            Cursor.Current = Cursors.WaitCursor
            mywinMatSDNC = New frm_MaterielSDNC
            mywinMatSDNC.afficher(0, True, Me.ledossier.codeClient, Me.ledossier.codeAdresse, Me, 0, Me.ledossier.idDossier, False, 0)
            Cursor.Current = Cursors.Default
        Else
            MsgBox("Interdit dans un dossier " + ledossier.codeMetier)
        End If
    End Sub

    Private Sub MenuItem10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Trim(ledossier.codeMetier) = "TOUS" Or Trim(ledossier.codeMetier) = "PCF" Then
            Cursor.Current = Cursors.WaitCursor
            mywinMatPCF = New frm_MaterielPCF
            mywinMatPCF.afficher(0, True, Me.ledossier.codeClient, Me.ledossier.codeAdresse, Me, 0, Me.ledossier.idDossier, False, 0)
            Cursor.Current = Cursors.Default
        Else
            MsgBox("Interdit dans un dossier " + ledossier.codeMetier)
        End If
    End Sub

    Private Sub MenuItem11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Trim(ledossier.codeMetier) = "TOUS" Or Trim(ledossier.codeMetier) = "BAES" Then
            Cursor.Current = Cursors.WaitCursor
            mywinMatBAES = New frm_MaterielBAES
            mywinMatBAES.afficher(0, True, Me.ledossier.codeClient, Me.ledossier.codeAdresse, Me, 0, Me.ledossier.idDossier, False, 0)
            Cursor.Current = Cursors.Default
        Else
            MsgBox("Interdit dans un dossier " + ledossier.codeMetier)
        End If
    End Sub

    Private Sub MenuItem12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Trim(ledossier.codeMetier) = "TOUS" Or Trim(ledossier.codeMetier) = "SDH" Then
            Cursor.Current = Cursors.WaitCursor
            mywinMatSDH = New frm_MaterielSDH
            mywinMatSDH.afficher(0, True, Me.ledossier.codeClient, Me.ledossier.codeAdresse, Me, 0, Me.ledossier.idDossier, False, 0)
            Cursor.Current = Cursors.Default
        Else
            MsgBox("Interdit dans un dossier " + ledossier.codeMetier)
        End If
    End Sub

    ''' <summary>
    ''' Creates an item with the form of the dossier's own trade, using the same arguments as the
    ''' single-trade creation handlers. A trade with no match, other than TOUS, does nothing.
    ''' </summary>
    Private Sub MenuItem13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem13.Click

        If Trim(ledossier.codeMetier) = "EXT" Then
            Cursor.Current = Cursors.WaitCursor
            mywinMat = New frm_Materiel
            mywinMat.afficher(0, True, Me.ledossier.codeClient, Me.ledossier.codeAdresse, Me, 0, Me.ledossier.idDossier, False, 0)
            Cursor.Current = Cursors.Default
        End If
        If Trim(ledossier.codeMetier) = "BAES" Then
            Cursor.Current = Cursors.WaitCursor
            mywinMatBAES = New frm_MaterielBAES
            mywinMatBAES.afficher(0, True, Me.ledossier.codeClient, Me.ledossier.codeAdresse, Me, 0, Me.ledossier.idDossier, False, 0)
            Cursor.Current = Cursors.Default
        End If
        If Trim(ledossier.codeMetier) = "RIA" Then
            Cursor.Current = Cursors.WaitCursor
            mywinMatRIA = New frm_MaterielRIA
            mywinMatRIA.afficher(0, True, Me.ledossier.codeClient, Me.ledossier.codeAdresse, Me, 0, Me.ledossier.idDossier, False, 0)
            Cursor.Current = Cursors.Default
        End If
        If Trim(ledossier.codeMetier) = "SDN" Then
            Cursor.Current = Cursors.WaitCursor
            mywinMatSDNC = New frm_MaterielSDNC
            mywinMatSDNC.afficher(0, True, Me.ledossier.codeClient, Me.ledossier.codeAdresse, Me, 0, Me.ledossier.idDossier, False, 0)
            Cursor.Current = Cursors.Default
        End If
        If Trim(ledossier.codeMetier) = "SDH" Then
            Cursor.Current = Cursors.WaitCursor
            mywinMatSDH = New frm_MaterielSDH
            mywinMatSDH.afficher(0, True, Me.ledossier.codeClient, Me.ledossier.codeAdresse, Me, 0, Me.ledossier.idDossier, False, 0)
            Cursor.Current = Cursors.Default
        End If
        If Trim(ledossier.codeMetier) = "PCF" Then
            Cursor.Current = Cursors.WaitCursor
            mywinMatPCF = New frm_MaterielPCF
            mywinMatPCF.afficher(0, True, Me.ledossier.codeClient, Me.ledossier.codeAdresse, Me, 0, Me.ledossier.idDossier, False, 0)
            Cursor.Current = Cursors.Default
        End If
        If Trim(ledossier.codeMetier) = "PLAN" Then
            Cursor.Current = Cursors.WaitCursor
            mywinMatPLAN = New frm_MaterielPLAN
            mywinMatPLAN.afficher(0, True, Me.ledossier.codeClient, Me.ledossier.codeAdresse, Me, 0, Me.ledossier.idDossier, False, 0)
            Cursor.Current = Cursors.Default
        End If
        If Trim(ledossier.codeMetier) = "CS" Then
            Cursor.Current = Cursors.WaitCursor
            mywinMatCS = New frm_MaterielCS
            mywinMatCS.afficher(0, True, Me.ledossier.codeClient, Me.ledossier.codeAdresse, Me, 0, Me.ledossier.idDossier, False, 0)
            Cursor.Current = Cursors.Default
        End If

        ' A TOUS dossier opens no form here; it only gets a message asking for the creation with a
        ' choice.
        If Trim(ledossier.codeMetier) = "TOUS" Then
            MsgBox("Veuillez utiliser le Nouveau avec choix")
        End If

    End Sub

    Private Sub grid_Materiels_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grid_Materiels.CurrentCellChanged
    End Sub

    ''' <summary>
    ''' Same rule for PLAN dossiers, opening frm_MaterielPLAN.
    ''' </summary>
    Private Sub MenuItem14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Trim(ledossier.codeMetier) = "TOUS" Or Trim(ledossier.codeMetier) = "PLAN" Then
            Cursor.Current = Cursors.WaitCursor
            mywinMatPLAN = New frm_MaterielPLAN
            mywinMatPLAN.afficher(0, True, Me.ledossier.codeClient, Me.ledossier.codeAdresse, Me, 0, Me.ledossier.idDossier, False, 0)
            Cursor.Current = Cursors.Default
        Else
            MsgBox("Interdit dans un dossier " + ledossier.codeMetier)
        End If
    End Sub

    Private Sub MenuItem15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Trim(ledossier.codeMetier) = "TOUS" Or Trim(ledossier.codeMetier) = "CS" Then
            Cursor.Current = Cursors.WaitCursor
            mywinMatCS = New frm_MaterielCS
            mywinMatCS.afficher(0, True, Me.ledossier.codeClient, Me.ledossier.codeAdresse, Me, 0, Me.ledossier.idDossier, False, 0)
            Cursor.Current = Cursors.Default
        Else
            MsgBox("Interdit dans un dossier " + ledossier.codeMetier)
        End If
    End Sub
End Class
