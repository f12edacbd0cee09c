' Loads, updates and deletes one technical dossier row of dossiertech held in public fields, and
' queries the related inventory lines in bvlinvent. The charger variants fill a DataSet and pass
' it to charger_, which copies the first row into the fields; sauver and supprimer then act on the
' row identified by the idDossier that a load set. When codeMetier holds a specific value,
' supprimer and computeDevisRemiseEnEtat load a clsMetier and splice the condition returned by its
' getFarCode into SQL against the articles table, restricting inventory lines to matching article
' codes; an empty code or "TOUS" means no restriction.
Imports System.Data.SqlServerCe
Public Class clsDossier
    Public idDossier As Long              'id du dossier en question
    Public codeClient As String        'id du tiers concerné
    Public codeAdresse As String       'code adresse si dossier tiers
    Public statutDossier As String     'statut dossier
    Public dateStatut As Date         'date statut dossier
    Public codeMetier As String          'metier 
    Public livraison As Boolean                 'true if livraison
    Public codeDocRef As String
    Public batimentHabitation As String
    Public batimentCodeduTravail As String
    Public erpType1 As String
    Public erpType2 As String
    Public categorieERP As String
    Public categorieIGH As String
    Public registreVise As Boolean
    Public installationEnBonFonctionnement As Boolean
    Public devisRemiseEnEtat As Boolean
    Public installationConforme As Boolean
    Public informationEcartReglementaire As String
    Public modeIntervention As Boolean

    ''' <summary>
    ''' Selects by id with the number concatenated into the SQL text; Trim turns the Long into its
    ''' string form. Query exceptions are not caught and reach the caller.
    ''' </summary>
    Public Function charger(ByVal vIdDossier As Long) As Boolean
        Dim dsFieldData As New DataSet
        Dim cmd As SqlCeCommand = dbShared.CreateCommand
        cmd.CommandText = "select * from dossiertech" _
        & " where id_dossier=" & Trim(vIdDossier)
        Dim sqlData As New SqlCeDataAdapter(cmd)
        sqlData.Fill(dsFieldData)
        charger = charger_(dsFieldData)
    End Function
    ''' <summary>
    ''' Same mapping rules as the client loader: first row only, False with fields untouched when
    ''' nothing matched, and nulls replaced by 0, an empty string, False or 12/30/1899 according to
    ''' the field's type.
    ''' </summary>
    Public Function charger_(ByVal dsFieldData As DataSet) As Boolean
        Dim data As DataTable
        data = dsFieldData.Tables(0)
        If dsFieldData.Tables(0).Rows.Count > 0 Then
            If Not IsDBNull(data.Rows(0).Item("id_dossier")) Then Me.idDossier = data.Rows(0).Item("id_dossier") Else Me.idDossier = 0
            If Not IsDBNull(data.Rows(0).Item("codeclient")) Then Me.codeClient = data.Rows(0).Item("codeclient") Else Me.codeClient = ""
            If Not IsDBNull(data.Rows(0).Item("code_adresse")) Then Me.codeAdresse = data.Rows(0).Item("code_adresse") Else Me.codeAdresse = ""
            If Not IsDBNull(data.Rows(0).Item("statut_dossier")) Then Me.statutDossier = data.Rows(0).Item("statut_dossier") Else Me.statutDossier = ""
            If Not IsDBNull(data.Rows(0).Item("date_statut")) Then Me.dateStatut = data.Rows(0).Item("date_statut") Else Me.dateStatut = #12/30/1899#
            If Not IsDBNull(data.Rows(0).Item("code_metier")) Then Me.codeMetier = data.Rows(0).Item("code_metier") Else Me.codeMetier = ""
            If Not IsDBNull(data.Rows(0).Item("livraison")) Then Me.livraison = data.Rows(0).Item("livraison") Else Me.livraison = False
            If Not IsDBNull(data.Rows(0).Item("code_docref")) Then Me.codeDocRef = data.Rows(0).Item("code_docref") Else Me.codeDocRef = ""
            If Not IsDBNull(data.Rows(0).Item("bathab")) Then Me.batimentHabitation = data.Rows(0).Item("bathab") Else Me.batimentHabitation = ""
            If Not IsDBNull(data.Rows(0).Item("batcdt")) Then Me.batimentCodeduTravail = data.Rows(0).Item("batcdt") Else Me.batimentCodeduTravail = ""
            If Not IsDBNull(data.Rows(0).Item("erp_type1")) Then Me.erpType1 = data.Rows(0).Item("erp_type1") Else Me.erpType1 = ""
            If Not IsDBNull(data.Rows(0).Item("erp_type2")) Then Me.erpType2 = data.Rows(0).Item("erp_type2") Else Me.erpType2 = ""
            If Not IsDBNull(data.Rows(0).Item("cat_erp")) Then Me.categorieERP = data.Rows(0).Item("cat_erp") Else Me.categorieERP = ""
            If Not IsDBNull(data.Rows(0).Item("cat_igh")) Then Me.categorieIGH = data.Rows(0).Item("cat_igh") Else Me.categorieIGH = ""
            If Not IsDBNull(data.Rows(0).Item("registre_vise")) Then Me.registreVise = data.Rows(0).Item("registre_vise") Else Me.registreVise = False
            If Not IsDBNull(data.Rows(0).Item("installationbonfonctionnement")) Then Me.installationEnBonFonctionnement = data.Rows(0).Item("installationbonfonctionnement") Else Me.installationEnBonFonctionnement = False
            If Not IsDBNull(data.Rows(0).Item("installationconforme")) Then Me.installationConforme = data.Rows(0).Item("installationconforme") Else Me.installationConforme = False
            If Not IsDBNull(data.Rows(0).Item("informationecartreglementaire")) Then Me.informationEcartReglementaire = data.Rows(0).Item("informationecartreglementaire") Else Me.informationEcartReglementaire = ""
            If Not IsDBNull(data.Rows(0).Item("devisremiseenetat")) Then Me.devisRemiseEnEtat = data.Rows(0).Item("devisremiseenetat") Else Me.devisRemiseEnEtat = False
            If Not IsDBNull(data.Rows(0).Item("modeintervention")) Then Me.modeIntervention = data.Rows(0).Item("modeintervention") Else Me.modeIntervention = False
            charger_ = True
        Else
            charger_ = False
        End If
        data = Nothing
    End Function

    ''' <summary>
    ''' Writes the fields back only if a row with this idDossier exists; otherwise returns False
    ''' without touching the database, so a missing row is never inserted.
    ''' </summary>
    Public Function sauver() As Boolean
        Dim cmd As SqlCeCommand
        Dim dsFieldData As New DataSet
        cmd = dbShared.CreateCommand
        Dim sqlData As SqlCeDataAdapter
        cmd.CommandText = "select * from dossiertech" _
        & " where id_dossier=" & Me.idDossier
        sqlData = New SqlCeDataAdapter(cmd)
        sqlData.Fill(dsFieldData)
        If dsFieldData.Tables(0).Rows.Count > 0 Then
            sauver = sauver_(sqlData, dsFieldData)
        Else
            sauver = False
        End If
    End Function

    ''' <summary>
    ''' Rewrites every loaded field except the id in one UPDATE keyed on idDossier. Text fields go
    ''' through trimmed parameters, while the date and the flags are written as literals inside the
    ''' SQL text.
    ''' </summary>
    Public Function sauver_(ByRef sqlData As SqlCeDataAdapter, ByRef dsFieldData As DataSet) As Boolean
        Dim cmd As SqlCeCommand = dbShared.CreateCommand
        Dim sql As String
        sql = "update dossiertech set "
        sql = sql & " codeclient=@codeclient,"
        sql = sql & " code_adresse=@code_adresse,"
        ' Seconds are always written as 00: a status time of 14:35:27 is stored as 14:35:00, so a
        ' reload does not return exactly the value held before saving.
        sql = sql & " date_statut='" & Format(Me.dateStatut, "yyyy-MM-dd HH:mm") & ":00', "
        sql = sql & " statut_dossier=@statut_dossier, "
        ' IIf returns an Object, so ToString yields "-1" for True and "0" for False; charger_
        ' turns any non-zero value back into True.
        sql = sql & " livraison=" & IIf(Me.livraison, -1, 0).ToString & ", "
        sql = sql & " code_docref=@code_docref, "
        sql = sql & " bathab=@bathab, "
        sql = sql & " batcdt=@batcdt, "
        sql = sql & " erp_type1=@erp_type1, "
        sql = sql & " erp_type2=@erp_type2, "
        sql = sql & " cat_erp=@cat_erp, "
        sql = sql & " cat_igh=@cat_igh, "
        sql = sql & " registre_vise=" & IIf(Me.registreVise, -1, 0).ToString & ", "
        sql = sql & " modeintervention=" & IIf(Me.modeIntervention, -1, 0).ToString & ", "
        sql = sql & " installationbonfonctionnement=" & IIf(Me.installationEnBonFonctionnement, -1, 0).ToString & ", "
        sql = sql & " installationconforme=" & IIf(Me.installationConforme, -1, 0).ToString & ", "
        sql = sql & " devisremiseenetat=" & IIf(Me.devisRemiseEnEtat, -1, 0).ToString & ", "
        sql = sql & " informationecartreglementaire=@informationecartreglementaire, "
        sql = sql & " code_metier=@code_metier "
        sql = sql & " where id_dossier = " & Me.idDossier
        ' Errors are shown in a message box and turned into a False result; nothing is rethrown.
        Try
            cmd.Parameters.AddWithValue("@codeclient", Trim(Me.codeClient))
            cmd.Parameters.AddWithValue("@code_adresse", Trim(Me.codeAdresse))
            cmd.Parameters.AddWithValue("@statut_dossier", Trim(Me.statutDossier))
            cmd.Parameters.AddWithValue("@code_docref", Trim(Me.codeDocRef))
            cmd.Parameters.AddWithValue("@bathab", Trim(Me.batimentHabitation))
            cmd.Parameters.AddWithValue("@batcdt", Trim(Me.batimentCodeduTravail))
            cmd.Parameters.AddWithValue("@erp_type1", Trim(Me.erpType1))
            cmd.Parameters.AddWithValue("@erp_type2", Trim(Me.erpType2))
            cmd.Parameters.AddWithValue("@cat_erp", Trim(Me.categorieERP))
            cmd.Parameters.AddWithValue("@cat_igh", Trim(Me.categorieIGH))
            cmd.Parameters.AddWithValue("@informationecartreglementaire", Trim(Me.informationEcartReglementaire))
            cmd.Parameters.AddWithValue("@code_metier", Trim(Me.codeMetier))
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            sauver_ = True
        Catch e As SqlCeException
            MessageBox.Show(e.Message)
            sauver_ = False
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            sauver_ = False
        Finally

        End Try
    End Function

    ''' <summary>
    ''' Removes the dossier's inventory lines for the same client and address, then the dossier row
    ''' itself. The métier is loaded before the Try, so a failure while loading it propagates
    ''' instead of being shown.
    ''' </summary>
    Public Function supprimer() As Boolean
        Dim cmd As SqlCeCommand = dbShared.CreateCommand
        Dim sql As String
        Dim metier As New clsMetier
        metier.charger(Me.codeMetier)
        Try
            cmd.Parameters.AddWithValue("@client", Trim(Me.codeClient))
            cmd.Parameters.AddWithValue("@adresse", Trim(Me.codeAdresse))
            ' An empty code or "TOUS" deletes all lines for the client and address pair; any other
            ' code deletes only lines whose type is among the article codes selected by the
            ' getFarCode condition.
            If Trim(Me.codeMetier) = "" Or Trim(Me.codeMetier) = "TOUS" Then
                sql = "delete from bvlinvent " _
                & " where rtrim(codeclient) = @client" _
                & " and rtrim(code_adresse)=@adresse"
            Else
                sql = "delete from bvlinvent " _
                & " where rtrim(codeclient) = @client" _
                & " and rtrim(code_adresse)=@adresse" _
                & " and type in (select art.art_code from articles art where " & metier.getFarCode & ")"
            End If
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            ' The second statement uses no parameters, so the client and address values are
            ' removed before it runs.
            cmd.Parameters.Clear()
            ' Inventory lines go first and the dossier row second, without a transaction: if this
            ' delete fails the lines are already gone and the method returns False.
            sql = "delete from dossiertech "
            sql = sql & " where id_dossier=" & Me.idDossier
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

    ''' <summary>
    ''' Loads the dossier whose trimmed codeclient matches; if the client has several dossiers only
    ''' the first row returned is kept, and the query sets no order.
    ''' </summary>
    Public Function chargerParCodeClient(ByVal vcodeclient As String) As Boolean
        Dim dsFieldData As New DataSet
        Dim cmd As SqlCeCommand = dbShared.CreateCommand
        cmd.CommandText = "select * from dossiertech" _
        & " where rtrim(codeclient)=@client"
        cmd.Parameters.AddWithValue("@client", Trim(vcodeclient))
        Dim sqlData As New SqlCeDataAdapter(cmd)
        sqlData.Fill(dsFieldData)
        chargerParCodeClient = charger_(dsFieldData)
    End Function

    ''' <summary>
    ''' Returns True when at least one inventory line for this client and address has a non-zero
    ''' devisremiseenetat; the devisRemiseEnEtat field itself is left unchanged.
    ''' </summary>
    Public Function computeDevisRemiseEnEtat() As Boolean
        Dim dsFieldData As New DataSet
        Dim cmd As SqlCeCommand = dbShared.CreateCommand
        Dim metier As New clsMetier
        Dim commande As String
        ' With no specific métier every line for the pair counts; otherwise lines are joined to
        ' articles on trimmed type and article code, then filtered by the getFarCode condition.
        If Trim(Me.codeMetier) = "" Or Trim(Me.codeMetier) = "TOUS" Then
            commande = "select id_l_invent from bvlinvent where devisremiseenetat<>0 and codeclient=@client and code_adresse=@adresse"
        Else
            Call metier.charger(Me.codeMetier)
            commande = "select bv.id_l_invent as nbmat from bvlinvent bv, articles art where bv.devisremiseenetat<>0 and rtrim(bv.type)=rtrim(art.art_code) and bv.codeclient=@client and bv.code_adresse=@adresse and " & metier.getFarCode
        End If
        cmd.CommandText = commande
        cmd.Parameters.AddWithValue("@client", Trim(Me.codeClient))
        cmd.Parameters.AddWithValue("@adresse", Trim(Me.codeAdresse))
        Dim sqlData As New SqlCeDataAdapter(cmd)
        sqlData.Fill(dsFieldData)
        Dim data As DataTable
        data = dsFieldData.Tables(0)
        ' Only the row count decides the result; the selected id values are never read.
        If dsFieldData.Tables(0).Rows.Count = 0 Then
            computeDevisRemiseEnEtat = False
        Else
            computeDevisRemiseEnEtat = True
        End If
        data = Nothing
    End Function

End Class
