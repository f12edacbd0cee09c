' Reads settings from the row with id_param=1 of the paramtech table in the local SQL Server CE
' database, through the shared connection dbShared. Each getter runs the same query, fills a
' DataSet and reads one column, mapping DBNull to False or an empty string. Errors are shown in a
' message box instead of being thrown, so the caller then gets the default value of the return
' type. The allowed-customers getter passes its raw text through parserClientsAutorises, which
' turns a comma list into bracketed entries.
Imports System.Data.SqlServerCe

Module ForParams

    Public Function getNoIntegration() As Boolean
        Dim dt As DataTable

        Try
            Dim ds As New DataSet
            Dim query As String = "select * from paramtech where id_param=1"
            Dim cmds As SqlCeCommand = dbShared.CreateCommand
            cmds.CommandText = query
            Dim da As New SqlCeDataAdapter(cmds)
            da.Fill(ds)
            dt = ds.Tables(0)

            ' If the query returns no row, Rows(0) throws; the catch below shows the message and
            ' the function returns False.
            If IsDBNull(dt.Rows(0).Item("no_integration")) Then
                getNoIntegration = False
            Else
                getNoIntegration = dt.Rows(0).Item("no_integration")
            End If
            dt = Nothing
            Application.DoEvents()

        Catch ex As SqlCeException
            MessageBox.Show(ex.Message)
        Catch ex As Exception
            ' Catch any other type of exception.
            MessageBox.Show(ex.Message)
        Finally
        End Try
    End Function

    Public Function getListeClientsAutorisés() As String
        Dim dt As DataTable

        Try
            Dim ds As New DataSet
            Dim query As String = "select * from paramtech where id_param=1"
            Dim cmds As SqlCeCommand = dbShared.CreateCommand
            cmds.CommandText = query
            Dim da As New SqlCeDataAdapter(cmds)
            da.Fill(ds)
            dt = ds.Tables(0)

            If IsDBNull(dt.Rows(0).Item("onlycustomers")) Then
                getListeClientsAutorisés = ""
            Else
                getListeClientsAutorisés = parserClientsAutorises(dt.Rows(0).Item("onlycustomers"))
            End If
            dt = Nothing
            Application.DoEvents()

        Catch ex As SqlCeException
            MessageBox.Show(ex.Message)
        Catch ex As Exception
            ' Catch any other type of exception.
            MessageBox.Show(ex.Message)
        Finally
        End Try
    End Function

    Public Function parserClientsAutorises(ByVal laliste As String) As String
        Dim tab() As String
        Dim valTable As String = ""

        ' Blank or whitespace-only input gives "" rather than "[]".
        If Trim(laliste) = "" Then
            parserClientsAutorises = ""
            Exit Function
        End If
        tab = Split(laliste, ",")
        For i = LBound(tab) To UBound(tab)
            ' Each piece is trimmed and wrapped, so "A, B" becomes "[A][B]", and an empty piece
            ' such as the middle one in "A,,B" becomes "[]".
            valTable = valTable & "[" & Trim(tab(i)) & "]"
        Next
        parserClientsAutorises = valTable
    End Function
    Public Function getListeEmails() As String
        Dim dt As DataTable

        Try
            Dim ds As New DataSet
            Dim query As String = "select * from paramtech where id_param=1"
            Dim cmds As SqlCeCommand = dbShared.CreateCommand
            cmds.CommandText = query
            Dim da As New SqlCeDataAdapter(cmds)
            da.Fill(ds)
            dt = ds.Tables(0)

            If IsDBNull(dt.Rows(0).Item("onlytoemail")) Then
                getListeEmails = ""
            Else
                getListeEmails = dt.Rows(0).Item("onlytoemail")
            End If
            dt = Nothing
            Application.DoEvents()

        Catch ex As SqlCeException
            ' After an error this function returns Nothing rather than an empty string.
            MessageBox.Show(ex.Message)
        Catch ex As Exception
            ' Catch any other type of exception.
            MessageBox.Show(ex.Message)
        Finally
        End Try
    End Function

End Module
