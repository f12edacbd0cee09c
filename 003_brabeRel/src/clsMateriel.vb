' Maps one row of the bvlinvent table in a SQL Server Compact database onto the public fields of
' clsMateriel and writes those fields back. Loading goes through charger, chargerParCbar or
' chargerParIdUnique. Each one fills a DataSet and hands it to charger_, which copies the first
' row column by column and replaces DBNull with an empty string, zero, False or a fixed date
' literal. sauver updates the row keyed by idLInvent after checking that it exists. sauverNouveau
' inserts a row and reads the generated identity back into idLInvent, and supprimer deletes by
' that same key. Separately, the getEst functions classify an article code by testing whether its
' farCode occurs in the farCodes of a clsMetier loaded under a fixed code; every command in the
' class comes from dbShared.CreateCommand.
Imports System.Data.SqlServerCe

''' <summary>
''' Every field is Public and callers read and write them directly; no value is range-checked, and
''' the class derives only idUnique and datePrestation on save and idLInvent after an insert.
''' </summary>
Public Class clsMateriel


    ''' <summary>
    ''' Key matching id_l_invent. charger_ sets it from the loaded row, using 0 when the column is
    ''' null, and sauverNouveau_ sets it from the identity returned after an insert; sauver and
    ''' supprimer put it in their WHERE clause, so it must name an existing row before either is
    ''' called.
    ''' </summary>
    Public idLInvent As Long
    Public codeClient As String
    Public codeAdresse As String
    ''' <summary>
    ''' String fields such as this one are trimmed and passed through manageGuillemet before being
    ''' written between single quotes; a null column loads as an empty string, so a load followed by
    ''' a save turns a null into empty text.
    ''' </summary>
    Public numeroExtincteur As String
    Public batiment As String
    Public niveau As String
    Public localisation As String
    Public marque As String
    ''' <summary>
    ''' An Integer that is written unquoted through ToString; a null column loads as 0 and is saved
    ''' back as 0, not as null.
    ''' </summary>
    Public miseEnService As Integer
    Public typeMateriel As String


    ''' <summary>
    ''' Declared without As, so this field is typed Object; charger_ stores the raw column value or
    ''' an empty string, and the save methods pass it through Trim, which turns it into text.
    ''' </summary>
    Public agentExtincteur
    Public epreuveDCH As String
    ''' <summary>
    ''' Integer with the same rules as miseEnService: written unquoted, and loaded as 0 when null.
    ''' </summary>
    Public remplacement As Integer
    Public observations As String
    Public siteRupture As String
    ''' <summary>
    ''' Loaded as a fixed date literal when the column is null; both save methods write it as
    ''' yyyy-MM-dd followed by a literal 00:00:00, so any time of day held here is dropped on save.
    ''' </summary>
    Public dateDerniereVerification As Date
    Public nomTechnicien As String
    ''' <summary>
    ''' Boolean fields are written into the SQL text as -1 for True and 0 for False, and a null
    ''' column loads as False, so after a load a null flag and an unchecked one look the same.
    ''' </summary>
    Public verificationFaite As Boolean
    Public raisonNonVerification As String
    ''' <summary>
    ''' chargerParCbar matches this value exactly, without trimming, together with the trimmed
    ''' client and address codes.
    ''' </summary>
    Public codeBarre As String

    Public recapInterventions As String
    Public riaplusdefavorise As String
    Public riamanopresent As String
    Public riaerp As String
    Public riasecondteste As String

    ''' <summary>
    ''' These flags follow the same -1/0 writing rule and null-to-False loading rule; their columns
    ''' use the lower-case names with the words run together.
    ''' </summary>
    Public controleOK As Boolean
    Public installationEnBonFonctionnement As Boolean
    Public devisRemiseEnEtat As Boolean
    Public installationConforme As Boolean
    Public informationEcartReglementaire As String

    Public designation As String
    Public reference As String
    Public technologie As String
    Public controleSignalisationDefautBatterie As String
    Public controleSignalisationDefautSecteur As String
    Public controleSignalisationDefautAlarme As String

    Public PCFOK As Boolean
    Public PCFOKObservations As String
    Public poigneeOK As Boolean
    Public poigneeOKObservations As String
    Public gacheOK As Boolean
    Public gacheOKObservations As String
    Public groomOK As Boolean
    Public groomOKObservations As String


    ''' <summary>
    ''' Loaded from the estsdnc and estpcf columns and never computed here; getEstSDNC and getEstPCF
    ''' answer a related question from the article data but do not write these fields, so a caller
    ''' that wants them updated must copy the result itself.
    ''' </summary>
    Public estSDNC As Boolean
    Public estPCF As Boolean
    Public ameneeAirNaturelle As String
    Public extractionFumeeNaturelle As String
    Public estEnfant As Boolean
    ''' <summary>
    ''' idParent is held and saved as quoted text like any other string; estEnfant only records a
    ''' flag, and nothing here checks that idParent points to an existing row.
    ''' </summary>
    Public idParent As String
    ''' <summary>
    ''' sauver_ fills this when it is blank and sauverNouveau_ always replaces it;
    ''' chargerParIdUnique looks rows up by this value within one client and address.
    ''' </summary>
    Public idUnique As String
    Public presenceGrille As Boolean
    Public presenceCasemat As Boolean
    Public presenceBAntivandale As Boolean

    ''' <summary>
    ''' CS fields map to cs_-prefixed columns, CSPriseManoeuvreRobinet maps to
    ''' cs_pimanoeuvrerobinets, and the CSNb counts below map to nbpt and nbpe columns without the
    ''' prefix.
    ''' </summary>
    Public CSAntiBellier As Boolean
    Public CSPasTraversant As Boolean
    Public CSRobinetPurgeAir As Boolean
    Public CSRobinetVidange As Boolean
    ''' <summary>
    ''' This field and the CSStatique and CSDyn values are quoted text rather than numbers, so
    ''' measurements are stored exactly as entered, units or blanks included.
    ''' </summary>
    Public CSRaccordAlimentation As String
    Public CSSitueExterieur As Boolean
    Public CSSitueMoins3m As Boolean
    Public CSHauteur080a150 As Boolean
    Public CSIncline45degres As Boolean
    Public CSSitueMoins60mPI As Boolean
    Public CSPresenceBouchon As Boolean
    Public CSPresenceChainette As Boolean
    Public CSPresencePanneau As Boolean
    Public CSStatiqueEpreuve As String
    Public CSStatiqueService As String
    Public CSDynDebitMin As String
    Public CSDynPerteMaxi As String
    Public CSDynPressionMiniDefav As String
    Public CSDynPressionRaccord As String
    Public CSPriseManoeuvreRobinet As Boolean
    ''' <summary>
    ''' Counts held as Long and written unquoted as decimal text; a null column loads as 0.
    ''' </summary>
    Public CSNbPT40s As Long
    Public CSNbPT40d As Long
    Public CSNbPT65s As Long
    Public CSNbPT65d As Long
    Public CSNbPE40s As Long
    Public CSNbPE40d As Long
    Public CSNbPE65s As Long
    Public CSNbPE65d As Long
    Public raisonDevis As String
    ''' <summary>
    ''' Both save methods overwrite this with Now before building the SQL, so a value set by a
    ''' caller never reaches the table; as with dateDerniereVerification, only the date part is
    ''' stored.
    ''' </summary>
    Public datePrestation As Date

    'RIA
    Public pressionStatique As String
    ''' <summary>
    ''' Pressures are text, so whatever the user typed is saved without any numeric conversion.
    ''' </summary>
    Public pressionDynamique As String

    Public riaType As String
    Public riaDiffuseur As Boolean
    Public riaTuyau As Boolean
    Public riaVanne As Boolean
    Public riaAxe As String
    Public riaMano As String
    Public pressionSimultane As String
    ''' <summary>
    ''' Saved to ria_pressionnm, the last column in both the UPDATE and the INSERT, which makes it
    ''' the one value written without a trailing comma.
    ''' </summary>
    Public riaPressionNonMesurable As Boolean

    ''' <summary>
    ''' Loads by numeric key and returns what charger_ returns: True when the row exists, False
    ''' otherwise, with every field left at its previous value. Because vidLInvent is a Long,
    ''' concatenating it produces only digits and an optional sign.
    ''' </summary>
    Public Function charger(ByVal vidLInvent As Long) As Boolean
        Dim ds As New DataSet()
        Dim sqlCmd As SqlCeCommand
        ' The command comes from the shared dbShared object, so the query runs on whatever
        ' connection that object supplies.
        sqlCmd = dbShared.CreateCommand()
        Dim sqlData As SqlCeDataAdapter
        Dim req As String = "select * from bvlinvent where id_l_invent=" & vidLInvent
        sqlCmd.CommandText = req
        sqlData = New SqlCeDataAdapter(sqlCmd)
        ' The data adapter opens the connection for the Fill if it is closed, and Tables(0) then
        ' holds the result of the single SELECT.
        sqlData.Fill(ds)
        Return charger_(ds)
    End Function


    ''' <summary>
    ''' Copies only Rows(0) of Tables(0) into the fields, and is shared by the three load methods.
    ''' Each column is read by name, so a result that lacks any listed column makes Item throw
    ''' rather than return False; the caller must pass a DataSet filled from select * on bvlinvent.
    ''' </summary>
    Public Function charger_(ByVal dsFieldData As DataSet) As Boolean
        Dim dtFieldData As DataTable = dsFieldData.Tables(0)
        ' When the result is empty, every assignment is skipped and False is returned, so a failed
        ' lookup leaves the object exactly as it was instead of resetting it.
        If dsFieldData.Tables(0).Rows.Count > 0 Then
            ' Every block below follows one pattern: a DBNull column gives the field's default (""
            ' for text, 0 for numbers, False for flags, the fixed date literal for dates), and any
            ' other value is assigned through VB's implicit conversion to the field's type.
            If (Not IsDBNull(dtFieldData.Rows(0).Item("id_l_invent"))) Then
                idLInvent = dtFieldData.Rows(0).Item("id_l_invent")
            Else
                idLInvent = 0

            End If


            If (Not IsDBNull(dtFieldData.Rows(0).Item("codeclient"))) Then
                codeClient = dtFieldData.Rows(0).Item("codeclient")
            Else
                codeClient = ""

            End If
            If (Not IsDBNull(dtFieldData.Rows(0).Item("code_adresse"))) Then
                codeAdresse = dtFieldData.Rows(0).Item("code_adresse")
            Else
                codeAdresse = ""

            End If
            If (Not IsDBNull(dtFieldData.Rows(0).Item("codeclient"))) Then
                codeClient = dtFieldData.Rows(0).Item("codeclient")
            Else
                codeClient = ""

            End If
            If (Not IsDBNull(dtFieldData.Rows(0).Item("num_ext"))) Then
                numeroExtincteur = dtFieldData.Rows(0).Item("num_ext")
            Else
                numeroExtincteur = ""

            End If
            If (Not IsDBNull(dtFieldData.Rows(0).Item("batiment"))) Then
                batiment = dtFieldData.Rows(0).Item("batiment")
            Else
                batiment = ""

            End If

            If (Not IsDBNull(dtFieldData.Rows(0).Item("niveau"))) Then
                niveau = dtFieldData.Rows(0).Item("niveau")
            Else
                niveau = ""

            End If
            If (Not IsDBNull(dtFieldData.Rows(0).Item("localisation"))) Then
                localisation = dtFieldData.Rows(0).Item("localisation")
            Else
                localisation = ""

            End If
            If (Not IsDBNull(dtFieldData.Rows(0).Item("marque"))) Then
                marque = dtFieldData.Rows(0).Item("marque")
            Else
                marque = ""

            End If
            ' A numeric column assigned to an Integer field; a null becomes 0, which sauver_ later
            ' writes back as 0 rather than as null.
            If (Not IsDBNull(dtFieldData.Rows(0).Item("mise_en_service"))) Then
                miseEnService = dtFieldData.Rows(0).Item("mise_en_service")
            Else
                miseEnService = 0

            End If
            If (Not IsDBNull(dtFieldData.Rows(0).Item("type"))) Then
                typeMateriel = dtFieldData.Rows(0).Item("type")
            Else
                typeMateriel = ""

            End If
            ' Because agentExtincteur is Object, the column value is kept with its own type rather
            ' than being converted to String.
            If (Not IsDBNull(dtFieldData.Rows(0).Item("agent_ext"))) Then
                agentExtincteur = dtFieldData.Rows(0).Item("agent_ext")
            Else
                agentExtincteur = ""

            End If
            If (Not IsDBNull(dtFieldData.Rows(0).Item("epreuve_dch"))) Then
                epreuveDCH = dtFieldData.Rows(0).Item("epreuve_dch")
            Else
                epreuveDCH = ""

            End If
            If (Not IsDBNull(dtFieldData.Rows(0).Item("remplacement"))) Then
                remplacement = dtFieldData.Rows(0).Item("remplacement")
            Else
                remplacement = 0

            End If

            If (Not IsDBNull(dtFieldData.Rows(0).Item("observations"))) Then
                observations = dtFieldData.Rows(0).Item("observations")
            Else
                observations = ""

            End If
            If (Not IsDBNull(dtFieldData.Rows(0).Item("site_rupture"))) Then
                siteRupture = dtFieldData.Rows(0).Item("site_rupture")
            Else
                siteRupture = ""

            End If
            If (Not IsDBNull(dtFieldData.Rows(0).Item("date_der_ver"))) Then
                dateDerniereVerification = dtFieldData.Rows(0).Item("date_der_ver")
            Else
                ' A null date becomes the fixed literal; both save methods format this field
                ' unconditionally, so a row that had a null here is saved back with that literal
                ' date at midnight.
                dateDerniereVerification = #12/30/1899#
            End If
            If (Not IsDBNull(dtFieldData.Rows(0).Item("nom_tech"))) Then
                nomTechnicien = dtFieldData.Rows(0).Item("nom_tech")
            Else
                nomTechnicien = ""

            End If
            ' A null verifie loads as False; the save methods always write -1 or 0, so after one
            ' save this column is no longer null.
            If (Not IsDBNull(dtFieldData.Rows(0).Item("verifie"))) Then
                verificationFaite = dtFieldData.Rows(0).Item("verifie")
            Else
                verificationFaite = False
            End If
            If (Not IsDBNull(dtFieldData.Rows(0).Item("raison_non_verif"))) Then
                raisonNonVerification = dtFieldData.Rows(0).Item("raison_non_verif")
            Else
                raisonNonVerification = ""
            End If

            ' cbar is the column chargerParCbar searches on; a null loads as an empty string.
            If (Not IsDBNull(dtFieldData.Rows(0).Item("cbar"))) Then
                codeBarre = dtFieldData.Rows(0).Item("cbar")
            Else
                codeBarre = ""

            End If

            If (Not IsDBNull(dtFieldData.Rows(0).Item("recap_interventions"))) Then
                recapInterventions = dtFieldData.Rows(0).Item("recap_interventions")
            Else
                recapInterventions = ""
            End If

            If (Not IsDBNull(dtFieldData.Rows(0).Item("riaplusdefavorise"))) Then
                riaplusdefavorise = dtFieldData.Rows(0).Item("riaplusdefavorise")
            Else
                riaplusdefavorise = ""
            End If

            If (Not IsDBNull(dtFieldData.Rows(0).Item("riamanopresent"))) Then
                riamanopresent = dtFieldData.Rows(0).Item("riamanopresent")
            Else
                riamanopresent = ""
            End If

            If (Not IsDBNull(dtFieldData.Rows(0).Item("riaerp"))) Then
                riaerp = dtFieldData.Rows(0).Item("riaerp")
            Else
                riaerp = ""
            End If

            If (Not IsDBNull(dtFieldData.Rows(0).Item("riasecondteste"))) Then
                riasecondteste = dtFieldData.Rows(0).Item("riasecondteste")
            Else
                riasecondteste = ""
            End If

            If (Not IsDBNull(dtFieldData.Rows(0).Item("controleok"))) Then
                controleOK = dtFieldData.Rows(0).Item("controleok")
            Else
                controleOK = False
            End If

            If (Not IsDBNull(dtFieldData.Rows(0).Item("installationbonfonctionnement"))) Then
                installationEnBonFonctionnement = dtFieldData.Rows(0).Item("installationbonfonctionnement")
            Else
                installationEnBonFonctionnement = False
            End If

            If (Not IsDBNull(dtFieldData.Rows(0).Item("devisremiseenetat"))) Then
                devisRemiseEnEtat = dtFieldData.Rows(0).Item("devisremiseenetat")
            Else
                devisRemiseEnEtat = False
            End If

            If (Not IsDBNull(dtFieldData.Rows(0).Item("installationconforme"))) Then
                installationConforme = dtFieldData.Rows(0).Item("installationconforme")
            Else
                installationConforme = False
            End If

            If (Not IsDBNull(dtFieldData.Rows(0).Item("informationecartreglementaire"))) Then
                informationEcartReglementaire = dtFieldData.Rows(0).Item("informationecartreglementaire")
            Else
                informationEcartReglementaire = ""
            End If


            If (Not IsDBNull(dtFieldData.Rows(0).Item("designation"))) Then
                designation = dtFieldData.Rows(0).Item("designation")
            Else
                designation = ""
            End If

            If (Not IsDBNull(dtFieldData.Rows(0).Item("reference"))) Then
                reference = dtFieldData.Rows(0).Item("reference")
            Else
                reference = ""
            End If

            If (Not IsDBNull(dtFieldData.Rows(0).Item("technologie"))) Then
                technologie = dtFieldData.Rows(0).Item("technologie")
            Else
                technologie = ""
            End If

            If (Not IsDBNull(dtFieldData.Rows(0).Item("controlesigdefautbatt"))) Then
                controleSignalisationDefautBatterie = dtFieldData.Rows(0).Item("controlesigdefautbatt")
            Else
                controleSignalisationDefautBatterie = ""
            End If

            If (Not IsDBNull(dtFieldData.Rows(0).Item("controlesigdefautsecteur"))) Then
                controleSignalisationDefautSecteur = dtFieldData.Rows(0).Item("controlesigdefautsecteur")
            Else
                controleSignalisationDefautSecteur = ""
            End If

            If (Not IsDBNull(dtFieldData.Rows(0).Item("controlesigdefautalarme"))) Then
                controleSignalisationDefautAlarme = dtFieldData.Rows(0).Item("controlesigdefautalarme")
            Else
                controleSignalisationDefautAlarme = ""
            End If

            If (Not IsDBNull(dtFieldData.Rows(0).Item("pcfok"))) Then
                PCFOK = dtFieldData.Rows(0).Item("pcfok")
            Else
                PCFOK = False
            End If


            If (Not IsDBNull(dtFieldData.Rows(0).Item("pcfokobs"))) Then
                PCFOKObservations = dtFieldData.Rows(0).Item("pcfokobs")
            Else
                PCFOKObservations = ""
            End If


            If (Not IsDBNull(dtFieldData.Rows(0).Item("poigneeok"))) Then
                poigneeOK = dtFieldData.Rows(0).Item("poigneeok")
            Else
                poigneeOK = False
            End If


            If (Not IsDBNull(dtFieldData.Rows(0).Item("poigneeokobs"))) Then
                poigneeOKObservations = dtFieldData.Rows(0).Item("poigneeokobs")
            Else
                poigneeOKObservations = ""
            End If


            If (Not IsDBNull(dtFieldData.Rows(0).Item("gacheok"))) Then
                gacheOK = dtFieldData.Rows(0).Item("gacheok")
            Else
                gacheOK = False
            End If

            If (Not IsDBNull(dtFieldData.Rows(0).Item("gacheokobs"))) Then
                gacheOKObservations = dtFieldData.Rows(0).Item("gacheokobs")
            Else
                gacheOKObservations = ""
            End If

            If (Not IsDBNull(dtFieldData.Rows(0).Item("groomok"))) Then
                groomOK = dtFieldData.Rows(0).Item("groomok")
            Else
                groomOK = False
            End If


            If (Not IsDBNull(dtFieldData.Rows(0).Item("groomokobs"))) Then
                groomOKObservations = dtFieldData.Rows(0).Item("groomokobs")
            Else
                groomOKObservations = ""
            End If


            If (Not IsDBNull(dtFieldData.Rows(0).Item("estsdnc"))) Then
                estSDNC = dtFieldData.Rows(0).Item("estsdnc")
            Else
                estSDNC = False
            End If


            If (Not IsDBNull(dtFieldData.Rows(0).Item("estpcf"))) Then
                estPCF = dtFieldData.Rows(0).Item("estpcf")
            Else
                estPCF = False
            End If


            If (Not IsDBNull(dtFieldData.Rows(0).Item("ameneeairnaturelle"))) Then
                ameneeAirNaturelle = dtFieldData.Rows(0).Item("ameneeairnaturelle")
            Else
                ameneeAirNaturelle = ""
            End If


            If (Not IsDBNull(dtFieldData.Rows(0).Item("extractionfumeenaturelle"))) Then
                extractionFumeeNaturelle = dtFieldData.Rows(0).Item("extractionfumeenaturelle")
            Else
                extractionFumeeNaturelle = ""
            End If


            If (Not IsDBNull(dtFieldData.Rows(0).Item("est_enfant"))) Then
                estEnfant = dtFieldData.Rows(0).Item("est_enfant")
            Else
                estEnfant = False
            End If


            ' id_parent and id_unique are loaded as text; an empty idUnique is the signal that
            ' makes sauver_ generate one at the next save.
            If (Not IsDBNull(dtFieldData.Rows(0).Item("id_parent"))) Then
                idParent = dtFieldData.Rows(0).Item("id_parent")
            Else
                idParent = ""
            End If

            If (Not IsDBNull(dtFieldData.Rows(0).Item("id_unique"))) Then
                idUnique = dtFieldData.Rows(0).Item("id_unique")
            Else
                idUnique = ""
            End If

            If (Not IsDBNull(dtFieldData.Rows(0).Item("presence_grille"))) Then
                presenceGrille = dtFieldData.Rows(0).Item("presence_grille")
            Else
                presenceGrille = False
            End If


            If (Not IsDBNull(dtFieldData.Rows(0).Item("presence_casemat"))) Then
                presenceCasemat = dtFieldData.Rows(0).Item("presence_casemat")
            Else
                presenceCasemat = False
            End If


            If (Not IsDBNull(dtFieldData.Rows(0).Item("presence_bantivandale"))) Then
                presenceBAntivandale = dtFieldData.Rows(0).Item("presence_bantivandale")
            Else
                presenceBAntivandale = False
            End If


            If (Not IsDBNull(dtFieldData.Rows(0).Item("cs_antibellier"))) Then
                CSAntiBellier = dtFieldData.Rows(0).Item("cs_antibellier")
            Else
                CSAntiBellier = False
            End If


            If (Not IsDBNull(dtFieldData.Rows(0).Item("cs_pastraversant"))) Then
                CSPasTraversant = dtFieldData.Rows(0).Item("cs_pastraversant")
            Else
                CSPasTraversant = False
            End If


            If (Not IsDBNull(dtFieldData.Rows(0).Item("cs_robinetpurgeair"))) Then
                CSRobinetPurgeAir = dtFieldData.Rows(0).Item("cs_robinetpurgeair")
            Else
                CSRobinetPurgeAir = False
            End If


            If (Not IsDBNull(dtFieldData.Rows(0).Item("cs_robinetvidange"))) Then
                CSRobinetVidange = dtFieldData.Rows(0).Item("cs_robinetvidange")
            Else
                CSRobinetVidange = False
            End If

            If (Not IsDBNull(dtFieldData.Rows(0).Item("cs_raccordalim"))) Then
                CSRaccordAlimentation = dtFieldData.Rows(0).Item("cs_raccordalim")
            Else
                CSRaccordAlimentation = ""
            End If


            If (Not IsDBNull(dtFieldData.Rows(0).Item("cs_situeexterieur"))) Then
                CSSitueExterieur = dtFieldData.Rows(0).Item("cs_situeexterieur")
            Else
                CSSitueExterieur = False
            End If


            If (Not IsDBNull(dtFieldData.Rows(0).Item("cs_situemoins3m"))) Then
                CSSitueMoins3m = dtFieldData.Rows(0).Item("cs_situemoins3m")
            Else
                CSSitueMoins3m = False
            End If


            If (Not IsDBNull(dtFieldData.Rows(0).Item("cs_hauteur080a150"))) Then
                CSHauteur080a150 = dtFieldData.Rows(0).Item("cs_hauteur080a150")
            Else
                CSHauteur080a150 = False
            End If


            If (Not IsDBNull(dtFieldData.Rows(0).Item("cs_incline45degres"))) Then
                CSIncline45degres = dtFieldData.Rows(0).Item("cs_incline45degres")
            Else
                CSIncline45degres = False
            End If


            If (Not IsDBNull(dtFieldData.Rows(0).Item("cs_situemoins60mpi"))) Then
                CSSitueMoins60mPI = dtFieldData.Rows(0).Item("cs_situemoins60mpi")
            Else
                CSSitueMoins60mPI = False
            End If


            If (Not IsDBNull(dtFieldData.Rows(0).Item("cs_presencebouchon"))) Then
                CSPresenceBouchon = dtFieldData.Rows(0).Item("cs_presencebouchon")
            Else
                CSPresenceBouchon = False
            End If


            If (Not IsDBNull(dtFieldData.Rows(0).Item("cs_presencechainette"))) Then
                CSPresenceChainette = dtFieldData.Rows(0).Item("cs_presencechainette")
            Else
                CSPresenceChainette = False
            End If


            If (Not IsDBNull(dtFieldData.Rows(0).Item("cs_presencepanneau"))) Then
                CSPresencePanneau = dtFieldData.Rows(0).Item("cs_presencepanneau")
            Else
                CSPresencePanneau = False
            End If


            If (Not IsDBNull(dtFieldData.Rows(0).Item("cs_statiqueepreuve"))) Then
                CSStatiqueEpreuve = dtFieldData.Rows(0).Item("cs_statiqueepreuve")
            Else
                CSStatiqueEpreuve = ""
            End If


            If (Not IsDBNull(dtFieldData.Rows(0).Item("cs_statiqueservice"))) Then
                CSStatiqueService = dtFieldData.Rows(0).Item("cs_statiqueservice")
            Else
                CSStatiqueService = ""
            End If


            If (Not IsDBNull(dtFieldData.Rows(0).Item("cs_dyndebitmin"))) Then
                CSDynDebitMin = dtFieldData.Rows(0).Item("cs_dyndebitmin")
            Else
                CSDynDebitMin = ""
            End If


            If (Not IsDBNull(dtFieldData.Rows(0).Item("cs_dynpertemaxi"))) Then
                CSDynPerteMaxi = dtFieldData.Rows(0).Item("cs_dynpertemaxi")
            Else
                CSDynPerteMaxi = ""
            End If


            If (Not IsDBNull(dtFieldData.Rows(0).Item("cs_dynpressionminidefav"))) Then
                CSDynPressionMiniDefav = dtFieldData.Rows(0).Item("cs_dynpressionminidefav")
            Else
                CSDynPressionMiniDefav = ""
            End If

            If (Not IsDBNull(dtFieldData.Rows(0).Item("cs_dynpressionraccord"))) Then
                CSDynPressionRaccord = dtFieldData.Rows(0).Item("cs_dynpressionraccord")
            Else
                CSDynPressionRaccord = ""
            End If

            If (Not IsDBNull(dtFieldData.Rows(0).Item("cs_pimanoeuvrerobinets"))) Then
                CSPriseManoeuvreRobinet = dtFieldData.Rows(0).Item("cs_pimanoeuvrerobinets")
            Else
                CSPriseManoeuvreRobinet = False
            End If

            ' The nbpt and nbpe counts load into Long fields, with 0 for null.
            If (Not IsDBNull(dtFieldData.Rows(0).Item("nbpt40s"))) Then
                CSNbPT40s = dtFieldData.Rows(0).Item("nbpt40s")
            Else
                CSNbPT40s = 0

            End If

            If (Not IsDBNull(dtFieldData.Rows(0).Item("nbpt40d"))) Then
                CSNbPT40d = dtFieldData.Rows(0).Item("nbpt40d")
            Else
                CSNbPT40d = 0

            End If

            If (Not IsDBNull(dtFieldData.Rows(0).Item("nbpt65s"))) Then
                CSNbPT65s = dtFieldData.Rows(0).Item("nbpt65s")
            Else
                CSNbPT65s = 0

            End If


            If (Not IsDBNull(dtFieldData.Rows(0).Item("nbpt65d"))) Then
                CSNbPT65d = dtFieldData.Rows(0).Item("nbpt65d")
            Else
                CSNbPT65d = 0

            End If


            If (Not IsDBNull(dtFieldData.Rows(0).Item("nbpe40s"))) Then
                CSNbPE40s = dtFieldData.Rows(0).Item("nbpe40s")
            Else
                CSNbPE40s = 0

            End If


            If (Not IsDBNull(dtFieldData.Rows(0).Item("nbpe40d"))) Then
                CSNbPE40d = dtFieldData.Rows(0).Item("nbpe40d")
            Else
                CSNbPE40d = 0

            End If


            If (Not IsDBNull(dtFieldData.Rows(0).Item("nbpe65s"))) Then
                CSNbPE65s = dtFieldData.Rows(0).Item("nbpe65s")
            Else
                CSNbPE65s = 0

            End If


            If (Not IsDBNull(dtFieldData.Rows(0).Item("nbpe65d"))) Then
                CSNbPE65d = dtFieldData.Rows(0).Item("nbpe65d")
            Else
                CSNbPE65d = 0

            End If


            If (Not IsDBNull(dtFieldData.Rows(0).Item("raison_devis"))) Then
                raisonDevis = dtFieldData.Rows(0).Item("raison_devis")
            Else
                raisonDevis = ""
            End If

            ' The stored dateprestation is loaded here but replaced by Now at the next save, so
            ' only code that reads it before saving sees the loaded value.
            If (Not IsDBNull(dtFieldData.Rows(0).Item("dateprestation"))) Then
                datePrestation = dtFieldData.Rows(0).Item("dateprestation")
            Else
                datePrestation = #12/30/1899#

            End If

            If (Not IsDBNull(dtFieldData.Rows(0).Item("pression_statique"))) Then
                pressionStatique = dtFieldData.Rows(0).Item("pression_statique")
            Else
                pressionStatique = ""

            End If

            If (Not IsDBNull(dtFieldData.Rows(0).Item("pression_dynamique"))) Then
                pressionDynamique = dtFieldData.Rows(0).Item("pression_dynamique")
            Else
                pressionDynamique = ""

            End If


            If (Not IsDBNull(dtFieldData.Rows(0).Item("ria_type"))) Then
                riaType = dtFieldData.Rows(0).Item("ria_type")
            Else
                riaType = ""

            End If

            If (Not IsDBNull(dtFieldData.Rows(0).Item("ria_dif"))) Then
                riaDiffuseur = dtFieldData.Rows(0).Item("ria_dif")
            Else
                riaDiffuseur = False

            End If

            If (Not IsDBNull(dtFieldData.Rows(0).Item("ria_tuyau"))) Then
                riaTuyau = dtFieldData.Rows(0).Item("ria_tuyau")
            Else
                riaTuyau = False

            End If

            If (Not IsDBNull(dtFieldData.Rows(0).Item("ria_vanne"))) Then
                riaVanne = dtFieldData.Rows(0).Item("ria_vanne")
            Else
                riaVanne = False

            End If

            If (Not IsDBNull(dtFieldData.Rows(0).Item("ria_axe"))) Then
                riaAxe = dtFieldData.Rows(0).Item("ria_axe")
            Else
                riaAxe = ""

            End If

            If (Not IsDBNull(dtFieldData.Rows(0).Item("ria_mano"))) Then
                riaMano = dtFieldData.Rows(0).Item("ria_mano")
            Else
                riaMano = ""
            End If

            If (Not IsDBNull(dtFieldData.Rows(0).Item("pression_simultane"))) Then
                pressionSimultane = dtFieldData.Rows(0).Item("pression_simultane")
            Else
                pressionSimultane = ""
            End If


            If (Not IsDBNull(dtFieldData.Rows(0).Item("ria_pressionnm"))) Then
                riaPressionNonMesurable = dtFieldData.Rows(0).Item("ria_pressionnm")
            Else
                riaPressionNonMesurable = False
            End If

            ' Reached only when every column above was read without error; a conversion failure on
            ' any column throws out of charger_, and the fields assigned before it keep their new
            ' values, so the object can be left partly loaded.
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Updates the row whose id_l_invent equals idLInvent. It first selects that row and returns
    ''' False without writing when none exists, so sauver never creates a row; new records go
    ''' through sauverNouveau.
    ''' </summary>
    Public Function sauver() As Boolean
        Dim ds As New DataSet()
        Dim sqlCmd As SqlCeCommand
        sqlCmd = dbShared.CreateCommand()
        Dim sqlData As SqlCeDataAdapter
        Dim req As String = "select * from bvlinvent where id_l_invent=" & idLInvent
        sqlCmd.CommandText = req
        sqlData = New SqlCeDataAdapter(sqlCmd)
        sqlData.Fill(ds)
        ' The existence check and the UPDATE are separate statements; sauver_ is reached only with
        ' a non-empty result in hand.
        If ds.Tables(0).Rows.Count > 0 Then
            Return sauver_(sqlData, ds)
        Else
            Return False
        End If
    End Function


    ''' <summary>
    ''' Builds one UPDATE that writes every field, so any field the caller never set overwrites its
    ''' column with the field's default ("", 0, False, or the formatted date). It returns True once
    ''' ExecuteNonQuery completes, whatever the affected row count; any exception shows its message
    ''' in a MessageBox and gives False.
    ''' </summary>
    Public Function sauver_(ByRef sqlData As SqlCeDataAdapter, ByRef dsFieldData As DataSet) As Boolean
        Dim sqlCmd As SqlCeCommand
        sqlCmd = dbShared.CreateCommand()

        ' Trim makes a whitespace-only idUnique count as blank; an existing value is kept, so a
        ' row keeps its identifier across saves.
        If Trim(idUnique) = "" Then
            ' The new value is Crypte_md5 applied to a fresh Guid string. It is stored on the
            ' object before the SQL is built, so the same value goes into id_unique below and is
            ' visible to the caller afterwards.
            idUnique = Crypte_md5(Guid.NewGuid().ToString())
        End If

        ' Discards any datePrestation set by the caller; with the date-only format used below, two
        ' saves on the same day store the same value.
        datePrestation = Now
        ' Assignments are separated by commas and the last one, ria_pressionnm, has none, so a
        ' column added at the end needs a comma appended to that line.
        Dim req As String = "update bvlinvent set "
        ' Text values are trimmed, passed through manageGuillemet and wrapped in single quotes,
        ' while numbers and flags go in unquoted.
        req = req & " codeclient='" & manageGuillemet(Trim(codeClient)) & "',"
        req = req & " code_adresse='" & manageGuillemet(Trim(codeAdresse)) & "',"
        req = req & " num_ext='" & manageGuillemet(Trim(numeroExtincteur)) & "',"
        req = req & " batiment='" & manageGuillemet(Trim(batiment)) & "',"
        req = req & " niveau='" & manageGuillemet(Trim(niveau)) & "',"
        req = req & " localisation='" & manageGuillemet(Trim(localisation)) & "',"
        req = req & " marque='" & manageGuillemet(Trim(marque)) & "',"
        req = req & " mise_en_service=" & miseEnService.ToString() & ","
        req = req & " type='" & manageGuillemet(Trim(typeMateriel)) & "',"
        req = req & " agent_ext='" & manageGuillemet(Trim(agentExtincteur)) & "',"
        req = req & " epreuve_dch='" & manageGuillemet(Trim(epreuveDCH)) & "',"
        req = req & " remplacement=" & remplacement.ToString() & ","
        req = req & " observations='" & manageGuillemet(Trim(observations)) & "', "
        req = req & " site_rupture='" & manageGuillemet(Trim(siteRupture)) & "', "
        ' Only the date is formatted, and a fixed 00:00:00 is appended; the yyyy-MM-dd pattern
        ' uses literal dashes, so the text does not follow the device's date order.
        req = req & " date_der_ver='" & Format(dateDerniereVerification, "yyyy-MM-dd") & " 00:00:00', "
        req = req & " nom_tech='" & manageGuillemet(Trim(nomTechnicien)) & "', "
        req = req & " cbar='" & manageGuillemet(Trim(codeBarre)) & "', "
        req = req & " recap_interventions='" & manageGuillemet(Trim(recapInterventions)) & "', "

        req = req & " riaplusdefavorise='" & manageGuillemet(Trim(riaplusdefavorise)) & "', "
        req = req & " riamanopresent='" & manageGuillemet(Trim(riamanopresent)) & "', "
        req = req & " riaerp='" & manageGuillemet(Trim(riaerp)) & "', "
        req = req & " riasecondteste='" & manageGuillemet(Trim(riasecondteste)) & "', "


        ' IIf returns an Object holding -1 or 0, and ToString turns it into text; with
        ' verificationFaite = True this line adds "verifie=-1, ".
        req = req & " verifie=" & IIf(verificationFaite, -1, 0).ToString() & ", "
        req = req & " raison_non_verif='" & manageGuillemet(Trim(raisonNonVerification)) & "', "

        req = req & " controleok=" & IIf(controleOK, -1, 0).ToString() & ", "
        req = req & " installationbonfonctionnement=" & IIf(installationEnBonFonctionnement, -1, 0).ToString() & ", "
        req = req & " devisremiseenetat=" & IIf(devisRemiseEnEtat, -1, 0).ToString() & ", "
        req = req & " installationconforme=" & IIf(installationConforme, -1, 0).ToString() & ", "
        req = req & " informationecartreglementaire='" & manageGuillemet(Trim(informationEcartReglementaire)) & "', "

        req = req & " designation='" & manageGuillemet(Trim(designation)) & "', "
        req = req & " reference='" & manageGuillemet(Trim(reference)) & "', "
        req = req & " technologie='" & manageGuillemet(Trim(technologie)) & "', "
        req = req & " controlesigdefautbatt='" & manageGuillemet(Trim(controleSignalisationDefautBatterie)) & "', "
        req = req & " controlesigdefautsecteur='" & manageGuillemet(Trim(controleSignalisationDefautSecteur)) & "', "
        req = req & " controlesigdefautalarme='" & manageGuillemet(Trim(controleSignalisationDefautAlarme)) & "', "

        req = req & " pcfok=" & IIf(PCFOK, -1, 0).ToString() & ", "
        req = req & " pcfokobs='" & manageGuillemet(Trim(PCFOKObservations)) & "', "

        req = req & " poigneeok=" & IIf(poigneeOK, -1, 0).ToString() & ", "
        req = req & " poigneeokobs='" & manageGuillemet(Trim(poigneeOKObservations)) & "', "

        req = req & " gacheok=" & IIf(gacheOK, -1, 0).ToString() & ", "
        req = req & " gacheokobs='" & manageGuillemet(Trim(gacheOKObservations)) & "', "

        req = req & " groomok=" & IIf(groomOK, -1, 0).ToString() & ", "
        req = req & " groomokobs='" & manageGuillemet(Trim(groomOKObservations)) & "', "

        req = req & " estsdnc=" & IIf(estSDNC, -1, 0).ToString() & ", "
        req = req & " estpcf=" & IIf(estPCF, -1, 0).ToString() & ", "
        req = req & " est_enfant=" & IIf(estEnfant, -1, 0).ToString() & ", "
        req = req & " id_parent='" & manageGuillemet(Trim(idParent)) & "', "
        req = req & " id_unique='" & manageGuillemet(Trim(idUnique)) & "', "

        req = req & " ameneeairnaturelle='" & manageGuillemet(Trim(ameneeAirNaturelle)) & "', "
        req = req & " extractionfumeenaturelle='" & manageGuillemet(Trim(extractionFumeeNaturelle)) & "', "

        req = req & " presence_grille=" & IIf(presenceGrille, -1, 0).ToString() & ", "
        req = req & " presence_casemat=" & IIf(presenceCasemat, -1, 0).ToString() & ", "
        req = req & " presence_bantivandale=" & IIf(presenceBAntivandale, -1, 0).ToString() & ", "

        req = req & " cs_antibellier=" & IIf(CSAntiBellier, -1, 0).ToString() & ", "
        req = req & " cs_pastraversant=" & IIf(CSPasTraversant, -1, 0).ToString() & ", "
        req = req & " cs_robinetpurgeair=" & IIf(CSRobinetPurgeAir, -1, 0).ToString() & ", "
        req = req & " cs_robinetvidange=" & IIf(CSRobinetVidange, -1, 0).ToString() & ", "
        req = req & " cs_raccordalim='" & manageGuillemet(Trim(CSRaccordAlimentation)) & "', "
        req = req & " cs_situeexterieur=" & IIf(CSSitueExterieur, -1, 0).ToString() & ", "
        req = req & " cs_situemoins3m=" & IIf(CSSitueMoins3m, -1, 0).ToString() & ", "
        req = req & " cs_hauteur080a150=" & IIf(CSHauteur080a150, -1, 0).ToString() & ", "
        req = req & " cs_incline45degres=" & IIf(CSIncline45degres, -1, 0).ToString() & ", "
        req = req & " cs_situemoins60mpi=" & IIf(CSSitueMoins60mPI, -1, 0).ToString() & ", "
        req = req & " cs_presencebouchon=" & IIf(CSPresenceBouchon, -1, 0).ToString() & ", "
        req = req & " cs_presencechainette=" & IIf(CSPresenceChainette, -1, 0).ToString() & ", "
        req = req & " cs_presencepanneau=" & IIf(CSPresencePanneau, -1, 0).ToString() & ", "
        req = req & " cs_statiqueepreuve='" & manageGuillemet(Trim(CSStatiqueEpreuve)) & "', "
        req = req & " cs_statiqueservice='" & manageGuillemet(Trim(CSStatiqueService)) & "', "
        req = req & " cs_dyndebitmin='" & manageGuillemet(Trim(CSDynDebitMin)) & "', "
        req = req & " cs_dynpertemaxi='" & manageGuillemet(Trim(CSDynPerteMaxi)) & "', "
        req = req & " cs_dynpressionminidefav='" & manageGuillemet(Trim(CSDynPressionMiniDefav)) & "', "
        req = req & " cs_dynpressionraccord='" & manageGuillemet(Trim(CSDynPressionRaccord)) & "', "
        req = req & " cs_pimanoeuvrerobinets=" & IIf(CSPriseManoeuvreRobinet, -1, 0).ToString() & ", "
        ' Long counts become their decimal text; CSNbPT40s = 3 adds "nbpt40s=3, ".
        req = req & " nbpt40s=" & CSNbPT40s.ToString() & ", "
        req = req & " nbpt40d=" & CSNbPT40d.ToString() & ", "
        req = req & " nbpt65s=" & CSNbPT65s.ToString() & ", "
        req = req & " nbpt65d=" & CSNbPT65d.ToString() & ", "
        req = req & " nbpe40s=" & CSNbPE40s.ToString() & ", "
        req = req & " nbpe40d=" & CSNbPE40d.ToString() & ", "
        req = req & " nbpe65s=" & CSNbPE65s.ToString() & ", "
        req = req & " nbpe65d=" & CSNbPE65d.ToString() & ", "
        req = req & " raison_devis='" & manageGuillemet(Trim(raisonDevis)) & "', "
        req = req & " dateprestation='" & Format(datePrestation, "yyyy-MM-dd") & " 00:00:00', "

        req = req & " pression_statique='" & manageGuillemet(Trim(pressionStatique)) & "', "
        req = req & " pression_dynamique='" & manageGuillemet(Trim(pressionDynamique)) & "', "

        req = req & " ria_type='" & manageGuillemet(Trim(riaType)) & "', "
        req = req & " ria_dif=" & IIf(riaDiffuseur, -1, 0).ToString() & ", "
        req = req & " ria_tuyau=" & IIf(riaTuyau, -1, 0).ToString() & ", "
        req = req & " ria_vanne=" & IIf(riaVanne, -1, 0).ToString() & ", "
        req = req & " ria_axe='" & manageGuillemet(Trim(riaAxe)) & "', "
        req = req & " ria_mano='" & manageGuillemet(Trim(riaMano)) & "', "
        req = req & " pression_simultane='" & manageGuillemet(Trim(pressionSimultane)) & "', "
        req = req & " ria_pressionnm=" & IIf(riaPressionNonMesurable, -1, 0).ToString() & " "


        ' The key is appended as the digits of the Long idLInvent; sauver has already confirmed
        ' that a row with this key exists.
        req = req & " where id_l_invent = " & idLInvent
        Try
            sqlCmd.CommandText = req
            ' Unlike the adapter's Fill, ExecuteNonQuery does not open the connection itself, so
            ' the save and delete methods rely on the connection behind dbShared already being
            ' open.
            sqlCmd.ExecuteNonQuery()
            Return True
        Catch ex As SqlCeException
            MessageBox.Show(ex.Message)
            Return False
        Catch e As Exception
            MessageBox.Show(e.Message)
            Return False
        Finally

        End Try
    End Function

    ''' <summary>
    ''' Public entry point for inserting, returning exactly what sauverNouveau_ returns.
    ''' </summary>
    Public Function sauverNouveau() As Boolean
        Return sauverNouveau_()
    End Function

    ''' <summary>
    ''' Inserts a new row from the current fields and then stores the generated key in idLInvent, so
    ''' after a True return the same object can be passed to sauver or supprimer for that row. Any
    ''' previous idLInvent is ignored by the insert and then replaced.
    ''' </summary>
    Public Function sauverNouveau_() As Boolean
        Dim sqlCmd As SqlCeCommand
        sqlCmd = dbShared.CreateCommand()
        ' A new record always gets a fresh idUnique, replacing any value already on the object.
        ' The input is a new Guid, so records created within the same second differ too.
        idUnique = Crypte_md5(Guid.NewGuid().ToString())

        ' As in sauver_, the caller's datePrestation is discarded and only today's date with
        ' 00:00:00 is stored.
        datePrestation = Now

        ' The column list and the values appended below are matched purely by position: adding,
        ' removing or moving a column needs the same change at the same place in both, or values
        ' land in the wrong columns or the statement fails. id_l_invent is not in the list, so the
        ' database supplies the key.
        Dim req As String = "insert into bvlinvent (" _
                                & "codeclient,code_adresse,num_ext,batiment,niveau,localisation,marque,mise_en_service," _
                                & "type,agent_ext,epreuve_dch,remplacement,observations,site_rupture,date_der_ver,nom_tech,cbar,verifie,raison_non_verif," _
                                & "recap_interventions,riaplusdefavorise,riamanopresent,riaerp,riasecondteste, " _
                                & "controleok,installationbonfonctionnement,devisremiseenetat,installationconforme,informationecartreglementaire," _
                                & "designation,reference,technologie,controlesigdefautbatt,controlesigdefautsecteur, controlesigdefautalarme," _
                                & "pcfok,pcfokobs,poigneeok,poigneeokobs,gacheok,gacheokobs, groomok,groomokobs, " _
                                & "estsdnc,estpcf, ameneeairnaturelle,extractionfumeenaturelle, est_enfant, id_parent, id_unique," _
                                & "presence_grille, presence_casemat, presence_bantivandale, " _
                                & "cs_antibellier, cs_pastraversant,cs_robinetpurgeair,cs_robinetvidange , cs_raccordalim, cs_situeexterieur, cs_situemoins3m, " _
                                & "cs_hauteur080a150, cs_incline45degres,cs_situemoins60mpi, cs_presencebouchon, cs_presencechainette,cs_presencepanneau, " _
                                & "cs_statiqueepreuve, cs_statiqueservice, cs_dyndebitmin, cs_dynpertemaxi, cs_dynpressionminidefav, cs_dynpressionraccord, cs_pimanoeuvrerobinets," _
                                & "nbpt40s,nbpt40d,nbpt65s,nbpt65d,nbpe40s,nbpe40d,nbpe65s,nbpe65d, " _
                                & "raison_devis, dateprestation," _
                                & "pression_statique, pression_dynamique, ria_type, ria_dif, ria_tuyau, ria_vanne, ria_axe, ria_mano, pression_simultane," _
                                & " ria_pressionnm" _
                                & ") values ("


        ' Values follow the column order above and use the same formatting as sauver_: trimmed,
        ' quoted text through manageGuillemet, unquoted -1/0 flags and numbers, and dates as
        ' yyyy-MM-dd 00:00:00.
        req = req & " '" & manageGuillemet(Trim(codeClient)) & "',"
        req = req & " '" & manageGuillemet(Trim(codeAdresse)) & "',"
        req = req & " '" & manageGuillemet(Trim(numeroExtincteur)) & "',"
        req = req & " '" & manageGuillemet(Trim(batiment)) & "',"
        req = req & " '" & manageGuillemet(Trim(niveau)) & "',"
        req = req & " '" & manageGuillemet(Trim(localisation)) & "',"
        req = req & " '" & manageGuillemet(Trim(marque)) & "',"
        req = req & " " & miseEnService.ToString() & ","
        req = req & " '" & manageGuillemet(Trim(typeMateriel)) & "',"
        req = req & " '" & manageGuillemet(Trim(agentExtincteur)) & "',"
        req = req & " '" & manageGuillemet(Trim(epreuveDCH)) & "',"
        req = req & " " & remplacement.ToString() & ","
        req = req & " '" & manageGuillemet(Trim(observations)) & "', "
        req = req & " '" & manageGuillemet(Trim(siteRupture)) & "', "
        req = req & " '" & Format(dateDerniereVerification, "yyyy-MM-dd") & " 00:00:00', "
        req = req & " '" & manageGuillemet(Trim(nomTechnicien)) & "', "
        req = req & " '" & manageGuillemet(Trim(codeBarre)) & "', "
        ' verifie comes here, between cbar and raison_non_verif, because that is its place in this
        ' column list; the UPDATE in sauver_ orders its assignments differently, which is fine
        ' since order only has to agree within one statement.
        req = req & " " & IIf(verificationFaite, -1, 0).ToString() & ", "
        req = req & " '" & manageGuillemet(Trim(raisonNonVerification)) & "', "
        req = req & " '" & manageGuillemet(Trim(recapInterventions)) & "', "

        req = req & " '" & manageGuillemet(Trim(riaplusdefavorise)) & "', "
        req = req & " '" & manageGuillemet(Trim(riamanopresent)) & "', "
        req = req & " '" & manageGuillemet(Trim(riaerp)) & "', "
        req = req & " '" & manageGuillemet(Trim(riasecondteste)) & "', "

        req = req & " " & IIf(controleOK, -1, 0).ToString() & ", "
        req = req & " " & IIf(installationEnBonFonctionnement, -1, 0).ToString() & ", "
        req = req & " " & IIf(devisRemiseEnEtat, -1, 0).ToString() & ", "
        req = req & " " & IIf(installationConforme, -1, 0).ToString() & ", "
        req = req & " '" & manageGuillemet(Trim(informationEcartReglementaire)) & "', "


        req = req & " '" & manageGuillemet(Trim(designation)) & "', "
        req = req & " '" & manageGuillemet(Trim(reference)) & "', "
        req = req & " '" & manageGuillemet(Trim(technologie)) & "', "
        req = req & " '" & manageGuillemet(Trim(controleSignalisationDefautBatterie)) & "', "
        req = req & " '" & manageGuillemet(Trim(controleSignalisationDefautSecteur)) & "', "
        req = req & " '" & manageGuillemet(Trim(controleSignalisationDefautAlarme)) & "', "

        req = req & " " & IIf(PCFOK, -1, 0).ToString() & ", "
        req = req & " '" & manageGuillemet(Trim(PCFOKObservations)) & "', "

        req = req & " " & IIf(poigneeOK, -1, 0).ToString() & ", "
        req = req & " '" & manageGuillemet(Trim(poigneeOKObservations)) & "', "

        req = req & " " & IIf(gacheOK, -1, 0).ToString() & ", "
        req = req & " '" & manageGuillemet(Trim(gacheOKObservations)) & "', "

        req = req & " " & IIf(groomOK, -1, 0).ToString() & ", "
        req = req & " '" & manageGuillemet(Trim(groomOKObservations)) & "', "

        req = req & " " & IIf(estSDNC, -1, 0).ToString() & ", "
        req = req & " " & IIf(estPCF, -1, 0).ToString() & ", "

        req = req & " '" & manageGuillemet(Trim(ameneeAirNaturelle)) & "', "
        req = req & " '" & manageGuillemet(Trim(extractionFumeeNaturelle)) & "', "

        req = req & " " & IIf(estEnfant, -1, 0).ToString() & ", "
        req = req & " '" & manageGuillemet(Trim(idParent)) & "', "
        req = req & " '" & manageGuillemet(Trim(idUnique)) & "', "


        req = req & " " & IIf(presenceGrille, -1, 0).ToString() & ", "
        req = req & " " & IIf(presenceCasemat, -1, 0).ToString() & ", "
        req = req & " " & IIf(presenceBAntivandale, -1, 0).ToString() & ", "

        req = req & " " & IIf(CSAntiBellier, -1, 0).ToString() & ", "
        req = req & " " & IIf(CSPasTraversant, -1, 0).ToString() & ", "
        req = req & " " & IIf(CSRobinetPurgeAir, -1, 0).ToString() & ", "
        req = req & " " & IIf(CSRobinetVidange, -1, 0).ToString() & ", "
        req = req & " '" & manageGuillemet(Trim(CSRaccordAlimentation)) & "', "
        req = req & " " & IIf(CSSitueExterieur, -1, 0).ToString() & ", "
        req = req & " " & IIf(CSSitueMoins3m, -1, 0).ToString() & ", "
        req = req & " " & IIf(CSHauteur080a150, -1, 0).ToString() & ", "
        req = req & " " & IIf(CSIncline45degres, -1, 0).ToString() & ", "
        req = req & " " & IIf(CSSitueMoins60mPI, -1, 0).ToString() & ", "
        req = req & " " & IIf(CSPresenceBouchon, -1, 0).ToString() & ", "
        req = req & " " & IIf(CSPresenceChainette, -1, 0).ToString() & ", "
        req = req & " " & IIf(CSPresencePanneau, -1, 0).ToString() & ", "
        req = req & " '" & manageGuillemet(Trim(CSStatiqueEpreuve)) & "', "
        req = req & " '" & manageGuillemet(Trim(CSStatiqueService)) & "', "
        req = req & " '" & manageGuillemet(Trim(CSDynDebitMin)) & "', "
        req = req & " '" & manageGuillemet(Trim(CSDynPerteMaxi)) & "', "
        req = req & " '" & manageGuillemet(Trim(CSDynPressionMiniDefav)) & "', "
        req = req & " '" & manageGuillemet(Trim(CSDynPressionRaccord)) & "', "
        req = req & " " & IIf(CSPriseManoeuvreRobinet, -1, 0).ToString() & ", "
        req = req & " " & CSNbPT40s.ToString() & ", "
        req = req & " " & CSNbPT40d.ToString() & ", "
        req = req & " " & CSNbPT65s.ToString() & ", "
        req = req & " " & CSNbPT65d.ToString() & ", "
        req = req & " " & CSNbPE40s.ToString() & ", "
        req = req & " " & CSNbPE40d.ToString() & ", "
        req = req & " " & CSNbPE65s.ToString() & ", "
        req = req & " " & CSNbPE65d.ToString() & ", "
        req = req & " '" & manageGuillemet(Trim(raisonDevis)) & "', "
        req = req & " '" & Format(datePrestation, "yyyy-MM-dd") & " 00:00:00', "


        req = req & " '" & manageGuillemet(Trim(pressionStatique)) & "', "
        req = req & " '" & manageGuillemet(Trim(pressionDynamique)) & "', "
        req = req & " '" & manageGuillemet(Trim(riaType)) & "', "
        req = req & " " & IIf(riaDiffuseur, -1, 0).ToString() & ", "
        req = req & " " & IIf(riaTuyau, -1, 0).ToString() & ", "
        req = req & " " & IIf(riaVanne, -1, 0).ToString() & ", "
        req = req & " '" & manageGuillemet(Trim(riaAxe)) & "', "
        req = req & " '" & manageGuillemet(Trim(riaMano)) & "', "
        req = req & " '" & manageGuillemet(Trim(pressionSimultane)) & "', "
        ' The last value has no trailing comma because the closing parenthesis is appended next.
        req = req & " " & IIf(riaPressionNonMesurable, -1, 0).ToString() & " "


        req = req & ")"

        Try
            sqlCmd.CommandText = req
            sqlCmd.ExecuteNonQuery()
            ' Reusing the same command keeps the identity query on the same connection as the
            ' INSERT, so @@IDENTITY returns the key generated by that insert.
            sqlCmd.CommandText = "SELECT @@IDENTITY"
            ' ExecuteScalar returns an Object that is converted implicitly to Integer and then
            ' widened into the Long field; if the new row got id 57, idLInvent becomes 57.
            Dim id As Integer = sqlCmd.ExecuteScalar()
            idLInvent = id

            Return True
        Catch ex As SqlCeException
            MessageBox.Show(ex.Message)
            Return False
        Catch e As Exception
            MessageBox.Show(e.Message)
            Return False
        Finally

        End Try
    End Function


    ''' <summary>
    ''' Deletes the row keyed by idLInvent. With no Try block, a database error propagates to the
    ''' caller, and because the count from ExecuteNonQuery is not inspected, True comes back whether
    ''' or not a row matched; the object's fields are left as they were.
    ''' </summary>
    Public Function supprimer() As Boolean
        Dim ds As New DataSet()
        Dim sqlCmd As SqlCeCommand
        sqlCmd = dbShared.CreateCommand()
        Dim req As String = "delete from bvlinvent where id_l_invent=" & idLInvent
        sqlCmd.CommandText = req
        sqlCmd.ExecuteNonQuery()
        Return True
    End Function

    ''' <summary>
    ''' Loads the record for a barcode within one client and address. The values go in as
    ''' parameters, so quotes in them need no escaping. If several rows match, charger_ keeps the
    ''' first one returned, and with no ORDER BY that order is not fixed by this query.
    ''' </summary>
    Public Function chargerParCbar(ByVal vcbar As String, ByVal codeclient As String, ByVal codeadresse As String) As Boolean
        Dim ds As New DataSet()
        Dim sqlCmd As SqlCeCommand
        sqlCmd = dbShared.CreateCommand()
        Dim sqlData As SqlCeDataAdapter
        Dim req As String = "select * from bvlinvent where cbar=@cbar and codeclient=@codeclient and code_adresse=@codeadresse"
        sqlCmd.CommandText = req
        ' If(vcbar, "") turns Nothing into an empty string, so the parameter always carries a
        ' String; the barcode itself is not trimmed.
        sqlCmd.Parameters.AddWithValue("@cbar", If(vcbar, ""))
        ' Trim returns an empty string for Nothing, and trimming matches how the save methods
        ' write codeclient and code_adresse, which are trimmed before storing.
        sqlCmd.Parameters.AddWithValue("@codeclient", Trim(codeclient))
        sqlCmd.Parameters.AddWithValue("@codeadresse", Trim(codeadresse))
        sqlData = New SqlCeDataAdapter(sqlCmd)
        sqlData.Fill(ds)
        Return charger_(ds)
    End Function

    ''' <summary>
    ''' Returns True only when three steps succeed in order: the article loads, the clsMetier loaded
    ''' with the code RIA loads, and the article's trimmed farCode occurs inside the trimmed
    ''' farCodes. AndAlso stops at the first failure, so a missing article returns False without
    ''' loading the clsMetier; the result is returned only and no field of this object changes.
    ''' </summary>
    Public Function getEstRIA(ByVal codeArticle As String) As Boolean
        Dim estRIA As Boolean = False
        Dim oMetier As New clsMetier()
        Dim oArticle As New clsArticle()
        ' InStr returns the 1-based position of the farCode inside farCodes, or 0 when it is
        ' absent; farCode "12" is found at position 2 in "112;34", which gives True, so the test
        ' is a substring match rather than a comparison of whole codes.
        If oArticle.charger(Trim(codeArticle)) AndAlso oMetier.charger("RIA") AndAlso InStr(Trim(oMetier.farCodes), Trim(oArticle.farCode)) > 0 Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Same three-step test as getEstRIA, using the clsMetier loaded with the code SDN; the answer
    ''' is only returned and is not stored in the estSDNC field.
    ''' </summary>
    Public Function getEstSDNC(ByVal codeArticle As String) As Boolean
        Dim estSDNC As Boolean = False
        Dim oMetier As New clsMetier()
        Dim oArticle As New clsArticle()
        If oArticle.charger(Trim(codeArticle)) AndAlso oMetier.charger("SDN") AndAlso InStr(Trim(oMetier.farCodes), Trim(oArticle.farCode)) > 0 Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Same test with the code PCF. Declared without As, so the Boolean comes back boxed as Object
    ''' and the caller converts it.
    ''' </summary>
    Public Function getEstPCF(ByVal codeArticle As String)
        Dim estPCF As Boolean = False
        Dim oMetier As New clsMetier()
        Dim oArticle As New clsArticle()
        If oArticle.charger(Trim(codeArticle)) AndAlso oMetier.charger("PCF") AndAlso InStr(Trim(oMetier.farCodes), Trim(oArticle.farCode)) > 0 Then
            Return True
        Else
            Return False
        End If

    End Function
    ''' <summary>
    ''' Same test with the code EXT; it also returns a boxed Object rather than a typed Boolean.
    ''' </summary>
    Public Function getEstEXT(ByVal codeArticle As String)
        Dim estSDNC As Boolean = False
        Dim oMetier As New clsMetier()
        Dim oArticle As New clsArticle()
        If oArticle.charger(Trim(codeArticle)) AndAlso oMetier.charger("EXT") AndAlso InStr(Trim(oMetier.farCodes), Trim(oArticle.farCode)) > 0 Then
            Return True
        Else
            Return False
        End If

    End Function
    ''' <summary>
    ''' Same test with the code SDH, returning a boxed Object.
    ''' </summary>
    Public Function getEstSDH(ByVal codeArticle As String)
        Dim estSDH As Boolean = False
        Dim oMetier As New clsMetier()
        Dim oArticle As New clsArticle()
        If oArticle.charger(Trim(codeArticle)) AndAlso oMetier.charger("SDH") AndAlso InStr(Trim(oMetier.farCodes), Trim(oArticle.farCode)) > 0 Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Same test with the code PLAN, returning a boxed Object.
    ''' </summary>
    Public Function getEstPLAN(ByVal codeArticle As String)
        Dim estPLAN As Boolean = False
        Dim oMetier As New clsMetier()
        Dim oArticle As New clsArticle()
        If oArticle.charger(Trim(codeArticle)) AndAlso oMetier.charger("PLAN") AndAlso InStr(Trim(oMetier.farCodes), Trim(oArticle.farCode)) > 0 Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Same test with the code BAES, returning a boxed Object.
    ''' </summary>
    Public Function getEstBAES(ByVal codeArticle As String)
        Dim estBAES As Boolean = False
        Dim oMetier As New clsMetier()
        Dim oArticle As New clsArticle()
        If oArticle.charger(Trim(codeArticle)) AndAlso oMetier.charger("BAES") AndAlso InStr(Trim(oMetier.farCodes), Trim(oArticle.farCode)) > 0 Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Counterpart of chargerParCbar keyed on id_unique. Since sauver_ and sauverNouveau_ leave a
    ''' non-blank idUnique on every row they write, this can find such a row from that value without
    ''' knowing its numeric key; the first matching row wins, as in chargerParCbar.
    ''' </summary>
    Public Function chargerParIdUnique(ByVal vidunique As String, ByVal codeclient As String, ByVal codeadresse As String) As Boolean
        Dim ds As New DataSet()
        Dim sqlCmd As SqlCeCommand
        sqlCmd = dbShared.CreateCommand()
        Dim sqlData As SqlCeDataAdapter
        Dim req As String = "select * from bvlinvent where id_unique=@idunique and codeclient=@codeclient and code_adresse=@codeadresse"
        sqlCmd.CommandText = req
        ' Nothing becomes an empty string, as with the barcode, while the client and address codes
        ' are trimmed to match how they were saved.
        sqlCmd.Parameters.AddWithValue("@idunique", If(vidunique, ""))
        sqlCmd.Parameters.AddWithValue("@codeclient", Trim(codeclient))
        sqlCmd.Parameters.AddWithValue("@codeadresse", Trim(codeadresse))
        sqlData = New SqlCeDataAdapter(sqlCmd)
        sqlData.Fill(ds)
        Return charger_(ds)
    End Function

    ''' <summary>
    ''' Same test with the code CS, returning a boxed Object; like the other getEst functions, it
    ''' opens a new clsArticle and a new clsMetier on every call, so repeated calls repeat both
    ''' loads.
    ''' </summary>
    Public Function getEstCS(ByVal codeArticle As String)
        Dim estCS As Boolean = False
        Dim oMetier As New clsMetier()
        Dim oArticle As New clsArticle()
        If oArticle.charger(Trim(codeArticle)) AndAlso oMetier.charger("CS") AndAlso InStr(Trim(oMetier.farCodes), Trim(oArticle.farCode)) > 0 Then
            Return True
        Else
            Return False
        End If

    End Function


End Class
