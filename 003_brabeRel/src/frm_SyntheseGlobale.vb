' Shows a read-only summary of one client in three grids: summed intervention quantities per
' article, counts of verified inventory lines per article type, and the non-blank remarks on
' verified lines. afficher loads the client and then runs the three loaders before showing the
' form. Each loader queries through the shared SQLCE.dbShared object, filtering on the trimmed
' codeTiers of leclient. It copies the rows into a new DataTable of string columns and binds a
' read-only DataView with a table style that names that table. Any error is shown in a message
' box, and the grid keeps its earlier binding.
Imports System.Data.SqlServerCe

Public Class frm_SyntheseGlobale
    ''' <summary>
    ''' Passed to afficher and used only to load leclient. The queries filter on leclient.codeTiers
    ''' instead.
    ''' </summary>
    Public codeclient_ As String
    ''' <summary>
    ''' The loaders read codeTiers from this client, so it must be loaded before they run. If it is
    ''' Nothing, the resulting exception is caught and shown as a message.
    ''' </summary>
    Public leclient As clsClient
    Public codeprogramme_ As String
    Public fen_appelante_ As frm_Dossier

    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Sets the wait cursor, loads the client, fills the intervention, material and remark grids in
    ''' that order, then restores the cursor and shows the form.
    ''' </summary>
    Public Sub afficher(ByVal codeclient As String, ByVal codeprogramme As String, ByRef fen_appelante As frm_Dossier)
        Cursor.Current = Cursors.WaitCursor
        Me.codeclient_ = codeclient
        Me.codeprogramme_ = codeprogramme
        leclient = New clsClient
        ' This must come before the grid loaders, because each of them reads leclient.codeTiers.
        leclient.charger(codeclient_)
        Me.fen_appelante_ = fen_appelante
        ' Each loader catches its own exceptions, so a failing query still lets the other grids
        ' load and the form appear.
        grid_intervention_charge()
        grid_synthmat_charge()
        grid_remarques_charge()
        Cursor.Current = Cursors.Default
        Me.Show()
    End Sub

    ''' <summary>
    ''' Fills grid_materiels with one row per article type among the client's verified inventory
    ''' lines, giving the type code, the article label and the number of lines.
    ''' </summary>
    Public Sub grid_synthmat_charge()
        Try
            Dim i As Integer
            Dim mon_metier As New clsMetier

            Dim mon_historique As New DataTable("bv_l_invent")
            mon_historique.Columns.Add("Code", Type.GetType("System.String"))
            mon_historique.Columns.Add("Libelle", Type.GetType("System.String"))
            mon_historique.Columns.Add("Qté", Type.GetType("System.String"))

            Dim le_is_invent As New DataSet

            ' The inner join drops types with no matching article. For example, three lines of the
            ' same type with verifie=1 become one row with nb_mat 3, while unverified lines are
            ' not counted.
            Dim lesql As String = "select b.type,a.art_lib,count(b.id_l_invent) as nb_mat from bvlinvent b, articles a where b.type=a.art_code and b.verifie=1 and b.codeclient=@codeclient group by b.type,a.art_lib"
            Dim la_commande As SqlCeCommand
            la_commande = SQLCE.dbShared.CreateCommand
            la_commande.CommandText = lesql
            ' The client code is trimmed, so padded and unpadded codeTiers values match the same
            ' stored code.
            la_commande.Parameters.Add(New SqlCeParameter("@codeclient", Trim(leclient.codeTiers)))
            Dim mon_adaptater As New SqlCeDataAdapter(la_commande)
            mon_adaptater.Fill(le_is_invent)
            ' One buffer is reused for every row, which works because Rows.Add copies the values
            ' into a new DataRow.
            Dim nouvelle_ligne(2)

            If le_is_invent.Tables(0).Rows.Count > 0 Then
                For i = 0 To le_is_invent.Tables(0).Rows.Count - 1
                    With le_is_invent.Tables(0)
                        nouvelle_ligne(0) = le_is_invent.Tables(0).Rows(i)("type")
                        nouvelle_ligne(1) = le_is_invent.Tables(0).Rows(i)("art_lib")
                        ' The numeric count goes into a String column, so Qté holds the count as
                        ' text.
                        nouvelle_ligne(2) = le_is_invent.Tables(0).Rows(i)("nb_mat")
                        mon_historique.Rows.Add(nouvelle_ligne)
                    End With
                Next
            End If

            ' The grid shows the data but cannot delete, edit or add rows through this view.
            Dim dv_Enreg As New DataView(mon_historique)
            dv_Enreg.AllowDelete = False
            dv_Enreg.AllowEdit = False
            dv_Enreg.AllowNew = False

            Dim tableStyle As New DataGridTableStyle
            Dim bd As New BindingSource
            bd.DataSource = dv_Enreg
            bd.DataMember = ""
            Me.grid_materiels.DataSource = dv_Enreg
            ' This must equal the DataTable name given above, or the grid ignores the style and
            ' falls back to default columns.
            tableStyle.MappingName = "bv_l_invent"

            Dim ColonneCode As DataGridTextBoxColumn = New DataGridTextBoxColumn
            ColonneCode.MappingName = "Code"
            ColonneCode.HeaderText = "Code"
            ' A width of 0 hides the code column while the code stays in each row.
            ColonneCode.Width = 0
            ColonneCode.NullText = ""

            Dim ColonneLib As DataGridTextBoxColumn = New DataGridTextBoxColumn
            ColonneLib.MappingName = "Libelle"
            ColonneLib.HeaderText = "Libelle"
            ColonneLib.Width = 200
            ColonneLib.NullText = ""

            Dim ColonneQte As DataGridTextBoxColumn = New DataGridTextBoxColumn
            ColonneQte.MappingName = "Qté"
            ColonneQte.HeaderText = "Qté"
            ColonneQte.Width = 50
            ColonneQte.NullText = ""

            tableStyle.GridColumnStyles.Add(ColonneCode)
            tableStyle.GridColumnStyles.Add(ColonneLib)
            tableStyle.GridColumnStyles.Add(ColonneQte)
            ' Clearing first means repeated loads replace the style instead of adding a second one
            ' with the same mapping name.
            Me.grid_materiels.TableStyles.Clear()
            Me.grid_materiels.TableStyles.Add(tableStyle)
        Catch ex As SqlCeException
            MessageBox.Show(ex.Message)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Fills grid_intervention with the total quantity per article over the interventions linked to
    ''' any of the client's inventory lines.
    ''' </summary>
    Public Sub grid_intervention_charge()
        Try
            Dim i As Integer
            Dim mon_metier As New clsMetier

            Dim mon_historique As New DataTable("intervention")
            mon_historique.Columns.Add("Code", Type.GetType("System.String"))
            mon_historique.Columns.Add("Libelle", Type.GetType("System.String"))
            mon_historique.Columns.Add("Qté", Type.GetType("System.String"))

            Dim le_is_invent As New DataSet

            ' Unlike the material query, this one does not filter on verifie. For example,
            ' interventions of quantity 2 and 5 on the same article, on two of the client's lines,
            ' give one row with nb_interv 7.
            Dim lesql As String = "select i.art_code,a.art_lib,sum(i.quantity) as nb_interv from intervention i, articles a where i.art_code=a.art_code and i.id_l_invent in (select id_l_invent from bvlinvent where codeclient=@codeclient) group by i.art_code,a.art_lib"
            Dim la_commande As SqlCeCommand
            la_commande = SQLCE.dbShared.CreateCommand
            la_commande.CommandText = lesql
            la_commande.Parameters.Add(New SqlCeParameter("@codeclient", Trim(leclient.codeTiers)))
            Dim mon_adaptater As New SqlCeDataAdapter(la_commande)
            mon_adaptater.Fill(le_is_invent)
            Dim nouvelle_ligne(2)

            If le_is_invent.Tables(0).Rows.Count > 0 Then
                For i = 0 To le_is_invent.Tables(0).Rows.Count - 1
                    With le_is_invent.Tables(0)
                        nouvelle_ligne(0) = le_is_invent.Tables(0).Rows(i)("art_code")
                        nouvelle_ligne(1) = le_is_invent.Tables(0).Rows(i)("art_lib")
                        ' The summed quantity is stored as text in the Qté column.
                        nouvelle_ligne(2) = le_is_invent.Tables(0).Rows(i)("nb_interv")
                        mon_historique.Rows.Add(nouvelle_ligne)
                    End With
                Next
            End If

            Dim dv_Enreg As New DataView(mon_historique)
            dv_Enreg.AllowDelete = False
            dv_Enreg.AllowEdit = False
            dv_Enreg.AllowNew = False

            Dim tableStyle As New DataGridTableStyle
            Dim bd As New BindingSource
            bd.DataSource = dv_Enreg
            bd.DataMember = ""
            Me.grid_intervention.DataSource = dv_Enreg
            ' This matches the "intervention" table name, so the column widths and headers below
            ' take effect.
            tableStyle.MappingName = "intervention"

            Dim ColonneCode As DataGridTextBoxColumn = New DataGridTextBoxColumn
            ColonneCode.MappingName = "Code"
            ColonneCode.HeaderText = "Code"
            ColonneCode.Width = 0
            ColonneCode.NullText = ""

            Dim ColonneLib As DataGridTextBoxColumn = New DataGridTextBoxColumn
            ColonneLib.MappingName = "Libelle"
            ColonneLib.HeaderText = "Libelle"
            ColonneLib.Width = 200
            ColonneLib.NullText = ""

            Dim ColonneQte As DataGridTextBoxColumn = New DataGridTextBoxColumn
            ColonneQte.MappingName = "Qté"
            ColonneQte.HeaderText = "Qté"
            ColonneQte.Width = 50
            ColonneQte.NullText = ""

            tableStyle.GridColumnStyles.Add(ColonneCode)
            tableStyle.GridColumnStyles.Add(ColonneLib)
            tableStyle.GridColumnStyles.Add(ColonneQte)
            Me.grid_intervention.TableStyles.Clear()
            Me.grid_intervention.TableStyles.Add(tableStyle)
        Catch ex As SqlCeException
            MessageBox.Show(ex.Message)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Fills grid_remarques with the observations of the client's verified inventory lines, one
    ''' grid row per non-blank remark, in the order the query returns them.
    ''' </summary>
    Public Sub grid_remarques_charge()
        Try
            Dim i As Integer
            Dim mon_metier As New clsMetier

            Dim mon_historique As New DataTable("bv_l_invent_rem")
            mon_historique.Columns.Add("Remarque", Type.GetType("System.String"))

            Dim les_remarques As New DataSet

            ' There is no grouping, so identical remarks on different lines appear once per line.
            Dim lesql As String = "select b.observations from bvlinvent b where b.verifie=1 and b.codeclient=@codeclient"
            Dim la_commande As SqlCeCommand
            la_commande = SQLCE.dbShared.CreateCommand
            la_commande.CommandText = lesql
            la_commande.Parameters.Add(New SqlCeParameter("@codeclient", Trim(leclient.codeTiers)))
            Dim mon_adaptater As New SqlCeDataAdapter(la_commande)
            mon_adaptater.Fill(les_remarques)
            ' This one-element buffer matches the single Remarque column and is reused for each
            ' added row.
            Dim nouvelle_ligne(0)

            If les_remarques.Tables(0).Rows.Count > 0 Then
                For i = 0 To les_remarques.Tables(0).Rows.Count - 1
                    With les_remarques.Tables(0)
                        ' Remarks that are null, empty or contain only spaces are skipped.
                        If Trim(les_remarques.Tables(0).Rows(i)("observations").ToString) <> "" Then
                            nouvelle_ligne(0) = les_remarques.Tables(0).Rows(i)("observations")
                            mon_historique.Rows.Add(nouvelle_ligne)
                        End If
                    End With
                Next
            End If

            Dim dv_Enreg As New DataView(mon_historique)
            dv_Enreg.AllowDelete = False
            dv_Enreg.AllowEdit = False
            dv_Enreg.AllowNew = False

            Dim tableStyle As New DataGridTableStyle
            Dim bd As New BindingSource
            bd.DataSource = dv_Enreg
            bd.DataMember = ""
            Me.grid_remarques.DataSource = dv_Enreg
            ' This matches the "bv_l_invent_rem" table name.
            tableStyle.MappingName = "bv_l_invent_rem"

            Dim ColonneCode As DataGridTextBoxColumn = New DataGridTextBoxColumn
            ColonneCode.MappingName = "Remarque"
            ' Only the header reads "Rem". MappingName must stay "Remarque" to find the column.
            ColonneCode.HeaderText = "Rem"
            ColonneCode.Width = 200
            ColonneCode.NullText = ""

            tableStyle.GridColumnStyles.Add(ColonneCode)
            Me.grid_remarques.TableStyles.Clear()
            Me.grid_remarques.TableStyles.Add(tableStyle)
        Catch ex As SqlCeException
            MessageBox.Show(ex.Message)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
        End Try
    End Sub

End Class
