''' <summary>
''' Lists dossier records from the local SQL Server CE database in a grid, optionally filtered by a
''' status code, and routes menu and double-click actions on the selected row to other forms.
''' afficherDossiers stores the filter and the calling main form, then grid_dossiers_charge rebuilds
''' the grid. Each row action copies the grid's DataView to a table, reads the dossier id from
''' column 0 at the current row index, loads a clsDossier with it, and acts only if that load
''' succeeds. Opening a PENDING dossier saves it as OPENED first, and deleting one first unlocks the
''' customer through a web service. critere_ is kept so every reload reuses the same filter.
''' </summary>
Public Class frm_Dossiers


    ''' <summary>
    ''' Status filter from the last afficherDossiers call; every reload uses it and the add-dossier
    ''' form receives it.
    ''' </summary>
    Public critere_ As String
    ''' <summary>
    ''' Main form that opened this list; MenuItem4 calls back into it before closing.
    ''' </summary>
    Public fen_appelante_ As frm_Main
  
    ''' <summary>
    ''' Sizing must come after InitializeComponent, since the controls exist only then; with a
    ''' 320-high working area and a 20-high label the grid gets 300.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        '  Required for Windows Form Designer support
        InitializeComponent()

        ' label is adjusted with screen size
        lbl_AppName.Width = Screen.PrimaryScreen.WorkingArea.Width
        grid_Dossiers.Width = Screen.PrimaryScreen.WorkingArea.Width
        grid_Dossiers.Height = Screen.PrimaryScreen.WorkingArea.Height - lbl_AppName.Height

    End Sub

    ''' <summary>
    ''' Entry point to use instead of Show alone, because it sets critere_ and fen_appelante_, which
    ''' later reloads and MenuItem4 rely on; the cursor is reset after Show.
    ''' </summary>
    Public Sub afficherDossiers(ByVal critere As String, ByRef fen_appelante As frm_Main)
        critere_ = critere
        fen_appelante_ = fen_appelante
        grid_dossiers_charge(critere)
        Me.Show()
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Closes the form, then the shared connection dbShared, then ends the whole application rather
    ''' than just this screen.
    ''' </summary>
    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        Me.Close()
        dbShared.Close()
        Application.Exit()
    End Sub

    ''' <summary>
    ''' Asks the calling main form to refresh its parameters and counts before this list closes;
    ''' fen_appelante_ is only set by afficherDossiers.
    ''' </summary>
    Private Sub MenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem4.Click

        fen_appelante_.retrieveParamAndCount()
        Me.Close()

    End Sub

    ''' <summary>
    ''' Rebuilds the grid from scratch: queries dossiertech, copies each row into a six-column
    ''' string table, wraps it in a read-only view sorted by Ref, and adds a fresh table style. Both
    ''' exception kinds are shown in a message box with the cursor reset, and by then the old table
    ''' styles are already cleared.
    ''' </summary>
    Sub grid_dossiers_charge(ByVal critere As String)
        Dim cmd As SqlServerCe.SqlCeCommand
        Try

            Dim dataview_dossiers As New DataView
            Dim datatable_dossiers As New DataTable
            Dim obj_Clt As New clsClient
            Dim strSQL As String

            Cursor.Current = Cursors.WaitCursor

            ' Cleared before re-adding so repeated loads do not stack a second style with the same
            ' MappingName.
            grid_Dossiers.TableStyles.Clear()

            ''''''''''''''''''''''
            'le datatable des dossiers
            ''''''''''''''''''''''
            datatable_dossiers = New DataTable("Dossier")

            ' Every column is typed String, so ids and codes are converted on Rows.Add and the Ref
            ' sort is textual, e.g. "10" sorts before "9".
            datatable_dossiers.Columns.Add("Ref", Type.GetType("System.String"))
            datatable_dossiers.Columns.Add("Client", Type.GetType("System.String"))
            datatable_dossiers.Columns.Add("Adresse", Type.GetType("System.String"))
            datatable_dossiers.Columns.Add("Statut", Type.GetType("System.String"))
            datatable_dossiers.Columns.Add("Date", Type.GetType("System.String"))
            datatable_dossiers.Columns.Add("Métier", Type.GetType("System.String"))

            Dim ds_dossiers As New DataSet

            ' Blank or whitespace-only criteria list all dossiers; otherwise the trimmed value
            ' must equal statut_dossier through the @statut parameter. The CASE turns stored codes
            ' into French labels in statuttxt, with unknown codes giving an empty string.
            If Trim(critere) = "" Then
                strSQL = "select *, CASE statut_dossier when 'PENDING' then 'Fermé' when 'OPENED' then 'Ouvert' when 'VALIDATED' then 'Validé' else '' end as statuttxt from dossiertech"
            Else
                strSQL = " select *, CASE statut_dossier when 'PENDING' then 'Fermé' when 'OPENED' then 'Ouvert' when 'VALIDATED' then 'Validé' else '' end as statuttxt from dossiertech where statut_dossier=@statut"

            End If
            cmd = dbShared.CreateCommand
            cmd.CommandText = strSQL
            If Trim(critere) <> "" Then
                cmd.Parameters.Add(New SqlServerCe.SqlCeParameter("@statut", Trim(critere)))
            End If

            Dim da_dossiers As New SqlServerCe.SqlCeDataAdapter(cmd)

            ' Fill puts the query result into Tables(0) of the new DataSet, which the loop below
            ' reads.
            da_dossiers.Fill(ds_dossiers)

            'remplissage du datatable avec les données du dataset
            Dim i As Integer
            Dim row(5) As Object

            If ds_dossiers.Tables(0).Rows.Count > 0 Then
                For i = 0 To ds_dossiers.Tables(0).Rows.Count - 1
                    With ds_dossiers.Tables(0)
                        ' A fresh six-slot array each pass, indexes 0 to 5 matching the six
                        ' columns in order.
                        row = New Object(5) {}

                        row(0) = ds_dossiers.Tables(0).Rows(i)("id_dossier")

                        ' raison sociale
                        obj_Clt = New clsClient
                        ' The client name is looked up row by row through clsClient.charger; when
                        ' that fails row(1) stays Nothing and the grid shows empty text through
                        ' NullText.
                        If (obj_Clt.charger(ds_dossiers.Tables(0).Rows(i)("codeclient"))) Then
                            row(1) = obj_Clt.raisonSociale
                        End If

                        row(2) = ds_dossiers.Tables(0).Rows(i)("code_adresse")

                        row(3) = ds_dossiers.Tables(0).Rows(i)("statuttxt")

                        ' A status date equal to the literal in this test is left blank; any other
                        ' date becomes two-digit day, month and year separated by slashes.
                        If ds_dossiers.Tables(0).Rows(i)("date_statut") <> #12/30/1899# Then
                            row(4) = Format(ds_dossiers.Tables(0).Rows(i)("date_statut"), "dd/MM/yy")
                        End If

                        row(5) = ds_dossiers.Tables(0).Rows(i)("code_metier")

                        datatable_dossiers.Rows.Add(row)
                    End With
                Next
            End If

            'Grid datasource
            dataview_dossiers = New DataView(datatable_dossiers)
            ' Read-only view; its Ref sort fixes the displayed order and, through ToTable in the
            ' handlers, the order used to map CurrentRowIndex back to an id.
            dataview_dossiers.AllowDelete = False
            dataview_dossiers.AllowEdit = False
            dataview_dossiers.AllowNew = False
            dataview_dossiers.Sort = "Ref"

            'charge la grid des dossiers
            Dim ts As New DataGridTableStyle()

            Dim bs As New BindingSource()
            bs.DataSource = dataview_dossiers
            bs.DataMember = ""
            grid_Dossiers.DataSource = dataview_dossiers
            ' MappingName must equal the DataTable name "Dossier" for these column styles to apply
            ' to the bound view.
            ts.MappingName = "Dossier"

            Dim reftxc As New DataGridTextBoxColumn
            reftxc.MappingName = "Ref"
            reftxc.HeaderText = "Ref"
            reftxc.NullText = ""
            ' Width 0 hides Ref while keeping it as column 0, which every row handler reads as the
            ' dossier id.
            reftxc.Width = 0

            Dim clienttxc As New DataGridTextBoxColumn
            clienttxc.MappingName = "Client"
            clienttxc.HeaderText = "Client"
            clienttxc.Width = 100
            clienttxc.NullText = ""

            Dim adrtxc As New DataGridTextBoxColumn
            adrtxc.MappingName = "Adresse"
            adrtxc.HeaderText = "Adr"
            ' No width is set, so the address column takes the grid's default width.
            adrtxc.NullText = ""


            Dim stattxc As New DataGridTextBoxColumn
            stattxc.MappingName = "Statut"
            stattxc.HeaderText = "Statut"
            stattxc.Width = 100
            stattxc.NullText = ""

            Dim datetxc As New DataGridTextBoxColumn
            datetxc.MappingName = "Date"
            datetxc.HeaderText = "Date"
            datetxc.Width = 100
            datetxc.NullText = ""

            Dim metiertxc As New DataGridTextBoxColumn
            metiertxc.MappingName = "Métier"
            metiertxc.HeaderText = "Métier"
            metiertxc.Width = 50
            metiertxc.NullText = ""


            ts.GridColumnStyles.Add(reftxc)
            ts.GridColumnStyles.Add(clienttxc)
            ts.GridColumnStyles.Add(adrtxc)
            ts.GridColumnStyles.Add(stattxc)
            ts.GridColumnStyles.Add(datetxc)
            ts.GridColumnStyles.Add(metiertxc)
            grid_Dossiers.TableStyles.Add(ts)

            Cursor.Current = Cursors.Default

        Catch ex_ As SqlServerCe.SqlCeException
            'report exception
            Cursor.Current = Cursors.Default
            MessageBox.Show(ex_.Message)

        Catch ex__ As Exception
            'report exception
            Cursor.Current = Cursors.Default
            MessageBox.Show(ex__.Message)

        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Opens the detail form for the selected dossier. ToTable copies the view in its sorted order,
    ''' so CurrentRowIndex points at the row the user sees. A PENDING dossier is saved as OPENED
    ''' with the current time before display, and calledFromDossier tells frm_Dossier that this
    ''' change took place.
    ''' </summary>
    Private Sub grid_Dossiers_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles grid_Dossiers.DoubleClick

        Dim fen = New frm_Dossier
        Dim dossier_ As New clsDossier
        Dim datav As New DataView
        Dim datat As DataTable
        Dim calledFromDossier As Boolean
        calledFromDossier = False
        ' Starts the wait for dossier display
        Cursor.Current = Cursors.WaitCursor

        datav = CType(grid_Dossiers.DataSource, DataView)
        datat = datav.ToTable
        ' CurrentRowIndex is -1 when the grid has no current row; Mono's grid answers 0 on an empty list.
        If grid_Dossiers.CurrentRowIndex <> -1 AndAlso datat.Rows.Count > 0 Then

            If dossier_.charger(datat.Rows(grid_Dossiers.CurrentRowIndex)(0)) Then
                If Trim(dossier_.statutDossier) = "PENDING" Then
                    calledFromDossier = True
                    ' on passe le dossier en statut "ouvert" après l'avoir accédé

                    dossier_.statutDossier = "OPENED"
                    dossier_.dateStatut = Now
                    dossier_.sauver()
                End If


                fen.afficher(datat.Rows(grid_Dossiers.CurrentRowIndex)(0), Me, calledFromDossier)
            Else
                MsgBox("Impossible de charger le dossier")
            End If
        Else
            MsgBox("Pas de dossier courant")
        End If
        ' End of wait for display dossier
        Cursor.Current = Cursors.Default

    End Sub

    Private Sub MenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem5.Click
        ' Hands this form and the current filter to the add form.
        Dim frm_add_dossier_ As New frm_AddDossier
        frm_add_dossier_.afficher(Me, critere_)
    End Sub


    ''' <summary>
    ''' Only a dossier whose trimmed status is VALIDATED opens frm_SendDossier; with no current row
    ''' this handler shows no message, unlike the others.
    ''' </summary>
    Private Sub MenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem6.Click

        Dim fen = New frm_SendDossier
        Dim dossier_ As New clsDossier
        Dim datav As New DataView
        Dim datat As DataTable
        Dim idDossier As Long

        datav = CType(grid_Dossiers.DataSource, DataView)
        datat = datav.ToTable
        If grid_Dossiers.CurrentRowIndex <> -1 AndAlso datat.Rows.Count > 0 Then

            idDossier = datat.Rows(grid_Dossiers.CurrentRowIndex)(0)
        End If



        ' The same test is repeated so idDossier is used only when it was set just above.
        If grid_Dossiers.CurrentRowIndex <> -1 AndAlso datat.Rows.Count > 0 Then

            If dossier_.charger(idDossier) Then
                If Trim(dossier_.statutDossier) = "VALIDATED" Then
                    fen.afficher(idDossier, Me)
                Else
                    MsgBox("Dossier non validé")
                End If
            Else
                MsgBox("Impossible de charger le dossier")
            End If
        End If


    End Sub

    ''' <summary>
    ''' Menu path doing the same as the double-click handler: a PENDING dossier is saved as OPENED
    ''' before frm_Dossier is shown.
    ''' </summary>
    Private Sub MenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem7.Click
        Dim fen = New frm_Dossier
        Dim dossier_ As New clsDossier
        Dim datav As New DataView
        Dim datat As DataTable
        Dim calledFromDossier As Boolean
        calledFromDossier = False
        ' Starts the wait for dossier display
        Cursor.Current = Cursors.WaitCursor

        datav = CType(grid_Dossiers.DataSource, DataView)
        datat = datav.ToTable
        If grid_Dossiers.CurrentRowIndex <> -1 AndAlso datat.Rows.Count > 0 Then

            If dossier_.charger(datat.Rows(grid_Dossiers.CurrentRowIndex)(0)) Then
                If Trim(dossier_.statutDossier) = "PENDING" Then
                    calledFromDossier = True
                    ' on passe le dossier en statut "ouvert" après l'avoir accédé

                    dossier_.statutDossier = "OPENED"
                    dossier_.dateStatut = Now
                    dossier_.sauver()
                End If


                fen.afficher(datat.Rows(grid_Dossiers.CurrentRowIndex)(0), Me, calledFromDossier)
            Else
                MsgBox("Impossible de charger le dossier")
            End If
        Else
            MsgBox("Pas de dossier courant")
        End If
        ' End of wait for display dossier
        Cursor.Current = Cursors.Default


    End Sub


    Private Sub grid_Dossiers_CurrentCellChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles grid_Dossiers.CurrentCellChanged

    End Sub

    ''' <summary>
    ''' Deletes the selected dossier after a Yes/No confirmation. The customer is first unlocked on
    ''' the remote lock service, with START, ERR-UNLOCK or SUCCESS sent to the action log. The local
    ''' record is deleted and the grid reloaded only after a successful unlock; on failure the text
    ''' in webMsg_ is shown and nothing is deleted.
    ''' </summary>
    Private Sub MenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem8.Click
        Dim fen = New frm_SendDossier
        Dim dossier_ As New clsDossier
        Dim datav As New DataView
        Dim datat As DataTable
        Dim idDossier As Long
        Dim servLogAction_ As New clsServLogAction
        Dim webMsg_ As String = ""
        Dim servLock As servLockCustomer.lockCustomer

        ' Is the user sure ?
        If MsgBox("Etes-vous sûr de vouloir supprimer ?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
            Exit Sub
        End If

        ' unlocking customer
        servLock = New servLockCustomer.lockCustomer
        ' Basic credentials built from login and password are registered only for the lock
        ' service's own URL.
        Dim accreditation As Net.NetworkCredential = _
                New Net.NetworkCredential(login, password)
        Dim cache As New Net.CredentialCache()
        cache.Add(New System.Uri(servLock.Url), _
                  "Basic", accreditation)
        servLock.Credentials = cache
        '' end webservice call handler
        datav = CType(grid_Dossiers.DataSource, DataView)
        datat = datav.ToTable

        If grid_Dossiers.CurrentRowIndex <> -1 AndAlso datat.Rows.Count > 0 Then
            idDossier = datat.Rows(grid_Dossiers.CurrentRowIndex)(0)
        End If



        If grid_Dossiers.CurrentRowIndex <> -1 AndAlso datat.Rows.Count > 0 Then

            If dossier_.charger(idDossier) Then
                servLogAction_.sendLogAction(dossier_.codeClient, dossier_.codeAdresse, dossier_.codeMetier, "DEL-DOSSIER", "START")
                ' The unlock request sends the trimmed client, address and metier codes plus the
                ' device IMEI; a False result ends the handler before any deletion.
                If (servLock.doLockCustomer("UNLOCK", Trim(dossier_.codeClient) _
                                , Trim(dossier_.codeAdresse), getIMEI() _
                                , webMsg_, Trim(dossier_.codeMetier))) = False Then
                    servLogAction_.sendLogAction(dossier_.codeClient, dossier_.codeAdresse, dossier_.codeMetier, "DEL-DOSSIER", "ERR-UNLOCK")
                    MsgBox("Erreur lors du déverrouillage : " + webMsg_)
                    Exit Sub
                End If
                servLogAction_.sendLogAction(dossier_.codeClient, dossier_.codeAdresse, dossier_.codeMetier, "DEL-DOSSIER", "SUCCESS")
                ' Deletion is followed by a reload with critere_, so the removed row disappears
                ' and the current filter still holds.
                dossier_.supprimer()
                grid_dossiers_charge(critere_)
            Else
                MsgBox("Impossible de charger le dossier")

            End If
        End If

    End Sub

    ''' <summary>
    ''' Public reload with the saved filter, reachable from the forms this list passes itself to as
    ''' Me.
    ''' </summary>
    Public Sub mywinrefresh()

        grid_dossiers_charge(critere_)

    End Sub

    ''' <summary>
    ''' Opens frm_SendToClient for the selected dossier whatever its status; the load only confirms
    ''' that the record exists.
    ''' </summary>
    Private Sub MenuItem9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem9.Click

        Dim fen = New frm_SendToClient
        Dim dossier_ As New clsDossier
        Dim datav As New DataView
        Dim datat As DataTable

        ' Starts the wait for dossier display
        Cursor.Current = Cursors.WaitCursor

        datav = CType(grid_Dossiers.DataSource, DataView)
        datat = datav.ToTable
        If grid_Dossiers.CurrentRowIndex <> -1 AndAlso datat.Rows.Count > 0 Then

            If dossier_.charger(datat.Rows(grid_Dossiers.CurrentRowIndex)(0)) Then
                fen.afficher(datat.Rows(grid_Dossiers.CurrentRowIndex)(0), Me)
            Else
                MsgBox("Impossible de charger le dossier")
            End If
        Else
            MsgBox("Pas de dossier courant")
        End If
        ' End of wait for display dossier
        Cursor.Current = Cursors.Default
    End Sub
End Class
