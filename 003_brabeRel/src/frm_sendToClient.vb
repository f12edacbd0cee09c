' Builds a report of the inventory items for one dossier's client address, writes it as a CSV or
' HTML file in the executable's folder, mails it as an attachment and records the sending. The
' caller opens the form through afficher, which stores the dossier id in vidDossier; both export
' routines reload the dossier from that id, so afficher must run before the send button is used.
' Each export runs the same inventory query, turns every row into a CSV line or an HTML table row,
' closes the file, then fills and sends Smtp1 and logs a "SEND-RAP" action. The checkboxes decide
' which optional columns appear, and the two operations helpers add the work done on each item.
Imports System.Data.SqlServerCe
Imports System.IO
Imports System.Reflection


''' <summary>
''' Dialog that sends the report of the dossier held in vidDossier to the e-mail address typed in
''' fld_email.
''' </summary>
Public Class frm_SendToClient
    ''' <summary>
    ''' Dossier id set by afficher and read by exportCSV and exportHTML to reload the dossier at
    ''' send time.
    ''' </summary>
    Public vidDossier As Long
    ''' <summary>
    ''' Calling form passed to afficher.
    ''' </summary>
    Public fen_appelante_ As frm_Dossiers

    ''' <summary>
    ''' Entry point used by the calling form: it stores the id and the caller, loads the dossier and
    ''' then its client (the client code comes from the dossier), prefills the address field and
    ''' shows the form.
    ''' </summary>
    Public Sub afficher(ByVal idDossier As Long, ByRef fen_appelante As frm_Dossiers)
        Dim lcl_Client As clsClient
        Dim lcl_Dossier As clsDossier
        Dim lcl_Adresse As clsAdresse

        lcl_Client = New clsClient
        lcl_Dossier = New clsDossier
        lcl_Adresse = New clsAdresse

        vidDossier = idDossier
        fen_appelante_ = fen_appelante

        lcl_Dossier.charger(idDossier)
        lcl_Client.charger(lcl_Dossier.codeClient)

        ' Only a non-blank address replaces the field's content, so a client without e-mail leaves
        ' the field as it was for manual entry.
        If Trim(lcl_Client.email) <> "" Then
            fld_email.Text = Trim(lcl_Client.email)
        End If

        Me.Show()
    End Sub

    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        Me.Close()
    End Sub


    '========================================================================
    ' Exporter les données du dossier vers CSV
    '========================================================================
    Private Sub exportCSV()
        Dim lcl_sqlcommand As SqlCeCommand
        Dim lcl_dataset As DataSet
        Dim i As Long
        Dim ligneCSV As String
        Dim lcl_Dossier As clsDossier
        Dim lcl_Metier As clsMetier
        Dim lcl_Adresse As clsAdresse
        Dim lcl_Article As clsArticle
        Dim repertoire As String
        Dim fichierCSV As StreamWriter

        '#####################
        ' initialisations
        '#####################
        lcl_Dossier = New clsDossier
        lcl_Metier = New clsMetier
        lcl_Adresse = New clsAdresse
        lcl_Article = New clsArticle

        lcl_dataset = New DataSet

        repertoire = System.IO.Path.GetDirectoryName(Assembly.GetExecutingAssembly().Location)

        '#######################################
        ' on positionne le répertoire de travail
        '#######################################
        lcl_sqlcommand = dbShared.CreateCommand
        ' The file name is fixed and append is False, so every export overwrites the previous
        ' rapport.csv in the executable's folder.
        fichierCSV = New StreamWriter(repertoire & "\rapport.csv", False, System.Text.Encoding.UTF8)

        Try
            Cursor.Current = Cursors.WaitCursor

            ' The dossier is reloaded from vidDossier rather than reused from afficher, so the
            ' report reflects the data at send time.
            lcl_Dossier.charger(vidDossier)

            ' Récupération de l'adresse
            lcl_Adresse.charger(lcl_Dossier.codeClient, lcl_Dossier.codeAdresse)

            '#######################################################
            ' on récupère les articles traités par l'intervention
            '#######################################################
            Dim sql As String
            ' An empty trade code or "TOUS" selects every inventory item at the client address;
            ' any other code limits the items to articles matching the trade's condition.
            If Trim(lcl_Dossier.codeMetier) = "" Or Trim(lcl_Dossier.codeMetier) = "TOUS" Then
                sql = "select id_l_invent,num_ext,batiment,niveau,localisation,type,mise_en_service,marque,epreuve_dch,cbar,observations from bvlinvent where codeclient=@codeclient and code_adresse=@codeadresse "
            Else
                lcl_Metier.charger(lcl_Dossier.codeMetier)
                ' The text returned by getFarCode is placed as-is into the WHERE clause, joined on
                ' the trimmed item type and article code.
                sql = "select id_l_invent,num_ext,batiment,niveau,localisation,type,mise_en_service,marque,epreuve_dch,cbar,observations from bvlinvent bv, articles art where rtrim(bv.type)=rtrim(art.art_code) and  " + lcl_Metier.getFarCode + " and bv.codeclient=@codeclient and bv.code_adresse=@codeadresse "
            End If
            ' Ordering by building, level and location groups the report lines by place.
            sql = sql + " order by batiment, niveau, localisation"
            lcl_sqlcommand.CommandText = sql
            lcl_sqlcommand.Parameters.AddWithValue("@codeclient", Trim(lcl_Dossier.codeClient))
            ' The address parameter takes the code of the address as loaded, not the dossier's own
            ' field, and both values are trimmed before matching.
            lcl_sqlcommand.Parameters.AddWithValue("@codeadresse", Trim(lcl_Adresse.codeAdresse))
            Dim sqlAdapter As New SqlCeDataAdapter(lcl_sqlcommand)
            sqlAdapter.Fill(lcl_dataset)

            ' En-tete adresse client
            ligneCSV = "Adresse d'intervention (" + lcl_Adresse.codeAdresse + ") : " & lcl_Adresse.raisonSociale & " " & lcl_Adresse.adresse1 & "-" & lcl_Adresse.adresse2 & " " & lcl_Adresse.codePostal & " " & lcl_Adresse.ville & " ;;;;;;;"
            ' The trailing semicolons pad the header line with empty cells after the address text.
            fichierCSV.WriteLine(ligneCSV)
            ' Titre des colonnes
            ligneCSV = "No matériel;Bâtiment;Niveau;Localisation;Marque;Mise en service;Type;VD/VQ;"
            ' Optional headers are appended in the same order as the optional values in each data
            ' line below, observations, then bar code, then operations, so columns stay aligned.
            If chk_observations.Checked Then ligneCSV = ligneCSV + "Observations;"
            If chk_codebarre.Checked Then ligneCSV = ligneCSV + "Code-barre;"
            If chk_operations.Checked Then ligneCSV = ligneCSV + "Opérations effectuées;"

            fichierCSV.WriteLine(ligneCSV)

            With lcl_dataset.Tables(0)
                If lcl_dataset.Tables(0).Rows.Count > 0 Then
                    For i = 0 To .Rows.Count - 1
                        ligneCSV = Trim(.Rows(i).Item("num_ext").ToString) + ";"
                        ligneCSV = ligneCSV + Trim(.Rows(i).Item("batiment").ToString) & ";"
                        ligneCSV = ligneCSV + Trim(.Rows(i).Item("niveau").ToString) & ";"
                        ligneCSV = ligneCSV + Trim(.Rows(i).Item("localisation").ToString) & ";"
                        ligneCSV = ligneCSV + Trim(.Rows(i).Item("marque").ToString) & ";"
                        ligneCSV = ligneCSV + Trim(.Rows(i).Item("mise_en_service").ToString) & ";"
                        ' lcl_Article is reused for every row; when the type code matches an
                        ' article its label is written, otherwise the raw code, e.g. a type with
                        ' no article entry appears as its code.
                        If lcl_Article.charger(.Rows(i).Item("type").ToString) = False Then
                            ligneCSV = ligneCSV + Trim(.Rows(i).Item("type").ToString) & ";"
                        Else
                            ligneCSV = ligneCSV + lcl_Article.artLib & ";"
                        End If

                        ligneCSV = ligneCSV + Trim(.Rows(i).Item("epreuve_dch").ToString) + ";"
                        If chk_observations.Checked Then ligneCSV = ligneCSV + Trim(.Rows(i).Item("observations").ToString) & ";"
                        ' The bar code value is written with a leading apostrophe before the
                        ' trimmed code.
                        If chk_codebarre.Checked Then ligneCSV = ligneCSV + "'" & Trim(.Rows(i).Item("cbar").ToString) & ";"
                        ' Each checked row triggers a separate query on the intervention table
                        ' through extraitOperations.
                        If chk_operations.Checked Then ligneCSV = ligneCSV + extraitOperations(.Rows(i).Item("id_l_invent")) & ";"

                        fichierCSV.WriteLine(ligneCSV)
                    Next
                End If
            End With


            lcl_dataset.Clear()
            ' The file is closed before the mail is built so the attachment on disk is complete.
            fichierCSV.Close()

            Smtp1.Server = "mail.sender.example"
            ' The mail account is read from the settings (app.config), not written in the code.
            Smtp1.UserName = System.Configuration.ConfigurationManager.AppSettings("smtpUserName")
            Smtp1.Password = System.Configuration.ConfigurationManager.AppSettings("smtpPassword")
            ' The recipient is the field's text at send time, which may differ from the client
            ' address prefilled by afficher.
            Smtp1.To = fld_email.Text()
            Smtp1.From = "agence@sender.example"
            Smtp1.Subject = "Exemple Services - Envoi de votre rapport de visite"
            Smtp1.MessageText = "Envoi du rapport " + Trim(lcl_Dossier.codeClient) + "-" + Trim(lcl_Dossier.codeAdresse) + " " + Trim(lcl_Dossier.codeMetier) + vbCrLf
            Smtp1.MessageText = Smtp1.MessageText + " Adresse d'intervention (" + lcl_Adresse.codeAdresse + ") : " & lcl_Adresse.raisonSociale & " " & lcl_Adresse.adresse1 & "-" & lcl_Adresse.adresse2 & " " & lcl_Adresse.codePostal & " " & lcl_Adresse.ville + vbCrLf
            Smtp1.MessageText = Smtp1.MessageText + lcl_Adresse.raisonSociale2 + " " + lcl_Adresse.siteWeb
            Smtp1.Timeout = 5
            ' The attachment is the file just written, found through the same folder path.
            Smtp1.Attachments = repertoire + "\rapport.csv"
            Smtp1.Send()
            MessageBox.Show("Message envoyé")


            '##########################################
            ' enregistrement de  l'action de l'envoi 
            '##########################################
            Dim servEnrLogAction As clsServLogAction
            servEnrLogAction = New clsServLogAction
            ' The action is recorded only after Send returns; any exception earlier in the Try
            ' skips the log and goes to the message box.
            servEnrLogAction.sendLogAction(lcl_Dossier.codeClient, lcl_Dossier.codeAdresse, lcl_Dossier.codeMetier, "SEND-RAP", Me.fld_email.Text)

            Cursor.Current = Cursors.Default


        Catch ex As Exception
            Cursor.Current = Cursors.Default
            ' Closing the writer here releases the file when the failure happened before the
            ' normal close.
            fichierCSV.Close()
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Returns an empty string when the value equals VariantType.Null and otherwise the enum
    ''' value's name via ToString.
    ''' </summary>
    Function nulltovide(ByVal thevalue As VariantType) As String

        If thevalue = VariantType.Null Then
            Return ""
        Else
            Return thevalue.ToString
        End If
    End Function


    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Only an exactly empty field is refused. With both formats checked, two separate mails
        ' are sent, CSV first; with neither checked, nothing happens.
        If fld_email.Text <> "" Then
            If chk_csv.Checked = True Then
                exportCSV()
            End If
            If chk_html.Checked = True Then
                exportHTML()
            End If
        Else
            MsgBox("Veuillez préciser l'adresse email")
        End If
    End Sub

    '===========================================================
    ' Récupère les opérations effectuées pour une visite unique
    '===========================================================
    Private Function extraitOperations(ByVal idLInvent As Long) As String
        Dim clsArticle As clsArticle
        Dim lcl_sqlcommand As SqlCeCommand
        Dim lcl_dataset As DataSet
        Dim i As Long
        Dim strTemp As String
        Dim sql As String


        '#####################
        ' initialisations
        '#####################
        clsArticle = New clsArticle
        lcl_dataset = New DataSet
        lcl_sqlcommand = dbShared.CreateCommand

        strTemp = ""
        Try
            ' The id is a Long, so the concatenated text is always a number.
            sql = "select * from intervention where id_l_invent=" & idLInvent
            lcl_sqlcommand.CommandText = sql
            Dim sqlAdapter As New SqlCeDataAdapter(lcl_sqlcommand)
            sqlAdapter.Fill(lcl_dataset)

            With lcl_dataset.Tables(0)
                If lcl_dataset.Tables(0).Rows.Count > 0 Then
                    For i = 0 To .Rows.Count - 1
                        ' Only codes that match an article add text; each label is followed by " /
                        ' ", so two matched codes give "LabelA / LabelB / ".
                        If clsArticle.charger(.Rows(i).Item("art_code").ToString) = True Then
                            strTemp = strTemp & clsArticle.artLib & " / "
                        End If
                    Next
                End If
            End With


            lcl_dataset.Clear()
            extraitOperations = strTemp

        Catch ex As Exception
            ' Any query failure yields an empty string, so the CSV cell stays empty instead of
            ' stopping the export.
            extraitOperations = ""
        End Try
    End Function

    ''' <summary>
    ''' Same flow as exportCSV, but fills an HTML template resource and writes rapport.html,
    ''' replacing the previous one.
    ''' </summary>
    Private Sub exportHTML()
        Dim htmlCode As String
        Dim blocLigne As String
        Dim i As Long
        Dim ligneHTML As String
        Dim lcl_sqlcommand As SqlCeCommand
        Dim lcl_dataset As DataSet
        Dim lcl_Dossier As clsDossier
        Dim lcl_Metier As clsMetier
        Dim lcl_Adresse As clsAdresse
        Dim lcl_Article As clsArticle

        Dim repertoire As String
        Dim fichierHTML As StreamWriter


        '#####################
        ' initialisations
        '#####################
        lcl_Dossier = New clsDossier
        lcl_Metier = New clsMetier
        lcl_Adresse = New clsAdresse
        lcl_Article = New clsArticle

        lcl_dataset = New DataSet

        repertoire = System.IO.Path.GetDirectoryName(Assembly.GetExecutingAssembly().Location)

        '#######################################
        ' on positionne le répertoire de travail
        '#######################################
        lcl_sqlcommand = dbShared.CreateCommand
        fichierHTML = New StreamWriter(repertoire & "\rapport.html", False, System.Text.Encoding.UTF8)

        Try
            Cursor.Current = Cursors.WaitCursor

            lcl_Dossier.charger(vidDossier)

            ' Récupération de l'adresse
            lcl_Adresse.charger(lcl_Dossier.codeClient, lcl_Dossier.codeAdresse)
            '#######################################################
            ' on récupère les articles traités par l'intervention
            '#######################################################
            Dim sql As String
            If Trim(lcl_Dossier.codeMetier) = "" Or Trim(lcl_Dossier.codeMetier) = "TOUS" Then
                sql = "select id_l_invent,num_ext,batiment,niveau,localisation,type,mise_en_service,marque,epreuve_dch,cbar,observations from bvlinvent where codeclient=@codeclient and code_adresse=@codeadresse "
            Else
                lcl_Metier.charger(lcl_Dossier.codeMetier)
                sql = "select id_l_invent,num_ext,batiment,niveau,localisation,type,mise_en_service,marque,epreuve_dch,cbar,observations from bvlinvent bv, articles art where rtrim(bv.type)=rtrim(art.art_code) and  " + lcl_Metier.getFarCode + " and bv.codeclient=@codeclient and bv.code_adresse=@codeadresse "
            End If
            sql = sql + " order by batiment, niveau, localisation"
            lcl_sqlcommand.CommandText = sql
            lcl_sqlcommand.Parameters.AddWithValue("@codeclient", Trim(lcl_Dossier.codeClient))
            lcl_sqlcommand.Parameters.AddWithValue("@codeadresse", Trim(lcl_Adresse.codeAdresse))
            Dim sqlAdapter As New SqlCeDataAdapter(lcl_sqlcommand)
            sqlAdapter.Fill(lcl_dataset)

            ' Header html
            htmlCode = My.Resources.modele_rapport

            '-- modification des données variables
            htmlCode = Replace(htmlCode, "&lt;CODECLIENT&gt;", lcl_Dossier.codeClient)
            ' The template holds its markers in escaped form such as &lt;CODEADRESSE&gt;, so
            ' Replace matches that literal text; the dossier and address values are inserted
            ' without HTML encoding.
            htmlCode = Replace(htmlCode, "&lt;CODEADRESSE&gt;", lcl_Dossier.codeAdresse)
            htmlCode = Replace(htmlCode, "&lt;CODEMETIER&gt;", lcl_Dossier.codeMetier)
            htmlCode = Replace(htmlCode, "&lt;RAISONSOCIALE&gt;", lcl_Adresse.raisonSociale)
            htmlCode = Replace(htmlCode, "&lt;ADRESSE1&gt;", lcl_Adresse.adresse1)
            htmlCode = Replace(htmlCode, "&lt;ADRESSE2&gt;", lcl_Adresse.adresse2)
            htmlCode = Replace(htmlCode, "&lt;CODEPOSTAL&gt;", lcl_Adresse.codePostal)
            htmlCode = Replace(htmlCode, "&lt;VILLE&gt;", lcl_Adresse.ville)
            htmlCode = Replace(htmlCode, "&lt;RAISONSOCIALE2&gt;", lcl_Adresse.raisonSociale2)
            htmlCode = Replace(htmlCode, "&lt;SITEWEB&gt;", lcl_Adresse.siteWeb)


            '-- Construction du bloc ligne
            blocLigne = ""
            ' The rows are concatenated into blocLigne, which replaces a single marker in the
            ' template after the loop.
            With lcl_dataset.Tables(0)
                If lcl_dataset.Tables(0).Rows.Count > 0 Then
                    For i = 0 To .Rows.Count - 1
                        ligneHTML = "<tr>" & vbCrLf
                        ' Every cell ends with &nbsp;, so an empty value still renders a visible
                        ' cell.
                        ligneHTML = ligneHTML & "<td style=""width: 61px;"">" & Trim(.Rows(i).Item("num_ext").ToString) & "&nbsp;</td>" & vbCrLf
                        ligneHTML = ligneHTML & "<td style=""width: 200px;"">" & Trim(.Rows(i).Item("batiment").ToString) & "&nbsp;</td>" & vbCrLf
                        ligneHTML = ligneHTML & "<td style=""width: 78px;"">" & Trim(.Rows(i).Item("niveau").ToString) & "&nbsp;</td>" & vbCrLf
                        ligneHTML = ligneHTML & "<td style=""width: 200px;"">" & Trim(.Rows(i).Item("localisation").ToString) & "&nbsp;</td>" & vbCrLf
                        ligneHTML = ligneHTML & "<td style=""width: 123px;"">" & Trim(.Rows(i).Item("marque").ToString) & "&nbsp;</td>" & vbCrLf
                        ligneHTML = ligneHTML & "<td style=""width: 54px;"">" & Trim(.Rows(i).Item("mise_en_service").ToString) & "&nbsp;</td>" & vbCrLf
                        ' The article lookup works as in the CSV export: label when the type code
                        ' is found, raw code otherwise.
                        If lcl_Article.charger(.Rows(i).Item("type").ToString) = False Then
                            ligneHTML = ligneHTML & "<td style=""width: 100px;"">" & Trim(.Rows(i).Item("type").ToString) & "&nbsp;</td>" & vbCrLf
                        Else
                            ligneHTML = ligneHTML & "<td style=""width: 100px;"">" & lcl_Article.artLib & "&nbsp;</td>" & vbCrLf
                        End If
                        ligneHTML = ligneHTML & "<td style=""width: 63px;"">" & Trim(.Rows(i).Item("epreuve_dch").ToString) & "&nbsp;</td>" & vbCrLf

                        ' The observations cell is always emitted so the column count does not
                        ' depend on that checkbox; operations appear only inside it, so they are
                        ' shown only when both boxes are checked.
                        If chk_observations.Checked Then
                            If chk_operations.Checked = False Then
                                ligneHTML = ligneHTML & "<td style=""width: 255px;"">" & Trim(.Rows(i).Item("observations").ToString) & "&nbsp;</td>" & vbCrLf
                            Else
                                ' The operations text comes from extraitOperationsHTML and already
                                ' holds its own line breaks and heading.
                                ligneHTML = ligneHTML & "<td style=""width: 255px;"">" & Trim(.Rows(i).Item("observations").ToString) & extraitOperationsHTML(.Rows(i).Item("id_l_invent")) & "&nbsp;</td>" & vbCrLf
                            End If
                        Else
                            ligneHTML = ligneHTML & "<td style=""width: 255px;"">" & "&nbsp;</td>" & vbCrLf
                        End If

                        ' Unlike the observations cell, the bar code cell exists only when its box
                        ' is checked, so the row has one cell fewer when it is unchecked.
                        If chk_codebarre.Checked Then ligneHTML = ligneHTML & "<td style=""width: 154px;"">" & Trim(.Rows(i).Item("cbar").ToString) & "&nbsp;</td>" & vbCrLf

                        ligneHTML = ligneHTML & "</tr>" & vbCrLf

                        blocLigne = blocLigne + ligneHTML
                    Next
                End If
            End With


            lcl_dataset.Clear()

            ' The marker must appear in the template exactly as written, with one space between
            ' the tags; if it does not, the template is written without rows.
            htmlCode = Replace(htmlCode, "<BLOCLIGNE> </BLOCLIGNE>", blocLigne)

            ' Write rather than WriteLine is used because the template already carries its own
            ' line structure.
            fichierHTML.Write(htmlCode)

            fichierHTML.Close()

            Smtp1.Server = "mail.sender.example"
            ' The mail account is read from the settings (app.config), not written in the code.
            Smtp1.UserName = System.Configuration.ConfigurationManager.AppSettings("smtpUserName")
            Smtp1.Password = System.Configuration.ConfigurationManager.AppSettings("smtpPassword")
            Smtp1.To = fld_email.Text()
            Smtp1.From = "agence@sender.example"
            Smtp1.Subject = "Exemple Services - Envoi de votre rapport de visite"
            Smtp1.MessageText = "Envoi du rapport " + Trim(lcl_Dossier.codeClient) + "-" + Trim(lcl_Dossier.codeAdresse) + " " + Trim(lcl_Dossier.codeMetier) + vbCrLf
            Smtp1.MessageText = Smtp1.MessageText + " Adresse d'intervention (" + lcl_Adresse.codeAdresse + ") : " & lcl_Adresse.raisonSociale & " " & lcl_Adresse.adresse1 & "-" & lcl_Adresse.adresse2 & " " & lcl_Adresse.codePostal & " " & lcl_Adresse.ville + vbCrLf
            Smtp1.MessageText = Smtp1.MessageText + lcl_Adresse.raisonSociale2 + " " + lcl_Adresse.siteWeb
            Smtp1.Timeout = 5
            ' The HTML file is attached to a mail whose subject and body are the same as for the
            ' CSV report.
            Smtp1.Attachments = repertoire + "\rapport.html"
            Smtp1.Send()
            MessageBox.Show("Message envoyé")

            '##########################################
            ' enregistrement de  l'action de l'envoi 
            '##########################################
            Dim servEnrLogAction As clsServLogAction
            servEnrLogAction = New clsServLogAction
            ' Same "SEND-RAP" record as for the CSV export, so sending both formats logs two
            ' actions.
            servEnrLogAction.sendLogAction(lcl_Dossier.codeClient, lcl_Dossier.codeAdresse, lcl_Dossier.codeMetier, "SEND-RAP", Me.fld_email.Text)


            Cursor.Current = Cursors.Default

        Catch ex As Exception
            Cursor.Current = Cursors.Default
            fichierHTML.Close()
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' HTML counterpart of extraitOperations: it returns a heading followed by the article labels
    ''' separated by &lt;br&gt;, or an empty string when the item has no intervention rows or the
    ''' query fails.
    ''' </summary>
    Private Function extraitOperationsHTML(ByVal idLInvent As Long) As String
        Dim clsArticle As clsArticle
        Dim lcl_sqlcommand As SqlCeCommand
        Dim lcl_dataset As DataSet
        Dim i As Long
        Dim strTemp As String
        Dim sql As String


        '#####################
        ' initialisations
        '#####################
        clsArticle = New clsArticle
        lcl_dataset = New DataSet
        lcl_sqlcommand = dbShared.CreateCommand

        strTemp = ""
        Try
            sql = "select * from intervention where id_l_invent=" & idLInvent
            lcl_sqlcommand.CommandText = sql
            Dim sqlAdapter As New SqlCeDataAdapter(lcl_sqlcommand)
            sqlAdapter.Fill(lcl_dataset)

            With lcl_dataset.Tables(0)
                If lcl_dataset.Tables(0).Rows.Count > 0 Then
                    ' The heading is added only when at least one intervention row exists, even if
                    ' none of its codes matches an article.
                    strTemp = "<br>Opérations/Pièces détachées :<br>"
                    For i = 0 To .Rows.Count - 1
                        If clsArticle.charger(.Rows(i).Item("art_code").ToString) = True Then
                            strTemp = strTemp & clsArticle.artLib
                            ' The separator is skipped for the last row by index, not by matched
                            ' labels; with three rows all matched the result is the heading then
                            ' "L1<br>L2<br>L3", and if the last code does not match, the text ends
                            ' with "<br>".
                            If i <> .Rows.Count - 1 Then
                                strTemp = strTemp & "<br>"
                            End If
                        End If
                    Next
                End If
            End With


            lcl_dataset.Clear()
            extraitOperationsHTML = strTemp

        Catch ex As Exception
            ' On failure the observations cell keeps its observations text and gets no operations
            ' part.
            extraitOperationsHTML = ""
        End Try
    End Function



End Class
