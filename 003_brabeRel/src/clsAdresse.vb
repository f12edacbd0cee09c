' Loads one address record of a third party from the local SQL Server CE database and computes
' equipment statistics for that address from the bvlinvent table. charger runs the query and hands
' the DataSet to charger_, which copies the first row into the public fields. The statistics and
' reset methods read codeTiers and codeAdresse from those fields, so charger must succeed (or the
' fields must be set by hand) before they are called. When codeMetier is blank or "TOUS" every
' inventory line of the address is used; otherwise lines are joined to articles and filtered by a
' predicate from clsMetier.getFarCode.
Imports System.Data.SqlServerCe

Public Class clsAdresse

    ''' <summary>
    ''' Public fields mirroring the adresses columns; charger_ fills them, and codeTiers and
    ''' codeAdresse also act as the key for every later query in this class.
    ''' </summary>
    Public tableAdresse As String
    Public codeTiers As String
    Public codeAdresse As String
    Public raisonSociale As String
    Public adresse1 As String
    Public adresse2 As String
    Public codePostal As String
    Public ville As String
    Public telephone1 As String
    Public telephone2 As String
    Public fax As String
    Public email As String
    Public titre As String
    Public raisonSociale2 As String
    Public siteWeb As String
    Public memo As String


    ''' <summary>
    ''' Returns True when a matching address was found and loaded, False otherwise; both keys are
    ''' trimmed before binding so padded input still matches.
    ''' </summary>
    Public Function charger(ByVal vcodeTiers As String, ByVal vcodeAdresse As String) As Boolean

        Dim dsFieldData As New DataSet
        Dim command As SqlCeCommand = dbShared.CreateCommand()

        ' The literal adr_tbl='PCF' restricts the lookup to addresses tagged with that table code,
        ' so the same code pair under another tag is never returned.
        Dim sql As String = "select * from adresses where adr_tbl='PCF' and adr_code=@codeTiers and adr_numero=@codeAdresse"

        command.CommandText = sql
        command.Parameters.AddWithValue("@codeTiers", Trim(vcodeTiers))
        command.Parameters.AddWithValue("@codeAdresse", Trim(vcodeAdresse))

        Dim da As New SqlCeDataAdapter(command)

        da.Fill(dsFieldData)

        ' Loading is split so charger_ can also be fed a DataSet filled elsewhere, as long as its
        ' first table has the adresses columns.
        charger = charger_(dsFieldData)

    End Function

    ''' <summary>
    ''' Only the first row of the first table is read; extra rows are ignored, and with zero rows
    ''' the method returns False and every field keeps its previous value.
    ''' </summary>
    Public Function charger_(ByVal dsFieldData As DataSet) As Boolean

        Dim dtFieldData As DataTable = dsFieldData.Tables(0)

        If dsFieldData.Tables(0).Rows.Count > 0 Then

            ' Each DBNull column becomes an empty string, so after a successful load no field is
            ' Nothing; non-null values are converted to String implicitly.
            If Not IsDBNull(dtFieldData.Rows(0)("adr_tbl")) Then Me.tableAdresse = dtFieldData.Rows(0)("adr_tbl") Else Me.tableAdresse = ""
            If Not IsDBNull(dtFieldData.Rows(0)("adr_code")) Then Me.codeTiers = dtFieldData.Rows(0)("adr_code") Else Me.codeTiers = ""
            If Not IsDBNull(dtFieldData.Rows(0)("adr_numero")) Then Me.codeAdresse = dtFieldData.Rows(0)("adr_numero") Else Me.codeAdresse = ""
            If Not IsDBNull(dtFieldData.Rows(0)("adr_title")) Then Me.titre = dtFieldData.Rows(0)("adr_title") Else Me.titre = ""
            If Not IsDBNull(dtFieldData.Rows(0)("adr_rs")) Then Me.raisonSociale = dtFieldData.Rows(0)("adr_rs") Else Me.raisonSociale = ""
            If Not IsDBNull(dtFieldData.Rows(0)("adr_rue")) Then Me.adresse1 = dtFieldData.Rows(0)("adr_rue") Else Me.adresse1 = ""
            If Not IsDBNull(dtFieldData.Rows(0)("adr_comp")) Then Me.adresse2 = dtFieldData.Rows(0)("adr_comp") Else Me.adresse2 = ""
            If Not IsDBNull(dtFieldData.Rows(0)("adr_cp")) Then Me.codePostal = dtFieldData.Rows(0)("adr_cp") Else Me.codePostal = ""
            If Not IsDBNull(dtFieldData.Rows(0)("adr_ville")) Then Me.ville = dtFieldData.Rows(0)("adr_ville") Else Me.ville = ""
            If Not IsDBNull(dtFieldData.Rows(0)("adr_tel1")) Then Me.telephone1 = dtFieldData.Rows(0)("adr_tel1") Else Me.telephone1 = ""
            If Not IsDBNull(dtFieldData.Rows(0)("adr_tel2")) Then Me.telephone2 = dtFieldData.Rows(0)("adr_tel2") Else Me.telephone2 = ""
            If Not IsDBNull(dtFieldData.Rows(0)("adr_fax")) Then Me.fax = dtFieldData.Rows(0)("adr_fax") Else Me.fax = ""
            If Not IsDBNull(dtFieldData.Rows(0)("adr_email")) Then Me.email = dtFieldData.Rows(0)("adr_email") Else Me.email = ""
            If Not IsDBNull(dtFieldData.Rows(0)("adr_rs2")) Then Me.raisonSociale2 = dtFieldData.Rows(0)("adr_rs2") Else Me.raisonSociale2 = ""
            If Not IsDBNull(dtFieldData.Rows(0)("adr_url")) Then Me.siteWeb = dtFieldData.Rows(0)("adr_url") Else Me.siteWeb = ""
            If Not IsDBNull(dtFieldData.Rows(0)("adr_memo")) Then Me.memo = dtFieldData.Rows(0)("adr_memo") Else Me.memo = ""

            charger_ = True

        Else

            charger_ = False

        End If

    End Function


    ''' <summary>
    ''' Counts inventory lines for the loaded address, optionally limited to the given trade code.
    ''' </summary>
    Public Function getNbMateriels(ByVal codeMetier As String) As Long

        Dim dsFieldData As New DataSet
        Dim command As SqlCeCommand = dbShared.CreateCommand()
        Dim metier As New clsMetier

        Dim sql As String
        ' A blank or "TOUS" trade code means no trade filter, so the plain single-table count is
        ' used and clsMetier is not loaded.
        If Trim(codeMetier) = "" Or Trim(codeMetier) = "TOUS" Then
            sql = "select count(id_l_invent) as nbmat from bvlinvent where codeclient=@codeTiers and code_adresse=@codeAdresse"
        Else
            metier.charger(codeMetier)
            ' The join matches trimmed bv.type to trimmed art_code, then the text from getFarCode
            ' is appended as a raw extra predicate, so it must be a valid boolean SQL expression
            ' over the alias art.
            sql = "select count(bv.id_l_invent) as nbmat from bvlinvent bv , articles art where rtrim(bv.type)=rtrim(art.art_code) and bv.codeclient=@codeTiers and bv.code_adresse=@codeAdresse and " & metier.getFarCode
        End If

        command.CommandText = sql
        ' The keys come from the instance fields, not from parameters, so the counts reflect
        ' whatever address was last loaded.
        command.Parameters.AddWithValue("@codeTiers", Trim(codeTiers))
        command.Parameters.AddWithValue("@codeAdresse", Trim(codeAdresse))

        Dim da As New SqlCeDataAdapter(command)

        da.Fill(dsFieldData)

        With dsFieldData.Tables(0)
            ' An ungrouped COUNT returns exactly one row, so the zero-row guard normally does not
            ' fire; the count is widened to Long on return.
            If dsFieldData.Tables(0).Rows.Count = 0 Then
                getNbMateriels = 0
            Else
                getNbMateriels = dsFieldData.Tables(0).Rows(0)("nbmat")
            End If
        End With

    End Function

    ''' <summary>
    ''' Clears the verification state of inventory lines for the loaded address, either all of them
    ''' or only those whose article matches the trade filter.
    ''' </summary>
    Public Sub updateStatutVerifieMateriels(ByVal codeMetier As String)

        Try

            Dim dsFieldData As New DataSet
            Dim command As SqlCeCommand = dbShared.CreateCommand()

            Dim metier As New clsMetier

            Dim sql As String
            If Trim(codeMetier) = "" Or Trim(codeMetier) = "TOUS" Then
                ' The same column list is repeated in the filtered branch below; a column added or
                ' removed here must be changed there too or the two paths reset different fields.
                sql = "update bvlinvent set verifie=0" & _
                ",controleok=0" & _
                ",installationbonfonctionnement=0" & _
                ",devisremiseenetat=0" & _
                ",installationconforme=0" & _
                ",informationecartreglementaire=''" & _
                ",controlesigdefautbatt=''" & _
                ",controlesigdefautsecteur=''" & _
                ",controlesigdefautalarme=''" & _
                ",pcfok=0" & _
                ",pcfokobs=''" & _
                ",poigneeok=0" & _
                ",poigneeokobs=''" & _
                ",gacheok=0" & _
                ",gacheokobs=''" & _
                ",groomok=0" & _
                ",groomokobs=''" & _
                ",registre_vise=0" & _
                ",ria_dif=0" & _
                ",ria_tuyau=0" & _
                ",ria_vanne=0" & _
                ",ria_axe=''" & _
                ",ria_mano=''" & _
                ",pression_statique=''" & _
                ", pression_dynamique=''" & _
                ",pression_simultane=''" & _
                ", ria_pressionnm=0" & _
                " where codeclient=@codeTiers and code_adresse=@codeAdresse"
            Else
                metier.charger(codeMetier)

                ' The trade filter is applied through an IN subquery on trimmed art_code instead
                ' of a join, because the update targets bvlinvent alone.
                sql = "update bvlinvent set verifie=0" & _
                ",controleok=0" & _
                ",installationbonfonctionnement=0" & _
                ",devisremiseenetat=0" & _
                ",installationconforme=0" & _
                ",informationecartreglementaire=''" & _
                ",controlesigdefautbatt=''" & _
                ",controlesigdefautsecteur=''" & _
                ",controlesigdefautalarme=''" & _
                ",pcfok=0" & _
                ",pcfokobs=''" & _
                ",poigneeok=0" & _
                ",poigneeokobs=''" & _
                ",gacheok=0" & _
                ",gacheokobs=''" & _
                ",groomok=0" & _
                ",groomokobs=''" & _
                ",registre_vise=0" & _
                ",ria_dif=0" & _
                ",ria_tuyau=0" & _
                ",ria_vanne=0" & _
                ",ria_axe=''" & _
                ",ria_mano=''" & _
                ",pression_statique=''" & _
                ", pression_dynamique=''" & _
                ",pression_simultane=''" & _
                ", ria_pressionnm=0" & _
                " where codeclient=@codeTiers and code_adresse=@codeAdresse" & _
                " and rtrim(type) in ( select rtrim(art.art_code) from articles art where " & metier.getFarCode & ")"
            End If
            command.CommandText = sql
            command.Parameters.AddWithValue("@codeTiers", Trim(codeTiers))
            command.Parameters.AddWithValue("@codeAdresse", Trim(codeAdresse))

            ' The number of affected rows is discarded, so callers cannot tell whether any line
            ' was reset.
            command.ExecuteNonQuery()

        Catch ex As Exception
            ' Any error is shown to the user and swallowed; the method returns normally and the
            ' caller gets no signal of failure.
            MsgBox(ex.Message)

        End Try

    End Sub

    ''' <summary>
    ''' Returns the most recent date_der_ver among the selected inventory lines, or a fixed fallback
    ''' date literal when none exists.
    ''' </summary>
    Public Function getDerniereVerif(ByVal codeMetier As String) As Date

        Dim dsFieldData As New DataSet
        Dim command As SqlCeCommand = dbShared.CreateCommand()
        Dim metier As New clsMetier

        Dim sql As String
        If Trim(codeMetier) = "" Or Trim(codeMetier) = "TOUS" Then
            ' MAX over no matching rows still yields one row whose value is NULL, which is why
            ' both the empty-table case and the DBNull case below return the same fallback.
            sql = "select max(date_der_ver) as ladate from bvlinvent where codeclient=@codeTiers and code_adresse=@codeAdresse"
        Else

            metier.charger(codeMetier)
            sql = "select max(bv.date_der_ver) as ladate from bvlinvent bv , articles art where rtrim(bv.type)=rtrim(art.art_code) and bv.codeclient=@codeTiers and bv.code_adresse=@codeAdresse and " & metier.getFarCode
        End If
        command.CommandText = sql
        command.Parameters.AddWithValue("@codeTiers", Trim(codeTiers))
        command.Parameters.AddWithValue("@codeAdresse", Trim(codeAdresse))

        Dim da As New SqlCeDataAdapter(command)

        da.Fill(dsFieldData)
        With dsFieldData.Tables(0)

            If dsFieldData.Tables(0).Rows.Count = 0 Then
                ' Callers should compare against this literal to detect "no verification
                ' recorded".
                getDerniereVerif = #12/30/1899#
            Else
                If Not IsDBNull(dsFieldData.Tables(0).Rows(0)("ladate")) Then
                    getDerniereVerif = dsFieldData.Tables(0).Rows(0)("ladate")
                Else
                    getDerniereVerif = #12/30/1899#
                End If
            End If
        End With

    End Function

    ''' <summary>
    ''' Counts lines with verifie=1; NULL or other values are not counted as verified.
    ''' </summary>
    Public Function getNbMaterielsVerifies(ByVal codeMetier As String) As Long

        Dim dsFieldData As New DataSet
        Dim command As SqlCeCommand = dbShared.CreateCommand()
        Dim metier As New clsMetier

        Dim sql As String
        If Trim(codeMetier) = "" Or Trim(codeMetier) = "TOUS" Then
            sql = "select count(id_l_invent) as nbmat from bvlinvent where codeclient=@codeTiers and code_adresse=@codeAdresse and verifie=1"
        Else
            metier.charger(codeMetier)
            sql = "select count(bv.id_l_invent) as nbmat from bvlinvent bv, articles art where rtrim(bv.type)=rtrim(art.art_code) and bv.codeclient=@codeTiers and bv.code_adresse=@codeAdresse and bv.verifie=1 and " & metier.getFarCode
        End If

        command.CommandText = sql
        command.Parameters.AddWithValue("@codeTiers", Trim(codeTiers))
        command.Parameters.AddWithValue("@codeAdresse", Trim(codeAdresse))

        Dim da As New SqlCeDataAdapter(command)

        da.Fill(dsFieldData)

        With dsFieldData.Tables(0)
            If dsFieldData.Tables(0).Rows.Count = 0 Then
                getNbMaterielsVerifies = 0
            Else
                getNbMaterielsVerifies = dsFieldData.Tables(0).Rows(0)("nbmat")
            End If
        End With

    End Function

    ''' <summary>
    ''' Counts unverified lines that carry a non-blank reason for not verifying.
    ''' </summary>
    Public Function getNbMaterielsNonVerifiesJustifies(ByVal codeMetier As String) As Long

        Dim dsFieldData As New DataSet
        Dim command As SqlCeCommand = dbShared.CreateCommand()
        Dim metier As New clsMetier

        Dim sql As String
        If Trim(codeMetier) = "" Or Trim(codeMetier) = "TOUS" Then
            ' verifie=0 is tested strictly here, so a line with NULL verifie is not counted even
            ' when it has a reason; a reason made only of spaces is trimmed to '' and excluded.
            sql = "select count(id_l_invent) as nbmat from bvlinvent where codeclient=@codeTiers and code_adresse=@codeAdresse and verifie=0 and rtrim(raison_non_verif)<>''"
        Else
            metier.charger(codeMetier)
            sql = "select count(bv.id_l_invent) as nbmat from bvlinvent bv, articles art where rtrim(bv.type)=rtrim(art.art_code) and bv.codeclient=@codeTiers and bv.code_adresse=@codeAdresse and bv.verifie=0 and rtrim(bv.raison_non_verif)<>'' and " & metier.getFarCode
        End If

        command.CommandText = sql
        command.Parameters.AddWithValue("@codeTiers", Trim(codeTiers))
        command.Parameters.AddWithValue("@codeAdresse", Trim(codeAdresse))

        Dim da As New SqlCeDataAdapter(command)

        da.Fill(dsFieldData)

        With dsFieldData.Tables(0)
            If dsFieldData.Tables(0).Rows.Count = 0 Then
                getNbMaterielsNonVerifiesJustifies = 0
            Else
                getNbMaterielsNonVerifiesJustifies = dsFieldData.Tables(0).Rows(0)("nbmat")
            End If
        End With

    End Function

    ''' <summary>
    ''' Counts unverified lines with no usable reason, the complement of the justified count within
    ''' unverified lines.
    ''' </summary>
    Public Function getNbMaterielsNonVerifiesNonJustifies(ByVal codeMetier As String) As Long

        Dim dsFieldData As New DataSet
        Dim command As SqlCeCommand = dbShared.CreateCommand()
        Dim metier As New clsMetier

        Dim sql As String
        If Trim(codeMetier) = "" Or Trim(codeMetier) = "TOUS" Then
            ' Unlike the justified count, NULL verifie and NULL reason are both accepted here; a
            ' line with NULL verifie and a non-blank reason therefore falls in neither count, so
            ' verified, justified and unjustified need not add up to getNbMateriels.
            sql = "select count(id_l_invent) as nbmat from bvlinvent where codeclient=@codeTiers and code_adresse=@codeAdresse and (verifie=0 or verifie is null) and (rtrim(raison_non_verif)='' or raison_non_verif is null)"
        Else
            metier.charger(codeMetier)
            sql = "select count(bv.id_l_invent) as nbmat from bvlinvent bv, articles art where rtrim(bv.type)=rtrim(art.art_code) and bv.codeclient=@codeTiers and bv.code_adresse=@codeAdresse and (bv.verifie=0 or bv.verifie is null) and (rtrim(bv.raison_non_verif)='' or bv.raison_non_verif is null) and " & metier.getFarCode
        End If

        command.CommandText = sql
        command.Parameters.AddWithValue("@codeTiers", Trim(codeTiers))
        command.Parameters.AddWithValue("@codeAdresse", Trim(codeAdresse))

        Dim da As New SqlCeDataAdapter(command)

        da.Fill(dsFieldData)

        With dsFieldData.Tables(0)
            If dsFieldData.Tables(0).Rows.Count = 0 Then
                getNbMaterielsNonVerifiesNonJustifies = 0
            Else
                getNbMaterielsNonVerifiesNonJustifies = dsFieldData.Tables(0).Rows(0)("nbmat")
            End If
        End With

    End Function

End Class
