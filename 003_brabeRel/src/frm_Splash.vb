Imports System.Data.SqlServerCe
Imports brabeRel.SQLCE
Imports System.IO

''' <summary>
''' Splash form that reports startup progress, makes sure the local SQL Server CE database exists
''' and opens it into the shared connection dbShared, then reads the parameter row to choose which
''' logo to show. Because initialisationSysteme runs from the constructor, all database checks, file
''' clean-up and the download finish before the form first appears. dbShared must be open before the
''' parameter and status queries run, and the menu and button handlers reuse it later. One menu item
''' opens frm_Main and hides this form, another closes the connection and the form, and a button
''' rewrites the stored company code for the next start.
''' </summary>
Public Class frm_Splash

    'EVENEMENT MENU
    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        ' The shared connection is closed before the form itself closes.
        dbShared.Close()
        Me.Close()
    End Sub
    Sub New()
        Cursor.Current = Cursors.WaitCursor
        ' Appel requis par le Concepteur Windows Form.
        InitializeComponent()
        Dim myVersion As System.Version
        Dim title As String
        myVersion = System.Reflection.Assembly.GetExecutingAssembly().GetName().Version
        title = System.Reflection.Assembly.GetExecutingAssembly().GetName().Name
        lbl_Assembly.Text = title & " " & myVersion.Major & "." & myVersion.Minor & "." & myVersion.Build & "." & myVersion.Revision
        ' Each of these controls is stretched to the full working-area width of the primary
        ' screen.
        lbl_Assembly.Width = Screen.PrimaryScreen.WorkingArea.Width
        PictureBoxDalvolia.Width = Screen.PrimaryScreen.WorkingArea.Width
        lbl_Statut.Width = Screen.PrimaryScreen.WorkingArea.Width
        ' All startup work runs here, inside the constructor and under the wait cursor, so the
        ' splash is only shown once it is done.
        initialisationSysteme()
        Cursor.Current = Cursors.Default
    End Sub
    Public Sub initialisationSysteme()

        ' Vérification système 
        lbl_Statut.Text = "Recherche du N° série..."
        ' Each status change is followed by Refresh so the label repaints before the next blocking
        ' step.
        Me.Refresh()

        lbl_Statut.Text = "Vérification présence base..."
        Me.Refresh()
        If checkExistingDatabase() = True Then
            ' verifyDatabase receives the status label. dbShared is only opened after that check.
            verifyDatabase(Me.lbl_Statut)
            lbl_Statut.Text = "Système opérationnel"
            dbShared = New SqlCeConnection(connstrShared)
            dbShared.Open()
            'MODIFIER LES TABLES SI NECESSAIRE
            updateDatabaseStructure()
            Me.Refresh()
        Else
            lbl_Statut.Text = "Base absente..."
            Me.Refresh()
            ' createDatabase is tried only when no database was found. On success the connection
            ' is opened and the structure update runs, exactly as in the other branch.
            If (createDatabase()) Then
                lbl_Statut.Text = "Système opérationnel"
                dbShared = New SqlCeConnection(connstrShared)
                dbShared.Open()
                'MODIFIER LES TABLES SI NECESSAIRE
                updateDatabaseStructure()
                Me.Refresh()
            Else
                lbl_Statut.Text = "Erreur création base..."
                Me.Refresh()
            End If
        End If
        ' "G" gives the general short date and long time in the current culture.
        lbl_date.Text = Format(Now, "G")
        ' **************************************************************************************
        ' efface les fichiers societe par precaution 
        Dim repapp As String
        Dim leFichier As String

        repapp = Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location)
        leFichier = repapp & "\rapport.csv"
        ' File.Delete raises no error when the file simply does not exist.
        File.Delete(leFichier)
        leFichier = repapp & "\rapport.html"

        File.Delete(leFichier)

        '**************************************************************************************
        Dim request As String
        Dim command As SqlCeCommand
        Dim ds As DataSet
        Dim da As SqlCeDataAdapter
        Dim i As Integer
        Dim strstatut As String
        '*************************************************************************************
        ' Recupere le numéro de société afin de déterminer si il s'agit de zenleno ou braberel 
        ds = New DataSet
        request = "select * from paramtech where id_param=1"
        command = dbShared.CreateCommand
        command.CommandText = request
        da = New SqlCeDataAdapter(command)
        ' The parameter table must hold a row with id_param=1, because Rows(0) is read below
        ' without a row check.
        da.Fill(ds)
        With ds.Tables(0)
            With ds.Tables(0)
                idSociete = .Rows(0)("idsociete")
                'TEST SI BRABEREL

                If .Rows(0)("idsociete") = 0 Then
                    PictureBoxDalvolia.Visible = True
                    PictureBoxSyroNor.Visible = False
                    PictureBoxAlnomex.Visible = False
                    PictureBoxZenleno.Visible = False
                    PictureSyronor31.Visible = False
                End If

                If .Rows(0)("idsociete") = 1 Then
                    PictureBoxDalvolia.Visible = False
                    PictureBoxSyroNor.Visible = True
                    PictureBoxAlnomex.Visible = False
                    PictureBoxZenleno.Visible = False
                    PictureSyronor31.Visible = False
                End If

                If .Rows(0)("idsociete") = 2 Then
                    PictureBoxDalvolia.Visible = False
                    PictureBoxSyroNor.Visible = False
                    PictureBoxAlnomex.Visible = True
                    PictureBoxZenleno.Visible = False
                    PictureSyronor31.Visible = False
                End If

                If .Rows(0)("idsociete") = 3 Then
                    PictureBoxDalvolia.Visible = False
                    PictureBoxSyroNor.Visible = False
                    PictureBoxAlnomex.Visible = False
                    PictureBoxZenleno.Visible = True
                    PictureSyronor31.Visible = False
                End If

                If .Rows(0)("idsociete") = 4 Then
                    PictureBoxDalvolia.Visible = False
                    PictureBoxSyroNor.Visible = False
                    PictureBoxAlnomex.Visible = False
                    PictureBoxZenleno.Visible = False
                    PictureSyronor31.Visible = True
                End If
            End With
        End With
        ds.Dispose()
        da.Dispose()
        '*************************************************************************************
        request = "select statut_dossier as sd, count(statut_dossier) as nbstatut from dossiertech group by statut_dossier"
        ' The same command object is reused with new text. The query returns one row per distinct
        ' statut_dossier with its count.
        command.CommandText = request
        da = New SqlCeDataAdapter(command)
        ds = New DataSet
        da.Fill(ds)
        For i = 0 To ds.Tables(0).Rows.Count - 1
            With ds.Tables(0)

                strstatut = .Rows(i)("sd").ToString

                ' The warning is shown for every returned status that equals VALIDATED after
                ' trimming spaces.
                If Trim(strstatut) = "VALIDATED" Then
                    MsgBox("Attention, des dossiers validés n'ont pas encore été transmis.", MsgBoxStyle.Exclamation)

                End If

            End With
        Next
        ds.Dispose()
        da.Dispose()

        ' From here to the end of the method, any runtime error is skipped and execution continues
        ' with the next statement.
        On Error Resume Next

        ' efface les fichiers societe par precaution 
        repapp = Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location)
        leFichier = repapp & "\rapport.csv"

        '**************************************************************************************
        File.Delete(leFichier)

        leFichier = repapp & "\rapport.html"
        File.Delete(leFichier)
        '*****************************************************************************************
        Dim web As WebRetrieve
        web = New WebRetrieve
        ' A remote address and a target path in the application directory are passed to
        ' WebRetrieve.GetFileHTTP.
        web.GetFileHTTP("http://downloads.example/belvozoV2/dev/MwEmail.dll", repapp & "\" & "MwEmail.dll")
        '*****************************************************************************************

    End Sub
    'EVENEMENT MENU
    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        Dim FRMD As New Form
        Cursor.Current = Cursors.WaitCursor
        FRMD = New frm_Main
        ' The new main form is shown and the splash is only hidden, not closed, so this form and
        ' dbShared stay alive.
        FRMD.Show()
        Me.Hide()
        Cursor.Current = Cursors.Default

    End Sub

    Private Sub lbl_Assembly_ParentChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbl_Assembly.ParentChanged

    End Sub
    'MODIFICATION DU CODE SOCIETE
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim sel_commande As SqlCeCommand
        Dim strcode As String
        sel_commande = dbShared.CreateCommand
        ' An empty or non-numeric entry, including Cancel, fails IsNumeric below and changes
        ' nothing.
        strcode = InputBox("Code société", "Changement société")
        If IsNumeric(strcode) = True Then
            sel_commande.CommandText = "update paramtech set idsociete=@idsociete where id_param=1"
            ' CInt rounds fractional input, so "2.6" stores 3. The value is passed as a parameter
            ' rather than concatenated into the SQL.
            sel_commande.Parameters.AddWithValue("@idsociete", CInt(strcode))
            sel_commande.ExecuteNonQuery()
            ' The logo is chosen only in initialisationSysteme at construction, so a new code
            ' takes effect on the next start.
            MsgBox("Veuillez relancer Braberel pour prendre en compte la modification")
        End If


    End Sub
End Class
