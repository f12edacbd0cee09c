' Edits one equipment record in a clsMateriel, which is saved with estPCF set to True, for the
' client address of a dossier. afficher is the entry point: it stores the caller's context, loads
' the dossier, and then either loads an existing record into the controls or sets defaults for a
' new one, which may be a child of a parent record. The combo lists are filled from SQL queries
' through populateComboBox and populateComboBoxManual, and several are rebuilt each time they get
' focus. sauver copies the controls back into lemateriel and then inserts or updates it. The save
' buttons then close the form and ask the calling frm_Materiels to reload the row. formLoading is
' True while afficher runs, so that selection handlers ignore changes made by code.
Option Explicit On
Option Infer Off

Imports System.Data.SqlServerCe
Imports System.io
Imports System.Data.Common

Public Class frm_MaterielPCF

    ''' <summary>
    ''' Set by afficher and passed unchanged to the caller's computeRechargement, so for a new
    ''' record that call receives the id given to afficher.
    ''' </summary>
    Public idMateriel As Long
    ''' <summary>
    ''' Chooses between sauverNouveau and sauver in sauver(). It is cleared after the first insert,
    ''' so a later sauver on the same object updates the record instead of inserting it again.
    ''' </summary>
    Public newMateriel As Boolean
    Public lemateriel As clsMateriel
    Public codeClient As String
    Public codeAdresse As String
    ''' <summary>
    ''' List form told to reload after a save. It is also handed on to the forms that Button2 and
    ''' MenuItem2 open.
    ''' </summary>
    Public fenAppelante_ As frm_Materiels
    ''' <summary>
    ''' Loaded in afficher before init_ runs, because init_ and lst_sfamille need its codeMetier.
    ''' Button2 and MenuItem2 read its client, address and id.
    ''' </summary>
    Public ledossier As New clsDossier
    Public rowIndex_ As Long
    ''' <summary>
    ''' True only while afficher fills the form. lst_Type, lst_raisonnonverifie and lst_sfamille
    ''' handlers exit early while it is set, so filling controls in code does not refill lists or
    ''' prepend a reason to the observations.
    ''' </summary>
    Public formLoading As Boolean
    ''' <summary>
    ''' When True, a new record is linked to the parent through idParent, and Button2 keeps opening
    ''' each next record under the same idMaterielParent.
    ''' </summary>
    Public estEnfant As Boolean
    Public idMaterielParent As Long
    Public lematerielparent As New clsMateriel
    ''' <summary>
    ''' Holds the child form opened by MenuItem2_Click_1, so it stays referenced after the handler
    ''' returns.
    ''' </summary>
    Public fenNewComposant As frm_MaterielPCF
    ''' <summary>
    ''' Button2 sets it True just before it calls afficher again, and afficher sets it back to False
    ''' before showing the form.
    ''' </summary>
    Public estEnchainement As Boolean

    ''' <summary>
    ''' Every parameter is copied into a field first, because the handlers and sauver read those
    ''' fields later. formLoading is raised before any control changes and is lowered on both the
    ''' success path and the error path.
    ''' </summary>
    Public Sub afficher(ByVal vidMateriel As Long, ByVal vnewMateriel As Boolean, ByVal vcodeClient As String, ByVal vcodeAdresse As String, ByRef fenAppelante As frm_Materiels, ByVal rowIndex As Long, ByVal idDossier As Long, ByVal vestEnfant As Boolean, ByVal vidMaterielParent As Long)
        Try
            formLoading = True
            rowIndex_ = rowIndex
            idMateriel = vidMateriel
            newMateriel = vnewMateriel
            codeClient = vcodeClient
            codeAdresse = vcodeAdresse
            estEnfant = vestEnfant
            idMaterielParent = vidMaterielParent
            Dim larticle As clsArticle
            fenAppelante_ = fenAppelante
            lemateriel = New clsMateriel
            ' Must run before init_, which reads ledossier.codeMetier to build the type list.
            ledossier.charger(idDossier)
            If vnewMateriel = False Then ' modification materiel existant
                lemateriel.charger(idMateriel)
                If lemateriel.estEnfant = True Then
                    lbl_comp.Visible = True
                End If
                ' init_ fills the choice lists first. Each saved value is then added as an item,
                ' so the combo can show it even when the loaded list does not contain it.
                init_()
                lst_Batiment.Items.Add(lemateriel.batiment)
                lst_Batiment.DropDownStyle = ComboBoxStyle.DropDown
                lst_Niveau.Items.Add(lemateriel.niveau)
                lst_Niveau.DropDownStyle = ComboBoxStyle.DropDown
                lst_localisation.Items.Add(lemateriel.localisation)
                lst_localisation.DropDownStyle = ComboBoxStyle.DropDown

                lst_pcfokobs.Items.Add(lemateriel.PCFOKObservations)
                lst_pcfokobs.DropDownStyle = ComboBoxStyle.DropDown
                lst_poigneeokobs.Items.Add(lemateriel.poigneeOKObservations)
                lst_poigneeokobs.DropDownStyle = ComboBoxStyle.DropDown
                lst_gacheokobs.Items.Add(lemateriel.gacheOKObservations)
                lst_gacheokobs.DropDownStyle = ComboBoxStyle.DropDown
                lst_groomokobs.Items.Add(lemateriel.groomOKObservations)
                lst_groomokobs.DropDownStyle = ComboBoxStyle.DropDown
                lst_SiteRupture.Items.Add(lemateriel.siteRupture)
                lst_SiteRupture.DropDownStyle = ComboBoxStyle.DropDown
                ' Runs after the saved values are added as items, so setting each Text finds a
                ' matching entry.
                afficher_materiel()
                If Not lemateriel.typeMateriel = "" Then
                    larticle = New clsArticle
                    larticle.charger(lemateriel.typeMateriel)
                    ' Observations are those tied to this exact article code, plus the generic
                    ' ones of its family whose art_code is null. Quotes are doubled before
                    ' concatenation, so a code O'X becomes 'O''X' in the SQL.
                    populateComboBox(lst_Obs, "select rtrim(libelle) as laffichage, id_libobs as lavaleur from lst_libelle_obs where rtrim(art_code)='" + Replace(Trim(lemateriel.typeMateriel), "'", "''") + "' or (rtrim(far_code)='" + Replace(Trim(larticle.farCode), "'", "''") + "' and art_code is null)  order by libelle")
                    lst_Obs.DropDownStyle = ComboBoxStyle.DropDown
                    ' Leaves the observation picker blank, so nothing is preselected for adding.
                    lst_Obs.Text = ""
                End If
            Else ' nouveau materiel
                ' A new component inherits the parent's bâtiment, niveau and localisation, each
                ' one only when it is not blank. The parent's idUnique becomes the child's
                ' idParent.
                If estEnfant = True Then
                    lemateriel.estEnfant = True
                    lematerielparent.charger(idMaterielParent)
                    lemateriel.idParent = lematerielparent.idUnique
                    If Not Trim(lematerielparent.batiment) = "" Then
                        lst_Batiment.Items.Add(lematerielparent.batiment)
                        lst_Batiment.Text = Trim(lematerielparent.batiment)
                        lst_Batiment.DropDownStyle = ComboBoxStyle.DropDown
                    End If
                    If Not Trim(lematerielparent.niveau) = "" Then
                        lst_Niveau.Items.Add(lematerielparent.niveau)
                        lst_Niveau.Text = Trim(lematerielparent.niveau)
                        lst_Niveau.DropDownStyle = ComboBoxStyle.DropDown
                    End If

                    If Not Trim(lematerielparent.localisation) = "" Then
                        lst_localisation.Items.Add(lematerielparent.localisation)
                        lst_localisation.Text = Trim(lematerielparent.localisation)
                        lst_localisation.DropDownStyle = ComboBoxStyle.DropDown
                    End If

                    lbl_comp.Visible = True
                End If
                lemateriel.codeClient = vcodeClient
                lemateriel.codeAdresse = vcodeAdresse
                ' Defaults for a new record: the current year as the in-service year, and now as
                ' the last-check date.
                lemateriel.miseEnService = Year(Now)
                lemateriel.dateDerniereVerification = Now
                lemateriel.nomTechnicien = "@NW"
                ' Only top-level records default to the "RDC" level. Children keep the level
                ' copied from the parent.
                If estEnfant = False Then
                    lemateriel.niveau = "RDC"
                    lst_Niveau.Text = Trim(lemateriel.niveau)
                End If
                ' Runs after the defaults are set. init_ compares the type list against
                ' lemateriel.typeMateriel, which is still blank for a new record.
                init_()
                fld_observations.Text = ""
            End If
            estEnchainement = False
            ' The form is shown before the barcode field takes focus. formLoading is cleared last,
            ' so focus and show events still see it as True.
            Me.Show()
            fld_CBar.Focus()
            formLoading = False
        Catch Sqlx As SqlCeException
            MessageBox.Show(Sqlx.Message)
            formLoading = False
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            formLoading = False
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Closes this form, then the shared connection dbShared, then the whole application. No
    ''' Handles clause is attached here.
    ''' </summary>
    Private Sub MenuItem2_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Close()
        dbShared.Close()
        Application.Exit()
    End Sub

    Private Sub MenuItem3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
        ' Closes without saving, and the calling list is not asked to reload.
        Me.Close()
    End Sub
    ''' <summary>
    ''' Copies the record into the controls, trimming every text. It is the reverse of the With
    ''' block in sauver. IIf returns an Object, which becomes the Boolean assigned to Checked.
    ''' </summary>
    Public Sub afficher_materiel()
        With lemateriel
            fld_numExt.Text = Trim(.numeroExtincteur.ToString)
            lst_Batiment.Text = Trim(.batiment)
            lst_Niveau.Text = Trim(.niveau)
            lst_localisation.Text = Trim(.localisation)
            lst_Type.Text = Trim(.typeMateriel)
            lst_pcfokobs.Text = Trim(.PCFOKObservations)
            lst_poigneeokobs.Text = Trim(.poigneeOKObservations)
            lst_gacheokobs.Text = Trim(.gacheOKObservations)
            lst_groomokobs.Text = Trim(.groomOKObservations)
            chk_pcfok.Checked = IIf(.PCFOK = True, True, False)
            chk_poigneeok.Checked = IIf(.poigneeOK = True, True, False)
            chk_gacheok.Checked = IIf(.gacheOK = True, True, False)
            chk_groomok.Checked = IIf(.groomOK = True, True, False)
            fld_observations.Text = Trim(.observations)
            chk_verif.Checked = IIf(.verificationFaite = True, True, False)
            chk_ControleOK.Checked = IIf(.controleOK = True, True, False)
            lst_raisonnonverifie.Text = Trim(.raisonNonVerification)
            lst_SiteRupture.Text = Trim(.siteRupture)
            fld_CBar.Text = Trim(.codeBarre)
            chk_devis.Checked = IIf(.devisRemiseEnEtat = True, True, False)
        End With
    End Sub
    Public Sub init_()
        ' population liste raison non verif
        populateComboBox(lst_raisonnonverifie, "select rtrim(laraison) as laffichage, id_raison as lavaleur from lst_raison order by laraison")
        lst_raisonnonverifie.DropDownStyle = ComboBoxStyle.DropDown

        populateComboBoxManual(lst_pcfokobs, "select rtrim(libelle) as laffichage, id_libelle as lavaleur from lst_libelle where rtrim(code_liste)='PCFOKOBS' order by libelle")
        populateComboBoxManual(lst_poigneeokobs, "select rtrim(libelle) as laffichage, id_libelle as lavaleur from lst_libelle where rtrim(code_liste)='POIOKOBS' order by libelle")
        populateComboBoxManual(lst_gacheokobs, "select rtrim(libelle) as laffichage, id_libelle as lavaleur from lst_libelle where rtrim(code_liste)='GACOKOBS' order by libelle")
        populateComboBoxManual(lst_groomokobs, "select rtrim(libelle) as laffichage, id_libelle as lavaleur from lst_libelle where rtrim(code_liste)='GROOKOBS' order by libelle")
        ' Fills lst_sfamille before the type list. A later sous-famille choice can then narrow
        ' lst_Type.
        initCategorieType()

        Dim metier As New clsMetier
        metier.charger(ledossier.codeMetier)

        Dim i As Long
        Dim msgbuf As String
        Dim typeMateriel As Boolean
        ' The type list is rebuilt only when it holds 0 or 1 items. A list already filled, for
        ' example by lst_sfamille or by an earlier afficher on this form, is kept.
        If lst_Type.Items.Count = 1 Or lst_Type.Items.Count = 0 Then
            ' From here to the end of the method, any error is skipped and the next statement
            ' runs, so a failed query can leave lst_Type empty without any message.
            On Error Resume Next
            lst_Type.Items.Clear()
            ' getFarCode's result is placed in the SQL right after "and", so it must be a complete
            ' boolean condition on the articles table.
            Dim lsql As String = "select rtrim(art.art_code)+':'+rtrim(art.art_lib) as laffichage, art.art_code as lavaleur from articles art where art.xxx_pdatyp=1 and " + _
            metier.getFarCode + " order by art.art_code"
            populateComboBox(lst_Type, lsql)
            i = 0
            ' For a new record, SelectedText is empty, so Tokens(0) is "" and equals the trimmed
            ' blank type. The loop then ends at once and the selection is cleared below.
            Dim Tokens() As String = Split(lst_Type.SelectedText, " ")
            msgbuf = Tokens(0)
            While Not (Trim(msgbuf) = Trim(lemateriel.typeMateriel) Or i = lst_Type.Items.Count)
                If Trim(msgbuf) = Trim(lemateriel.typeMateriel) Then
                    lst_Type.Text = lemateriel.typeMateriel
                    lst_Type.DropDownStyle = ComboBoxStyle.DropDownList
                    typeMateriel = True
                End If
                i = i + 1
            End While
            ' When no match was set, nothing stays selected, so sauver will report "Type
            ' obligatoire" until the user picks a type.
            If Not typeMateriel Then lst_Type.SelectedIndex = -1
        End If
    End Sub


    ''' <summary>
    ''' Saves, then closes before the caller reloads. The wait cursor covers only
    ''' computeRechargement. If sauver fails, the form stays open with its messages.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles but_sauver.Click
        If sauver() = True Then
            Me.Close()
            Cursor.Current = Cursors.WaitCursor
            fenAppelante_.computeRechargement(newMateriel, idMateriel, rowIndex_)
            Cursor.Current = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' Returns True only after the record is written. There is no Try here, so an exception from
    ''' clsArticle.charger or from the save reaches the calling handler. A blank type stops the save
    ''' with "Type obligatoire".
    ''' </summary>
    Public Function sauver() As Boolean
        Dim buffer As String
        Dim larticle As New clsArticle
        If Not lst_Type.Text = "" Then
            ' lst_Type items read "code:label", so the part before the first colon is the article
            ' code. For example, "AB12:Porte" gives "AB12", which must exist through
            ' clsArticle.charger.
            Dim leType() As String = Split(lst_Type.Text, ":")
            buffer = leType(0)
            leType = Split(lst_Type.Text, ":")
            If leType.Count > 0 Then
                buffer = leType(0)
                If larticle.charger(Trim(buffer)) = False Then
                    MsgBox("Code type incorrect !")
                    lst_Type.Focus()
                    Return False
                End If
            Else
                MsgBox("Code type incorrect !")
                lst_Type.Focus()
                Return False
            End If
            With lemateriel
                .numeroExtincteur = fld_numExt.Text
                .batiment = lst_Batiment.Text
                .niveau = lst_Niveau.Text
                .localisation = lst_localisation.Text
                .PCFOKObservations = lst_pcfokobs.Text
                .poigneeOKObservations = lst_poigneeokobs.Text
                .gacheOKObservations = lst_gacheokobs.Text
                .groomOKObservations = lst_groomokobs.Text
                .PCFOK = chk_pcfok.Checked
                .poigneeOK = chk_poigneeok.Checked
                .gacheOK = chk_gacheok.Checked
                .groomOK = chk_groomok.Checked
                ' Stores the part before the colon as typed. Only the lookup above uses the
                ' trimmed form.
                .typeMateriel = buffer
                .observations = fld_observations.Text
                .verificationFaite = chk_verif.Checked
                .controleOK = chk_ControleOK.Checked
                .raisonNonVerification = lst_raisonnonverifie.Text
                .codeBarre = fld_CBar.Text
                .siteRupture = lst_SiteRupture.Text
                ' Every record saved by this form is marked with estPCF, whatever type was chosen.
                .estPCF = True
                .devisRemiseEnEtat = chk_devis.Checked
            End With
            If newMateriel = False Then
                lemateriel.sauver()
            Else
                lemateriel.sauverNouveau()
                ' The next sauver on this same object now updates instead of inserting a second
                ' copy.
                newMateriel = False
            End If
            Return True
        Else
            MsgBox("Type obligatoire")
            Return False
        End If

    End Function

    ''' <summary>
    ''' Same sequence as the other save button: save, close, then ask the caller to reload the row.
    ''' </summary>
    Private Sub Button1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles but_sauver2.Click
        If sauver() = True Then
            Me.Close()
            Cursor.Current = Cursors.WaitCursor
            fenAppelante_.computeRechargement(newMateriel, idMateriel, rowIndex_)
            Cursor.Current = Cursors.Default
        End If
    End Sub
    ''' <summary>
    ''' Any exception from closing the splash form is swallowed, for example when it is already
    ''' closed.
    ''' </summary>
    Public Sub fermeSplash()
        Try
            frm_Splash.Close()
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Fills the bâtiment, localisation, niveau and type lists in turn, and appends a timestamp to
    ''' the local message between steps.
    ''' </summary>
    Public Sub tempo()
        Dim message As String
        message = "1:" + Format(Now, "hh:mm:ss") + vbCrLf

        ' Distinct bâtiment values already recorded in bvlinvent for this client and address. The
        ' client and address come from lemateriel, so it must be set first.
        populateComboBox(lst_Batiment, "select distinct rtrim(batiment) as laffichage, 0 as lavaleur,batiment from bvlinvent where codeclient='" + Replace(Trim(lemateriel.codeClient), "'", "''") + "' and code_adresse='" + Replace(Trim(lemateriel.codeAdresse), "'", "''") + "' order by batiment")
        lst_Batiment.DropDownStyle = ComboBoxStyle.DropDown
        message = message + "2:" + Format(Now, "hh:mm:ss") + vbCrLf

        populateComboBox(lst_localisation, "select distinct rtrim(localisation) as laffichage, 0 as lavaleur,localisation from bvlinvent where codeclient='" + Replace(Trim(lemateriel.codeClient), "'", "''") + "' and code_adresse='" + Replace(Trim(lemateriel.codeAdresse), "'", "''") + "' order by localisation")
        lst_localisation.DropDownStyle = ComboBoxStyle.DropDown

        message = message + "3:" + Format(Now, "hh:mm:ss") + vbCrLf

        populateComboBox(lst_Niveau, "select rtrim(leniveau) as laffichage, id_niveau as lavaleur from lst_niveau order by leniveau")
        lst_Niveau.DropDownStyle = ComboBoxStyle.DropDown
        message = message + "4:" + Format(Now, "hh:mm:ss") + vbCrLf
        message = message + "5:" + Format(Now, "hh:mm:ss") + vbCrLf

        ' Unlike init_, this fills lst_Type from lst_type and locks it to DropDownList, so typing
        ' is not allowed.
        populateComboBox(lst_Type, "select rtrim(letype) as laffichage, id_type as lavaleur from lst_type order by letype")
        lst_Type.DropDownStyle = ComboBoxStyle.DropDownList
        message = message + "6:" + Format(Now, "hh:mm:ss") + vbCrLf
        message = message + "7:" + Format(Now, "hh:mm:ss") + vbCrLf

        message = message + "8:" + Format(Now, "hh:mm:ss") + vbCrLf

    End Sub

    Private Sub lst_Batiment_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lst_Batiment.GotFocus
        ' A failed query is skipped, and the text saved first is still put back.
        On Error Resume Next
        Dim texte As String = lst_Batiment.Text
        lst_Batiment.Items.Clear()
        ' Rebuilt on every focus from the buildings already recorded at this client address. The
        ' text shown or typed is kept.
        populateComboBox(lst_Batiment, "select distinct rtrim(batiment) as laffichage, 0 as lavaleur,batiment from bvlinvent where codeclient='" + Replace(Trim(lemateriel.codeClient), "'", "''") + "' and code_adresse='" + Replace(Trim(lemateriel.codeAdresse), "'", "''") + "' order by batiment")
        lst_Batiment.Text = texte
        lst_Batiment.DropDownStyle = ComboBoxStyle.DropDown
    End Sub

    Private Sub lst_Batiment_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lst_Batiment.SelectedIndexChanged
    End Sub

    ''' <summary>
    ''' Rebuilt on each focus like lst_Batiment, but from the shared lst_niveau table ordered by
    ''' id_niveau rather than alphabetically.
    ''' </summary>
    Private Sub lst_Niveau_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lst_Niveau.GotFocus
        On Error Resume Next
        Dim texte As String = lst_Niveau.Text
        lst_Niveau.Items.Clear()
        populateComboBox(lst_Niveau, "select rtrim(leniveau) as laffichage, id_niveau as lavaleur from lst_niveau order by id_niveau")
        lst_Niveau.Text = texte
        lst_Niveau.DropDownStyle = ComboBoxStyle.DropDown
    End Sub

    Private Sub lst_Niveau_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lst_Niveau.SelectedIndexChanged
    End Sub

    Private Sub lst_localisation_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lst_localisation.GotFocus
        On Error Resume Next
        Dim texte As String = lst_localisation.Text
        lst_localisation.Items.Clear()
        ' Both queries run in turn on the same control: first the localisations recorded at this
        ' client address, then the lst_libelle entries with code_liste LOC.
        populateComboBoxManual(lst_localisation, "select distinct rtrim(localisation) as laffichage, 0 as lavaleur,localisation from bvlinvent where codeclient='" + Replace(Trim(lemateriel.codeClient), "'", "''") + "' and code_adresse='" + Replace(Trim(lemateriel.codeAdresse), "'", "''") + "' order by localisation")
        populateComboBoxManual(lst_localisation, "select rtrim(libelle) as laffichage, 0 as lavaleur from lst_libelle where rtrim(code_liste)='LOC' order by libelle")
        lst_localisation.Text = texte
        lst_localisation.DropDownStyle = ComboBoxStyle.DropDown
    End Sub

    Private Sub lst_localisation_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lst_localisation.SelectedIndexChanged
    End Sub


    Private Sub lst_marque_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub lst_MiseEnService_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub lst_Type_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lst_Type.GotFocus
    End Sub

    ''' <summary>
    ''' Ignored during afficher. Otherwise the article code before the colon drives the observation
    ''' picker.
    ''' </summary>
    Private Sub lst_Type_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lst_Type.SelectedIndexChanged
        Dim buffer As String
        If formLoading = True Then Exit Sub
        Dim Tokens() As String = Split(lst_Type.Text, ":")
        buffer = Tokens(0)
        If Not buffer = "" Then
            ' remplissage liste observations
            Dim larticle As New clsArticle
            larticle.charger(buffer)
            ' Compared with afficher, this query also accepts rows whose art_code is a LIKE
            ' pattern matching the chosen code. For example, art_code AB% matches AB12.
            populateComboBox(lst_Obs, "select rtrim(libelle) as laffichage, id_libobs as lavaleur from lst_libelle_obs where rtrim(art_code)='" + Replace(Trim(buffer), "'", "''") + "' or (rtrim(far_code)='" + Replace(larticle.farCode, "'", "''") + "' and art_code is null) or ('" + Replace(Trim(buffer), "'", "''") + "' like rtrim(art_code))  order by libelle")
            lst_Obs.DropDownStyle = ComboBoxStyle.DropDown
            lst_Obs.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Checking the box stamps the check date on the record at once and clears the reason. The
    ''' reason handler ignores the resulting -1 index.
    ''' </summary>
    Private Sub chk_verif_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles chk_verif.Click
        If chk_verif.Checked = True Then
            lemateriel.dateDerniereVerification = Now
            lst_raisonnonverifie.SelectedIndex = -1
        End If
    End Sub

    ''' <summary>
    ''' Choosing a reason unchecks "verified" and puts the reason in front of the observations. For
    ''' example, reason "Absent" with observations "porte ok" gives "Absent porte ok". Each new
    ''' choice adds its text again.
    ''' </summary>
    Private Sub lst_raisonnonverifie_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lst_raisonnonverifie.SelectedIndexChanged
        If formLoading = True Then Exit Sub
        If Not lst_raisonnonverifie.SelectedIndex = -1 Then
            chk_verif.Checked = False
            fld_observations.Text = Trim(lst_raisonnonverifie.Text) + " " + Trim(fld_observations.Text)
        End If
    End Sub

    Private Sub chk_verif_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chk_verif.CheckStateChanged
    End Sub

    ''' <summary>
    ''' Unlike the other focus handlers, the text is reset to the record's stored siteRupture, not
    ''' to what was typed before focus.
    ''' </summary>
    Private Sub lst_SiteRupture_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lst_SiteRupture.GotFocus
        On Error Resume Next
        lst_SiteRupture.Items.Clear()
        populateComboBox(lst_SiteRupture, "select distinct rtrim(site_rupture),site_rupture as laffichage, 0 as lavaleur from bvlinvent where codeclient='" + Replace(Trim(lemateriel.codeClient), "'", "''") + "' and code_adresse='" + Replace(Trim(lemateriel.codeAdresse), "'", "''") + "' order by site_rupture")
        lst_SiteRupture.Text = lemateriel.siteRupture
        lst_SiteRupture.DropDownStyle = ComboBoxStyle.DropDown
    End Sub

    ''' <summary>
    ''' Copies the whole observations text to the clipboard. PictureBox2 pastes it back.
    ''' </summary>
    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
        Clipboard.SetDataObject(fld_observations.Text)
    End Sub

    Private Sub PictureBox2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox2.Click
        ' Replaces the observations only when the clipboard holds text. Otherwise the field is
        ' left as it is.
        Dim iData As IDataObject = Clipboard.GetDataObject()
        ' determine whether data is in a textual format
        If (iData.GetDataPresent(DataFormats.Text)) Then
            fld_observations.Text = CType(iData.GetData(DataFormats.Text), String)
        End If
    End Sub

    ''' <summary>
    ''' Appends the observation chosen in lst_Obs after a space, keeping the existing text.
    ''' </summary>
    Private Sub Button1_Click_2(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        fld_observations.Text = fld_observations.Text + " " + lst_Obs.Text
    End Sub

    ''' <summary>
    ''' lst_sfamille items read "libelle:id", as built in initCategorieType, so Tokens(1) is the
    ''' sous-famille id. For example, "Portes:PC1" gives PC1. A blank choice lists every article of
    ''' the métier, ordered by label.
    ''' </summary>
    Private Sub lst_sfamille_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lst_sfamille.SelectedValueChanged
        Dim buffer As String
        Dim metier As New clsMetier
        If formLoading = True Then Exit Sub
        metier.charger(ledossier.codeMetier)
        On Error Resume Next
        lst_Type.Items.Clear()
        If Not lst_sfamille.Text = "" Then
            Dim Tokens() As String = Split(lst_sfamille.Text, ":")
            buffer = Tokens(1)
            populateComboBox(lst_Type, "select rtrim(art.art_code)+':'+rtrim(art.art_lib) as laffichage, art.art_code as lavaleur from articles art where art.xxx_pdatyp=1 and " + _
            metier.getFarCode + " and sfa_code='" + Replace(Trim(buffer), "'", "''") + "' order by art.art_lib")
        Else
            populateComboBox(lst_Type, "select rtrim(art.art_code)+':'+rtrim(art.art_lib) as laffichage, art.art_code as lavaleur from articles art where art.xxx_pdatyp=1 and " + _
            metier.getFarCode + " order by art.art_lib")
        End If
        lst_Type.DropDownStyle = ComboBoxStyle.DropDown
    End Sub

    ''' <summary>
    ''' Uses And rather than AndAlso, so sauver runs even for a child record. In that case the
    ''' record is saved, but no new component form opens. For a parent, a second form opens for a
    ''' new child linked through idLInvent, and this form stays open.
    ''' </summary>
    Private Sub MenuItem2_Click_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        If sauver() = True And lemateriel.estEnfant = False Then
            Cursor.Current = Cursors.WaitCursor
            fenNewComposant = New frm_MaterielPCF
            fenNewComposant.afficher(0, True, ledossier.codeClient, ledossier.codeAdresse, fenAppelante_, 0, ledossier.idDossier, True, lemateriel.idLInvent)
            Cursor.Current = Cursors.Default
        End If
    End Sub
    ''' <summary>
    ''' Sous-familles are limited to code_metier 'PCF', whatever the dossier's métier. Each is shown
    ''' as "libelle:id" for lst_sfamille_SelectedValueChanged.
    ''' </summary>
    Private Sub initCategorieType()
        On Error Resume Next
        lst_sfamille.Items.Clear()
        populateComboBox(lst_sfamille, "select rtrim(libelle)+':'+rtrim(id_sousfamille) as laffichage, id_sousfamille as lavaleur from lst_sfamille where xxx_pdatyp=1 and rtrim(code_metier)='PCF' order by libelle")
        lst_sfamille.DropDownStyle = ComboBoxStyle.DropDown
    End Sub

    ''' <summary>
    ''' Saves and reopens this same form empty for the next record. A child record passes
    ''' idMaterielParent so it stays under the same parent. Otherwise Nothing is passed, which
    ''' becomes 0 for the Long parameter.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If lemateriel.estEnfant = True Then
            If sauver() = True Then
                MsgBox("Matériel enregistré")
                ' Must run before afficher so the next save starts from a new object. afficher
                ' keeps lst_Type's items, because init_ refills the list only when it holds 0 or 1
                ' entries.
                initNew()
                estEnchainement = True
                afficher(0, True, codeClient, codeAdresse, fenAppelante_, rowIndex_, ledossier.idDossier, True, idMaterielParent)
            End If
        Else
            If sauver() = True Then
                MsgBox("Matériel enregistré")
                initNew()
                estEnchainement = True
                afficher(0, True, codeClient, codeAdresse, fenAppelante_, rowIndex_, ledossier.idDossier, False, Nothing)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Clears only the per-item fields. Bâtiment, localisation, type and the four OK boxes keep
    ''' their values and carry over into the next record. afficher still resets the niveau to "RDC"
    ''' for top-level records.
    ''' </summary>
    Private Sub initNew()
        lemateriel = New clsMateriel
        fld_CBar.Text = ""
        fld_numExt.Text = ""
        fld_observations.Text = ""
        chk_verif.Checked = False
        lst_raisonnonverifie.Text = ""
        chk_ControleOK.Checked = False
        chk_devis.Checked = False
    End Sub


End Class
