' Sends one dossier from the device's local SQL Server CE database to an upload web service, then
' removes it locally. afficher loads the dossier by id, shows its codes and keeps the calling
' window. The send button then copies the dossier's header fields onto its bvlinvent rows, exports
' those rows and their intervention rows as XML files, compresses them and uploads the compressed
' copies. Only when both uploads report success does it delete the intervention, bvlinvent and
' dossiertech rows and release the customer lock through a second web service. The cancel button
' and the end of a send both refresh the calling window before closing the form.
Option Strict Off
Option Explicit On
Imports System.IO
Imports OpenNETCF.IO.Compression
Imports System.Data
Imports System.Data.SqlServerCe
Imports brabeRel.servUpload
Imports System.Net

Public Class frm_SendDossier
    Inherits System.Windows.Forms.Form
  Dim vidDossier As Long
  ''' <summary>
  ''' Created with the form and filled by afficher; every query in the send handler reads its codes,
  ''' so afficher must run before the send button is used.
  ''' </summary>
  Dim ledossier As clsDossier = New clsDossier()
  ''' <summary>
  ''' Set only in afficher; both buttons call mywinrefresh on it before closing, so the form has to
  ''' be opened through afficher.
  ''' </summary>
  Public fen_appelante_ As frm_Dossiers

  ''' <summary>
  ''' The label is filled only when charger returns True, but the form is shown either way, so a
  ''' failed load leaves a visible form with the label unchanged.
  ''' </summary>
  Sub afficher(ByVal idDossier As Long, ByRef fen_appelante As frm_Dossiers)
    vidDossier = idDossier
    fen_appelante_ = fen_appelante
    If ledossier.charger(idDossier) Then
      lbl_dossier.Text = ledossier.codeClient + "-" + ledossier.codeAdresse + "-" + ledossier.codeMetier
    End If
    Me.Show()
  End Sub

  ''' <summary>
  ''' Closes without sending, refreshing the caller first so its list reflects the current state of
  ''' the local database.
  ''' </summary>
  Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
    fen_appelante_.mywinrefresh()
    Me.Close()
  End Sub

  ''' <summary>
  ''' Runs the whole send on the UI thread in a fixed order: update bvlinvent fields, export and
  ''' compress both files, upload both, delete the temporary files, then purge locally only if both
  ''' uploads succeeded.
  ''' </summary>
  Private Sub but_envoyer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles but_envoyer.Click
    Dim cmdDELETE1 As SqlCeCommand
    Dim updateCMD As SqlCeCommand
    Dim dirSQL As DirectoryInfo
    Dim myBytes As Byte()
    Dim nbBytes As Long

    Try
      ' Holds the rows of one export at a time; it is replaced by a new DataSet before the second
      ' export so the interventions file carries only intervention rows.
      Dim HermineDataSet As New DataSet()
      ' affectation des commandes
      cmdDELETE1 = SQLCE.dbShared.CreateCommand()
      Dim myDataAdapter As New System.Data.SqlServerCe.SqlCeDataAdapter()
      ' Both commands bind @codeclient and @codeadresse once here; every later statement on them
      ' reuses these bindings while only CommandText changes.
      updateCMD = SQLCE.dbShared.CreateCommand()
      ' paramètres client et adresse
      updateCMD.Parameters.Add(New SqlCeParameter("@codeclient", "" & ledossier.codeClient))
      updateCMD.Parameters.Add(New SqlCeParameter("@codeadresse", "" & ledossier.codeAdresse))
      cmdDELETE1.Parameters.Add(New SqlCeParameter("@codeclient", "" & ledossier.codeClient))
      cmdDELETE1.Parameters.Add(New SqlCeParameter("@codeadresse", "" & ledossier.codeAdresse))
      ' récupération du chemin actuel
      Dim chemin As String
      ' The Location of the running assembly gives the application folder. The temporary export
      ' files are written beside the executable.
      chemin = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location)
      dirSQL = New DirectoryInfo(chemin)
      Dim mymetier As New clsMetier
      Dim serv_logaction As New clsServLogAction
      Dim err_locked As String
      err_locked = ""
      ' The wait cursor is put back to the default both at the end of a normal send and in the
      ' exception handler.
      Cursor.Current = Cursors.WaitCursor
      ' envoi du log indiquant l'envoi
      serv_logaction.sendLogAction(ledossier.codeClient, ledossier.codeAdresse, ledossier.codeMetier, "SEND-DOSSIER", "START")
      ' affectation variable INTERVENTION
      ' affectation VARIABLE ADRESSE
      mymetier.charger(ledossier.codeMetier)
      Dim nomINTERVENTION As String
      Dim nomADRESSE As String
      ' livraison is tested before modeIntervention, so when both are set the LIV suffix wins.
      ' Example: metier ELEC, client C01, address A1 with livraison gives
      ' dossiervalide_ELEC_C01_A1LIV. nomINTERVENTION names the file on the server; nomADRESSE is
      ' the same name under the application folder for the local files.
      If ledossier.livraison Then
        nomINTERVENTION = "dossiervalide_" & Trim$(ledossier.codeMetier) & "_" & Trim$(ledossier.codeClient) & "_" & Trim$(ledossier.codeAdresse) & "LIV"
        nomADRESSE = chemin & "\dossiervalide_" & Trim$(ledossier.codeMetier) & "_" & Trim$(ledossier.codeClient) & "_" & Trim$(ledossier.codeAdresse) & "LIV"
      ElseIf ledossier.modeIntervention Then
        nomINTERVENTION = "dossiervalide_" & Trim$(ledossier.codeMetier) & "_" & Trim$(ledossier.codeClient) & "_" & Trim$(ledossier.codeAdresse) & "INT"
        nomADRESSE = chemin + "\dossiervalide_" + Trim$(ledossier.codeMetier) + "_" + Trim$(ledossier.codeClient) + "_" + Trim$(ledossier.codeAdresse) & "INT"
      Else
        nomINTERVENTION = "dossiervalide_" & Trim$(ledossier.codeMetier) & "_" & Trim$(ledossier.codeClient) & "_" & Trim$(ledossier.codeAdresse)
        nomADRESSE = chemin & "\dossiervalide_" & Trim$(ledossier.codeMetier) & "_" & Trim$(ledossier.codeClient) & "_" & Trim$(ledossier.codeAdresse)
      End If
      ' modif bv_l
      Dim sqlcmd As String
      ' update des bvlinvent
      If Trim$(ledossier.codeMetier) = "TOUS" Or Trim$(ledossier.codeMetier) = "" Then
        sqlcmd = "update bvlinvent set " & _
                  "code_docref='" & SQLCE.manageGuillemet(Trim$(ledossier.codeDocRef)) & "'" & _
                  ",installationbonfonctionnement=" & IIf(ledossier.installationEnBonFonctionnement, -1, 0) & _
                  ",installationconforme=" & IIf(ledossier.installationConforme, -1, 0) & _
                  ",informationecartreglementaire='" & Trim$(SQLCE.manageGuillemet(ledossier.informationEcartReglementaire)) & _
                  "' where rtrim(codeclient)=@codeclient and rtrim(code_adresse)=@codeadresse"
      Else
        ' The row set is picked by a subquery on id_l_invent, so only bvlinvent is named as the
        ' update target while the join with articles does the filtering. Booleans are written as
        ' -1 for True and 0 for False.
        sqlcmd = "update bvlinvent set " & _
                  "code_docref='" & SQLCE.manageGuillemet(Trim$(ledossier.codeDocRef)) & "'" & _
                  ",installationbonfonctionnement=" & IIf(ledossier.installationEnBonFonctionnement, -1, 0) & _
                  ",installationconforme=" & IIf(ledossier.installationConforme, -1, 0) & _
                  ",informationecartreglementaire='" & Trim$(SQLCE.manageGuillemet(ledossier.informationEcartReglementaire)) & _
                  "' where id_l_invent in (select id_l_invent from bvlinvent bv, articles art where rtrim(bv.codeclient)=@codeclient" & _
                  " and rtrim(bv.code_adresse)=@codeadresse and " & _
                  mymetier.getFarCode() & " and rtrim(bv.type)=rtrim(art.art_code))"
      End If
      updateCMD.CommandText = sqlcmd
      ' Each group of dossier fields is written by its own statement on the same row set; an
      ' exception between them leaves the updates already run in the database.
      updateCMD.ExecuteNonQuery()
      ' update des bvlinvent bathab
      If Trim$(ledossier.codeMetier) = "TOUS" Or Trim$(ledossier.codeMetier) = "" Then
        sqlcmd = "update bvlinvent set " & _
                 "bathab='" & SQLCE.manageGuillemet(Trim$(ledossier.batimentHabitation)) & _
                 "' where rtrim(codeclient)=@codeclient and rtrim(code_adresse)=@codeadresse"
      Else
        sqlcmd = "update bvlinvent set " & _
                 "bathab='" & SQLCE.manageGuillemet(Trim$(ledossier.batimentHabitation)) & _
                 "' where id_l_invent in (select id_l_invent from bvlinvent bv, articles art where rtrim(bv.codeclient)=@codeclient" & _
                 " and rtrim(bv.code_adresse)=@codeadresse and " & _
                 mymetier.getFarCode() & " and rtrim(bv.type)=rtrim(art.art_code))"
      End If
      updateCMD.CommandText = sqlcmd
      updateCMD.ExecuteNonQuery()
      ' update des bvlinvent batcdt
      If Trim$(ledossier.codeMetier) = "TOUS" Or Trim$(ledossier.codeMetier) = "" Then
        sqlcmd = "update bvlinvent set " & _
                 "batcdt='" & SQLCE.manageGuillemet(Trim$(ledossier.batimentCodeduTravail)) & _
                 "' where rtrim(codeclient)=@codeclient and rtrim(code_adresse)=@codeadresse"
      Else
        sqlcmd = "update bvlinvent set " & _
                 "batcdt='" & SQLCE.manageGuillemet(Trim$(ledossier.batimentCodeduTravail)) & _
                 "' where id_l_invent in (select id_l_invent from bvlinvent bv, articles art where rtrim(bv.codeclient)=@codeclient" & _
                 " and rtrim(bv.code_adresse)=@codeadresse and " & _
                 mymetier.getFarCode() & " and rtrim(bv.type)=rtrim(art.art_code))"
      End If
      updateCMD.CommandText = sqlcmd
      updateCMD.ExecuteNonQuery()
      '  erp_type1
      If Trim$(ledossier.codeMetier) = "TOUS" Or Trim$(ledossier.codeMetier) = "" Then
        sqlcmd = "update bvlinvent set " & _
                 "erp_type1='" & SQLCE.manageGuillemet(Trim$(ledossier.erpType1)) & _
                 "' where rtrim(codeclient)=@codeclient and rtrim(code_adresse)=@codeadresse"
      Else
        sqlcmd = "update bvlinvent set " & _
                 "erp_type1='" & SQLCE.manageGuillemet(Trim$(ledossier.erpType1)) & _
                 "' where id_l_invent in (select id_l_invent from bvlinvent bv, articles art where rtrim(bv.codeclient)=@codeclient" & _
                 " and rtrim(bv.code_adresse)=@codeadresse and " & _
                 mymetier.getFarCode() & " and rtrim(bv.type)=rtrim(art.art_code))"
      End If
      updateCMD.CommandText = sqlcmd
      updateCMD.ExecuteNonQuery()
      '  erp_type2
      If Trim$(ledossier.codeMetier) = "TOUS" Or Trim$(ledossier.codeMetier) = "" Then
        sqlcmd = "update bvlinvent set " & _
                 "erp_type2='" & SQLCE.manageGuillemet(Trim$(ledossier.erpType2)) & _
                 "' where rtrim(codeclient)=@codeclient and rtrim(code_adresse)=@codeadresse"
      Else
        sqlcmd = "update bvlinvent set " & _
                 "erp_type2='" & SQLCE.manageGuillemet(Trim$(ledossier.erpType2)) & _
                 "' where id_l_invent in (select id_l_invent from bvlinvent bv, articles art where rtrim(bv.codeclient)=@codeclient" & _
                 " and rtrim(bv.code_adresse)=@codeadresse and " & _
                 mymetier.getFarCode() & " and rtrim(bv.type)=rtrim(art.art_code))"
      End If
      updateCMD.CommandText = sqlcmd
      updateCMD.ExecuteNonQuery()
      '  cat_erp
      If Trim$(ledossier.codeMetier) = "TOUS" Or Trim$(ledossier.codeMetier) = "" Then
        sqlcmd = "update bvlinvent set " & _
                 "cat_erp='" & SQLCE.manageGuillemet(Trim$(ledossier.categorieERP)) & _
                 "' where rtrim(codeclient)=@codeclient and rtrim(code_adresse)=@codeadresse"
      Else
        sqlcmd = "update bvlinvent set " & _
                 "cat_erp='" & SQLCE.manageGuillemet(Trim$(ledossier.categorieERP)) & _
                 "' where id_l_invent in (select id_l_invent from bvlinvent bv, articles art where rtrim(bv.codeclient)=@codeclient" & _
                 " and rtrim(bv.code_adresse)=@codeadresse and " & _
                 mymetier.getFarCode() & " and rtrim(bv.type)=rtrim(art.art_code))"
      End If
      updateCMD.CommandText = sqlcmd
      updateCMD.ExecuteNonQuery()
      '  cat_igh
      If Trim$(ledossier.codeMetier) = "TOUS" Or Trim$(ledossier.codeMetier) = "" Then
        sqlcmd = "update bvlinvent set " & _
                 "cat_igh='" & SQLCE.manageGuillemet(Trim$(ledossier.categorieIGH)) & _
                 "' where rtrim(codeclient)=@codeclient and rtrim(code_adresse)=@codeadresse"
      Else
        sqlcmd = "update bvlinvent set " & _
                 "cat_igh='" & SQLCE.manageGuillemet(Trim$(ledossier.categorieIGH)) & _
                 "' where id_l_invent in (select id_l_invent from bvlinvent bv, articles art where rtrim(bv.codeclient)=@codeclient" & _
                 " and rtrim(bv.code_adresse)=@codeadresse and " & _
                 mymetier.getFarCode() & " and rtrim(bv.type)=rtrim(art.art_code))"
      End If
      updateCMD.CommandText = sqlcmd
      updateCMD.ExecuteNonQuery()
      '  registre_vise
      If Trim$(ledossier.codeMetier) = "TOUS" Or Trim$(ledossier.codeMetier) = "" Then
        ' registre_vise is numeric, so the -1 or 0 value is written without quotes, unlike the
        ' text fields above.
        sqlcmd = "update bvlinvent set " & _
                 "registre_vise=" & IIf(ledossier.registreVise, -1, 0) & _
                 " where rtrim(codeclient)=@codeclient and rtrim(code_adresse)=@codeadresse"
      Else
        sqlcmd = "update bvlinvent set " & _
                 "registre_vise=" & IIf(ledossier.registreVise, -1, 0) & _
                 " where id_l_invent in (select id_l_invent from bvlinvent bv, articles art where rtrim(bv.codeclient)=@codeclient" & _
                 " and rtrim(bv.code_adresse)=@codeadresse and " & _
                 mymetier.getFarCode() & " and rtrim(bv.type)=rtrim(art.art_code))"
      End If
      updateCMD.CommandText = sqlcmd
      updateCMD.ExecuteNonQuery()
      ' construction fichier BVL/////////////////////////////////////////////////////////////////
      ' construction fichier BVL/////////////////////////////////////////////////////////////////
      ' construction fichier BVL/////////////////////////////////////////////////////////////////
      If Trim$(ledossier.codeMetier) = "TOUS" Or Trim$(ledossier.codeMetier) = "" Then
        ' The export runs after all the updates, so the file carries the dossier values just
        ' written onto each row.
        sqlcmd = "select * from bvlinvent where rtrim(codeclient)=@codeclient and rtrim(code_adresse)=@codeadresse"
      Else
        sqlcmd = "select bv.* from bvlinvent bv, articles art where rtrim(bv.codeclient)=@codeclient" & _
                 " and rtrim(bv.code_adresse)=@codeadresse and " & _
                 mymetier.getFarCode() & " and rtrim(bv.type)=rtrim(art.art_code)"
      End If
      updateCMD.CommandText = sqlcmd
      ' A new adapter wraps updateCMD after its CommandText has been set, so Fill runs the select
      ' just built.
      myDataAdapter = New System.Data.SqlServerCe.SqlCeDataAdapter(updateCMD)
      myDataAdapter.Fill(HermineDataSet)
      ' WriteXml with only a path writes the rows without an inline schema.
      HermineDataSet.WriteXml(nomADRESSE & "_bvl.txt")
      myDataAdapter = Nothing
      HermineDataSet = Nothing
      lbl_progress.Text = "Compression fichier bvlinvent..."
      ' DoEvents lets the progress label repaint while the handler still holds the UI thread.
      Application.DoEvents()
      ' The upload below opens the name with .gz appended, so this step has to leave the
      ' compressed copy beside the text file under that name.
      PhoneSpecific.Compress(nomADRESSE & "_bvl.txt")
      HermineDataSet = New DataSet()
      ' construction fichier interventions//////////////////////////////////////////////////////
      ' construction fichier interventions//////////////////////////////////////////////////////
      ' construction fichier interventions//////////////////////////////////////////////////////
      lbl_progress.Text = "Préparation fichier interventions..."
      Application.DoEvents()
      If Trim$(ledossier.codeMetier) = "TOUS" Or Trim$(ledossier.codeMetier) = "" Then
        ' Interventions are picked through the id_l_invent values of the same bvlinvent row set
        ' used for the bvl export.
        sqlcmd = "select * from intervention where id_l_invent in (select id_l_invent from bvlinvent where rtrim(codeclient)=@codeclient and rtrim(code_adresse)=@codeadresse)"
      Else
        sqlcmd = "select * from intervention where id_l_invent in (select id_l_invent from bvlinvent bv, articles art where rtrim(bv.codeclient)=@codeclient" & _
                                                " and rtrim(bv.code_adresse)=@codeadresse and " & _
                mymetier.getFarCode() & " and rtrim(bv.type)=rtrim(art.art_code))"
      End If
      updateCMD.CommandText = sqlcmd
      myDataAdapter = New System.Data.SqlServerCe.SqlCeDataAdapter(updateCMD)
      myDataAdapter.Fill(HermineDataSet)
      HermineDataSet.WriteXml(nomADRESSE & "_interv.txt")
      lbl_progress.Text = "Compression fichier interventions..."
      Application.DoEvents()
      PhoneSpecific.Compress(nomADRESSE & "_interv.txt")
      ' création de l'instance du service web
      Dim uploadws As New servUpload.Upload()

      ' définition des credentials pour atteindre le servie
      Dim myCred As New NetworkCredential(SQLCE.login, SQLCE.password)
      Dim myCache As New CredentialCache()
      ' The Basic credentials from SQLCE.login and SQLCE.password are registered only for the
      ' upload service's own URL.
      myCache.Add(New Uri(uploadws.Url), "Basic", myCred)
      uploadws.Credentials = myCache

      ' recupération fichier bvlinvent
      Dim fichierbvl As New FileInfo(nomADRESSE & "_bvl.txt.gz")

      Dim stream1 As System.IO.FileStream
      stream1 = fichierbvl.OpenRead()
      ' The buffer is sized to the file length: ReDim with upper bound nbBytes - 1 gives nbBytes
      ' elements, so a 1200-byte file fills myBytes(0) to myBytes(1199).
      nbBytes = stream1.Length
      If nbBytes > 0 Then
        ReDim myBytes(nbBytes - 1)
        stream1.Read(myBytes, 0, nbBytes)
        stream1.Close()
      End If


      ' appel de la méthode d'upload
      Dim uplbvl As Boolean = uploadws.LoadDocument("e:\belvozo\Upload\" & PhoneSpecific.getIMEI & "\" & nomINTERVENTION & "_bvl.txt.gz", myBytes, PhoneSpecific.getIMEI)

      fichierbvl = New FileInfo(nomADRESSE & "_interv.txt.gz")
      stream1 = fichierbvl.OpenRead()
      nbBytes = stream1.Length
      If nbBytes > 0 Then
        ReDim myBytes(nbBytes - 1)
        stream1.Read(myBytes, 0, nbBytes)
        stream1.Close()
      End If
      ' The interventions file is uploaded even when the bvl upload returned False; both results
      ' are checked together afterwards.
      Dim uplint As Boolean = uploadws.LoadDocument("e:\belvozo\Upload\" & PhoneSpecific.getIMEI & "\" & nomINTERVENTION & "_interv.txt.gz", myBytes, PhoneSpecific.getIMEI)
      ' The four temporary files are deleted whatever the upload results; after a failure the rows
      ' are still in the local database, so a new send rebuilds the files.
      File.Delete(nomADRESSE & "_interv.txt.gz")
      File.Delete(nomADRESSE & "_interv.txt")
      File.Delete(nomADRESSE & "_bvl.txt.gz")
      File.Delete(nomADRESSE & "_bvl.txt")
      ' si OK pour le transfert --> PURGE
      If uplbvl And uplint Then
        ' purge
        If Trim$(ledossier.codeMetier) = "TOUS" Or Trim$(ledossier.codeMetier) = "" Then
          ' Interventions go first because their selection reads the bvlinvent rows that the next
          ' statement deletes.
          cmdDELETE1.CommandText = "delete from intervention where id_l_invent in (select id_l_invent from bvlinvent where rtrim(codeclient)=@codeclient and rtrim(code_adresse)=@codeadresse)"
        Else
          cmdDELETE1.CommandText = "delete from intervention where id_l_invent in (select bv.id_l_invent from bvlinvent bv, articles art where rtrim(bv.codeclient)=@codeclient and rtrim(bv.code_adresse)=@codeadresse and " & _
              mymetier.getFarCode() & " and rtrim(art.art_code)=rtrim(bv.type))"
        End If
        cmdDELETE1.ExecuteNonQuery()
        'et delete bvlinvent
        If Trim$(ledossier.codeMetier) = "TOUS" Or Trim$(ledossier.codeMetier) = "" Then
          cmdDELETE1.CommandText = "delete from bvlinvent where rtrim(codeclient)=@codeclient and rtrim(code_adresse)=@codeadresse"
        Else
          ' The row set matches the export: type must be one of the articles codes passing the
          ' metier condition.
          cmdDELETE1.CommandText = "delete from bvlinvent where rtrim(codeclient)=@codeclient and rtrim(code_adresse)=@codeadresse and rtrim(type) in (select rtrim(art_code) from articles art where " & mymetier.getFarCode & ")"
        End If
        cmdDELETE1.ExecuteNonQuery()
        ' delete dossier
        cmdDELETE1.Parameters.Clear()
        ' The parameters were cleared because this statement has none; the numeric dossier id is
        ' concatenated into the text.
        cmdDELETE1.CommandText = "delete from dossiertech where id_dossier=" & ledossier.idDossier
        cmdDELETE1.ExecuteNonQuery()
        ' unlock client
        Try 'pour le lock client
          ' The unlock is reached only after the three deletes, and the customer and address codes
          ' are trimmed here before the call.
          Dim wsLOCK As New servLockCustomer.lockCustomer()
          Dim LockCred As New NetworkCredential(SQLCE.login, SQLCE.password)
          Dim myLockCache As New CredentialCache()
          myLockCache.Add(New Uri(wsLOCK.Url), "Basic", LockCred)
          wsLOCK.Credentials = myLockCache
          wsLOCK.doLockCustomer("UNLOCK", Trim$(ledossier.codeClient), Trim$(ledossier.codeAdresse), PhoneSpecific.getIMEI, err_locked, ledossier.codeMetier)
        Catch exLock As Exception
          ' The dossier is sent and purged already: a failed unlock does not undo that.
        Finally
        End Try
        ' end unlock client
        serv_logaction.sendLogAction(ledossier.codeClient, ledossier.codeAdresse, ledossier.codeMetier, "SEND-DOSSIER", "SUCCESS")
        ' The success message shows only after both uploads returned True and the local purge ran.
        MsgBox("Transfert réussi")
      Else
        ' On a failed upload nothing is deleted; the dossier and its rows stay local, including
        ' the field updates already written.
        serv_logaction.sendLogAction(ledossier.codeClient, ledossier.codeAdresse, ledossier.codeMetier, "SEND-DOSSIER", "ERROR")
        MsgBox("Transfert annulé pour cause d'erreur")
      End If
      ' The caller is refreshed after the purge, so its list no longer shows a dossier that was
      ' sent.
      Cursor.Current = Cursors.Default
      fen_appelante_.mywinrefresh()
      Me.Close()
      ' après le transfert il faut purger les tiers et adresses non utiles
      SubMetiers.purgeTiersEtAdresses()
    Catch exp As Exception
      ' The log status is cut to the first 30 characters of the exception message, so a
      ' 45-character message logs only its first 30; the message box shows the full text.
      Try
        ' log exep
        Dim serv_logaction As New clsServLogAction
        serv_logaction.sendLogAction(ledossier.codeClient, ledossier.codeAdresse, ledossier.codeMetier, "SEND-DOSSIER", Strings.Left(exp.Message, 30))
        Cursor.Current = Cursors.Default
        MessageBox.Show(exp.Message)
        fen_appelante_.mywinrefresh()
        Me.Close()
      Finally
      End Try
    End Try

  End Sub
 
End Class
