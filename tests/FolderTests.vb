''' <summary>
''' Checks the file listing in two ways. One is running the program with argument x, which writes
''' filecontent.xml and keeps earlier copies. The other is the main form's toolbar, which lists a
''' folder into the first tab's grid and saves it. Each test works in the fresh Temp folder from
''' FormTest, except the one that lists the program's own folder, which cleans up there itself.
''' Folder dialogs are answered with ChooseFolder queued before the click, since the click blocks
''' until the modal dialog closes. The last test checks IniReader directly.
''' </summary>
Public Class FolderTests
    Inherits FormTest

    ''' <summary>
    ''' Maps each listed file's name to its Size; ToDictionary throws if a name is listed twice, so
    ''' a duplicate also fails the test.
    ''' </summary>
    Private Shared Function Listed(ByVal frm As frmContent) As Dictionary(Of String, Integer)
        Assert.Equal("FileContent", frm.TabControlData1.TabPages(0).Text)
        Return (From r As DataRow In Grid(frm, 0).Ds.Tables(0).Rows).ToDictionary(Function(r) CStr(r("Filename")), Function(r) CInt(r("Size")))
    End Function

    <Fact>
    Sub X_writes_filecontent_for_the_program_folder_and_keeps_the_older_ones()
        ' The first run writes filecontent.xml, and each later run keeps the previous one as a
        ' numbered copy, so three runs leave _0 and _1 beside it.
        For Run As Integer = 1 To 3
            Assert.Equal(0, RunProgram("x", Temp))
        Next
        Assert.Equal({"filecontent.xml", "filecontent_0.xml", "filecontent_1.xml"},
                     (From f In IO.Directory.GetFiles(Temp, "filecontent*") Select IO.Path.GetFileName(f)).OrderBy(Function(n) n))
        Dim Table As DataTable = ReadTable(IO.Path.Combine(Temp, "filecontent.xml"))
        Assert.Equal("FileContent", Table.TableName)
        Assert.True(Table.Columns("ID").AutoIncrement)
        Assert.Equal(GetType(DateTime), Table.Columns("ChangeDate").DataType)
        Dim Names = From r As DataRow In Table.Rows Select CStr(r("Filename"))
        Assert.Contains("CalneRio.exe", Names)
        ' Numbered copies are left out of the listing, as the sizes test also checks from the
        ' form.
        Assert.DoesNotContain("filecontent_0.xml", Names)
    End Sub

    <Fact>
    Sub X_writes_into_the_data_folder_that_LIMInfo_ini_names()
        Dim Prefix As String = "Test" & Guid.NewGuid.ToString("N")
        Dim Data As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "CALDATEC", Prefix)
        ' The [Other] section also has Prefix and comes first, so a reader that ignored sections
        ' would pick Wrong.
        IO.File.WriteAllText(IO.Path.Combine(Temp, "LIMInfo.ini"), "[Other]" & vbLf & "Prefix=Wrong" & vbLf & "[Installation]" & vbLf & "Prefix=" & Prefix & vbLf)
        IO.Directory.CreateDirectory(Data)
        Try
            Assert.Equal(0, RunProgram("x", Temp))
            Assert.True(IO.File.Exists(IO.Path.Combine(Data, "filecontent.xml")))
            Assert.False(IO.File.Exists(IO.Path.Combine(Temp, "filecontent.xml")))
        Finally
            ' The data folder lies outside Temp, so it is removed here rather than by Dispose.
            IO.Directory.Delete(Data, True)
        End Try
    End Sub

    <Fact>
    Sub Read_Current_Dir_lists_the_program_folder_and_Save_writes_filecontent()
        ' Writes into the test host's startup folder, which Read Current Dir lists; a subfolder's
        ' file is keyed by its relative path, as sub\inner.txt.
        Dim Sub1 As String = IO.Path.Combine(Application.StartupPath, "sub")
        IO.Directory.CreateDirectory(Sub1)
        IO.File.WriteAllText(IO.Path.Combine(Sub1, "inner.txt"), "x")
        Dim Written As String = IO.Path.Combine(Application.StartupPath, "filecontent.xml")
        Try
            Dim frm As frmContent = NewContent()
            frm.ToolStripButtonReadCurrent.PerformClick()
            Dim Files = Listed(frm)
            Assert.Contains("CalneRio.exe", Files.Keys)
            Assert.Contains("sub\inner.txt", Files.Keys)
            frm.ToolStripButtonSave.PerformClick()
            ' Save writes one row per listed file.
            Assert.Equal(Files.Count, ReadTable(Written).Rows.Count)
        Finally
            IO.Directory.Delete(Sub1, True)
            IO.File.Delete(Written)
        End Try
    End Sub

    <Fact>
    Sub Read_Folder_lists_the_chosen_folder()
        IO.Directory.CreateDirectory(IO.Path.Combine(Temp, "sub"))
        IO.File.WriteAllText(IO.Path.Combine(Temp, "a.txt"), "a")
        IO.File.WriteAllText(IO.Path.Combine(Temp, "sub", "b.txt"), "b")
        Dim frm As frmContent = NewContent()
        Answer(ChooseFolder(Temp))
        frm.ToolStripButtonOpenDir.PerformClick()
        ' Only the chosen folder is listed, with the subfolder's file under its relative name.
        Assert.Equal({"a.txt", "sub\b.txt"}, Listed(frm).Keys.OrderBy(Function(k) k))
        Assert.Empty(Unanswered)
    End Sub

    <Fact>
    Sub Sizes_are_kilobytes_and_backups_thumbnails_and_project_files_are_left_out()
        For Each Size In {0, 999, 1000, 1024, 1025, 3000}
            ' Size 0 gives New Byte(-1) {}, an empty file.
            IO.File.WriteAllBytes(IO.Path.Combine(Temp, "f" & Size), New Byte(Size - 1) {})
        Next
        For Each Name In {"filecontent_0.xml", "Thumbs.db", "BralelixPrj_a.txt"}
            IO.File.WriteAllText(IO.Path.Combine(Temp, Name), "x")
        Next
        Dim frm As frmContent = NewContent()
        Answer(ChooseFolder(Temp))
        frm.ToolStripButtonOpenDir.PerformClick()
        Dim Files = Listed(frm)
        ' Ordinal order puts f999 last, because 9 sorts after 1 and 3; none of the three names
        ' written above appear.
        Assert.Equal({"f0", "f1000", "f1024", "f1025", "f3000", "f999"}, Files.Keys.OrderBy(Function(k) k, StringComparer.Ordinal))
        ' Sizes are rounded to the nearest whole kilobyte, not cut off or rounded up: 999 bytes
        ' gives 1, 1025 gives 1 and 3000 gives 3.
        Assert.Equal({0, 1, 1, 1, 1, 3}, {"f0", "f999", "f1000", "f1024", "f1025", "f3000"}.Select(Function(k) Files(k)))
    End Sub

    <Fact>
    Sub IniReader_reads_a_key_of_its_own_section_only()
        Dim Path As String = IO.Path.Combine(Temp, "a.ini")
        ' Prefix=none comes before any section, so it is never matched; the spaces and lower case
        ' in [installation] and " prefix = CAL " are trimmed and compared without case.
        IO.File.WriteAllText(Path, "Prefix=none" & vbLf & "[installation]" & vbLf & " prefix = CAL " & vbLf & "[Other]" & vbLf & "Name=x" & vbLf)
        Dim Ini As New BRALELIX_INI.Files.IniReader(Path) With {.Section = "Installation"}
        Assert.Equal("CAL", Ini.ReadString("Prefix"))
        ' Name exists only in [Other], so it reads empty.
        Assert.Equal("", Ini.ReadString("Name"))
        Ini.Section = "Missing"
        Assert.Equal("", Ini.ReadString("Prefix"))
    End Sub
End Class
