Imports System.ComponentModel
Imports System.IO
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.ComponentModel.Design
Imports CalneRio.BRALELIX_INI.Files
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging

''' <summary>
''' Form zum bearbeiten der tabellen
''' </summary>
''' <remarks></remarks>
Public Class frmContent
    ''' <summary>
    ''' xml-/mdb-Datei im xml-Format
    ''' </summary>
    ''' <remarks></remarks>
    Dim RsXml As DataSet
    ''' <summary>
    ''' Pfad der xml-datei
    ''' </summary>
    ''' <remarks></remarks>
    Dim xmlPath As String = ""
    ''' <summary>
    ''' connectionstring beim öffnen der tabellen 
    ''' wird im tag-property der tabgrid-controls gespeichert (steht am unteren formrand zur anzeige))
    ''' </summary>
    ''' <remarks></remarks>
    Dim Connectionstring As String = ""
    ''' <summary>
    ''' messagetext
    ''' </summary>
    ''' <remarks></remarks>
    Dim txCanNotOpen As String = "Can not open file"
    ''' <summary>
    ''' messagetext
    ''' </summary>
    ''' <remarks></remarks>
    Dim txWrongType As String = "Wrong Datatype"
    ''' <summary>
    ''' messagetext
    ''' </summary>
    ''' <remarks></remarks>
    Dim txSaveData As String = "Save changes?"
    ''' <summary>
    ''' messagetext
    ''' </summary>
    ''' <remarks></remarks>
    Dim txReplace As String = "Replace existant file?"

    Public Sub New()
        InitializeComponent()
        AddHandler ToolStripButtonIconScreen.Click, AddressOf ToolStripButtonIconScreen_Click
    End Sub

    ''' <summary>
    ''' Form wird geschlossen
    ''' Parameter werden gespeichert
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub frmContent_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        'Formposition- und Größe in Registry sichern
        
        SaveSettings()
        ' Asks only when the DataSet has pending changes. Settings are already stored by then, so
        ' they are kept whatever the answer.
        If RsXml.GetChanges() IsNot Nothing Then
            If MsgBox(txSaveData, MsgBoxStyle.SystemModal Or MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                SaveDb()
            End If
        End If
    End Sub


    ''' <summary>
    ''' xml-/mdb-/sql-Datei abspeichern
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SaveDb()
        'formular und controls in registry speichern
        SaveSettings()

        ' dbType decides the target. "XML" writes the file, while "MDB" and "SQL" push the row
        ' changes back through Connectionstring. Any other value saves nothing.
        Select Case dbType
            Case "XML"
                If xmlPath = "" Then
                    xmlPath = SaveFile("", "")
                End If
                ' WriteSchema keeps the column types (Int32 ID with auto increment, DateTime
                ' dates) so that ReadXml restores them on reopen.
                RsXml.WriteXml(xmlPath, Data.XmlWriteMode.WriteSchema)
                ' What is written is no pending change, so closing does not ask again.
                RsXml.AcceptChanges()
            Case "MDB"
                UpdateAllOleDs(RsXml, Connectionstring)
            Case "SQL"
                UpdateAllSqlDs(RsXml, Connectionstring)
        End Select
    End Sub

    ''' <summary>
    ''' Form Load
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub frmContent_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        RsXml = New DataSet("RsXml")
        ToolStripButtonSaveas.Enabled = False
        ToolStripButtonSave.Enabled = False
        ' Argument 0 is the program path. "ed" opens the editor empty. "x" builds filecontent.xml
        ' for the program folder without showing the form and ends the process. Any other argument
        ' is taken as a file to open.
        If Environment.GetCommandLineArgs.Length > 1 Then
            If Environment.GetCommandLineArgs()(1) = "ed" Then
            ElseIf Environment.GetCommandLineArgs()(1) = "x" Then
                Me.WindowState = FormWindowState.Minimized
                Me.Visible = False
                CreateXml("", True)
                Me.Close()
                End
            Else
                Try
                    xmlPath = Environment.GetCommandLineArgs()(1)
                    If File.Exists(xmlPath) Then
                        Dim dbFile = New FileInfo(xmlPath)
                        ' The extension is lowercased here, so ".MDB" and ".ACCDB" also go to the
                        ' database loader. Everything else is read as XML.
                        If (dbFile.Extension.ToLower = ".mdb" Or dbFile.Extension.ToLower = ".accdb") Then
                            GetMdbRecordset(xmlPath)
                        Else
                            GetXmlRecordset(xmlPath)
                        End If
                    End If
                Catch ex As Exception
                    MsgBox(txCanNotOpen & ": " & Environment.GetCommandLineArgs()(1), MsgBoxStyle.SystemModal)
                End Try
            End If
        Else
        End If
    End Sub

    ''' <summary>
    ''' Einstellungen speichern
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SaveSettings()
        Using Key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\CALDATEC\DbEditor")
            If Key Is Nothing Then
                create_Sub_Key(RegistryRoot.CurrentUser, "Software\CALDATEC\DbEditor")
            End If
        End Using

        set_Key_Value(RegistryRoot.CurrentUser, "Software\CALDATEC\DbEditor\PosH", Me.Left.ToString)
        set_Key_Value(RegistryRoot.CurrentUser, "Software\CALDATEC\DbEditor\PosV", Me.Top.ToString)
        set_Key_Value(RegistryRoot.CurrentUser, "Software\CALDATEC\DbEditor\Width", Me.Width.ToString)
        set_Key_Value(RegistryRoot.CurrentUser, "Software\CALDATEC\DbEditor\Height", Me.Height.ToString)
        ' The path is stored under the current dbType, so each kind of source remembers its own
        ' last file. ToolStripButtonOpen reads it back under "XML".
        If xmlPath <> "" Then
            set_Key_Value(RegistryRoot.CurrentUser, "Software\CALDATEC\DbEditor\" & dbType & "\xmlPath", xmlPath)
        End If

        Try
            Cursor = Cursors.WaitCursor
            ' ProgName is set before SaveControls. It must match the value GetSettings sets for
            ' the same dbType, so stored control state is found again.
            ProgName = "DbEditor\" & dbType
            For Each c As Control In Controls
                SaveControls(c, 0)
            Next

        Catch ex As Exception

        Finally
            Cursor = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' GUI Controls und Formposition lesen
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub GetSettings()
        ' One Try covers all four values, so a missing or non-numeric value stops the rest and
        ' leaves the form where it is.
        Try
            'Formposition- und Größe
            Me.Left = Convert.ToInt32(read_value(RegistryRoot.CurrentUser, "Software\CALDATEC\DbEditor\PosH"))
            Me.Top = Convert.ToInt32(read_value(RegistryRoot.CurrentUser, "Software\CALDATEC\DbEditor\PosV"))
            Me.Width = Convert.ToInt32(read_value(RegistryRoot.CurrentUser, "Software\CALDATEC\DbEditor\Width"))
            Me.Height = Convert.ToInt32(read_value(RegistryRoot.CurrentUser, "Software\CALDATEC\DbEditor\Height"))
        Catch ex As Exception

        End Try
        'GUI Controls
        Try
            Cursor = Cursors.WaitCursor
            ' This must equal the ProgName used in SaveSettings for the same dbType.
            ProgName = "DbEditor\" & dbType
            For Each c As Control In Controls
                ReadControls(c, 0)
            Next

        Catch ex As Exception

        Finally
            Cursor = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Programm beenden
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ButtonClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonClose.Click

        ' End follows, so the whole process stops here and not only this form.
        Me.Close()
        Dispose()
        End

    End Sub

    ''' <summary>
    ''' Datei öffnen
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ToolStripButtonOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonOpen.Click
        'Formposition- und Größe in Registry sichern
        SaveSettings()

        'Wenn xmlpath schon gespeichert, dann start-directory auf xmlPath
        Dim startDir = Application.StartupPath
        ' The data and path shown are kept, so that a cancelled dialog or a failed read restores
        ' them.
        Dim Ds = RsXml
        Dim xp = xmlPath
        Try
            RsXml = New DataSet("RsXml")
        Catch ex As Exception
            Exit Sub
        End Try
        ' The previous dbType is kept as well. dbType is switched to "XML" first so that the
        ' remembered XML path is the one read.
        Dim dbt = dbType
        dbType = "XML"
        Dim p = read_value(RegistryRoot.CurrentUser, "Software\CALDATEC\DbEditor\" & dbType & "\xmlPath")
        If p <> "" Then
            startDir = p
        End If
        xmlPath = OpenFile(startDir, "")
        If File.Exists(xmlPath) Then
            GetXmlRecordset(xmlPath)
        End If
        ' GetXmlRecordset clears the name when the file can not be read.
        If xmlPath = "" Then
            dbType = dbt
            RsXml = Ds
            xmlPath = xp
        End If
    End Sub

    ''' <summary>
    ''' ausgabe liste der dateien eines verzeichnisses in xml-file
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub CreateXml(Optional ByVal StartupPath As String = "", Optional ByVal AutoSave As Boolean = False)
        'inhalt des anwendungsverzeichnisses (data) verschieben in filecontent.xml
        'und dann erneut aufbauen und alles wieder in xml sichern
        xmlPath = GetDataPath() & "\filecontent.xml"
        ' filecontent.xml is renamed to the first free filecontent_N.xml, N from 0 to 999. If _0
        ' and _1 exist, it becomes filecontent_2.xml.
        If File.Exists(xmlPath) Then
            'alte xml sichern
            For i As Integer = 0 To 999
                Dim xmlBak As String = GetDataPath() & "\filecontent_" & i.ToString & ".xml"
                If Not File.Exists(xmlBak) Then
                    File.Move(xmlPath, xmlBak)
                    Exit For
                End If
            Next
            'nochmal control
            If File.Exists(xmlPath) Then
                MsgBox("Please delete old xml-files", MsgBoxStyle.SystemModal)
                Exit Sub
            End If
        End If
        'neues recordset
        GetXmlRecordset(xmlPath)
        If StartupPath = "" Then
            StartupPath = Application.StartupPath
        End If
        Try

            ' Root files get an empty prefix. Subfolders follow recursively with "sub\" prefixes,
            ' so C:\root\a\b.txt is stored as "a\b.txt".
            GetAllFiles(StartupPath, "")
            GetSubFoldercontent(StartupPath, "")
            If AutoSave Then
                RsXml.WriteXml(xmlPath, XmlWriteMode.WriteSchema)
                RsXml.AcceptChanges()
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub GetAllFiles(ByVal Location As String, ByVal Dir As String)
        Try
            Dim Files() As String = System.IO.Directory.GetFiles(Location) 'liefert alle Dateien, keine Ordner

            For Each Item In Files
                Dim FoundFile As New FileInfo(Item)
                ' Contains tests the full path, so a folder name holding one of these words also
                ' excludes every file below it.
                If Item.Contains("BralelixPrj_") Then
                    'auf lesende thunblasters ausgenommen
                Else
                    ' The filecontent_N.xml backups are kept out of the list.
                    If Item.Contains("filecontent_") Then
                        'Die datei im lesezugriff
                    ElseIf Item.Contains("Thumbs") Then

                    Else
                        ' Size is a rough kilobyte value. 0 stays 0, and 1 to 1024 bytes become 1.
                        ' Above 1024 it is divided and rounded when stored in the Long: 3000 gives
                        ' 2.93, which becomes 3.
                        Dim filesize As Long = FoundFile.Length
                        If filesize > 0 And filesize <= 1024 Then
                            filesize = 1
                        ElseIf filesize > 1024 Then
                            filesize = filesize / 1024
                        End If

                        ' Table 0 must be the FileContent table with the columns set up in
                        ' GetXmlRecordset.
                        Dim newRow = RsXml.Tables(0).NewRow()
                        newRow("Filename") = Dir & FoundFile.Name
                        newRow("ChangeDate") = FoundFile.LastWriteTime
                        newRow("CreateDate") = FoundFile.CreationTime
                        newRow("Size") = filesize
                        newRow("Attributes") = FoundFile.Attributes
                        RsXml.Tables(0).Rows.Add(newRow)
                    End If
                End If
            Next
        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' Folders are walked depth-first. If GetDirectories fails on one folder, for example with
    ''' access denied, that folder's subtree is skipped quietly and the rest goes on.
    ''' </summary>
    Private Sub GetSubFoldercontent(ByVal Location As String, ByVal Dir As String)
        Try
            Dim Folders() As String = System.IO.Directory.GetDirectories(Location) 'liefert alle Unterordner

            For Each Item In Folders
                Dim FoundFolder As New DirectoryInfo(Item)
                GetAllFiles(Item, Dir & FoundFolder.Name & "\")
                GetSubFoldercontent(Item, Dir & FoundFolder.Name & "\")
            Next
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' xml-datei für filecontent
    ''' </summary>
    ''' <param name="XmlFile"></param>
    ''' <remarks></remarks>
    Private Sub GetXmlRecordset(Optional ByRef XmlFile As String = "")
        Try
            Cursor = Cursors.WaitCursor
            If XmlFile <> "" Then
                ToolStripStatusLabel1.Text = XmlFile
            End If
            ' A DataSet that already holds tables is replaced, while an empty one is reused.
            If (RsXml.Tables.Count > 0) Then
                RsXml = New DataSet("RsXml")
            End If
            Dim ReadError As Boolean = False
            ' The loop runs at most once. It exits on a successful read or flags a missing file. A
            ' failed read shows a message, clears the name and leaves the current tabs as they are.
            Do While XmlFile <> "" And ReadError = False
                If File.Exists(XmlFile) Then
                    Try
                        RsXml.ReadXml(XmlFile)
                        ' ReadXml adds the rows as new ones; they are the file's content, not changes.
                        RsXml.AcceptChanges()
                    Catch ex As Exception
                        MsgBox(txCanNotOpen & ": " & XmlFile, MsgBoxStyle.SystemModal)
                        XmlFile = ""
                        Exit Sub
                    End Try

                    Exit Do
                Else
                    ReadError = True
                End If
            Loop
            ' A missing file or an empty name gives the default FileContent layout instead of
            ' reading data.
            If ReadError = True Or XmlFile = "" Then
                If RsXml.Tables.Count = 0 Then
                    RsXml.Tables.Add(New DataTable("FileContent"))
                End If
                RsXml.Tables(0).Columns.Add(New DataColumn("ID", GetType(Int32)))
                RsXml.Tables(0).Columns.Add(New DataColumn("Filename", GetType(String)))
                RsXml.Tables(0).Columns.Add(New DataColumn("ChangeDate", GetType(DateTime)))
                RsXml.Tables(0).Columns.Add(New DataColumn("CreateDate", GetType(DateTime)))
                RsXml.Tables(0).Columns.Add(New DataColumn("Size", GetType(Int32)))
                RsXml.Tables(0).Columns.Add(New DataColumn("Attributes", GetType(String)))

                ' Seed 1 numbers the rows added by GetAllFiles as 1, 2, 3 and so on.
                RsXml.Tables(0).Columns("ID").AutoIncrement = True
                RsXml.Tables(0).Columns("ID").AutoIncrementSeed = 1
            End If

            ' Tab i is built for table i, and TableId = i relies on that order.
            ' No tab is selected while the pages go: Mono's TabControl, given the focus of a removed
            ' page, reads its old SelectedTab and throws.
            TabControlData1.SelectedIndex = -1
            TabControlData1.TabPages.Clear()
            dbType = "XML"
            ToolStripButtonSaveas.Enabled = True
            ToolStripButtonSave.Enabled = True
            For i = 0 To RsXml.Tables.Count - 1
                TabControlData1.TabPages.Add(RsXml.Tables(i).TableName)
                Dim CTableGrid As New ctrlTableGrid
                With CTableGrid
                    .Dock = DockStyle.Fill
                    .DataGridView1.ShowCellToolTips = True
                    .Ds = RsXml
                    .TableId = i
                    .Bs.DataSource = RsXml.Tables(i)
                    .Bs.Filter = ""
                    .TabName = RsXml.Tables(i).TableName
                End With

                TabControlData1.TabPages(i).Controls.Add(CTableGrid)
            Next
            ' This runs after the grids are added, because GetSettings walks the form's Controls.
            GetSettings()
        Catch ex As Exception

        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' xml-datei sichern
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ToolStripButtonSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonSave.Click
        SaveDb()
    End Sub

    ''' <summary>
    ''' xml-Datei unter neuem namen sichern
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ToolStripButtonSaveas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonSaveas.Click
        Select Case dbType
            Case "XML"
                Dim xp = xmlPath
                xmlPath = SaveFile("", "")
                ' A cancelled dialog writes nothing and keeps the file's name.
                If xmlPath = "" Then
                    xmlPath = xp
                    Exit Sub
                End If
                RsXml.WriteXml(xmlPath, XmlWriteMode.WriteSchema)
                ' The file is reloaded so that the tabs show the newly written file.
                GetXmlRecordset(xmlPath)
            Case "MDB"
                Dim MdbFile As String = ""
                MdbFile = SaveFile("", "(*.mdb)|*.mdb|(*.*)|*.*")
                If File.Exists(MdbFile) Then
                    If MsgBox(txReplace, MsgBoxStyle.SystemModal Or MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    End If
                Else

                End If

                UpdateAllOleDs(RsXml, Connectionstring)
            Case "SQL"

        End Select

    End Sub

    ''' <summary>
    ''' procedure liefert das zielverzeichnis für xml-files
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks>
    ''' </remarks>
    Private Function GetDataPath() As String
        Dim pfad As String

        Dim StartupPath = Application.StartupPath
        Try
            ' With LIMInfo.ini next to the program, the data folder is
            ' CommonApplicationData\CALDATEC\<Prefix>. Without it, the program folder is used.
            If File.Exists(StartupPath & "\LIMInfo.ini") Then
                Dim ini1 As New IniReader(Application.StartupPath & "\LIMInfo.ini")
                ini1.Section = "Installation"
                Dim LIMPrefix As String = ini1.ReadString("Prefix")
                pfad = System.Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData) & "\CALDATEC\" & LIMPrefix
            Else
                pfad = StartupPath
            End If
        Catch ex As Exception
            MsgBox(Err.Description, MsgBoxStyle.SystemModal)
            Return ""
        End Try

        Return pfad
    End Function

    ''' <summary>
    ''' xml-datei neu erstellen
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ToolStripButtonReadCurrent_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonReadCurrent.Click
        Dim startUpPath As String = ""
        Try
            RsXml = New DataSet("RsXml")
        Catch ex As Exception

        End Try

        If xmlPath <> "" Then
        End If
        CreateXml(startUpPath, False)
    End Sub

    ''' <summary>
    ''' Ausgewählten Ordner aufnehmen und files in xml-datei speichern
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ToolStripButtonOpenDir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonOpenDir.Click
        'Formposition- und Größe in Registry sichern
        SaveSettings()
        Dim startUpPath As String = ""
        Try
            RsXml = New DataSet("RsXml")
        Catch ex As Exception

        End Try

        Dim dialog As New FolderBrowserDialog
        If dialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            If dialog.SelectedPath <> "" Then
                startUpPath = dialog.SelectedPath
                CreateXml(startUpPath, False)
            End If
        End If

    End Sub

    ''' <summary>
    ''' gewählte bild-datei einlesen und in datenbanktabelle speichern
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ToolStripButtonImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonImport.Click
        Dim C1 As DataGridViewCell = GetCurrentCell()
        If Not C1 Is Nothing Then
            Dim filn As String = OpenFile("", " (*.bmp;*.jpg;*.png)|*.bmp;*.jpg;*.png|(*.*)|*.*")
            If File.Exists(filn) Then
                'bild jetzt landet in der datagirdview-melle
                Dim map1 As New Bitmap(filn)
                AddPicture(map1, C1)
                map1.Dispose()
            End If
        End If
    End Sub

    ''' <summary>
    ''' 16x16-bild vom bildschirm in datenbanktabelle speichern
    ''' </summary>
    Private Sub ToolStripButtonIconScreen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim C1 As DataGridViewCell = GetCurrentCell()
        If Not C1 Is Nothing Then
            Dim FRubber As New frmRubberRectangle
            FRubber.FixedSize = New Drawing.Size(16, 16)
            FRubber.ShowDialog()
            With FRubber.Rectangle
                AddPicture(CreateScreenshot(.Left, .Top, .Width, .Height), C1)
            End With
            FRubber.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' screenshot (jpg) erzeugt
    ''' </summary>
    ''' <param name="left"></param>
    ''' <param name="top"></param>
    ''' <param name="width"></param>
    ''' <param name="height"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function CreateScreenshot(ByVal left As Integer, ByVal top As Integer, ByVal width As Integer, ByVal height As Integer) As System.Drawing.Bitmap
        ' Math.Abs allows a negative width or height. The caller must still pass left and top as
        ' the upper-left corner, since they are copied as given.
        Dim screenshot As New Bitmap(Math.Abs(width), Math.Abs(height))
        Dim g As Graphics = Graphics.FromImage(screenshot)
        g.CompositingQuality = CompositingQuality.HighQuality
        g.CopyFromScreen(left, top, 0, 0, screenshot.Size)
        g.Dispose()
        Return screenshot
    End Function

    ''' <summary>
    ''' ein bild auf datacellinhalt schreiben
    ''' Jpg (oder png wegen transpararenz)
    ''' </summary>
    ''' <param name="Img"></param>
    ''' <param name="C1"></param>
    ''' <remarks></remarks>
    Private Sub AddPicture(ByVal Img As Bitmap, ByVal C1 As DataGridViewCell)
        Try
            Dim ms As New System.IO.MemoryStream 'new stream
            ' The bytes are always stored in BMP format, whatever format the source image had.
            Img.Save(ms, Imaging.ImageFormat.Bmp) 'save image to stream
            Dim data As Byte() = ms.ToArray 'save stream data to byte array for DB
            ms.Close()
            ' The cell only accepts byte-array columns; GetCurrentCell checks this.
            C1.Value = data
        Catch ex As Exception
            MsgBox(Err.Description, MsgBoxStyle.SystemModal)
        End Try
    End Sub

    ''' <summary>
    ''' return current Cellobject
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetCurrentCell() As System.Windows.Forms.DataGridViewCell
        Dim tab = TabControlData1.SelectedTab
        Try
            For Each c As Control In tab.Controls
                ' Only a child named "ctrlTableGrid" is searched.
                If c.Name = "ctrlTableGrid" Then
                    Dim ct As ctrlTableGrid = c
                    Dim C1 As DataGridViewCell = ct.DataGridView1.CurrentCell
                    If Not C1 Is Nothing Then
                        ' Any other column type shows txWrongType, and Nothing is returned.
                        If C1.ValueType Is GetType(System.Byte()) Then
                            Return C1
                        Else
                            MsgBox(txWrongType, MsgBoxStyle.SystemModal)
                        End If
                    End If
                End If
            Next
        Catch ex As Exception

        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' edit dre selected cells
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ToolStripButtonEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonEdit.Click

        Dim C1 As DataGridView = Nothing
        Dim TxVorne As String
        Dim TxHinten As String
        Dim TxVon As String
        Dim TxBis As String
        Dim ColIdx As Integer

        ' Without a tab there is nothing to edit.
        C1 = GetSelectedGrid()
        If C1 Is Nothing Then Exit Sub
        If C1.SelectedRows.Count = 0 Then
            Exit Sub
        End If

        Dim FEdititems As New frmEditItems
        FEdititems.C = C1
        FEdititems.ShowDialog()
        ' The fields are read before the result is checked. On Cancel they are simply not used.
        TxVorne = FEdititems.TextBox1.Text
        TxHinten = FEdititems.TextBox2.Text
        TxVon = FEdititems.TextBoxFrom.Text
        TxBis = FEdititems.TextBoxTo.Text
        ColIdx = FEdititems.ColIdx
        If FEdititems.DialogResult = Windows.Forms.DialogResult.OK Then
            ' The indexes are copied first, so the loop below does not walk SelectedRows while
            ' cell values change underneath it.
            Dim selectedRows(C1.SelectedRows.Count - 1) As Integer
            'number of selected rows
            ' Fill the array with the indexes.
            For i As Integer = 0 To C1.SelectedRows.Count - 1
                selectedRows(i) = C1.SelectedRows(i).Index
            Next
            For Each i In selectedRows
                Dim dgr As DataGridViewRow = C1.Rows(i)
                ' Empty cells are skipped. Replace changes every occurrence, case-sensitive. With
                ' "abc.txt", From ".txt", To ".xml", front "x_" and back "_1", the result is
                ' "x_abc.xml_1".
                If Not dgr.Cells(ColIdx).Value Is Nothing Then
                    Dim val As String = dgr.Cells(ColIdx).Value.ToString
                    If TxVon <> "" Then
                        val = Replace(val, TxVon, TxBis)
                    End If
                    val = TxVorne & val
                    val = val & TxHinten
                    dgr.Cells(ColIdx).Value = val
                End If
            Next i
        End If
        FEdititems.Dispose()
    End Sub

    ''' <summary>
    ''' ausgewählte zeilen als csv-datei speichern: eine zeile mit den spaltennamen, dann eine je zeile
    ''' </summary>
    Private Sub SaveSelectionAsCSVToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveSelectionAsCSVToolStripMenuItem.Click
        Dim Rows As DataRow() = GetSelectedRows()
        If Rows.Length = 0 Then
            Exit Sub
        End If
        Dim CsvFile As String = SaveFile("", " (*.csv)|*.csv|(*.*)|*.*")
        If CsvFile = "" Then
            Exit Sub
        End If
        Dim Lines As New List(Of String)
        Lines.Add(CsvLine(From Col As DataColumn In Rows(0).Table.Columns Select Col.ColumnName))
        For Each Row As DataRow In Rows
            Lines.Add(CsvLine(Row.ItemArray))
        Next
        File.WriteAllLines(CsvFile, Lines)
    End Sub

    ''' <summary>
    ''' ausgewählte zeilen als xml-datei mit schema speichern, so dass Open xml sie wieder liest
    ''' </summary>
    Private Sub SaveSelectedItemsAsXMLToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveSelectedItemsAsXMLToolStripMenuItem.Click
        Dim Rows As DataRow() = GetSelectedRows()
        If Rows.Length = 0 Then
            Exit Sub
        End If
        Dim XmlFile As String = SaveFile("", "")
        If XmlFile = "" Then
            Exit Sub
        End If
        Dim Ds As New DataSet(RsXml.DataSetName)
        Ds.Tables.Add(Rows(0).Table.Clone)
        For Each Row As DataRow In Rows
            Ds.Tables(0).ImportRow(Row)
        Next
        Ds.WriteXml(XmlFile, XmlWriteMode.WriteSchema)
    End Sub

    ''' <summary>
    ''' The grid of the selected tab's ctrlTableGrid, or Nothing without a tab. If there are
    ''' several user controls, the last one wins.
    ''' </summary>
    Private Function GetSelectedGrid() As DataGridView
        Dim C1 As DataGridView = Nothing
        If TabControlData1.SelectedTab Is Nothing Then Return Nothing
        For Each c As Windows.Forms.Control In TabControlData1.SelectedTab.Controls
            If TypeOf (c) Is UserControl Then
                Dim ct As ctrlTableGrid = c
                C1 = ct.DataGridView1
            End If
        Next
        Return C1
    End Function

    ''' <summary>
    ''' The selected rows of the current tab's grid in grid order, without the empty new row.
    ''' </summary>
    Private Function GetSelectedRows() As DataRow()
        Dim C1 As DataGridView = GetSelectedGrid()
        If C1 Is Nothing Then Return New DataRow() {}
        Return (From dgr As DataGridViewRow In C1.Rows Where dgr.Selected And Not dgr.IsNewRow Select CType(dgr.DataBoundItem, DataRowView).Row).ToArray
    End Function

    ''' <summary>
    ''' One CSV line: each value in double quotes, a quote inside doubled, separated by ";".
    ''' </summary>
    Private Function CsvLine(ByVal Values As IEnumerable) As String
        Return String.Join(";", From Value As Object In Values Select """" & Value.ToString.Replace("""", """""") & """")
    End Function

    Private Sub ToolStripButtonOpenMdb_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonOpenMdb.Click
        'Formposition- und Größe in Registry sichern
        SaveSettings()

        ToolStripButtonSaveas.Enabled = False
        Dim Ds = RsXml
        Try
            RsXml = New DataSet("RsMdb")
        Catch ex As Exception
            Exit Sub
        End Try
        Dim dbt = dbType
        dbType = "MDB"
        Dim mf As New frmSelectDb
        If mf.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' frmSelectDb leaves its choice in the registry. dbVersion "SQL" goes to SqlClient,
            ' and any other value goes to OleDb.
            dbType = read_value(RegistryRoot.CurrentUser, "Software\CALDATEC\DbEditor\dbVersion")
            xmlPath = read_value(RegistryRoot.CurrentUser, "Software\CALDATEC\DbEditor\dbpath")
            If dbType = "SQL" Then
                GetSQLRecordset(xmlPath)
            Else
                GetMdbRecordset(xmlPath)
            End If
        Else
            ' On cancel the previous dbType and data are restored.
            dbType = dbt
            RsXml = Ds
        End If
    End Sub

    ''' <summary>
    ''' mdb-datenbank einlesen
    ''' </summary>
    ''' <param name="XmlFile"></param>
    ''' <remarks></remarks>
    Private Sub GetMdbRecordset(Optional ByVal XmlFile As String = "")
        Try
            Cursor = Cursors.WaitCursor
            Dim Rs As OleDb.OleDbConnection
            Dim schemaTable As DataTable
            Dim fileDb As FileInfo
            Dim dbExtension As String

            Dim i As Integer
            Dim oleDs As DataSet

            Rs = New OleDb.OleDbConnection

            If XmlFile <> "" Then
                ToolStripStatusLabel1.Text = XmlFile
            End If
            If (RsXml.Tables.Count > 0) Then
                RsXml = New DataSet("RsMdb")
            End If
            If File.Exists(XmlFile) Then
                Try
                    fileDb = New FileInfo(XmlFile)
                    dbExtension = fileDb.Extension
                    ' ".accdb", in any case, uses the ACE 12 provider. Every other extension goes
                    ' to Jet 4.0.
                    If dbExtension.ToLower = ".accdb" Then
                        Connectionstring = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & XmlFile & "; Persist Security Info=True"
                    Else
                        Connectionstring = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & XmlFile & "; Jet OLEDB:Database Password=DB_PASSWORD_PLACEHOLDER;Persist Security Info=True"
                    End If
                    Rs.ConnectionString = Connectionstring
                    Try
                        ' A failed Open only shows a message. The schema call below then fails,
                        ' and the outer Catch ends the load.
                        Rs.Open()
                    Catch ex As Exception
                        MsgBox(Err.Description, MsgBoxStyle.SystemModal)
                    End Try
                    'safes all tables
                    schemaTable = Rs.GetOleDbSchemaTable(Data.OleDb.OleDbSchemaGuid.Tables, New Object() {Nothing, Nothing, Nothing, "TABLE"})
                    ' The connection is closed before the Fill calls, because Fill opens and
                    ' closes a closed connection itself.
                    Rs.Close()
                    ' einlesen
                    For i = 0 To schemaTable.Rows.Count - 1
                        Dim TableName As String = schemaTable.Rows(i)("TABLE_NAME").ToString
                        ' Table names containing "|" are never loaded.
                        If Not TableName.Contains("|") Then
                            Dim dt As New DataTable(TableName)
                            ' Doubling "]" keeps names with spaces or brackets as one identifier,
                            ' so "a]b" becomes "[a]]b]".
                            Dim da As New Data.OleDb.OleDbDataAdapter("SELECT * FROM [" & TableName.Replace("]", "]]") & "]", Rs)
                            da.Fill(dt)
                            RsXml.Tables.Add(dt)
                        End If
                    Next
                Catch ex As Exception
                    MsgBox(txCanNotOpen & ": " & XmlFile, MsgBoxStyle.SystemModal)
                    Exit Sub
                End Try
            Else
            End If
            TabControlData1.TabPages.Clear()
            dbType = "MDB"
            ToolStripButtonSave.Enabled = True
            For i = 0 To RsXml.Tables.Count - 1
                TabControlData1.TabPages.Add(RsXml.Tables(i).TableName)
                Dim CTableGrid As New ctrlTableGrid
                CTableGrid.Tag = Connectionstring
                With CTableGrid
                    .Dock = DockStyle.Fill
                    .DataGridView1.ShowCellToolTips = True
                    .Ds = RsXml
                    .TableId = i
                    .Bs.DataSource = RsXml.Tables(i)
                    .Bs.Filter = ""
                    .TabName = RsXml.Tables(i).TableName
                End With

                TabControlData1.TabPages(i).Controls.Add(CTableGrid)
            Next
            GetSettings()
        Catch ex As Exception

        Finally
            Cursor = Cursors.Default
        End Try


    End Sub

    ''' <summary>
    ''' sql-datenbank einlesen
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub GetSQLRecordset(ByVal SqlDb As String)
        If SqlDb <> "" Then
            ToolStripStatusLabel1.Text = SqlDb
        End If

        'Datenbank lesen
        SqlDb = Mid(SqlDb, 5)
        Dim a = read_value(RegistryRoot.CurrentUser, "Software\CALDATEC\DbEditor\" & SqlDb & "\SQLConnString")
        Connectionstring = Decrypt(a)
        Dim Rs = New SqlConnection
        Try
            Rs.ConnectionString = Connectionstring
            Rs.Open()
        Catch ex As Exception
            MsgBox(Err.Description, MsgBoxStyle.SystemModal)
            Exit Sub
        End Try

        Dim da As System.Data.SqlClient.SqlDataAdapter
        Dim ds As DataSet

        RsXml = New DataSet("RsSql")
        ' In SQL Server, xtype 'u' lists user tables. dtproperties is left out.
        da = New SqlClient.SqlDataAdapter("Select Name from sysobjects where xtype='u' and name <>'dtproperties'", Connectionstring)
        ds = New DataSet("sysobjects")
        da.Fill(ds, "sysobjects")

        For i = 0 To ds.Tables(0).Rows.Count - 1
            Dim TableName = ds.Tables(0).Rows(i).Item(0).ToString
            If Not TableName.Contains("|") Then
                Dim dt As New DataTable(TableName)
                Dim da1 As New Data.SqlClient.SqlDataAdapter("SELECT * FROM [" & TableName.Replace("]", "]]") & "]", Rs)
                da1.Fill(dt)
                RsXml.Tables.Add(dt)
            End If
        Next
        Rs.Close()

        TabControlData1.TabPages.Clear()
        dbType = "SQL"
        ToolStripButtonSave.Enabled = True
        For i = 0 To RsXml.Tables.Count - 1
            TabControlData1.TabPages.Add(RsXml.Tables(i).TableName)
            Dim CTableGrid As New ctrlTableGrid
            CTableGrid.Tag = Connectionstring
            With CTableGrid
                .Dock = DockStyle.Fill
                .DataGridView1.ShowCellToolTips = True
                .Ds = RsXml
                .TableId = i
                .Bs.DataSource = RsXml.Tables(i)
                .Bs.Filter = ""
                .TabName = RsXml.Tables(i).TableName
            End With

            TabControlData1.TabPages(i).Controls.Add(CTableGrid)
        Next

        GetSettings()


    End Sub

    ''' <summary>
    ''' oledb-dataset in db schreiben
    ''' </summary>
    ''' <param name="Ds"></param>
    ''' <remarks></remarks>
    Private Sub UpdateAllOleDs(ByVal Ds As DataSet, ByVal Cstring As String)
        Try
            Cursor = Cursors.WaitCursor
            Dim myConnection = New OleDbConnection
            myConnection.ConnectionString = Cstring

            For i As Integer = 0 To Ds.Tables.Count - 1
                Dim TableName = Ds.Tables(i).TableName
                Dim da = New Data.OleDb.OleDbDataAdapter("SELECT * FROM [" & TableName.Replace("]", "]]") & "]", myConnection)
                Dim myCommandBuilder = New OleDbCommandBuilder(da)
                ' The brackets quote column names in the generated commands, so spaces and
                ' reserved words still work.
                myCommandBuilder.QuotePrefix = "["
                myCommandBuilder.QuoteSuffix = "]"
                If Ds.Tables.Count > 0 Then
                    ' The insert command needs no key. Updates and deletes are built during Update
                    ' and need a primary key. Without one, Update throws, the Catch shows the
                    ' message, and the remaining tables are not saved.
                    da.InsertCommand = myCommandBuilder.GetInsertCommand()
                    If Ds.Tables(i).GetChanges() IsNot Nothing Then
                        ' Update works on a GetChanges copy. AcceptChanges then marks the original
                        ' rows as saved, so a later save or the close prompt does not send them
                        ' again.
                        da.Update(Ds.Tables(i).GetChanges())
                        Ds.Tables(i).AcceptChanges()
                    End If
                End If
            Next i

        Catch ex As Exception
            MsgBox("UpdateOleDs: " & Err.Description, MsgBoxStyle.SystemModal)
        Finally

            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' sqlds-daset in db schreiben
    ''' </summary>
    ''' <param name="Ds"></param>
    ''' <remarks></remarks>
    Private Sub UpdateAllSqlDs(ByVal Ds As DataSet, ByVal Cstring As String)
        Try
            Cursor = Cursors.WaitCursor
            Dim myConnection = New SqlConnection
            myConnection.ConnectionString = Cstring

            For i As Integer = 0 To Ds.Tables.Count - 1
                Dim TableName = Ds.Tables(i).TableName
                Dim da = New Data.SqlClient.SqlDataAdapter("SELECT * FROM [" & TableName.Replace("]", "]]") & "]", myConnection)
                ' Without QuotePrefix and QuoteSuffix set, the SqlCommandBuilder default quoting
                ' applies.
                Dim myCommandBuilder = New SqlCommandBuilder(da)
                If Ds.Tables.Count > 0 Then
                    da.InsertCommand = myCommandBuilder.GetInsertCommand()
                    If Ds.Tables(i).GetChanges() IsNot Nothing Then
                        da.Update(Ds.Tables(i).GetChanges())
                        Ds.Tables(i).AcceptChanges()
                    End If
                End If
            Next i

        Catch ex As Exception
            MsgBox("UpdateSQLDs: " & Err.Description, MsgBoxStyle.SystemModal)
        Finally

            Cursor = Cursors.Default
        End Try

    End Sub
    ''' <summary>
    ''' Spenden-Dialog öffnen
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ButtonDonate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonDonate.Click
        Dim mf As New frmDonate
        mf.ShowDialog()
    End Sub
End Class
