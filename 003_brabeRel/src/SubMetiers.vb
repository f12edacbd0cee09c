''' <summary>
''' Removes tier records that no dossier refers to, showing a wait cursor while it runs. The whole
''' tiers table is read into a DataSet through the shared SQL CE connection. Each row's pcf_code is
''' then looked up with clsDossier, and rows with no matching dossier are loaded into clsClient and
''' passed to supprimer.
''' </summary>
Module SubMetiers
    Public Sub purgeTiersEtAdresses()

        Dim rs As New DataSet
        Dim sqlCmd As System.Data.SqlServerCe.SqlCeCommand
        sqlCmd = dbShared.CreateCommand()
        Dim dos As New clsDossier()
        ' A single clsClient instance serves every removed row; charger reloads it by pcf_code
        ' before each supprimer call.
        Dim tier As New clsClient

        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        Dim sSql As String = "select * from tiers"
        ' create command and set properties
        sqlCmd.CommandText = sSql
        ' execute command
        Dim da As New System.Data.SqlServerCe.SqlCeDataAdapter(sqlCmd)
        da.Fill(rs)
        Dim row As Integer
        With rs.Tables(0)
            Dim iRows As DataTable

            iRows = rs.Tables(0)
            If rs.Tables(0).Rows.Count > 0 Then
                For row = 0 To iRows.Rows.Count - 1
                    ' A False result means no dossier was found for that client code, so only
                    ' unreferenced tiers are removed.
                    If Not dos.chargerParCodeClient(iRows.Rows(row).Item("pcf_code")) Then

                        tier.charger(iRows.Rows(row).Item("pcf_code"))
                        tier.supprimer()

                    End If
                Next
            End If
            iRows = Nothing
        End With
        rs.Dispose()
        da.Dispose()

        ' This reset is skipped if any earlier call throws.
        System.Windows.Forms.Cursor.Current = Cursors.Default
    End Sub

End Module
