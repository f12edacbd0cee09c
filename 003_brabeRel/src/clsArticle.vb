' Loads one article from the articles table by its code into public fields: charger runs a
' parameterized lookup on the trimmed code and charger_ copies the first row, returning False when
' nothing matches.
Imports System.Data.SqlServerCe

Public Class clsArticle

    Public artCode As String
    Public artRef As String
    Public artLib As String
    Public farCode As String

    Public Function charger(ByVal vartCode As String) As Boolean

        Dim dsFieldData As New DataSet
        Dim command As SqlCeCommand = dbShared.CreateCommand()

        ' art_code is trimmed on the database side and the parameter is trimmed too, so padding on
        ' either side does not prevent a match.
        Dim sql As String = "select * from articles where rtrim(art_code)=@artCode"

        command.CommandText = sql
        command.Parameters.AddWithValue("@artCode", Trim(vartCode))

        Dim da As New SqlCeDataAdapter(command)

        da.Fill(dsFieldData)

        charger = charger_(dsFieldData)

    End Function

    ''' <summary>
    ''' Reads only the first row of the first table; with no rows the fields keep their previous
    ''' values.
    ''' </summary>
    Public Function charger_(ByVal dsFieldData As DataSet) As Boolean

        Dim dtFieldData As DataTable = dsFieldData.Tables(0)

        If dsFieldData.Tables(0).Rows.Count > 0 Then

            ' A NULL art_code is stored as the string "0" through implicit conversion, while the
            ' other columns fall back to an empty string.
            If Not IsDBNull(dtFieldData.Rows(0)("art_code")) Then Me.artCode = dtFieldData.Rows(0)("art_code") Else Me.artCode = 0
            If Not IsDBNull(dtFieldData.Rows(0)("art_ref")) Then Me.artRef = dtFieldData.Rows(0)("art_ref") Else Me.artRef = ""
            If Not IsDBNull(dtFieldData.Rows(0)("art_lib")) Then Me.artLib = dtFieldData.Rows(0)("art_lib") Else Me.artLib = ""
            If Not IsDBNull(dtFieldData.Rows(0)("far_code")) Then Me.farCode = dtFieldData.Rows(0)("far_code") Else Me.farCode = ""


            charger_ = True

        Else

            charger_ = False

        End If

    End Function

End Class
