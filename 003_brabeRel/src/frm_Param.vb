''' <summary>
''' Shows and edits the single paramtech row whose id_param is 1, using the shared SQLCE.dbShared
''' connection for both reading and writing. The constructor fills the fields from that row.
''' MenuItem3 saves the password, the integration flag and the two filter fields back to the row and
''' closes the form. MenuItem1 closes without saving. The three date fields are shown but never
''' written back.
''' </summary>
Public Class frm_Param

    Public Sub New()
        MyBase.New()
        'cet appel est exigé par le concepteur
        InitializeComponent()
        'ajouter le code d’initialisation après l’appel de InitializeComponent
        lbl_IdTerminal.Text = PhoneSpecific.getIMEI
        lbl_AppName.Width = System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Width

        ' This runs after InitializeComponent because it writes into controls that
        ' InitializeComponent creates.
        retrieveParams()

    End Sub

    Sub retrieveParams()
        Try

            Dim ds_data As DataSet
            Dim sql As String
            Dim cmd As System.Data.SqlServerCe.SqlCeCommand
            Dim da_data As System.Data.SqlServerCe.SqlCeDataAdapter

            ds_data = New DataSet()
            sql = "select * from paramtech where id_param=1"
            cmd = SQLCE.dbShared.CreateCommand
            cmd.CommandText = sql
            da_data = New System.Data.SqlServerCe.SqlCeDataAdapter(cmd)
            da_data.Fill(ds_data)
            ' Only the first returned row is read. With no rows, Rows(0) throws, the general Catch
            ' shows its message, and the fields stay empty.
            With ds_data.Tables(0)
                fld_DateBases.Text = .Rows(0)("majbase").ToString
                fld_DateDossiers.Text = .Rows(0)("majdossiers").ToString
                fld_DateVerif.Text = .Rows(0)("majrenvoiverif").ToString
                fld_password.Text = .Rows(0)("password").ToString
                ' A NULL flag is shown as unchecked because CType cannot convert DBNull to
                ' Boolean.
                If IsDBNull(.Rows(0)("no_integration")) Then
                    chk_NoIntegration.Checked = False
                Else
                    chk_NoIntegration.Checked = CType(.Rows(0)("no_integration"), Boolean)
                End If

                fld_onlycustomers.Text = .Rows(0)("onlycustomers").ToString
                fld_onlyToEmail.Text = .Rows(0)("onlytoemail").ToString

            End With

            Application.DoEvents()

        Catch sqlexception As System.Data.SqlServerCe.SqlCeException

            MessageBox.Show(sqlexception.Message)

        Catch ex As Exception

            MessageBox.Show(ex.Message)

        Finally
        End Try
    End Sub

    Private Sub Label1_ParentChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label1.ParentChanged

    End Sub

    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click

        Me.Close()

    End Sub

    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
        Dim cmd As System.Data.SqlServerCe.SqlCeCommand
        Dim sql As String

        cmd = SQLCE.dbShared.CreateCommand

        ' Any restriction requires a password. For example, a checked box, or a filter field
        ' containing "abc", together with a password of spaces stops the save. A filter of only
        ' spaces trims to empty and counts as no restriction.
        If (chk_NoIntegration.Checked Or Not Trim(fld_onlycustomers.Text) = "" Or Not Trim(fld_onlyToEmail.Text) = "") And Trim(fld_password.Text) = "" Then
            MsgBox("En imposant des restrictions, vous devez spécifier un mot de passe d'accès aux préférences.", MsgBoxStyle.Critical)
            Exit Sub
        End If

        sql = "update paramtech set password=@password,"
        ' The flag is written as the literal 1 or 0. The three text values are trimmed and passed
        ' as parameters.
        sql = sql & "no_integration=" & IIf(chk_NoIntegration.Checked, "1,", "0,")
        sql = sql & "onlycustomers=@onlycustomers,"
        sql = sql & "onlytoemail=@onlytoemail where id_param=1"

        cmd.CommandText = sql
        cmd.Parameters.Add(New System.Data.SqlServerCe.SqlCeParameter("@password", Trim(fld_password.Text)))
        cmd.Parameters.Add(New System.Data.SqlServerCe.SqlCeParameter("@onlycustomers", Trim(fld_onlycustomers.Text)))
        cmd.Parameters.Add(New System.Data.SqlServerCe.SqlCeParameter("@onlytoemail", Trim(fld_onlyToEmail.Text)))
        cmd.ExecuteNonQuery()
        Me.Close()

    End Sub

    Private Sub lbl_IdTerminal_ParentChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbl_IdTerminal.ParentChanged

    End Sub

    Private Sub frm_Param_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

    End Sub
End Class
