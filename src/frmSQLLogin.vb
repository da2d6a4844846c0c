Public Class frmSQLLogin
    Public sqlserver As String = ""
    Public SqlDatabase As String = ""

    Public txServerAndDb As String = "Please enter server and database"

    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click
        If TextBoxServer.Text = "" Or TextBoxDatabase.Text = "" Then
            MsgBox(txServerAndDb, MsgBoxStyle.SystemModal)
            Exit Sub
        End If
        sqlserver = TextBoxServer.Text
        SqlDatabase = TextBoxDatabase.Text

        ' Without a user the login is the Windows account.
        Dim ConnString As New SqlClient.SqlConnectionStringBuilder
        ConnString.DataSource = sqlserver
        ConnString.InitialCatalog = SqlDatabase
        If TextBoxUser.Text = "" Then
            ConnString.IntegratedSecurity = True
        Else
            ConnString.UserID = TextBoxUser.Text
            ConnString.Password = TextBoxPassword.Text
        End If

        ' Stored encrypted under the name that frmSelectDb lists, "server/database" with the
        ' server's backslashes made /, where GetSQLRecordset reads it.
        set_Key_Value(RegistryRoot.CurrentUser, "Software\CALDATEC\DbEditor\" & Replace(sqlserver, "\", "/") & "/" & SqlDatabase & "\SQLConnString", Encrypt(ConnString.ConnectionString))

        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
End Class
