''' <summary>
''' Checks that OK in the SQL login dialog stores the encrypted connection string only when both
''' server and database are given. The login is SQL or Windows depending on whether a user is set.
''' The dialog is filled from an Answer action, since ShowDialog blocks until it closes.
''' </summary>
Public Class SqlLoginTests
    Inherits FormTest

    Private Shared Sub Fill(ByVal f As Form, ByVal Server As String, ByVal Database As String, ByVal User As String)
        Dim Login As frmSQLLogin = f
        Login.TextBoxServer.Text = Server
        Login.TextBoxDatabase.Text = Database
        Login.TextBoxUser.Text = User
        Login.TextBoxPassword.Text = "secret"
        Login.OK_Button.PerformClick()
    End Sub

    ''' <summary>The connection string stored for the entry that frmSelectDb lists after OK.</summary>
    Private Shared Function Stored(ByVal Login As frmSQLLogin) As String
        ' Mid from position 5 drops "SQL ": HOST\SQLEXPRESS and Db1 give the path segment
        ' HOST/SQLEXPRESS/Db1.
        Dim Entry As String = "SQL " & Replace(Login.sqlserver, "\", "/") & "/" & Login.SqlDatabase
        Return read_value(RegistryRoot.CurrentUser, "Software\CALDATEC\DbEditor\" & Mid(Entry, 5) & "\SQLConnString")
    End Function

    <Fact>
    Sub OK_stores_the_encrypted_connection_string_where_GetSQLRecordset_reads_it()
        Using Login As New frmSQLLogin
            Answer(Sub(f) Fill(f, "HOST\SQLEXPRESS", "Db1", "sa"))
            Assert.Equal(DialogResult.OK, Login.ShowDialog())
            Assert.Equal({"HOST\SQLEXPRESS", "Db1"}, {Login.sqlserver, Login.SqlDatabase})
            ' The password cannot be read in the stored value.
            Assert.DoesNotContain("secret", Stored(Login))
            Dim Conn As New SqlClient.SqlConnectionStringBuilder(Decrypt(Stored(Login)))
            Assert.Equal({"HOST\SQLEXPRESS", "Db1", "sa", "secret"}, {Conn.DataSource, Conn.InitialCatalog, Conn.UserID, Conn.Password})
            Assert.False(Conn.IntegratedSecurity)
        End Using
    End Sub

    <Fact>
    Sub OK_without_a_database_stores_nothing_and_without_a_user_logs_in_as_Windows()
        Using Login As New frmSQLLogin
            Dim Said As New List(Of String)
            Dim Keys As String() = Nothing
            Answer(Sub(f)
                       ' The empty database makes OK show a message, which the queued Press
                       ' answers; the dialog stays open for the second Fill.
                       Fill(f, "HOST", "", "")
                       ' The settings key was emptied when the test started, so finding no subkey
                       ' means nothing was stored.
                       Keys = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\CALDATEC\DbEditor").GetSubKeyNames
                       Fill(f, "HOST", "Db2", "")
                   End Sub, Press("OK", Said))
            Assert.Equal(DialogResult.OK, Login.ShowDialog())
            Assert.Equal({"Please enter server and database"}, Said)
            Assert.Empty(Keys)
            Assert.True(New SqlClient.SqlConnectionStringBuilder(Decrypt(Stored(Login))).IntegratedSecurity)
        End Using
    End Sub
End Class
