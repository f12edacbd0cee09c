' Maps one row of the intervention table in a SQL Server Compact database to four public fields
' and writes them back, using commands created from dbShared. charger selects a row by id and
' hands the filled DataSet to charger_, which copies the first row into the fields. sauver reloads
' by idIntervention and calls sauver_ to issue an UPDATE only when that row exists. sauverNouveau
' inserts the fields as a new row, and delete removes the row matching idIntervention. Write
' errors are shown in a message box rather than thrown.
Imports System.Data.SqlServerCe

Public Class clsIntervention

    ''' <summary>
    ''' Key used by sauver, sauver_ and delete; the insert in sauverNouveau_ neither writes nor
    ''' reads it back, so after an insert it keeps its previous value.
    ''' </summary>
    Public idIntervention As Long
    Public idMateriel As Long
    Public codeArticle As String
    Public quantite As Long


    Public Function charger(ByVal vIdIntervention As Long) As Boolean
        Dim dsFieldData As New DataSet
        Dim cmd As SqlCeCommand
        Dim sqlData As SqlCeDataAdapter

        cmd = dbShared.CreateCommand
        cmd.CommandText = "select * from intervention where id_intervention=" & vIdIntervention
        sqlData = New SqlCeDataAdapter(cmd)
        sqlData.Fill(dsFieldData)

        ' True when a row matched; when none did, False is returned and the fields keep whatever
        ' they held before.
        Return charger_(dsFieldData)


    End Function


    Public Function charger_(ByVal dsFieldData As DataSet) As Boolean
        Dim dtFieldData As DataTable
        dtFieldData = dsFieldData.Tables(0)

        ' Only the first row is read, and each DBNull column becomes 0 or an empty string, so a
        ' NULL quantity gives quantite = 0 rather than a value left from an earlier load.
        If dsFieldData.Tables(0).Rows.Count > 0 Then

            If Not IsDBNull(dtFieldData.Rows(0).Item("id_intervention")) Then
                idIntervention = dtFieldData.Rows(0).Item("id_intervention")
            Else
                idIntervention = 0
            End If
            If Not IsDBNull(dtFieldData.Rows(0).Item("id_l_invent")) Then
                idMateriel = dtFieldData.Rows(0).Item("id_l_invent")
            Else
                idMateriel = 0
            End If
            If Not IsDBNull(dtFieldData.Rows(0).Item("art_code")) Then
                codeArticle = dtFieldData.Rows(0).Item("art_code")
            Else
                codeArticle = ""
            End If
            If Not IsDBNull(dtFieldData.Rows(0).Item("quantity")) Then
                quantite = dtFieldData.Rows(0).Item("quantity")
            Else
                quantite = 0
            End If


            charger_ = True
        Else
            charger_ = False
        End If

        dtFieldData = Nothing
    End Function

    Public Function sauver() As Boolean

        Dim dsFieldData As New DataSet
        Dim cmd As SqlCeCommand
        cmd = dbShared.CreateCommand
        Dim sqlData As SqlCeDataAdapter

        cmd.CommandText = "select * from intervention where id_intervention=" & idIntervention
        sqlData = New SqlCeDataAdapter(cmd)
        sqlData.Fill(dsFieldData)

        ' The select serves only as an existence check: if idIntervention matches no row, False is
        ' returned and nothing is written.
        If dsFieldData.Tables(0).Rows.Count > 0 Then
            Return sauver_(sqlData, dsFieldData)
        Else
            Return False
        End If


    End Function

    Public Function sauver_(ByRef sqlData As SqlCeDataAdapter, ByRef dsFieldData As DataSet) As Boolean
        Dim cmd As SqlCeCommand
        Dim queryString As String
        cmd = dbShared.CreateCommand

        ' The adapter and DataSet passed in are not used; the UPDATE is built from the current
        ' field values. For example, idMateriel 5, quantite 3 and idIntervention 7 give
        ' "id_l_invent=5, ..., quantity=3 where id_intervention= 7".
        queryString = "update intervention set "
        queryString = queryString & " id_l_invent=" & Trim(idMateriel.ToString) & ","
        queryString = queryString & " art_code='" & manageGuillemet(Trim(codeArticle)) & "',"
        queryString = queryString & " quantity=" & Trim(quantite.ToString)
        queryString = queryString & " where id_intervention= " & idIntervention

        Try
            cmd.CommandText = queryString
            cmd.ExecuteNonQuery()
            Return True
        Catch exSQL As SqlCeException
            MessageBox.Show(exSQL.Message)
            Return False
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Return False
        Finally

        End Try
    End Function


    Public Function sauverNouveau_() As Boolean 'resultat
        Dim queryString As String

        Dim Cmd As SqlCeCommand
        Cmd = dbShared.CreateCommand
        ' id_intervention is left out of the column list, so the insert does not use the
        ' idIntervention field.
        queryString = "insert into intervention (id_l_invent,art_code,quantity) values ("
        queryString = queryString & Trim(idMateriel.ToString) & ","
        queryString = queryString & "'" & manageGuillemet(Trim(codeArticle)) & "',"
        queryString = queryString & Trim(quantite.ToString)
        queryString = queryString & " )"

        Try
            Cmd.CommandText = queryString
            Cmd.ExecuteNonQuery()
            Return True
        Catch exSQL As SqlCeException
            MessageBox.Show(exSQL.Message)
            Return False
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Return False
        Finally

        End Try
    End Function

    Public Function sauverNouveau() As Boolean
        Return sauverNouveau_()
    End Function


    Public Sub delete()
        Dim Cmd As SqlCeCommand
        Cmd = dbShared.CreateCommand
        Dim queryDelete As String
        ' The result is not reported back: on failure only a message box appears, and a 0 id (as
        ' left by a failed charger_) targets id_intervention 0.
        queryDelete = "delete from intervention where id_intervention=" & idIntervention


        Try
            Cmd.CommandText = queryDelete
            Cmd.ExecuteNonQuery()
        Catch ex As SqlCeException
            MessageBox.Show(ex.Message)
        Catch exG As Exception
            MessageBox.Show(exG.Message)
        Finally

        End Try
    End Sub


End Class
