' Shows a summary screen for one intervention file on a handheld, and lets the user validate or
' reopen that file. It loads the file, its client and address, counts of equipment by verification
' state, and three read-only grids from the local SQL Server Compact database. afficher must run
' first: it sets the fields every other method reads (ledossier, vidDossier, fen_appelante_) and
' fills the Oui/Non lists before selecting in them. The checkbox handlers and validateDocRef
' decide which document-reference format applies, and the validate menu reloads the file, copies
' the screen values into it and saves it. Every exit path except the equipment-list label
' refreshes the calling frm_Dossier before closing.
Imports OpenNETCF
Imports OpenNETCF.Desktop.Communication
Imports System
Imports System.Data.SqlClient
Imports System.Data.SqlServerCe

Public Class frm_DossierSynthese
    ''' <summary>
    ''' Identifier of the displayed file, kept so the validate and reopen menus can reload a fresh
    ''' copy from the database before saving.
    ''' </summary>
    Public vidDossier As Long
    Public leclient As clsClient
    Public ladresse As clsAdresse
    Public ledossier As clsDossier
    ''' <summary>
    ''' Calling screen, whose mywinrefresh is invoked before this form closes from the validate,
    ''' reopen and back menus.
    ''' </summary>
    Public fen_appelante_ As frm_Dossier

    Public Sub afficher(ByVal idDossier As Long, ByRef fen_appelante As frm_Dossier)
        ' The wait cursor covers every loading query below and is restored just before the form is
        ' shown.
        Cursor.Current = Cursors.WaitCursor
        leclient = New clsClient
        ledossier = New clsDossier
        ladresse = New clsAdresse
        fen_appelante_ = fen_appelante
        vidDossier = idDossier

        'chargement du dossier
        ledossier.charger(idDossier)
        ' The heading joins the device IMEI and the file id with a dash after "PDA", so file id 45
        ' shows as "Dossier n° PDA" then the IMEI then "-45".
        lbl_Dossier.Text = "Dossier n° PDA" & PhoneSpecific.getIMEI & "-" & ledossier.idDossier.ToString
        'chargement du client
        leclient.charger(ledossier.codeClient)
        'chargement adresse
        ladresse.charger(ledossier.codeClient, ledossier.codeAdresse)
        'chargement listes déroulantes
        init_()
        'chargement liste de matériels
        lbl_materiels.Text = ladresse.getNbMateriels(ledossier.codeMetier).ToString
        'chargement liste de vérifications
        lbl_verif.Text = ladresse.getNbMaterielsVerifies(ledossier.codeMetier).ToString
        ' The validation menu starts disabled while any equipment is neither verified nor
        ' justified; the checkbox handlers can enable it again.
        If ladresse.getNbMaterielsNonVerifiesNonJustifies(ledossier.codeMetier) > 0 Then
            MenuItem4.Enabled = False
        End If
        'chargement du reste
        lbl_non_verifies_justifies.Text = ladresse.getNbMaterielsNonVerifiesJustifies(ledossier.codeMetier).ToString
        ' This label must be set before the checkboxes below, because changing chk_livraison or
        ' chk_intervention fires handlers that compare this label's text to "0" to decide on
        ' MenuItem4.
        lbl_non_verifies_non_justifies.Text = ladresse.getNbMaterielsNonVerifiesNonJustifies(ledossier.codeMetier).ToString
        ' Assigning Checked raises CheckedChanged only when the value changes, so a file with
        ' livraison True runs chk_livraison_CheckStateChanged here and enables MenuItem4 even when
        ' some equipment is unjustified.
        chk_livraison.Checked = ledossier.livraison
        chk_intervention.Checked = ledossier.modeIntervention
        chk_registrevise.Checked = ledossier.registreVise
        fld_docref.Text = ledossier.codeDocRef
        ' True maps to index 1 ("Oui") and False to index 0 ("Non"), following the order in which
        ' init_ adds the items.
        lst_BonFonctionnement.SelectedIndex = IIf(ledossier.installationEnBonFonctionnement = True, 1, 0)
        lst_InstallConforme.SelectedIndex = IIf(ledossier.installationConforme = True, 1, 0)
        fld_ecartreglementaire.Text = ledossier.informationEcartReglementaire
        ' The checkbox starts from a value the file object computes, and validation then saves
        ' whatever the user leaves checked into devisRemiseEnEtat.
        chk_devis.Checked = ledossier.computeDevisRemiseEnEtat()

        'chargement grid_intervention
        grid_intervention_charge()
        'chargement grid_materiels (comptage)
        grid_synthmat_charge()
        'chargement remarques
        grid_remarques_charge()

        Cursor.Current = Cursors.Default
        Me.Show()
        ' Focus is set once the screen is shown, so the reference field is active.
        fld_docref.Focus()
    End Sub


    ''' <summary>
    ''' Fills the two Oui/Non lists (index 0 Non, index 1 Oui) and the regulatory-gap list; each
    ''' call appends items rather than replacing them.
    ''' </summary>
    Public Sub init_()
        With lst_BonFonctionnement
            .Items.Add("Non")
            .Items.Add("Oui")
        End With
        With lst_InstallConforme
            .Items.Add("Non")
            .Items.Add("Oui")
        End With
        ' The list code is "ECAREG" followed by the trimmed trade code, with single quotes doubled
        ' so the code cannot end the SQL literal; e.g. trade code "AB" selects code_liste
        ' 'ECAREGAB'. Entries are sorted by label.
        SQLCE.populateComboBoxManual(lst_EcartReg, "select rtrim(libelle) as laffichage, id_libelle as lavaleur from lst_libelle where rtrim(code_liste)='ECAREG" & Trim(ledossier.codeMetier).Replace("'", "''") & "' order by libelle")

    End Sub

    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        ' Closes this form, then the shared database connection, then exits the whole application
        ' rather than returning to the caller.
        Me.Close()
        SQLCE.dbShared.Close()
        Application.Exit()
    End Sub

    ''' <summary>
    ''' Builds the intervention grid: for each article, the summed quantity of interventions
    ''' recorded on the inventory lines of this client address.
    ''' </summary>
    Public Sub grid_intervention_charge()

        Try

            Dim lacommande As SqlCeCommand

            Dim art_code_colonne As DataGridTextBoxColumn
            Dim art_lib_colonne As DataGridTextBoxColumn
            Dim art_qte_colonne As DataGridTextBoxColumn

            Dim tableStyle As DataGridTableStyle

            Dim myds As DataSet
            Dim mytable As DataTable
            Dim mydv As DataView
            Dim ladapt As SqlCeDataAdapter
            Dim cbi As BindingSource
            Dim s As String
            Dim leMetier As clsMetier

            leMetier = New clsMetier
            ' The trade record is loaded only to supply the SQL condition from getFarCode for the
            ' filtered query.
            leMetier.charger(ledossier.codeMetier)

            ' The table name must equal the table style MappingName set below, otherwise the grid
            ' does not apply the custom columns.
            mytable = New DataTable("intervention")

            mytable.Columns.Add("Code", System.Type.GetType("System.String"))
            mytable.Columns.Add("Libelle", System.Type.GetType("System.String"))
            mytable.Columns.Add("Qté", System.Type.GetType("System.String"))

            myds = New DataSet


            'charge liste des articles liés à l'adresse
            If Trim(ledossier.codeMetier) = "TOUS" Or Trim(ledossier.codeMetier) = "" Then
                s = "select i.art_code,a.art_lib,sum(i.quantity) as nb_interv from intervention i, articles a where i.art_code=a.art_code and i.id_l_invent in (select id_l_invent from bvlinvent where codeclient=@codeclient" _
                & " and code_adresse=@codeadresse) group by i.art_code,a.art_lib"
            Else
                s = "select i.art_code,a.art_lib,sum(i.quantity) as nb_interv from intervention i, articles a where i.art_code=a.art_code and i.id_l_invent in (select id_l_invent from bvlinvent bv, articles art where bv.codeclient=@codeclient" _
                & " and bv.code_adresse=@codeadresse and rtrim(bv.type)=rtrim(art.art_code) and " & leMetier.getFarCode() & ") group by i.art_code, a.art_lib"
            End If

            'charge liste des articles liés à l'adresse
            lacommande = SQLCE.dbShared.CreateCommand
            lacommande.CommandText = s
            ' Client and address codes are bound trimmed as parameters; only the trade condition
            ' is concatenated into the SQL text.
            lacommande.Parameters.Add(New SqlCeParameter("@codeclient", Trim(ledossier.codeClient)))
            lacommande.Parameters.Add(New SqlCeParameter("@codeadresse", Trim(ledossier.codeAdresse)))
            ladapt = New SqlCeDataAdapter(lacommande)

            ladapt.Fill(myds)

            Dim row As Integer
            Dim nouvelle_ligne(2) As Object

            ' Each result row is copied into three string columns, so quantities display as text;
            ' reusing one array works because Rows.Add copies its values into a new row.
            If myds.Tables(0).Rows.Count > 0 Then
                For row = 0 To myds.Tables(0).Rows.Count - 1
                    With myds.Tables(0)
                        nouvelle_ligne(0) = myds.Tables(0).Rows(row).Item("art_code")
                        nouvelle_ligne(1) = myds.Tables(0).Rows(row).Item("art_lib")
                        nouvelle_ligne(2) = myds.Tables(0).Rows(row).Item("nb_interv")
                        mytable.Rows.Add(nouvelle_ligne)
                    End With
                Next row
            End If
            mydv = New DataView(mytable)

            ' The view is read-only, so the grid cannot add, edit or delete rows.
            mydv.AllowDelete = False
            mydv.AllowEdit = False
            mydv.AllowNew = False

            tableStyle = New DataGridTableStyle

            cbi = New BindingSource

            cbi.DataSource = mydv
            cbi.DataMember = ""

            grid_intervention.DataSource = mydv

            tableStyle.MappingName = "intervention"

            art_code_colonne = New DataGridTextBoxColumn
            art_code_colonne.MappingName = "Code"
            art_code_colonne.HeaderText = "Code"
            ' Width 0 hides the article code column while keeping it in the bound data.
            art_code_colonne.Width = 0
            art_code_colonne.NullText = ""

            art_lib_colonne = New DataGridTextBoxColumn
            art_lib_colonne.MappingName = "Libelle"
            art_lib_colonne.HeaderText = "Libelle"
            art_lib_colonne.Width = 200
            art_lib_colonne.NullText = ""

            art_qte_colonne = New DataGridTextBoxColumn
            art_qte_colonne.MappingName = "Qté"
            art_qte_colonne.HeaderText = "Qté"
            art_qte_colonne.Width = 50
            art_qte_colonne.NullText = ""

            tableStyle.GridColumnStyles.Add(art_code_colonne)
            tableStyle.GridColumnStyles.Add(art_lib_colonne)
            tableStyle.GridColumnStyles.Add(art_qte_colonne)

            ' Clearing the styles first means a repeated load replaces the style for this table
            ' name instead of adding another.
            grid_intervention.TableStyles.Clear()

            grid_intervention.TableStyles.Add(tableStyle)
        Catch exSQL As SqlCeException
            MessageBox.Show(exSQL.Message)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
        End Try

    End Sub


    Private Sub MenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem4.Click

    End Sub

    Private Sub MenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub


    ''' <summary>
    ''' Validate menu: the reference must be non-empty and pass validateDocRef, which may rewrite
    ''' fld_docref.Text, so the reformatted value is the one saved below.
    ''' </summary>
    Private Sub MenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem6.Click
        If Trim(fld_docref.Text) = "" Then
            MsgBox("Vous devez préciser le numéro de document à l'origine de l'intervention", MsgBoxStyle.Critical)
        Else
            If Me.validateDocRef() = True Then
                If MsgBox("Etes-vous sûr de valider ce dossier ?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

                    ' The file is reloaded from the database so that only the fields set below
                    ' overwrite the stored record; if reloading returns False nothing is saved.
                    If ledossier.charger(vidDossier) Then
                        'mise à jour du statut du dossier et enregistrement
                        ledossier.statutDossier = "VALIDATED"
                        ledossier.dateStatut = Now
                        ledossier.codeDocRef = fld_docref.Text
                        ledossier.livraison = chk_livraison.Checked
                        ledossier.modeIntervention = chk_intervention.Checked
                        ledossier.registreVise = chk_registrevise.Checked
                        ' SelectedIndex 0 ("Non") and 1 ("Oui") go into the two installation
                        ' flags, the reverse of the mapping used in afficher.
                        ledossier.installationEnBonFonctionnement = lst_BonFonctionnement.SelectedIndex
                        ledossier.installationConforme = lst_InstallConforme.SelectedIndex
                        ledossier.informationEcartReglementaire = fld_ecartreglementaire.Text
                        ledossier.devisRemiseEnEtat = chk_devis.Checked
                        ledossier.sauver()
                    End If
                End If
                ' Reached after Yes or No alike, so declining still refreshes the caller and
                ' closes; an empty or rejected reference keeps the form open.
                fen_appelante_.mywinrefresh()
                Me.Close()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Back menu: nothing on this screen is saved.
    ''' </summary>
    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
        'on appel la fenêtre précédente
        fen_appelante_.mywinrefresh()
        Me.Close()
    End Sub

    Private Sub lbl_non_verifies_non_justifies_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbl_non_verifies_non_justifies.Click
        ' Opens the equipment list for the same file with no calling form and closes this one
        ' without refreshing fen_appelante_.
        Dim liste_materiels As New frm_Materiels
        liste_materiels.afficher(vidDossier, Nothing)
        Me.Close()
    End Sub

    Private Sub MenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem7.Click
        ' Reopen menu: sets status OPENED with the current time and, of the screen values, stores
        ' only the delivery checkbox.
        If MsgBox("Etes-vous sûr de dévalider ce dossier ?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

            If ledossier.charger(vidDossier) Then
                'mise à jour du statut du dossier et enregistrement
                ledossier.statutDossier = "OPENED"
                ledossier.dateStatut = Now
                ledossier.livraison = chk_livraison.Checked
                ledossier.sauver()
            End If
        End If
        fen_appelante_.mywinrefresh()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Delivery mode switches the reference hint to ARC/BO formats and always enables MenuItem4;
    ''' unchecking restores the BV format and enables MenuItem4 only when the unjustified-equipment
    ''' label reads exactly "0".
    ''' </summary>
    Private Sub chk_livraison_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chk_livraison.CheckedChanged
        If chk_livraison.Checked Then
            MenuItem4.Enabled = True
            lbl_NumBV.Text = "N°ARC ou n°BO"
            lbl_format.Text = "ARC aa999999" & vbCrLf & "BO99999"
        Else
            lbl_NumBV.Text = "N°BV"
            lbl_format.Text = "aa-dd-mm-99999"
            ' This compares the label text, not a fresh count, so it relies on afficher having set
            ' the label.
            If lbl_non_verifies_non_justifies.Text <> "0" Then
                MenuItem4.Enabled = False
            Else
                MenuItem4.Enabled = True
            End If
        End If


    End Sub

    ''' <summary>
    ''' Checks fld_docref against the format chosen by the two checkboxes, rewriting some accepted
    ''' inputs in place and showing a message for most rejections; company 4 skips every check and
    ''' keeps the text as typed.
    ''' </summary>
    Public Function validateDocRef() As Boolean
        'valide le format attendu du champ docref
        If SQLCE.getIDSociete = 4 Then
            validateDocRef = True
            Exit Function
        End If
        Dim zedocref As String
        zedocref = fld_docref.Text

        ' BV format when neither box is checked: a trimmed length of 14 is kept as is, and 11 is
        ' split 2-2-2-5 with dashes, e.g. "ab010212345" becomes "ab-01-02-12345".
        If chk_livraison.Checked = False And chk_intervention.Checked = False Then
            If (Len(Trim(fld_docref.Text)) <> 14) And (Len(Trim(fld_docref.Text)) <> 11) Then
                MsgBox("Format de n°BV incorrect", MsgBoxStyle.Critical)
                validateDocRef = False
                Exit Function
            Else
                If Len(Trim(fld_docref.Text)) = 11 Then
                    fld_docref.Text = zedocref.Substring(0, 2) & "-" & zedocref.Substring(2, 2) & "-" & zedocref.Substring(4, 2) & "-" & zedocref.Substring(6, 5)
                End If
                validateDocRef = True
            End If
        Else
            ' si livraison ou intervention cochée
            fld_docref.Text = UCase(fld_docref.Text)
            zedocref = fld_docref.Text
            If Len(zedocref) < 7 Then
                MsgBox("Format de n°ARC ou BO incorrect", MsgBoxStyle.Critical)
                validateDocRef = False
                Exit Function
            Else
                ' ARC references have 12 characters with the space or 11 without, and
                ' "ARCAB123456" becomes "ARC AB123456"; a value starting with neither ARC nor BO
                ' gets no message and returns the Function's default False.
                If zedocref.Substring(0, 3) = "ARC" Then
                    If (Len(zedocref) <> 12) And (Len(zedocref) <> 11) Then
                        MsgBox("Format de n°ARC incorrect", MsgBoxStyle.Critical)
                        validateDocRef = False
                        Exit Function
                    Else
                        'si docref correspond à ARC AAmmMM, on rajoute un espace entre ARC et AAmmMM
                        If Len(zedocref) = 11 Then
                            fld_docref.Text = zedocref.Substring(0, 3) & " " & zedocref.Substring(3, 8)
                        End If
                        validateDocRef = True
                    End If
                End If

            End If
        End If

        ' This test runs after either branch, so any value starting with "BO", even in BV mode,
        ' must have exactly 7 characters, e.g. "BO12345"; an 11-character BV value starting with
        ' BO is rejected here.
        If zedocref.Substring(0, 2) = "BO" Then
            If Len(zedocref) <> 7 Then
                MsgBox("Format de n°BO incorrect", MsgBoxStyle.Critical)
                validateDocRef = False
            Else
                validateDocRef = True
            End If
        End If

    End Function

    ''' <summary>
    ''' Builds the equipment grid: for each article type, the count of verified inventory lines
    ''' (verifie=1) at this client address, with the same trade filter, read-only view and column
    ''' layout as the intervention grid.
    ''' </summary>
    Public Sub grid_synthmat_charge()


        Try

            Dim lacommande As SqlCeCommand

            Dim art_code_colonne As DataGridTextBoxColumn
            Dim art_lib_colonne As DataGridTextBoxColumn
            Dim art_qte_colonne As DataGridTextBoxColumn

            Dim tableStyle As DataGridTableStyle

            Dim myds As DataSet
            Dim mytable As DataTable
            Dim mydv As DataView
            Dim ladapt As SqlCeDataAdapter
            Dim cbi As BindingSource
            Dim s As String
            Dim leMetier As clsMetier

            leMetier = New clsMetier
            leMetier.charger(ledossier.codeMetier)

            mytable = New DataTable("bv_l_invent")

            mytable.Columns.Add("Code", System.Type.GetType("System.String"))
            mytable.Columns.Add("Libelle", System.Type.GetType("System.String"))
            mytable.Columns.Add("Qté", System.Type.GetType("System.String"))

            myds = New DataSet


            'charge liste des articles liés à l'adresse
            If Trim(ledossier.codeMetier) = "TOUS" Or Trim(ledossier.codeMetier) = "" Then
                s = "select b.type,a.art_lib,count(b.id_l_invent) as nb_mat from bvlinvent b, articles a where b.type=a.art_code and b.verifie=1 and b.codeclient=@codeclient" _
                & " and b.code_adresse=@codeadresse group by b.type,a.art_lib"
            Else
                s = "select bv.type,art.art_lib,count(bv.id_l_invent) as nb_mat from bvlinvent bv, articles art where bv.type=art.art_code and bv.verifie=1 and bv.codeclient=@codeclient" _
                & " and bv.code_adresse=@codeadresse and rtrim(bv.type)=rtrim(art.art_code) and " _
                & leMetier.getFarCode() & " group by bv.type,art.art_lib"
            End If

            lacommande = SQLCE.dbShared.CreateCommand
            lacommande.CommandText = s
            lacommande.Parameters.Add(New SqlCeParameter("@codeclient", Trim(ledossier.codeClient)))
            lacommande.Parameters.Add(New SqlCeParameter("@codeadresse", Trim(ledossier.codeAdresse)))
            ladapt = New SqlCeDataAdapter(lacommande)

            ladapt.Fill(myds)

            Dim row As Integer
            Dim nouvelle_ligne(2) As Object

            If myds.Tables(0).Rows.Count > 0 Then
                For row = 0 To myds.Tables(0).Rows.Count - 1
                    With myds.Tables(0)
                        nouvelle_ligne(0) = myds.Tables(0).Rows(row).Item("type")
                        nouvelle_ligne(1) = myds.Tables(0).Rows(row).Item("art_lib")
                        nouvelle_ligne(2) = myds.Tables(0).Rows(row).Item("nb_mat")
                        mytable.Rows.Add(nouvelle_ligne)
                    End With
                Next row
            End If
            mydv = New DataView(mytable)

            mydv.AllowDelete = False
            mydv.AllowEdit = False
            mydv.AllowNew = False

            tableStyle = New DataGridTableStyle

            cbi = New BindingSource

            cbi.DataSource = mydv
            cbi.DataMember = ""

            grid_materiels.DataSource = mydv

            tableStyle.MappingName = "bv_l_invent"

            art_code_colonne = New DataGridTextBoxColumn
            art_code_colonne.MappingName = "Code"
            art_code_colonne.HeaderText = "Code"
            art_code_colonne.Width = 0
            art_code_colonne.NullText = ""

            art_lib_colonne = New DataGridTextBoxColumn
            art_lib_colonne.MappingName = "Libelle"
            art_lib_colonne.HeaderText = "Libelle"
            art_lib_colonne.Width = 200
            art_lib_colonne.NullText = ""

            art_qte_colonne = New DataGridTextBoxColumn
            art_qte_colonne.MappingName = "Qté"
            art_qte_colonne.HeaderText = "Qté"
            art_qte_colonne.Width = 50
            art_qte_colonne.NullText = ""

            tableStyle.GridColumnStyles.Add(art_code_colonne)
            tableStyle.GridColumnStyles.Add(art_lib_colonne)
            tableStyle.GridColumnStyles.Add(art_qte_colonne)

            grid_materiels.TableStyles.Clear()

            grid_materiels.TableStyles.Add(tableStyle)
        Catch exSQL As SqlCeException
            MessageBox.Show(exSQL.Message)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
        End Try

    End Sub

    ''' <summary>
    ''' Lists the observations of verified inventory lines at this address in a single-column grid,
    ''' under the same trade filter.
    ''' </summary>
    Public Sub grid_remarques_charge()


        Try

            Dim lacommande As SqlCeCommand

            Dim rem_text As DataGridTextBoxColumn

            Dim tableStyle As DataGridTableStyle

            Dim myds As DataSet
            Dim mytable As DataTable
            Dim mydv As DataView
            Dim ladapt As SqlCeDataAdapter
            Dim cbi As BindingSource
            Dim s As String
            Dim leMetier As clsMetier

            leMetier = New clsMetier
            leMetier.charger(ledossier.codeMetier)

            mytable = New DataTable("bv_l_invent_rem")

            mytable.Columns.Add("Remarque", System.Type.GetType("System.String"))

            myds = New DataSet

            'charge liste des articles liés à l'adresse
            If Trim(ledossier.codeMetier) = "TOUS" Or Trim(ledossier.codeMetier) = "" Then
                ' Without a trade filter the query reads the inventory lines alone, with no join
                ' to articles.
                s = "select b.observations from bvlinvent b where b.verifie=1 and b.codeclient=@codeclient" _
                & " and b.code_adresse=@codeadresse"
            Else
                s = "select bv.observations from bvlinvent bv, articles art where bv.type=art.art_code and bv.verifie=1 and bv.codeclient=@codeclient" _
                & " and bv.code_adresse=@codeadresse and rtrim(bv.type)=rtrim(art.art_code) and " _
                & leMetier.getFarCode()
            End If
            'charge liste des articles liés à l'adresse
            lacommande = SQLCE.dbShared.CreateCommand
            lacommande.CommandText = s
            lacommande.Parameters.Add(New SqlCeParameter("@codeclient", Trim(ledossier.codeClient)))
            lacommande.Parameters.Add(New SqlCeParameter("@codeadresse", Trim(ledossier.codeAdresse)))
            ladapt = New SqlCeDataAdapter(lacommande)

            ladapt.Fill(myds)

            Dim row As Integer
            Dim nouvelle_ligne(0) As Object

            If myds.Tables(0).Rows.Count > 0 Then
                For row = 0 To myds.Tables(0).Rows.Count - 1
                    With myds.Tables(0)
                        ' Null observations and those made only of spaces count as empty and add no
                        ' row to the grid.
                        If Trim(myds.Tables(0).Rows(row).Item("observations").ToString) <> "" Then
                            nouvelle_ligne(0) = myds.Tables(0).Rows(row).Item("observations")
                            mytable.Rows.Add(nouvelle_ligne)
                        End If
                    End With
                Next row
            End If

            mydv = New DataView(mytable)

            mydv.AllowDelete = False
            mydv.AllowEdit = False
            mydv.AllowNew = False

            tableStyle = New DataGridTableStyle

            cbi = New BindingSource

            cbi.DataSource = mydv
            cbi.DataMember = ""

            grid_remarques.DataSource = mydv

            tableStyle.MappingName = "bv_l_invent_rem"

            rem_text = New DataGridTextBoxColumn
            rem_text.MappingName = "Remarque"
            rem_text.HeaderText = "Rem"
            rem_text.Width = 200
            rem_text.NullText = ""

            tableStyle.GridColumnStyles.Add(rem_text)

            grid_remarques.TableStyles.Clear()

            grid_remarques.TableStyles.Add(tableStyle)
        Catch exSQL As SqlCeException
            MessageBox.Show(exSQL.Message)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
        End Try

    End Sub


    ''' <summary>
    ''' Appends the chosen list label and a space to the free text, so successive clicks accumulate,
    ''' e.g. "A " then "A B "; nothing is cleared.
    ''' </summary>
    Private Sub but_ecart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles but_ecart.Click
        'on récupère le texte choisi en liste déroulante et on le place dans le champ
        'du résultat
        fld_ecartreglementaire.Text = fld_ecartreglementaire.Text & lst_EcartReg.Text & " "
    End Sub


    ''' <summary>
    ''' Intervention and delivery exclude each other: unchecking delivery may run its handler and
    ''' set the BV hint, and the lines after it then overwrite the hint with the ARC/BO format and
    ''' enable MenuItem4.
    ''' </summary>
    Private Sub chk_intervention_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chk_intervention.CheckedChanged
        If chk_intervention.Checked Then
            chk_livraison.Checked = False
            MenuItem4.Enabled = True
            lbl_NumBV.Text = "N°ARC ou n°BO"
            lbl_format.Text = "ARC aa999999" & vbCrLf & "BO99999"


        Else
            lbl_NumBV.Text = "N°BV"
            lbl_format.Text = "aa-dd-mm-99999"
            ' With intervention off, the menu depends on the unjustified-equipment label reading
            ' "0", the same rule as in the delivery handler.
            If lbl_non_verifies_non_justifies.Text <> "0" Then
                MenuItem4.Enabled = False
            Else
                MenuItem4.Enabled = True
            End If
        End If


    End Sub
End Class
