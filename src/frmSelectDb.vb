' Lists candidate databases (Access files and SQL Server entries) gathered from per-user registry
' values, marks each with a type and readiness icon, and writes the chosen one back to the
' registry. Load and the Open and SQL buttons all pass their paths to CreateListItem, which
' classifies the path and sets the state image that OK_Button_Click later checks.
' SaveItemToRegistry keeps the numbered history slots, and Delete removes both the slot and the
' list row. Count is shared by these methods to keep the bottom status label in step with the
' list.
Imports System.IO
Imports System.Data.OleDb

Public Class frmSelectDb
    Private dbPath As String = ""
    Private dbSave As String = ""
    ''' <summary>
    ''' Raised on every CreateListItem call, even when adding the row fails, and lowered by Delete.
    ''' </summary>
    Private Count As Integer = 0 ' Number of listed database entries
    Public SelectedDb As String
    Public OleDbConnect As OleDbConnection
    Public IgnoreMissedFiles As Boolean = False

    ''' <summary>
    ''' These texts are read when Load and CreateListItem run, so values set before the form loads
    ''' show up in the list.
    ''' </summary>
    Public txdb2007 As String = "Access 2007 database"
    Public txdbLegacy As String = "Legacy Access database"
    Public txdbUnknown As String = "Unknown fileformat"
    Public txdbFileNotExist As String = "File was not found"
    Public txdbFileReady As String = "This database is valid for use"
    Public txdbNotReady As String = "This is no valid database"
    Public txdbMigrate As String = "This database is valid for use"
    Public txdbProtected As String = "This file is write-protected"
    Public txFound1 As String = "Found database-files:"
    Public txPleaseSelect As String = "Please select your database"
    Public txDeleteRecords As String = "Do you wish do delete this record? File will not be deleted"
    Public txdbSQL As String = "SQL-Server connection"

    Private Sub frmSelectDb_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.OleDbConnect = New OleDbConnection

        Dim sItem As ListViewItem = Nothing ' Initialize list-selection-item

        ' read dbpath from Registry
        Try
            ' A failed registry read is swallowed and dbPath stays empty, so no entry is
            ' preselected.
            dbPath = read_value(RegistryRoot.CurrentUser, "Software\CALDATEC\DbEditor\dbpath")
        Catch ex As Exception
        End Try

        If dbPath <> "" Then
            sItem = CreateListItem(dbPath)
        End If

        ' Scans numbered slots 0 to 90, although SaveItemToRegistry only writes slots 0 to 30; a
        ' slot equal to the current path is skipped so it is not listed twice.
        For x As Integer = 0 To 90

            Try
                Dim dbKey As String
                dbKey = read_value(RegistryRoot.CurrentUser, "Software\CALDATEC\DbEditor\dbpath" & x.ToString())

                If dbKey <> "" And dbKey <> dbPath Then
                    CreateListItem(dbKey)
                End If

            Catch ex As Exception
            End Try
        Next

        ToolStripStatusLabelTop.Text = txPleaseSelect
        ' Preselects the current path's row, or else the first row when the list is not empty.
        If Not IsNothing(sItem) Then
            sItem.Selected = True
            sItem.Focused = True
            Me.ListView1.Select()
        Else
            If Me.ListView1.Items.Count > 0 Then
                Me.ListView1.Items(0).Selected = True
                Me.ListView1.SelectedItems(0).Focused = True
                Me.ListView1.Select()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Opens the file with the Jet 4.0 provider, reads all of tabParameter and returns VorlageDatei
    ''' from the first row whose ParmKey is MIG (LIKE without wildcards acts as equality); no match
    ''' or any error gives "".
    ''' </summary>
    Private Function ReadMigratedDb(ByVal DbFile As String) As String
        Try
            Dim ds As New DataSet
            Dim sqlConnStr As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & DbFile & "; Persist Security Info=True"
            Me.OleDbConnect.ConnectionString = sqlConnStr
            Dim da As New OleDbDataAdapter("Select * from tabParameter", Me.OleDbConnect)
            da.Fill(ds)

            Dim row() As DataRow = ds.Tables(0).Select("ParmKey like 'MIG'")

            If row.Count > 0 Then
                Return row(0)("VorlageDatei")
            Else
                Return ""
            End If
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' State images: 0 ready, 1 missing, 2 not a valid database, 3 needs migration, 4
    ''' write-protected. Existence is tested first, so a missing file gets state 1 before any other
    ''' check.
    ''' </summary>
    Private Function CreateListItem(ByVal dbFile As String, Optional ByVal Remark As String = "") As ListViewItem
        Dim s As String = ""


        Dim fItem As New ListViewItem
        Count += 1

        Try
            Dim FileInfo As New FileInfo(dbFile)
            If FileInfo.Extension.ToLower = ".accdb" Then
                fItem.ImageIndex = 0
                s = txdb2007

            ElseIf FileInfo.Extension.ToLower = ".mdb" Then
                fItem.ImageIndex = 1
                s = txdbLegacy

            Else
                ' Entries saved by the SQL button start with "SQL"; they skip all file checks,
                ' keep the full string as text and always get state 0, so OK accepts them.
                If Mid(dbFile, 1, 3) = "SQL" Then
                    fItem.ImageIndex = 3
                    fItem.StateImageIndex = 0
                    s = txdbSQL
                    fItem.Text = dbFile
                    GoTo Skip_1
                End If
                fItem.ImageIndex = 2
                s = txdbUnknown

            End If

            If Not FileInfo.Exists Then
                fItem.StateImageIndex = 1
                fItem.ToolTipText = txdbFileNotExist

            ElseIf FileInfo.IsReadOnly Then
                fItem.StateImageIndex = 4
                fItem.ToolTipText = txdbProtected

            ElseIf CheckValidOleDbFile(dbFile) Then
                fItem.StateImageIndex = 0
                fItem.ToolTipText = txdbFileReady

            ElseIf CheckLegacyDbFile(dbFile) Then
                fItem.StateImageIndex = 3
                fItem.ToolTipText = txdbMigrate

            Else
                fItem.StateImageIndex = 2
                fItem.ToolTipText = txdbNotReady

            End If

            ' Only the file name is shown; the full path stays in Tag and in the third column.
            fItem.Text = FileInfo.Name

Skip_1:
            ' Tag holds the exact string that OK, Delete and CheckFileOnList work with.
            fItem.Tag = dbFile

            fItem.SubItems.Add(s)
            fItem.SubItems.Add(dbFile)
            fItem.SubItems.Add(Remark)

            Me.ListView1.Items.Add(fItem)

        Catch ex As Exception
        End Try

        ' The item is returned even when an exception kept it out of the list.
        ToolStripStatusLabelBottom.Text = txFound1 & " " & Count.ToString()
        Return fItem

    End Function

    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click
        Dim ReturnValue As String

        ' Validate User Data
        If Me.ListView1.SelectedItems.Count = 0 Then
            MsgBox(txPleaseSelect, MsgBoxStyle.SystemModal)
            Exit Sub
        End If

        ReturnValue = Me.ListView1.SelectedItems(0).Tag
        ' Only state 0 is accepted; a file marked for migration (state 3) is rejected with the
        ' not-ready message.
        If Me.ListView1.SelectedItems(0).StateImageIndex = 0 Then

            SaveFileAndRegistry(ReturnValue)

            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()

        Else
            MsgBox(txdbNotReady, MsgBoxStyle.SystemModal)
        End If

    End Sub

    ''' <summary>
    ''' Example: "C:\data\a.accdb" has extension ".accdb", Mid from 2 gives "accdb", upper-cased to
    ''' "ACCDB" and stored as "MDB"; any other extension is stored upper-cased as it is, such as
    ''' "DAT".
    ''' </summary>
    Private Sub SaveFileAndRegistry(ByVal Savepath As String)
        Dim dbVersion As String = "" ' beschreibt, ob accdb oder mdb oder SQL

        If Mid(Savepath, 1, 3) = "SQL" Then
            dbVersion = "SQL"

        Else
            Dim finfo As FileInfo = New FileInfo(Savepath)
            dbVersion = Mid(finfo.Extension, 2).ToUpper()
            If dbVersion = "MDB" Or dbVersion = "ACCDB" Then dbVersion = "MDB"
        End If

        ' Save parameters

        set_Key_Value(RegistryRoot.CurrentUser, "Software\CALDATEC\DbEditor\dbpath", Savepath)
        set_Key_Value(RegistryRoot.CurrentUser, "Software\CALDATEC\DbEditor\dbVersion", dbVersion)

    End Sub

    Private Sub Cancel_Button_Click(sender As Object, e As EventArgs) Handles Cancel_Button.Click
        ' Do not save user data.
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub ToolStripButtonOpen_Click(sender As Object, e As EventArgs) Handles ToolStripButtonOpen.Click
        Dim filter As String = " (*.mdb)|*.mdb|(*.accdb)|*.accdb|(*.*)|*.*"
        Dim s As String
        ' The dialog starts in the common application data folder unless a non-empty xmlPath is
        ' stored under the key built from dbType.
        Dim ActualPath As String = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData)
        Dim s1 As String
        Dim sItem As ListViewItem
        s1 = read_value(RegistryRoot.CurrentUser, "Software\CALDATEC\DbEditor\" & dbType & "\xmlPath")
        If s1 <> "" Then ActualPath = s1

        s = OpenFile(ActualPath, filter)
        ' Tag comparison prevents listing the same path twice; a cancelled dialog lists nothing.
        If s <> "" And Not CheckFileOnList(s) Then
            sItem = CreateListItem(s)
            ' Only ready or migratable files are remembered in the registry slots; other files are
            ' listed for this session only.
            If sItem.StateImageIndex = 0 Or sItem.StateImageIndex = 3 Then
                SaveItemToRegistry(s)
            End If
            Me.ListView1.Refresh()
            sItem.Selected = True
            Me.ListView1.Select()
        End If
    End Sub

    Private Sub ListView1_DoubleClick(sender As Object, e As EventArgs) Handles ListView1.DoubleClick
        OK_Button_Click(Nothing, Nothing)
    End Sub

    Private Sub ListView1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListView1.SelectedIndexChanged
        Try
            If Me.ListView1.SelectedItems.Count > 0 Then
                OK_Button.Enabled = True
            Else
                OK_Button.Enabled = False
            End If
            ' With nothing selected, SelectedItems(0) throws and the catch leaves the status label
            ' unchanged.
            Me.LabelStatus.Text = Me.ListView1.SelectedItems(0).ToolTipText
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Scans slots 0 to 30. When removing, every slot equal to dbFile is deleted. When adding, the
    ''' value goes into the first empty slot, and into slot 0 when all 31 are full. Example: if
    ''' dbpath0 and dbpath1 are set and dbpath2 is empty, the path is written to dbpath2. Adding
    ''' does not check whether the path is already stored.
    ''' </summary>
    Private Sub SaveItemToRegistry(ByVal dbFile As String, Optional ByVal Remove As Boolean = False)

        ' Items numbers are 0 to 30, found by read_value and have no index.
        Dim ix As Integer = -1


        For x As Integer = 0 To 30

            Try
                Dim dbKey As String
                dbKey = read_value(RegistryRoot.CurrentUser, "Software\CALDATEC\DbEditor\dbpath" & x.ToString())

                If dbKey <> "" Then
                    If dbKey = dbFile And Remove Then
                        delete_Value(RegistryRoot.CurrentUser, "Software\CALDATEC\DbEditor\dbpath" & x.ToString)
                    End If
                Else
                    ' The first empty slot found is the one kept.
                    If ix = -1 Then ix = x

                End If

            Catch ex As Exception
            End Try
        Next

        If ix = -1 Then ix = 0
        If Remove = False Then set_Key_Value(RegistryRoot.CurrentUser, "Software\CALDATEC\DbEditor\dbpath" & ix.ToString(), dbFile)

    End Sub

    ''' <summary>
    ''' Compares Tag to the full path, so the same file is detected only when the path string
    ''' matches.
    ''' </summary>
    Private Function CheckFileOnList(ByVal dbFile As String) As Boolean
        Dim ret As Boolean = False
        For Each item As ListViewItem In Me.ListView1.Items
            If item.Tag = dbFile Then
                ret = True
            End If
        Next

        Return ret

    End Function

    Private Sub ToolStripButtonDelete_Click(sender As Object, e As EventArgs) Handles ToolStripButtonDelete.Click
        Dim fItem As ListViewItem = Nothing
        Try
            ' With no selection this throws, and the catch shows the error text instead of asking.
            fItem = Me.ListView1.SelectedItems(0)

            If MsgBox(txDeleteRecords, MsgBoxStyle.SystemModal Or MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                Dim Pathname As String
                Pathname = fItem.Tag

                ' Delete Items from Registry
                SaveItemToRegistry(Pathname, True)
                ' Remove the item from the list
                fItem.Remove()
                Me.ListView1.Refresh()

                ' Decrease itemcount.

                Count -= 1
                ToolStripStatusLabelBottom.Text = txFound1 & " " & Count.ToString()
            End If

        Catch ex As Exception
            MsgBox(Err.Description, MsgBoxStyle.SystemModal)
        End Try

    End Sub

    Private Sub ToolStripButtonSQL_Click(sender As Object, e As EventArgs) Handles ToolStripButtonSQL.Click
        Dim frmSQL As New frmSQLLogin

        If frmSQL.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' Example: server "HOST\SQLEXPRESS" and database "Db1" become "SQL HOST/SQLEXPRESS/Db1".
            Dim server As String = Replace(frmSQL.sqlserver, "\", "/")
            Dim sqlstring As String = "SQL " & server & "/" & frmSQL.SqlDatabase
            Dim item As ListViewItem
            ' Save to registry and create item in control
            SaveItemToRegistry(sqlstring)
            item = CreateListItem(sqlstring)
            Me.ListView1.Refresh()
            item.Selected = True
            Me.ListView1.Select()
        End If
        ' The login form is disposed whether or not it returned OK.
        frmSQL.Dispose()
    End Sub
End Class
