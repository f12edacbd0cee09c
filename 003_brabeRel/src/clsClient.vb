' Loads one customer from the tiers table of the shared SQL Server CE database into public fields,
' and deletes a customer together with its address rows. charger runs the query and hands the
' filled DataSet to charger_, which copies the first row into the fields, so charger_ can also be
' fed a DataSet filled elsewhere. supprimer works from the codeTiers already held by the object,
' so it normally follows a successful load.
Imports System.Data.SqlServerCe
Public Class clsClient
    Public codeTiers As String
    Public raisonSociale As String
    Public adresse1 As String
    Public adresse2 As String
    Public codePostal As String
    Public ville As String
    Public telephone1 As String
    Public telephone2 As String
    Public fax As String
    Public email As String
    Public r4 As Boolean
    Public r5 As Boolean
    Public r17 As Boolean
    Public dateN4 As Date
    Public dateN5 As Date
    Public dateN17 As Date
    Public dateQ4 As Date
    Public dateQ5 As Date
    Public dateQ17 As Date

    ''' <summary>
    ''' Looks up the tiers row whose pcf_code equals the trimmed code and returns charger_'s result;
    ''' exceptions from the query are not caught here and reach the caller.
    ''' </summary>
    Public Function charger(ByVal vcodeTiers As String) As Boolean
        Dim dsFieldData As New DataSet
        Dim cmd As SqlCeCommand = dbShared.CreateCommand
        cmd.CommandText = "select * from tiers" _
        & " where pcf_code=@code"
        cmd.Parameters.AddWithValue("@code", Trim(vcodeTiers))
        Dim sqlData As New SqlCeDataAdapter(cmd)
        sqlData.Fill(dsFieldData)
        charger = charger_(dsFieldData)
    End Function
    ''' <summary>
    ''' Only the first row of the first table is read; with no row the result is False and every
    ''' field keeps its previous value. Null text columns become an empty string, null flags False
    ''' and null dates 12/30/1899, so callers can test against those values instead of DBNull.
    ''' </summary>
    Public Function charger_(ByVal dsFieldData As DataSet) As Boolean
        Dim data As DataTable
        data = dsFieldData.Tables(0)
        If dsFieldData.Tables(0).Rows.Count > 0 Then
            If Not IsDBNull(data.Rows(0).Item("pcf_code")) Then Me.codeTiers = data.Rows(0).Item("pcf_code") Else Me.codeTiers = ""
            If Not IsDBNull(data.Rows(0).Item("pcf_rs")) Then Me.raisonSociale = data.Rows(0).Item("pcf_rs") Else Me.raisonSociale = ""
            If Not IsDBNull(data.Rows(0).Item("pcf_rue")) Then Me.adresse1 = data.Rows(0).Item("pcf_rue") Else Me.adresse1 = ""
            If Not IsDBNull(data.Rows(0).Item("pcf_comp")) Then Me.adresse2 = data.Rows(0).Item("pcf_comp") Else Me.adresse2 = ""
            If Not IsDBNull(data.Rows(0).Item("pcf_cp")) Then Me.codePostal = data.Rows(0).Item("pcf_cp") Else Me.codePostal = ""
            If Not IsDBNull(data.Rows(0).Item("pcf_ville")) Then Me.ville = data.Rows(0).Item("pcf_ville") Else Me.ville = ""
            If Not IsDBNull(data.Rows(0).Item("pcf_tel1")) Then Me.telephone1 = data.Rows(0).Item("pcf_tel1") Else Me.telephone1 = ""
            If Not IsDBNull(data.Rows(0).Item("pcf_tel2")) Then Me.telephone2 = data.Rows(0).Item("pcf_tel2") Else Me.telephone2 = ""
            If Not IsDBNull(data.Rows(0).Item("pcf_fax")) Then Me.fax = data.Rows(0).Item("pcf_fax") Else Me.fax = ""
            If Not IsDBNull(data.Rows(0).Item("pcf_email")) Then Me.email = data.Rows(0).Item("pcf_email") Else Me.email = ""
            If Not IsDBNull(data.Rows(0).Item("xxx_41r4")) Then Me.r4 = data.Rows(0).Item("xxx_41r4") Else Me.r4 = False
            If Not IsDBNull(data.Rows(0).Item("xxx_45r5")) Then Me.r5 = data.Rows(0).Item("xxx_45r5") Else Me.r5 = False
            If Not IsDBNull(data.Rows(0).Item("xxx_42dr4")) Then Me.dateN4 = data.Rows(0).Item("xxx_42dr4") Else Me.dateN4 = #12/30/1899#
            If Not IsDBNull(data.Rows(0).Item("xxx_46dr5")) Then Me.dateN5 = data.Rows(0).Item("xxx_46dr5") Else Me.dateN5 = #12/30/1899#
            If Not IsDBNull(data.Rows(0).Item("xxx_44dq4")) Then Me.dateQ4 = data.Rows(0).Item("xxx_44dq4") Else Me.dateQ4 = #12/30/1899#
            If Not IsDBNull(data.Rows(0).Item("xxx_48dq5")) Then Me.dateQ5 = data.Rows(0).Item("xxx_48dq5") Else Me.dateQ5 = #12/30/1899#
            ' r17 has no column read here and is reset to False on every successful load.
            Me.r17 = False
            charger_ = True
        Else
            charger_ = False
        End If
        data = Nothing
    End Function

    Public Function supprimer() As Boolean
        Dim cmd As SqlCeCommand = dbShared.CreateCommand
        Dim sql As String
        Try
            ' One parameter serves both statements, and both compare the right-trimmed column with
            ' the trimmed code, so trailing spaces in the stored code do not prevent a match.
            cmd.Parameters.AddWithValue("@code", Trim(Me.codeTiers))
            ' Address rows are deleted before the tiers row. The two deletes run without a
            ' transaction, so an error in the second leaves the addresses already removed. Any
            ' error is shown in a message box and reported as False rather than thrown.
            sql = "delete from adresses where rtrim(adr_code)=@code"
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            sql = "delete from tiers where rtrim(pcf_code)=@code"
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            supprimer = True
        Catch e As SqlCeException
            MessageBox.Show(e.Message)
            supprimer = False
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            supprimer = False
        Finally

        End Try
    End Function

End Class
