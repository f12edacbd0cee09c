''' <summary>
''' Lets the user pick a client and address, tick trades in a list, and load each trade's equipment
''' file from the server into the local SQL CE database. Before loading, web services check that the
''' client account is not blocked and not locked by another device. afficher stores the calling form
''' and its filter, fills the lists through init_, and shows the form. Button2 runs
''' telechargerDossierClient once per checked trade, then reloads the caller's grid with that
''' filter. Button3 fetches one client and its addresses by code. Each download saves gzip bytes
''' beside the executable, decompresses them, reads the XML into a DataSet shaped by the local
''' table, and inserts through a data adapter whose RowUpdated handler counts rows in the shared
''' nb_rows.
''' </summary>
Public Class frm_AddDossier

    ''' <summary>
    ''' Calling form and its filter. Each early exit, and Button2 after its loop, calls
    ''' frmAppelante_.grid_dossiers_charge(critere_), so afficher must run before either is used.
    ''' </summary>
    Public frmAppelante_ As frm_Dossiers
    Public critere_ As String

    ''' <summary>
    ''' Ends the whole application, not just this form. The shared connection is closed after the
    ''' form and before Application.Exit.
    ''' </summary>
    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        'quitter
        Me.Close()
        dbShared.Close()
        Application.Exit()
    End Sub

    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
        'retour
        Me.Close()
    End Sub

    ''' <summary>
    ''' Fills the client combo with "name (code)" and the code as value, and fills the trade list
    ''' with "label:code". telechargerDossierClient splits that text on ':' to get the code back.
    ''' DropDownList styles allow only listed entries. Called again after a purge.
    ''' </summary>
    Public Sub init_()
        populateComboBox(lst_Client, "select rtrim(pcf_rs)+' ('+rtrim(pcf_code)+')' as laffichage, pcf_code as lavaleur from tiers order by pcf_rs")
        lst_Client.DropDownStyle = ComboBoxStyle.DropDownList
        lst_Adresse.DropDownStyle = ComboBoxStyle.DropDownList
        populateListView(lst_metier, "select rtrim(libelle_metier)+':'+rtrim(code_metier) as laffichage, code_metier as lavaleur from metiers order by code_metier")
    End Sub

    ''' <summary>
    ''' frmAppelante is kept for the grid refresh that follows downloads or refusals.
    ''' </summary>
    Public Sub afficher(ByRef frmAppelante As frm_Dossiers, ByVal critere As String)
        frmAppelante_ = frmAppelante
        critere_ = critere
        init_()
        Me.Show()
    End Sub

    ''' <summary>
    ''' itmetier is a trade list item's text, e.g. "label:PLB". Logs START, refuses if the account
    ''' is blocked or locked, downloads and inserts the equipment rows, and records a PENDING
    ''' dossiertech row. Only then does it lock the client for this device, update the address's
    ''' verified-equipment status, stamp majdossiers and log SUCCESS. A failure in the main block
    ''' logs and returns before the lock.
    ''' </summary>
    Public Sub telechargerDossierClient(ByVal itmetier As String)

        Dim arrMetier() As String

        Dim itDS As New DataSet
        Dim itCmd As SqlServerCe.SqlCeCommand = dbShared.CreateCommand
        Dim da As New SqlServerCe.SqlCeDataAdapter

        ' répertoire ou sera enregistré le fichier XML
        Dim PathChk As String = _
            System.IO.Path.GetDirectoryName( _
            System.Reflection.Assembly.GetExecutingAssembly().Location)
        ' Used to find the downloaded .gz file in the executable's folder.
        Dim di As New System.IO.DirectoryInfo(PathChk)

        Try

            Dim mdlogaction As New clsServLogAction

            ' arrMetier(1) is the trade code. The value "TOUS" selects every trade.
            arrMetier = Split(itmetier, ":")

            Cursor.Current = Cursors.WaitCursor

            ' The address combo's value is always 0, so the address code is the first three
            ' characters of its display text, which starts with adr_numero. For example,
            ' "012:(Home) ..." gives "012". Text shorter than three characters throws and is
            ' handled by the outer Catch.
            lbl_codeAdresse.Text = lst_Adresse.Text.Substring(0, 3)

            mdlogaction.sendLogAction(lbl_CodeClient.Text, lbl_codeAdresse.Text, arrMetier(1), "GET-DOSSIER", "START")

            '----------------------------------------------------

            Dim isBlockedws As New servIsBlocked.isBlocked

            ' Each web service proxy gets its own credential cache holding Basic credentials for
            ' that proxy's URL.
            Dim myCred As New System.Net.NetworkCredential(login, password)
            Dim myCache = New System.Net.CredentialCache()
            myCache.Add(New System.Uri(isBlockedws.Url), "Basic", myCred)
            isBlockedws.Credentials = myCache

            ' A blocked account is logged as BLOCK-COMPTA. The form then reloads the caller's
            ' grid, closes and returns, with no lock and no dossiertech row.
            If isBlockedws.doIsBlocked(Trim(lbl_CodeClient.Text), getIMEI) Then
                mdlogaction.sendLogAction(lbl_CodeClient.Text, lbl_codeAdresse.Text, arrMetier(1), "GET-DOSSIER", "BLOCK-COMPTA")
                Cursor.Current = Cursors.Default
                MsgBox("Dossier non disponible : Compte client bloqué en compta.")
                frmAppelante_.grid_dossiers_charge(critere_)
                Me.Close()
                Exit Sub
            End If
            '----------------------------------------------------

            Dim lockCustomerws As New servLockCustomer.lockCustomer

            Dim myCred2 As New System.Net.NetworkCredential(login, password)
            Dim myCache2 = New System.Net.CredentialCache()
            myCache2.Add(New System.Uri(lockCustomerws.Url), "Basic", myCred2)
            lockCustomerws.Credentials = myCache2

            Dim infoLock As String = ""
            ' For all trades the lock check uses scope "*". For one trade, both the all-trades
            ' lock "TOUS" and that trade's own lock must be free.
            If Trim(arrMetier(1)) = "TOUS" Then

                '----------------------------------------------------

                If Not lockCustomerws.doLockCustomer("ISNOTLOCKED", Trim(lbl_CodeClient.Text), Trim(lbl_codeAdresse.Text), _
                                                     getIMEI, infoLock, "*") Then

                    mdlogaction.sendLogAction(lbl_CodeClient.Text, lbl_codeAdresse.Text, arrMetier(1), "GET-DOSSIER", "BLOCK-PDA")

                    Cursor.Current = Cursors.Default
                    MsgBox("Dossier non disponible : verrou existant (" & infoLock & ")")
                    frmAppelante_.grid_dossiers_charge(critere_)
                    Me.Close()
                    Exit Sub
                End If
                '----------------------------------------------------

            Else
                '----------------------------------------------------

                If Not (lockCustomerws.doLockCustomer("ISNOTLOCKED", Trim(lbl_CodeClient.Text), Trim(lbl_codeAdresse.Text), _
                                                     getIMEI, infoLock, "TOUS") And _
                        lockCustomerws.doLockCustomer("ISNOTLOCKED", Trim(lbl_CodeClient.Text), Trim(lbl_codeAdresse.Text), _
                                                     getIMEI, infoLock, Trim(arrMetier(1)))) Then

                    mdlogaction.sendLogAction(lbl_CodeClient.Text, lbl_codeAdresse.Text, arrMetier(1), "GET-DOSSIER", "BLOCK-PDA")

                    Cursor.Current = Cursors.Default
                    MsgBox("Dossier non disponible : verrou existant (" & infoLock & ")")
                    frmAppelante_.grid_dossiers_charge(critere_)
                    Me.Close()
                    Exit Sub
                End If
                '----------------------------------------------------

            End If

            ' DoEvents lets the progress label repaint during this long synchronous run.
            lbl_Progress.Text = "Dossier disponible"
            Application.DoEvents()

            '----------------------------------------------------
            Dim addressews As New servDownload.Download

            Dim myCred3 As New System.Net.NetworkCredential(login, password)
            Dim myCache3 = New System.Net.CredentialCache()
            myCache3.Add(New System.Uri(addressews.Url), "Basic", myCred3)
            addressews.Credentials = myCache3

            Dim myM As New clsMetier

            Dim data() As Byte
            Dim sql As String

            lbl_Progress.Text = "Tentative téléchargement du dossier"
            Application.DoEvents()

            If Trim(arrMetier(1)) = "TOUS" Then

                ' Single quotes are doubled for the SQL literal, so O'Neil becomes O''Neil.
                sql = "select * from dbo.dbo_spec06_bv_l_invent where rtrim(codeclient)='" & Replace(Trim(lbl_CodeClient.Text), "'", "''") _
                        & "' and rtrim(code_adresse)='" & Replace(Trim(lbl_codeAdresse.Text), "'", "''") & "'"

            Else

                ' For one trade, getFarCode from the loaded clsMetier supplies a condition
                ' inserted verbatim into the where clause, alongside the join on article code.
                myM.charger(arrMetier(1))

                'on recupère les équipements pour l'article structural du metier
                sql = "select bv.* from dbo.dbo_spec06_bv_l_invent bv, dbo_articles art where rtrim(bv.codeclient)='" _
                    & Replace(Trim(lbl_CodeClient.Text), "'", "''") & "' and rtrim(bv.code_adresse)='" & Replace(Trim(lbl_codeAdresse.Text), "'", "''") _
                    & "' and " & myM.getFarCode & " and rtrim(bv.type)=rtrim(art.art_code)"

            End If

            ' The server-side file path includes the device's getIMEI value, so each device writes
            ' to its own folder. The returned bytes are the compressed result.
            data = addressews.DownloadFile("e:\belvozo\Download\" + getIMEI() + "\dossier_client.txt", sql, getIMEI())

            'sauvegarde du fichier 
            Dim strm As New System.IO.FileStream(PathChk + "\dossier_client.txt.gz", IO.FileMode.Create)
            strm.Write(data, 0, data.Length)
            strm.Close()

            lbl_Progress.Text = "Fin téléchargement dossier"
            Application.DoEvents()

            'decompresser le fichier telecharger
            Dim aryFi2 As IO.FileInfo() = di.GetFiles("dossier_client.txt.gz")
            Dim fi2 As IO.FileInfo
            For Each fi2 In aryFi2
                Decompress(fi2)
            Next

            lbl_Progress.Text = "Traitement Dossier client"
            Application.DoEvents()

            ' If no text file appeared, no equipment rows are inserted, but the dossiertech row
            ' and the lock still follow.
            If IO.File.Exists(PathChk + "\dossier_client.txt") = True Then
                sql = "select * from bvlinvent"
                Dim cmd As New SqlServerCe.SqlCeCommand()
                cmd = dbShared.CreateCommand
                cmd.CommandText = sql
                da = New SqlServerCe.SqlCeDataAdapter(cmd)

                ' This first Fill gives Tables(0) the bvlinvent columns, so ReadXml maps the XML
                ' onto them.
                da.Fill(itDS)

                lbl_Progress.Text = "Chargement xml"
                Application.DoEvents()

                Dim xdoc As New System.Xml.XmlDocument
                Dim sb As New System.Text.StringBuilder
                Try
                    ' ReadXml on the next line reads dossier_clientN.txt, so that file must exist
                    ' once updateBigFile returns.
                    FileSpecific.updateBigFile(PathChk)

                    itDS.Tables(0).ReadXml(PathChk + "\dossier_clientN.txt")

                    da.Fill(itDS)
                    ' The adapter has only a select command. The builder derives the insert
                    ' command Update needs from "select * from bvlinvent".
                    Dim cb As New SqlServerCe.SqlCeCommandBuilder(da)
                    cb.GetInsertCommand()

                Catch ex As Exception
                    MsgBox(ex.Message)
                    ' The dossier is not loaded: the outer handler logs the failure and stops.
                    Throw
                Finally

                End Try

                lbl_Progress.Text = "Lancement insertion"
                Application.DoEvents()

                ' nb_rows is shared with OnRowUpdated and is reset so the progress count starts at
                ' zero for each trade.
                nb_rows = 0

                ' The handler is attached only around Update. Otherwise repeated calls for several
                ' trades would stack handlers and count each row more than once.
                AddHandler da.RowUpdated, AddressOf OnRowUpdated
                da.Update(itDS)
                RemoveHandler da.RowUpdated, AddressOf OnRowUpdated

                ' Only the text file is removed. The .gz is overwritten on the next download.
                IO.File.Delete(PathChk + "\dossier_client.txt")
            End If


            'insertion matin
            itCmd.CommandText = "insert into dossiertech (codeclient,code_adresse,statut_dossier,date_statut,code_metier,code_docref,installationbonfonctionnement,installationconforme) values ('" _
                & Replace(Trim(lbl_CodeClient.Text), "'", "''") & "','" & Replace(Trim(lbl_codeAdresse.Text), "'", "''") & "','PENDING','" & Format(Now, "yyyy-MM-dd HH:mm:ss") & "','" & Replace(Trim(arrMetier(1)), "'", "''") & "','',1,1)"
            ' Records a PENDING dossier for this client, address and trade, stamped with the
            ' current time as yyyy-MM-dd HH:mm:ss.
            itCmd.ExecuteNonQuery()

            '----------------------------------------------------

        Catch ex As Exception

            ' Logs the first 30 characters of the error, with trade "*".
            Dim mdlogaction As New clsServLogAction

            mdlogaction.sendLogAction(lbl_CodeClient.Text, lbl_codeAdresse.Text, "*", "GET-DOSSIER", Microsoft.VisualBasic.Left(ex.Message, 30))

            Cursor.Current = Cursors.Default
            MessageBox.Show(ex.Message)
            ' Nothing was loaded: the client is not locked, and neither the date nor a success is
            ' recorded.
            Exit Sub

        Finally

        End Try

        'locker le client en PDA pour que tout le monde puisse accéder
        'mais dans ce cas ne pas oublier l'unlock lors de la synchro matinale (unlock all)

        Dim infoLock2 As String = ""

        ' Errors from the LOCK call are swallowed, so a failed lock still lets the method finish
        ' and log SUCCESS.
        Try
            Dim lockCustomerws As New servLockCustomer.lockCustomer

            Dim myCred2 As New System.Net.NetworkCredential(login, password)
            Dim myCache2 = New System.Net.CredentialCache()
            myCache2.Add(New System.Uri(lockCustomerws.Url), "Basic", myCred2)
            lockCustomerws.Credentials = myCache2

            lockCustomerws.doLockCustomer("LOCK", Trim(lbl_CodeClient.Text), Trim(lbl_codeAdresse.Text), _
                                                    getIMEI, infoLock2, Trim(arrMetier(1)))
        Catch ex2 As Exception

        Finally

        End Try

        Try

            'si aucun metier
            Dim adr As New clsAdresse
            ' The status is updated only when charger finds the client's address.
            If adr.charger(Trim(lbl_CodeClient.Text), Trim(lbl_codeAdresse.Text)) Then
                adr.updateStatutVerifieMateriels(Trim(arrMetier(1)))
            End If
        Catch ex3 As Exception

        End Try

        ' majdossiers keeps the time of the last dossier download.
        itCmd.CommandText = "update paramtech set majdossiers='" & Format(Now, "yyyy-MM-dd HH:mm:ss") & "' where id_param=1"
        itCmd.ExecuteNonQuery()

        lbl_Progress.Text = "Idle"


        Try

            Dim mdlogaction As New clsServLogAction

            ' A logging failure here is ignored so it cannot undo a completed download.
            mdlogaction.sendLogAction(lbl_CodeClient.Text, lbl_codeAdresse.Text, arrMetier(1), "GET-DOSSIER", "SUCCESS")
        Catch ex4 As Exception

        End Try

        Application.DoEvents()

        Cursor.Current = Cursors.Default

        Exit Sub

    End Sub

    ''' <summary>
    ''' Each checked trade is downloaded in list order. Failures are reported inside
    ''' telechargerDossierClient, so the loop continues to the next trade.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        Dim itItem As New ListViewItem
        Dim myEnumerator As System.Collections.IEnumerator = Me.lst_metier.Items.GetEnumerator()

        While (myEnumerator.MoveNext())

            itItem = CType(myEnumerator.Current, ListViewItem)
            If itItem.Checked Then
                telechargerDossierClient(itItem.Text)
            End If

        End While
        frmAppelante_.grid_dossiers_charge(critere_)
        Me.Close()

    End Sub

    ''' <summary>
    ''' Runs once per row the adapter sends. The label shows the running count, and DoEvents lets it
    ''' repaint.
    ''' </summary>
    Public Sub OnRowUpdated(ByVal sender As Object, ByVal args As _
    System.Data.SqlServerCe.SqlCeRowUpdatedEventArgs)

        nb_rows = nb_rows + 1

        lbl_Progress.Text = "Lancement insertion..." & nb_rows
        Application.DoEvents()

    End Sub

    ''' <summary>
    ''' Null titles and second names are replaced with '' first, so the string built below is not
    ''' NULL for those addresses. Each address is listed with value 0, so telechargerDossierClient
    ''' takes the address code from the display text.
    ''' </summary>
    Private Sub lst_Client_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lst_Client.SelectedIndexChanged

        Cursor.Current = Cursors.WaitCursor
        Dim mycmd As SqlServerCe.SqlCeCommand = dbShared.CreateCommand

        mycmd.CommandText = "update adresses set adr_rs2='' where adr_rs2 is null"
        mycmd.ExecuteNonQuery()

        mycmd.CommandText = "update adresses set adr_title='' where adr_title is null"
        mycmd.ExecuteNonQuery()

        lbl_CodeClient.Text = lst_Client.SelectedValue.ToString
        populateComboBox(lst_Adresse, "select rtrim(adr_numero)+':('+rtrim(adr_title)+') '+rtrim(adr_rs2)+'-'+rtrim(adr_cp)+' '+rtrim(adr_ville) as laffichage, 0 as lavaleur from adresses where rtrim(adr_code)='" & Replace(lst_Client.SelectedValue.ToString, "'", "''") & "'")
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Downloads one client and its addresses by code, replaces the local rows, then stamps majbase
    ''' and reloads the client combo.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click

        Dim itClientDS As New DataSet
        Dim itCmd As SqlServerCe.SqlCeCommand = dbShared.CreateCommand
        Dim da As New SqlServerCe.SqlCeDataAdapter

        ' répertoire ou sera enregistré le fichier XML
        Dim PathChk As String = _
            System.IO.Path.GetDirectoryName( _
            System.Reflection.Assembly.GetExecutingAssembly().Location)
        Dim di As New System.IO.DirectoryInfo(PathChk)

        'download du tiers
        '-----------------
        Dim mdlogaction As New clsServLogAction
        Dim lecodeclient As String = ""

        Try
            ' InputBox returns "" on cancel, and blank input does nothing.
            lecodeclient = InputBox("Veuillez saisir le code client à télécharger")
            If Not Trim(lecodeclient) = "" Then

                Cursor.Current = Cursors.WaitCursor

                mdlogaction.sendLogAction(lecodeclient, "", "", "GET-CLIENT", "START")
                '----------------------------------------------------

                Dim tiersws As New servDownload.Download

                Dim myCred As New System.Net.NetworkCredential(login, password)
                Dim myCache = New System.Net.CredentialCache()
                myCache.Add(New System.Uri(tiersws.Url), "Basic", myCred)
                tiersws.Credentials = myCache

                lbl_Progress.Text = "Tentative téléchargement du tiers"
                Application.DoEvents()
                Dim sql As String
                'récupération données tiers 
                Dim data() As Byte
                sql = "select pcf_code,pcf_rs,pcf_rue,pcf_comp,pcf_cp,pcf_ville,pcf_tel1,pcf_tel2,pcf_fax,pcf_email," _
                    & "xxx_41r4,xxx_45r5,xxx_42dr4,xxx_46dr5,xxx_44dq4,xxx_48dq5,pcf_dtcree,pcf_dtmaj from dbo.dbo_TIERS where rtrim(pcf_code)='" & Replace(Trim(lecodeclient), "'", "''") & "'"

                data = tiersws.DownloadFile("e:\belvozo\Download\" + getIMEI() + "\tiers.txt", sql, getIMEI())

                'sauvegarde du fichier 
                Dim strm As New System.IO.FileStream(PathChk + "\tiers.txt.gz", IO.FileMode.Create)
                strm.Write(data, 0, data.Length)
                strm.Close()

                lbl_Progress.Text = "Fin téléchargement tiers"
                Application.DoEvents()

                '---------------------

                lbl_Progress.Text = "Tentative téléchargement adresses du tiers"
                Application.DoEvents()

                sql = "select adr_tbl,adr_code,adr_numero,adr_rs,adr_rue,adr_comp,adr_cp,adr_ville,adr_tel1,adr_tel2,adr_fax,adr_email,adr_title," _
                    & "adr_rs2,adr_url,adr_memo from dbo.dbo_ADRESSES where rtrim(adr_tbl)='PCF' and adr_npai=0 and rtrim(adr_code)='" & Replace(Trim(lecodeclient), "'", "''") & "'"

                data = tiersws.DownloadFile("e:\belvozo\Download\" + getIMEI() + "\adresses.txt", sql, getIMEI())

                'sauvegarde du fichier 
                Dim strm2 As New System.IO.FileStream(PathChk + "\adresses.txt.gz", IO.FileMode.Create)
                strm2.Write(data, 0, data.Length)
                strm2.Close()

                'supprimer client et adresses du pda, une fois les deux fichiers reçus
                itCmd.CommandText = "delete from tiers where rtrim(pcf_code)='" & Replace(Trim(lecodeclient), "'", "''") & "'"
                itCmd.ExecuteNonQuery()

                itCmd.CommandText = "delete from adresses where rtrim(adr_code)='" & Replace(Trim(lecodeclient), "'", "''") & "'"
                itCmd.ExecuteNonQuery()

                lbl_Progress.Text = "Fin téléchargement adresses du tiers"
                Application.DoEvents()

                'decompresser le fichier telecharger
                Dim aryFi2 As IO.FileInfo() = di.GetFiles("tiers.txt.gz")
                Dim fi2 As IO.FileInfo
                For Each fi2 In aryFi2
                    Decompress(fi2)
                Next

                Dim aryFi3 As IO.FileInfo() = di.GetFiles("adresses.txt.gz")
                Dim fi3 As IO.FileInfo
                For Each fi3 In aryFi3
                    Decompress(fi3)
                Next

                lbl_Progress.Text = "Traitement du tiers"
                Application.DoEvents()

                If IO.File.Exists(PathChk + "\tiers.txt") = True Then
                    sql = "select * from tiers"
                    Dim cmd As New SqlServerCe.SqlCeCommand()
                    cmd = dbShared.CreateCommand
                    cmd.CommandText = sql
                    da = New SqlServerCe.SqlCeDataAdapter(cmd)


                    ' itClientDS serves both the tiers pass and the adresses pass. Each pass fills
                    ' it from its own table before reading XML into Tables(0).
                    da.Fill(itClientDS)


                    '----- lancement insert XML : Tiers -----
                    '----------------------------------------

                    ' lire le fichier via Dataset :
                    lbl_Progress.Text = "TRS : Chargement xml"
                    Application.DoEvents()
                    itClientDS.Tables(0).ReadXml(PathChk + "\tiers.txt")
                    da.Fill(itClientDS)
                    Dim cb As New SqlServerCe.SqlCeCommandBuilder(da)
                    cb.GetInsertCommand()

                    lbl_Progress.Text = "TRS : Lancement insertion"
                    Application.DoEvents()

                    ' mettre à jour la BD :
                    ' insérer les enregistrements dans la table
                    nb_rows = 0
                    ' This Update has no RowUpdated handler, so the label does not count tiers
                    ' rows.
                    nb_rows_total = itClientDS.Tables(0).Rows.Count
                    da.Update(itClientDS)

                    ' Unlike the dossier download, both the text and .gz files are removed here.
                    IO.File.Delete(PathChk + "\tiers.txt")
                    IO.File.Delete(PathChk + "\tiers.txt.gz")

                End If

                lbl_Progress.Text = "Traitement des adresses"
                Application.DoEvents()


                If IO.File.Exists(PathChk + "\adresses.txt") = True Then
                    sql = "select * from adresses"
                    Dim cmd As New SqlServerCe.SqlCeCommand()
                    cmd = dbShared.CreateCommand
                    cmd.CommandText = sql
                    da = New SqlServerCe.SqlCeDataAdapter(cmd)


                    ' Fill without a table name targets the same default DataTable used by the
                    ' tiers pass.
                    da.Fill(itClientDS)

                    '----- lancement insert XML : Adresses -----
                    '-------------------------------------------
                    lbl_Progress.Text = "ADR : Chargement xml"
                    Application.DoEvents()
                    itClientDS.Tables(0).ReadXml(PathChk + "\adresses.txt")
                    da.Fill(itClientDS)
                    Dim cb As New SqlServerCe.SqlCeCommandBuilder(da)
                    cb.GetInsertCommand()

                    lbl_Progress.Text = "ADR : Lancement insertion"
                    Application.DoEvents()

                    ' mettre à jour la BD :
                    ' insérer les enregistrements dans la table
                    nb_rows = 0
                    nb_rows_total = itClientDS.Tables(0).Rows.Count
                    ' Attached only around this Update, as in telechargerDossierClient.
                    AddHandler da.RowUpdated, AddressOf OnRowUpdated
                    da.Update(itClientDS)
                    RemoveHandler da.RowUpdated, AddressOf OnRowUpdated

                    IO.File.Delete(PathChk + "\adresses.txt")
                    IO.File.Delete(PathChk + "\adresses.txt.gz")

                End If

                itClientDS.Dispose()
                da.Dispose()

                ' majbase keeps the time of the last client download.
                itCmd.CommandText = "update paramtech set majbase='" & Format(Now, "yyyy-MM-dd HH:mm:ss") & "' where id_param=1"
                itCmd.ExecuteNonQuery()

                lbl_Progress.Text = "Idle"
                Application.DoEvents()

                ' Refilled so the newly downloaded client appears in the combo.
                populateComboBox(lst_Client, "select rtrim(pcf_rs)+' ('+rtrim(pcf_code)+')' as laffichage, pcf_code as lavaleur from tiers order by pcf_rs")

                mdlogaction.sendLogAction(lecodeclient, "", "", "GET-CLIENT", "SUCCESS")

                Cursor.Current = Cursors.Default

                MsgBox("Terminé")
            End If


        Catch ex As Exception

            ' lecodeclient may still be "" if the InputBox itself failed.
            mdlogaction.sendLogAction(lecodeclient, "", "", "GET-CLIENT", Microsoft.VisualBasic.Left(ex.Message, 30))

            Cursor.Current = Cursors.Default
            MessageBox.Show(ex.Message)
        Finally

        End Try


    End Sub

    ''' <summary>
    ''' Runs purgeTiersEtAdresses only after a Yes, then init_ reloads the lists.
    ''' </summary>
    Private Sub MenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem4.Click
        'purge
        If MsgBox("Etes-vous sûr de vouloir purger les clients et adresses inutilisés ?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            purgeTiersEtAdresses()
            init_()
        End If
    End Sub
End Class
