''' <summary>
''' Main screen of the handheld client. It shows the terminal identifier, the last refresh dates
''' stored in paramtech and the number of dossiers per status, all read from the local SQL Server CE
''' database through the shared dbShared connection. The constructor fills these labels once;
''' initBases refreshes them after reloading the reference tables. initBases works in a fixed order:
''' download each gzipped table dump from the download web service, decompress every .gz file in the
''' program folder, then purge and reload each local table whose .txt file is present, and finally
''' stamp paramtech.majbase. Other handlers open frm_Dossiers with a status filter, upload a copy of
''' the database file to the upload service, set Program.wifiSiege, or send log actions through
''' clsServLogAction.
''' </summary>
Public Class frm_Main

    ''' <summary>
    ''' Public counter that initBases resets to zero before each table stage.
    ''' </summary>
    Public nb_inserted As Long

    ''' <summary>
    ''' Closing the form first and then the shared connection means nothing on this form uses
    ''' dbShared after it is closed; Application.Exit then ends the message loop.
    ''' </summary>
    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        Me.Close()
        dbShared.Close()
        Application.Exit()
    End Sub

    ''' <summary>
    ''' The label setup and the database read must come after InitializeComponent, because the
    ''' labels do not exist before that call.
    ''' </summary>
    Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' The terminal identifier shown here is the same value getIMEI supplies to the web service
        ' calls in initBases and in the backup upload.
        Me.lbl_IdTerminal.Text = getIMEI()
        ' Stretches the application name label to the full usable screen width, whatever the
        ' device resolution.
        Me.lbl_AppName.Width = Screen.PrimaryScreen.WorkingArea.Width
        ' Runs against dbShared, so the shared connection must already be open when the form is
        ' built. Errors are shown in a message box instead of stopping construction.
        Me.retrieveParamAndCount()
        ' A device clock reading year 2010 is taken as a sign that the date was never set, and the
        ' user is asked to correct it. Any other year passes without a warning.
        If Year(Now) = 2010 Then
            MsgBox("Attention, la date et l'heure de votre pda semblent incorrectes. Merci de corriger")
        End If

    End Sub

    Private Sub MenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The wait cursor is set before the long database work and reset afterwards. It is not
        ' reset if populateDatabase throws.
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        populateDatabase()

        System.Windows.Forms.Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Fills the three date labels from the single paramtech row with id_param=1, then fills the
    ''' per-status counters and the total from dossiertech. Any exception is shown in a message box,
    ''' and the labels already set keep their values.
    ''' </summary>
    Public Sub retrieveParamAndCount()
        Try
            Dim nb_dossiers As Long
            nb_dossiers = 0
            Dim d_datas As New DataSet
            Dim sql As String
            ' The code reads Rows(0) without checking. If no paramtech row has id_param=1, that
            ' access throws, and the catch below shows the message.
            sql = "select * from paramtech where id_param=1"
            Dim cmd As SqlServerCe.SqlCeCommand
            cmd = dbShared.CreateCommand
            cmd.CommandText = sql
            Dim da As New SqlServerCe.SqlCeDataAdapter(cmd)
            da.Fill(d_datas)

            ' The columns majbase, majdossiers and majrenvoiverif are shown as returned by
            ' ToString. A NULL column shows as an empty label.
            With d_datas.Tables(0)
                lbl_DateBases.Text = .Rows(0).Item("majbase").ToString
                lbl_DateDossiers.Text = .Rows(0).Item("majdossiers").ToString
                lbl_DateVerif.Text = .Rows(0).Item("majrenvoiverif").ToString

            End With
            ' A single grouped query gives one row per distinct statut_dossier value. Its count
            ' column is nbstatut and the status itself is aliased sd.
            sql = "select statut_dossier as sd, count(statut_dossier) as nbstatut from dossiertech group by statut_dossier"
            cmd.CommandText = sql
            da = New SqlServerCe.SqlCeDataAdapter(cmd)
            d_datas = New DataSet
            da.Fill(d_datas)
            Dim statut As String
            ' The counters are reset to "0" first, because a status with no dossiers returns no
            ' row from the grouped query and would otherwise keep its previous value.
            lbl_NbNonOuverts.Text = "0"
            lbl_NbOuverts.Text = "0"
            lbl_Valides.Text = "0"
            ' The loop runs zero times on an empty dossiertech, which leaves every counter at "0"
            ' and the total at 0.
            For i = 0 To d_datas.Tables(0).Rows.Count - 1
                With d_datas.Tables(0)
                    statut = .Rows(i).Item("sd").ToString
                    ' Trim lets a status stored with trailing spaces still match. The comparison
                    ' is case-sensitive, so "pending" would not be counted in lbl_NbNonOuverts.
                    If Trim(statut) = "PENDING" Then
                        lbl_NbNonOuverts.Text = .Rows(i).Item("nbstatut").ToString
                    End If
                    If Trim(statut) = "OPENED" Then
                        lbl_NbOuverts.Text = .Rows(i).Item("nbstatut").ToString
                    End If
                    If Trim(statut) = "VALIDATED" Then
                        lbl_Valides.Text = .Rows(i).Item("nbstatut").ToString
                    End If
                    ' The total adds up every status group, including statuses other than the
                    ' three shown. Example: PENDING 3, OPENED 2, VALIDATED 5 and one other status
                    ' with 1 gives a total of 11, while the three labels still add up to 10.
                    nb_dossiers = nb_dossiers + .Rows(i).Item("nbstatut")
                End With
            Next
            lbl_NbDossiers.Text = nb_dossiers.ToString
            ' DoEvents lets the updated labels repaint right away, since the caller may keep the
            ' UI thread busy afterwards (initBases, for one).
            System.Windows.Forms.Application.DoEvents()
        Catch ex As SqlServerCe.SqlCeException
            ' SQL CE errors and all other errors are handled the same way, by showing only the
            ' message text.
            System.Windows.Forms.MessageBox.Show(ex.Message)
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message)
        Finally

        End Try

    End Sub

    Private Sub Label7_ParentChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label7.ParentChanged

    End Sub

    Private Sub MenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' Each click builds a new frm_Dossiers and passes the status filter and this form to
        ' afficherDossiers.
        Dim MyFrm As New frm_Dossiers
        Cursor.Current = Cursors.WaitCursor
        MyFrm.afficherDossiers("PENDING", Me)

        Cursor.Current = Cursors.Default

    End Sub

    Private Sub MenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim MyFrm As New frm_Dossiers
        Cursor.Current = Cursors.WaitCursor
        MyFrm.afficherDossiers("OPENED", Me)
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub MenuItem9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim MyFrm As New frm_Dossiers
        Cursor.Current = Cursors.WaitCursor
        frm_Dossiers.afficherDossiers("VALIDATED", Me)
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' The menu item and the link label both start the same full reload of the reference tables.
    ''' </summary>
    Private Sub MenuItem10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem10.Click
        initBases()
    End Sub
    Private Sub LinkLabel1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LinkLabel1.Click
        initBases()
    End Sub
    ''' <summary>
    ''' Reloads every reference table from the server in three phases: download all the dumps,
    ''' decompress, then purge and insert table by table. It stamps majbase and refreshes the labels
    ''' only if every step succeeds. On any exception it logs the first 30 characters of the message
    ''' and shows it. Tables already purged or reloaded before the failure stay as they are.
    ''' </summary>
    Public Sub initBases()
        Try
            Dim fs As System.IO.FileStream
            Dim cmd As SqlServerCe.SqlCeCommand
            Dim da As New SqlServerCe.SqlCeDataAdapter
            Dim ds As New DataSet
            Dim sb_datas As SqlServerCe.SqlCeCommandBuilder
            cmd = dbShared.CreateCommand

            Dim sql As String
            Dim path As String
            ' All downloaded and decompressed files live in the folder of the running executable,
            ' and later stages find them by this same path.
            path = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location)

            Dim dir As New System.IO.DirectoryInfo(path)

            Dim logAction As clsServLogAction
            Dim logActionEnd As clsServLogAction
            logAction = New clsServLogAction
            logActionEnd = New clsServLogAction
            Cursor.Current = Cursors.WaitCursor
            ' A START log action is sent before any download. The matching END-SUCCESS, or the
            ' truncated error text, is sent at the end or in the catch.
            logAction.sendLogAction("", "", "", "INIT-BASES", "START")
            '------------------------------------------------
            ' telechargement des fichiers GZIP + decompression
            '------------------------------------------------
            Dim Serv As New servDownload.Download
            ' login and password are sent with Basic authentication, registered only for the
            ' service URL, so the credential cache applies them to requests to that address.
            Dim myCred As New System.Net.NetworkCredential(login, password)
            Dim myCache As New System.Net.CredentialCache

            ' new Uri throws if Serv.Url is not a valid absolute URI, and the catch block then
            ' reports the error.
            myCache.Add(New Uri(Serv.Url), "Basic", myCred)
            Serv.Credentials = myCache
            Dim data As Byte()
            '==================================================
            ' TELECHARGEMENT modele ARTICLES
            '==================================================
            lbl_progress.Text = "Tentative téléchargement articles"
            System.Windows.Forms.Application.DoEvents()

            ' Only the articles dump asks for an explicit column list. Every other table uses
            ' select * on its server-side view or table.
            sql = "select art_code,art_ref,far_code,art_lib,xxx_pdaop,xxx_pdatyp,sfa_code from dbo.dbo_articles"

            ' DownloadFile receives a server-side target path built from the terminal identifier,
            ' the query to run and the identifier again. The returned byte array is written as-is
            ' to a local .gz file.
            data = Serv.DownloadFile("e:\belvozo\Download\" & getIMEI() & "\articles.txt", sql, getIMEI())
            ' FileMode.Create overwrites any .gz left from a previous run, so each download
            ' replaces the older one.
            fs = New System.IO.FileStream(path & "\articles.txt.gz", System.IO.FileMode.Create)

            ' If DownloadFile returned Nothing, data.Length throws, and the whole reload stops in
            ' the catch before any table is purged.
            fs.Write(data, 0, data.Length)
            fs.Close()
            lbl_progress.Text = "Fin téléchargement articles"
            System.Windows.Forms.Application.DoEvents()
            '==================================================
            ' TELECHARGEMENT modele LST_NIVEAU
            '==================================================

            lbl_progress.Text = "Tentative téléchargement niveau"
            System.Windows.Forms.Application.DoEvents()

            ' The remaining downloads follow the same pattern as articles: set the query,
            ' download, write to <name>.txt.gz, and update the progress label before and after.
            sql = "select * from dbo.spec10_lst_niveau"

            data = Serv.DownloadFile("e:\belvozo\Download\" & getIMEI() & "\lst_niveau.txt", sql, getIMEI())
            fs = New System.IO.FileStream(path & "\lst_niveau.txt.gz", System.IO.FileMode.Create)

            fs.Write(data, 0, data.Length)
            fs.Close()
            lbl_progress.Text = "Fin téléchargement niveau"
            System.Windows.Forms.Application.DoEvents()

            '==================================================
            ' TELECHARGEMENT modele LST_MARQUE
            '==================================================

            lbl_progress.Text = "Tentative téléchargement marques"
            System.Windows.Forms.Application.DoEvents()
            sql = "select * from dbo.spec10_lst_marque"

            data = Serv.DownloadFile("e:\belvozo\Download\" & getIMEI() & "\lst_marque.txt", sql, getIMEI())
            fs = New System.IO.FileStream(path & "\lst_marque.txt.gz", System.IO.FileMode.Create)

            fs.Write(data, 0, data.Length)
            fs.Close()
            lbl_progress.Text = "Fin téléchargement marques"
            System.Windows.Forms.Application.DoEvents()

            '==================================================
            ' TELECHARGEMENT modele LST_TYPE
            '==================================================

            lbl_progress.Text = "Tentative téléchargement types"
            System.Windows.Forms.Application.DoEvents()
            sql = "select * from dbo.spec10_lst_type"

            data = Serv.DownloadFile("e:\belvozo\Download\" & getIMEI() & "\lst_type.txt", sql, getIMEI())
            fs = New System.IO.FileStream(path & "\lst_type.txt.gz", System.IO.FileMode.Create)

            fs.Write(data, 0, data.Length)
            fs.Close()
            lbl_progress.Text = "Fin téléchargement types"
            System.Windows.Forms.Application.DoEvents()

            '==================================================
            ' TELECHARGEMENT modele LST_RAISON
            '==================================================

            lbl_progress.Text = "Tentative téléchargement raisons"
            System.Windows.Forms.Application.DoEvents()
            sql = "select * from dbo.spec10_lst_raison"

            data = Serv.DownloadFile("e:\belvozo\Download\" & getIMEI() & "\lst_raison.txt", sql, getIMEI())
            fs = New System.IO.FileStream(path & "\lst_raison.txt.gz", System.IO.FileMode.Create)

            fs.Write(data, 0, data.Length)
            fs.Close()
            lbl_progress.Text = "Fin téléchargement raisons"
            System.Windows.Forms.Application.DoEvents()

            '==================================================
            ' TELECHARGEMENT modele LST_ANNEE
            '==================================================

            lbl_progress.Text = "Tentative téléchargement années"
            System.Windows.Forms.Application.DoEvents()
            sql = "select * from dbo.spec10_lst_annee"

            data = Serv.DownloadFile("e:\belvozo\Download\" & getIMEI() & "\lst_annee.txt", sql, getIMEI())
            fs = New System.IO.FileStream(path & "\lst_annee.txt.gz", System.IO.FileMode.Create)

            fs.Write(data, 0, data.Length)
            fs.Close()
            lbl_progress.Text = "Fin téléchargement années"
            System.Windows.Forms.Application.DoEvents()


            '==================================================
            ' TELECHARGEMENT modele LST_METIERS
            '==================================================

            lbl_progress.Text = "Tentative téléchargement metiers"
            System.Windows.Forms.Application.DoEvents()
            ' The local file is named lst_metiers, but its insert stage below loads it into the
            ' local table metiers.
            sql = "select * from dbo.spec13_metiers"

            data = Serv.DownloadFile("e:\belvozo\Download\" & getIMEI() & "\lst_metiers.txt", sql, getIMEI())
            fs = New System.IO.FileStream(path & "\lst_metiers.txt.gz", System.IO.FileMode.Create)

            fs.Write(data, 0, data.Length)
            fs.Close()
            lbl_progress.Text = "Fin téléchargement metiers"
            System.Windows.Forms.Application.DoEvents()


            '==================================================
            ' TELECHARGEMENT modele LST_LIBELLE
            '==================================================

            lbl_progress.Text = "Tentative téléchargement libelles"
            System.Windows.Forms.Application.DoEvents()
            ' The file name is plural (lst_libelles) while the local target table is lst_libelle.
            ' Both names must stay as they are.
            sql = "select * from dbo.spec13_lst_libelle"

            data = Serv.DownloadFile("e:\belvozo\Download\" & getIMEI() & "\lst_libelles.txt", sql, getIMEI())
            fs = New System.IO.FileStream(path & "\lst_libelles.txt.gz", System.IO.FileMode.Create)

            fs.Write(data, 0, data.Length)
            fs.Close()
            lbl_progress.Text = "Fin téléchargement libelles"
            System.Windows.Forms.Application.DoEvents()

            '==================================================
            ' TELECHARGEMENT modele LST_LIBELLE_OBS
            '==================================================

            lbl_progress.Text = "Tentative téléchargement libelles obs"
            System.Windows.Forms.Application.DoEvents()
            sql = "select * from dbo.spec13_libelle_obs"

            data = Serv.DownloadFile("e:\belvozo\Download\" & getIMEI() & "\lst_libelles_obs.txt", sql, getIMEI())
            fs = New System.IO.FileStream(path & "\lst_libelles_obs.txt.gz", System.IO.FileMode.Create)

            fs.Write(data, 0, data.Length)
            fs.Close()
            lbl_progress.Text = "Fin téléchargement libelles obs"
            System.Windows.Forms.Application.DoEvents()

            '==================================================
            ' TELECHARGEMENT modele LST_SFAMILLE
            '==================================================

            lbl_progress.Text = "Tentative téléchargement sfamille"
            System.Windows.Forms.Application.DoEvents()
            sql = "select * from dbo.spec13_lst_sfamille"

            data = Serv.DownloadFile("e:\belvozo\Download\" & getIMEI() & "\lst_sfamille.txt", sql, getIMEI())
            fs = New System.IO.FileStream(path & "\lst_sfamille.txt.gz", System.IO.FileMode.Create)

            fs.Write(data, 0, data.Length)
            fs.Close()
            lbl_progress.Text = "Fin téléchargement sfamille"
            System.Windows.Forms.Application.DoEvents()
            '==================================================
            '------------------------------------------------
            ' lancement de la Decompression : tous les fichiers *.GZ
            '------------------------------------------------
            For Each fi As System.IO.FileInfo In dir.GetFiles("*.gz")
                Decompress(fi)
            Next
            '---------------------------------------------------
            ' tous les fichiers seront dans le repertoire d'execution
            '---------------------------------------------------


            '==================================================
            ' lancement insertion ARTICLES
            '===================================================
            nb_inserted = 0
            nb_inserted = 0
            lbl_progress.Text = "Traitement Articles"
            System.Windows.Forms.Application.DoEvents()
            ' A table is purged and reloaded only when its .txt file exists. If it is missing, the
            ' stage is skipped and the table keeps its current rows.
            If IO.File.Exists(path & "\articles.txt") = True Then
                lbl_progress.Text = "ART : Purge articles"
                System.Windows.Forms.Application.DoEvents()
                ' The purge runs before the XML is read. An exception anywhere between here and
                ' the Update leaves the articles table empty or partly filled.
                cmd.CommandText = "delete from articles"
                cmd.ExecuteNonQuery()

                sql = "select * from articles"
                Dim cmd2 As New SqlServerCe.SqlCeCommand
                cmd2 = dbShared.CreateCommand
                cmd2.CommandText = sql

                ' Each table is read into a data set of its own.
                ds = New DataSet
                ' The first Fill runs against the just-emptied table. It brings in no rows, but it
                ' creates a DataTable whose columns match the local table, so ReadXml can map the
                ' XML elements onto those columns.
                da = New SqlServerCe.SqlCeDataAdapter(cmd2)
                da.Fill(ds)
                lbl_progress.Text = "ART : Chargement xml"
                System.Windows.Forms.Application.DoEvents()
                ' ReadXml adds the file's rows in the Added state. Elements that do not match a
                ' column of the filled schema are not loaded into it.
                ds.Tables(0).ReadXml(path & "\articles.txt")
                ' The table was purged above, so this second Fill finds no rows to add on top of
                ' those read from the XML.
                da.Fill(ds)
                ' The command builder derives the INSERT from the select * on articles.
                ' GetInsertCommand makes it generate that command now, so a schema problem fails
                ' here rather than during Update.
                sb_datas = New SqlServerCe.SqlCeCommandBuilder(da)
                sb_datas.GetInsertCommand()
                lbl_progress.Text = "ART : Lancement insertion"
                System.Windows.Forms.Application.DoEvents()
                ' Update sends one INSERT for each Added row. Example: an XML file with 500 rows
                ' produces 500 inserts into the empty articles table.
                da.Update(ds)
                ' Both the .txt file and its .gz are removed after a successful insert, so a later
                ' decompression cannot reload stale data.
                System.IO.File.Delete(path & "\articles.txt")
                System.IO.File.Delete(path & "\articles.txt.gz")

            End If

            '=================================
            '  traitement niveau
            nb_inserted = 0
            lbl_progress.Text = "Traitement Niveau"
            System.Windows.Forms.Application.DoEvents()
            ' The niveau, marque, type, raison, annee, metiers, libelle, libelle obs and sfamille
            ' stages repeat the articles sequence: purge, fill the schema, ReadXml, build the
            ' insert, Update, then delete both files.
            If IO.File.Exists(path & "\lst_niveau.txt") = True Then
                lbl_progress.Text = "NIV : Purge niveau"
                System.Windows.Forms.Application.DoEvents()
                cmd.CommandText = "delete from lst_niveau"
                cmd.ExecuteNonQuery()

                sql = "select * from lst_niveau"
                Dim cmd2 As New SqlServerCe.SqlCeCommand
                cmd2 = dbShared.CreateCommand
                cmd2.CommandText = sql

                ds = New DataSet
                da = New SqlServerCe.SqlCeDataAdapter(cmd2)
                da.Fill(ds)
                lbl_progress.Text = "NIV : Chargement xml"
                System.Windows.Forms.Application.DoEvents()
                ds.Tables(0).ReadXml(path & "\lst_niveau.txt")
                da.Fill(ds)
                sb_datas = New SqlServerCe.SqlCeCommandBuilder(da)
                sb_datas.GetInsertCommand()
                lbl_progress.Text = "NIV : Lancement insertion"
                System.Windows.Forms.Application.DoEvents()
                da.Update(ds)
                System.IO.File.Delete(path & "\lst_niveau.txt")
                System.IO.File.Delete(path & "\lst_niveau.txt.gz")

            End If

            '=================================
            '  traitement marque
            nb_inserted = 0
            lbl_progress.Text = "Traitement Marque"
            System.Windows.Forms.Application.DoEvents()
            If IO.File.Exists(path & "\lst_marque.txt") = True Then
                lbl_progress.Text = "MRQ : Purge marque"
                System.Windows.Forms.Application.DoEvents()
                cmd.CommandText = "delete from lst_marque"
                cmd.ExecuteNonQuery()

                sql = "select * from lst_marque"
                Dim cmd2 As New SqlServerCe.SqlCeCommand
                cmd2 = dbShared.CreateCommand
                cmd2.CommandText = sql

                ds = New DataSet
                da = New SqlServerCe.SqlCeDataAdapter(cmd2)
                da.Fill(ds)
                lbl_progress.Text = "MRQ : Chargement xml"
                System.Windows.Forms.Application.DoEvents()
                ds.Tables(0).ReadXml(path & "\lst_marque.txt")
                da.Fill(ds)
                sb_datas = New SqlServerCe.SqlCeCommandBuilder(da)
                sb_datas.GetInsertCommand()
                lbl_progress.Text = "MRQ : Lancement insertion"
                System.Windows.Forms.Application.DoEvents()
                da.Update(ds)
                System.IO.File.Delete(path & "\lst_marque.txt")
                System.IO.File.Delete(path & "\lst_marque.txt.gz")

            End If


            '=================================
            '  traitement type
            nb_inserted = 0
            lbl_progress.Text = "Traitement Type"

            System.Windows.Forms.Application.DoEvents()
            If IO.File.Exists(path & "\lst_type.txt") = True Then
                lbl_progress.Text = "TYP : Purge type"
                System.Windows.Forms.Application.DoEvents()
                cmd.CommandText = "delete from lst_type"
                cmd.ExecuteNonQuery()

                sql = "select * from lst_type"
                Dim cmd2 As New SqlServerCe.SqlCeCommand
                cmd2 = dbShared.CreateCommand
                cmd2.CommandText = sql

                ds = New DataSet
                da = New SqlServerCe.SqlCeDataAdapter(cmd2)
                da.Fill(ds)
                lbl_progress.Text = "TYP : Chargement xml"
                System.Windows.Forms.Application.DoEvents()
                ds.Tables(0).ReadXml(path & "\lst_type.txt")
                da.Fill(ds)
                sb_datas = New SqlServerCe.SqlCeCommandBuilder(da)
                sb_datas.GetInsertCommand()
                lbl_progress.Text = "TYP : Lancement insertion"
                System.Windows.Forms.Application.DoEvents()
                da.Update(ds)
                System.IO.File.Delete(path & "\lst_type.txt")
                System.IO.File.Delete(path & "\lst_type.txt.gz")

            End If

            '=================================
            '  traitement raison
            nb_inserted = 0
            lbl_progress.Text = "Traitement raison"
            System.Windows.Forms.Application.DoEvents()
            If IO.File.Exists(path & "\lst_raison.txt") = True Then
                lbl_progress.Text = "RAI : Purge raison"
                System.Windows.Forms.Application.DoEvents()
                cmd.CommandText = "delete from lst_raison"
                cmd.ExecuteNonQuery()

                sql = "select * from lst_raison"
                Dim cmd2 As New SqlServerCe.SqlCeCommand
                cmd2 = dbShared.CreateCommand
                cmd2.CommandText = sql

                ds = New DataSet
                da = New SqlServerCe.SqlCeDataAdapter(cmd2)
                da.Fill(ds)
                lbl_progress.Text = "RAI : Chargement xml"
                System.Windows.Forms.Application.DoEvents()
                ds.Tables(0).ReadXml(path & "\lst_raison.txt")
                da.Fill(ds)
                sb_datas = New SqlServerCe.SqlCeCommandBuilder(da)
                sb_datas.GetInsertCommand()
                lbl_progress.Text = "RAI : Lancement insertion"
                System.Windows.Forms.Application.DoEvents()
                da.Update(ds)
                System.IO.File.Delete(path & "\lst_raison.txt")
                System.IO.File.Delete(path & "\lst_raison.txt.gz")

            End If

            '=================================
            '  traitement annee
            nb_inserted = 0
            lbl_progress.Text = "Traitement annee"
            System.Windows.Forms.Application.DoEvents()
            If IO.File.Exists(path & "\lst_annee.txt") = True Then
                lbl_progress.Text = "ANN : Purge annee"
                System.Windows.Forms.Application.DoEvents()
                cmd.CommandText = "delete from lst_annee"
                cmd.ExecuteNonQuery()

                sql = "select * from lst_annee"
                Dim cmd2 As New SqlServerCe.SqlCeCommand
                cmd2 = dbShared.CreateCommand
                cmd2.CommandText = sql

                ds = New DataSet
                da = New SqlServerCe.SqlCeDataAdapter(cmd2)
                da.Fill(ds)
                lbl_progress.Text = "ANN : Chargement xml"
                System.Windows.Forms.Application.DoEvents()
                ds.Tables(0).ReadXml(path & "\lst_annee.txt")
                da.Fill(ds)
                sb_datas = New SqlServerCe.SqlCeCommandBuilder(da)
                sb_datas.GetInsertCommand()
                lbl_progress.Text = "ANN : Lancement insertion"
                System.Windows.Forms.Application.DoEvents()
                da.Update(ds)
                System.IO.File.Delete(path & "\lst_annee.txt")
                System.IO.File.Delete(path & "\lst_annee.txt.gz")

            End If
            '=================================
            '  traitement metiers
            nb_inserted = 0
            lbl_progress.Text = "Traitement metiers"
            System.Windows.Forms.Application.DoEvents()
            ' The existence test and the file deletes use lst_metiers, while the SQL below targets
            ' metiers.
            If IO.File.Exists(path & "\lst_metiers.txt") = True Then
                lbl_progress.Text = "MET : Purge metiers"
                System.Windows.Forms.Application.DoEvents()
                ' As with every stage, the delete here uses the shared cmd object, while the
                ' select goes through a separate command so the adapter has its own.
                cmd.CommandText = "delete from metiers"
                cmd.ExecuteNonQuery()

                sql = "select * from metiers"
                Dim cmd2 As New SqlServerCe.SqlCeCommand
                cmd2 = dbShared.CreateCommand
                cmd2.CommandText = sql

                ds = New DataSet
                da = New SqlServerCe.SqlCeDataAdapter(cmd2)
                da.Fill(ds)
                lbl_progress.Text = "MET : Chargement xml"
                System.Windows.Forms.Application.DoEvents()
                ds.Tables(0).ReadXml(path & "\lst_metiers.txt")
                da.Fill(ds)
                sb_datas = New SqlServerCe.SqlCeCommandBuilder(da)
                sb_datas.GetInsertCommand()
                lbl_progress.Text = "MET : Lancement insertion"
                System.Windows.Forms.Application.DoEvents()
                da.Update(ds)
                System.IO.File.Delete(path & "\lst_metiers.txt")
                System.IO.File.Delete(path & "\lst_metiers.txt.gz")

            End If
            '=================================
            '  traitement libelles
            nb_inserted = 0
            lbl_progress.Text = "Traitement libelles"
            System.Windows.Forms.Application.DoEvents()
            ' The file is lst_libelles.txt, but the purge, the schema read and the insert all
            ' target lst_libelle.
            If IO.File.Exists(path & "\lst_libelles.txt") = True Then
                lbl_progress.Text = "LIB : Purge libellés"
                System.Windows.Forms.Application.DoEvents()
                cmd.CommandText = "delete from lst_libelle"
                cmd.ExecuteNonQuery()

                sql = "select * from lst_libelle"
                Dim cmd2 As New SqlServerCe.SqlCeCommand
                cmd2 = dbShared.CreateCommand
                cmd2.CommandText = sql

                ds = New DataSet
                da = New SqlServerCe.SqlCeDataAdapter(cmd2)
                da.Fill(ds)
                lbl_progress.Text = "LIB : Chargement xml"
                System.Windows.Forms.Application.DoEvents()
                ds.Tables(0).ReadXml(path & "\lst_libelles.txt")
                da.Fill(ds)
                sb_datas = New SqlServerCe.SqlCeCommandBuilder(da)
                sb_datas.GetInsertCommand()
                lbl_progress.Text = "LIB : Lancement insertion"
                System.Windows.Forms.Application.DoEvents()
                da.Update(ds)
                System.IO.File.Delete(path & "\lst_libelles.txt")
                System.IO.File.Delete(path & "\lst_libelles.txt.gz")

            End If

            '=================================
            '  traitement libelles obs
            nb_inserted = 0
            lbl_progress.Text = "Traitement libelles obs"
            System.Windows.Forms.Application.DoEvents()
            If IO.File.Exists(path & "\lst_libelles_obs.txt") = True Then
                lbl_progress.Text = "LIB : Purge libellés obs"
                System.Windows.Forms.Application.DoEvents()
                cmd.CommandText = "delete from lst_libelle_obs"
                cmd.ExecuteNonQuery()

                sql = "select * from lst_libelle_obs"
                Dim cmd2 As New SqlServerCe.SqlCeCommand
                cmd2 = dbShared.CreateCommand
                cmd2.CommandText = sql

                ds = New DataSet
                da = New SqlServerCe.SqlCeDataAdapter(cmd2)
                da.Fill(ds)
                lbl_progress.Text = "LIBOBS : Chargement xml"
                System.Windows.Forms.Application.DoEvents()
                ds.Tables(0).ReadXml(path & "\lst_libelles_obs.txt")
                da.Fill(ds)
                sb_datas = New SqlServerCe.SqlCeCommandBuilder(da)
                sb_datas.GetInsertCommand()
                lbl_progress.Text = "LIBOBS : Lancement insertion"
                System.Windows.Forms.Application.DoEvents()
                da.Update(ds)
                System.IO.File.Delete(path & "\lst_libelles_obs.txt")
                System.IO.File.Delete(path & "\lst_libelles_obs.txt.gz")

            End If

            '=================================
            '  traitement sfamille
            nb_inserted = 0
            lbl_progress.Text = "Traitement sfamille"
            System.Windows.Forms.Application.DoEvents()
            If IO.File.Exists(path & "\lst_sfamille.txt") = True Then
                lbl_progress.Text = "SFAM : Purge sfamille"
                System.Windows.Forms.Application.DoEvents()
                cmd.CommandText = "delete from lst_sfamille"
                cmd.ExecuteNonQuery()

                sql = "select * from lst_sfamille"
                Dim cmd2 As New SqlServerCe.SqlCeCommand
                cmd2 = dbShared.CreateCommand
                cmd2.CommandText = sql

                ds = New DataSet
                da = New SqlServerCe.SqlCeDataAdapter(cmd2)
                da.Fill(ds)
                lbl_progress.Text = "SFAM : Chargement xml"
                System.Windows.Forms.Application.DoEvents()
                ds.Tables(0).ReadXml(path & "\lst_sfamille.txt")
                da.Fill(ds)
                sb_datas = New SqlServerCe.SqlCeCommandBuilder(da)
                sb_datas.GetInsertCommand()
                lbl_progress.Text = "SFAM : Lancement insertion"
                System.Windows.Forms.Application.DoEvents()
                da.Update(ds)
                System.IO.File.Delete(path & "\lst_sfamille.txt")
                System.IO.File.Delete(path & "\lst_sfamille.txt.gz")

            End If

            ' This runs only when every download and every table stage has completed without an
            ' exception. majbase therefore records the last complete reload.
            cmd.CommandText = "update paramtech set majbase=@majbase where id_param=1"
            ' The timestamp is stored as text in the format yyyy-MM-dd HH:mm:ss, for example
            ' 14:05:09 in the afternoon appears as 14:05:09 after the date part. The parameter is
            ' added to the shared cmd, which is not used again in this method.
            cmd.Parameters.AddWithValue("@majbase", Format(Now, "yyyy-MM-dd HH:mm:ss"))
            cmd.ExecuteNonQuery()
            lbl_progress.Text = "Idle"
            System.Windows.Forms.Application.DoEvents()
            ' Re-reading paramtech makes lbl_DateBases show the new majbase, and it refreshes the
            ' dossier counters in the same pass.
            Me.retrieveParamAndCount()
            ' A separate clsServLogAction instance sends the success marker.
            logActionEnd.sendLogAction("", "", "", "INIT-BASES", "END-SUCCESS")
            Cursor.Current = Cursors.Default
            MsgBox("Terminé")

        Catch ex As Exception
            ' A new log instance is created here because the ones declared inside the Try block
            ' are not in scope in the Catch.
            Dim logAction As clsServLogAction
            logAction = New clsServLogAction
            ' Strings.Left keeps at most the first 30 characters of the error text for the log
            ' call. A shorter message is passed unchanged.
            logAction.sendLogAction("", "", "", "INIT-BASES", Strings.Left(ex.Message, 30))
            Cursor.Current = Cursors.Default
            System.Windows.Forms.MessageBox.Show(ex.Message)

        Finally

        End Try
    End Sub
    Private Sub LinkLabel2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LinkLabel2.Click
        Dim MyFrm As New frm_Dossiers
        Cursor.Current = Cursors.WaitCursor
        MyFrm.afficherDossiers("", Me)
        Cursor.Current = Cursors.Default
    End Sub
    ''' <summary>
    ''' Adapter row-update handler. It counts each updated row in nb_rows and shows the running
    ''' percentage against nb_rows_total. Example: with nb_rows at 50 and nb_rows_total at 200 the
    ''' label reads "Insertion...25% (200)".
    ''' </summary>
    Public Sub onRowUpdated(ByVal sender As Object, ByVal args As System.Data.SqlServerCe.SqlCeRowUpdatedEventArgs)
        nb_rows = nb_rows + 1
        ' Format with "0" rounds the percentage to a whole number. The total row count is appended
        ' in parentheses.
        lbl_progress.Text = "Insertion..." & Format((nb_rows / nb_rows_total) * 100, "0") & "% (" & nb_rows_total & ")"
        System.Windows.Forms.Application.DoEvents()

    End Sub
    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
        Dim MyFrm As New frm_Dossiers
        Cursor.Current = Cursors.WaitCursor
        ' On Error Resume Next makes any error raised by afficherDossiers be ignored, so the
        ' cursor is still reset to the default.
        On Error Resume Next
        MyFrm.afficherDossiers("", Me)
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Uploads the local database as a backup. It copies the .sdf at the device root to a backup
    ''' file, reads that copy into memory, sends it to the upload web service under a timestamped
    ''' name, then deletes the copy.
    ''' </summary>
    Private Sub MenuItem5_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem5.Click
        Try
            Cursor.Current = Cursors.WaitCursor
            Dim path As String
            path = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location)

            Dim dir As New System.IO.DirectoryInfo(path)


            ' File.Copy without overwrite throws when the destination exists, so any earlier
            ' backup copy is removed first.
            System.IO.File.Delete("\braberel_bak.sdf")

            ' The upload reads from this copy instead of the database file itself.
            System.IO.File.Copy("\braberel.sdf", "\braberel_bak.sdf")

            ' Credentials are set up exactly as in initBases, with login and password sent by
            ' Basic authentication for the upload service URL only.
            Dim Serv As New servUpload.Upload
            Dim myCred As New System.Net.NetworkCredential(login, password)
            Dim myCache As New System.Net.CredentialCache

            myCache.Add(New Uri(Serv.Url), "Basic", myCred)
            Serv.Credentials = myCache

            ' The whole file is read in one call into an array of exactly its length. For example,
            ' a 2,048-byte file gives indices 0 to 2047.
            Dim fi As New System.IO.FileInfo("\braberel_bak.sdf")
            Dim fs As System.IO.FileStream = fi.OpenRead()
            Dim count As Long = fs.Length
            Dim content() As Byte

            ' For an empty file no array is allocated, so content stays Nothing when it is passed
            ' to LoadDocument, and the stream is left open.
            If count > 0 Then
                ReDim content(CInt(count - 1))
                fs.Read(content, 0, CInt(count))
                fs.Close()
            End If

            Dim value As Boolean
            ' The remote name puts the current time into the file name using the format
            ' dd-MM-yyyy-HH-mm, so two uploads within the same minute get the same name. The
            ' Boolean result decides which message is shown.
            value = Serv.LoadDocument("C:\belvozo\Upload\" & getIMEI() & "\belvozo-" & Format(Now, "dd-MM-yyyy-HH-mm") & ".sdf", content, getIMEI())

            Cursor.Current = Cursors.Default
            If value Then
                MsgBox("Sauvegarde envoyée")
            Else
                MsgBox("Erreur lors de l'envoi de la sauvegarde")
            End If
            ' The copy is deleted only on the normal path. If an exception happens, the catch
            ' leaves the backup copy on disk until the next run deletes it at the start.
            System.IO.File.Delete("\braberel_bak.sdf")
        Catch ex As Exception
            MessageBox.Show("Erreur lors de l'envoi de la sauvegarde (" & ex.Message & ")")
            Cursor.Current = Cursors.Default
        Finally

        End Try
    End Sub

    Private Sub CheckBox1_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckStateChanged

    End Sub
    Private Sub CheckBox1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox1.Click
        ' The shared Program.wifiSiege flag always follows the checkbox state after each click.
        If Me.CheckBox1.Checked = True Then
            Program.wifiSiege = True
        Else
            Program.wifiSiege = False
        End If
    End Sub

    Private Sub MenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem6.Click
        Dim logAction As New clsServLogAction
        ' Sends a fixed START log action for SEND-DOSSIER, with constant values in the first three
        ' arguments.
        logAction.sendLogAction("41100002", "001", "TOUS", "SEND-DOSSIER", "START")
    End Sub
End Class
