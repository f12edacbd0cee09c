''' <summary>
''' Loads one row of the metiers table into public fields. charger builds a parameterized query on
''' the trimmed code and passes the filled DataSet to charger_. charger_ copies the first row's
''' columns, substituting defaults for nulls, and reports whether a row was found. getFarCode then
''' returns the stored sql_metier fragment padded for concatenation.
''' </summary>
Public Class clsMetier

    Public codeMetier As String
    Public libelleMetier As String
    Public farCodes As String
    Public sqlMetier As String

    Public Function charger(ByVal vidMetier As String) As Boolean
        Dim data As New DataSet
        Dim cmd As SqlServerCe.SqlCeCommand = dbShared.CreateCommand
        Dim da As SqlServerCe.SqlCeDataAdapter
        ' rtrim on the column plus Trim on the parameter lets padded codes match on both sides.
        Dim strSQLm As String = "select * from metiers where rtrim(code_metier)=@codeMetier"

        cmd.CommandText = strSQLm
        cmd.Parameters.AddWithValue("@codeMetier", Trim(vidMetier))
        da = New SqlServerCe.SqlCeDataAdapter(cmd)
        da.Fill(data)
        charger = charger_(data)
    End Function

    Public Function charger_(ByVal dsFieldData As DataSet) As Boolean

        Dim tblField As DataTable = dsFieldData.Tables(0)

        ' If several rows match, only the first is used.
        If dsFieldData.Tables(0).Rows.Count() > 0 Then

            If Not IsDBNull(tblField.Rows(0).Item("code_metier")) Then
                codeMetier = tblField.Rows(0).Item("code_metier")
            Else
                codeMetier = ""
            End If

            If Not IsDBNull(tblField.Rows(0).Item("libelle_metier")) Then
                libelleMetier = tblField.Rows(0).Item("libelle_metier")
            Else
                libelleMetier = ""
            End If


            If Not IsDBNull(tblField.Rows(0).Item("lst_far_code")) Then
                farCodes = tblField.Rows(0).Item("lst_far_code")
            Else
                farCodes = ""
            End If

            If Not IsDBNull(tblField.Rows(0).Item("sql_metier")) Then
                sqlMetier = tblField.Rows(0).Item("sql_metier")
            Else
                ' " 1=1 " is always true, so a missing fragment can still be placed in a WHERE
                ' clause without filtering any rows.
                sqlMetier = " 1=1 "
            End If

            charger_ = True
        Else
            ' When no row is found, the fields keep whatever values they held before.
            charger_ = False
        End If
        tblField = Nothing

    End Function

    Public Function getFarCode() As String
        ' Surrounding spaces let the fragment be joined into SQL text without fusing with adjacent
        ' words.
        getFarCode = " " & Trim(sqlMetier) & " "


    End Function
End Class
