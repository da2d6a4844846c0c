''' <summary>
''' Base of the tests: a fresh settings key and a temporary folder for each test, the program's
''' main form shown, and answers for the modal dialogs that the program's code opens, given from
''' a timer that ticks in the dialog's own message loop.
''' </summary>
Public MustInherit Class FormTest
    Implements IDisposable

    Private Const Hidden As Reflection.BindingFlags = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic
    Private ReadOnly Pending As New Queue(Of Action(Of Form))
    Private Ticker As Timer
    Private ReadOnly Forms As New List(Of Form)
    ''' <summary>Titles of the dialogs that opened without an answer waiting; they were closed.</summary>
    Protected ReadOnly Unanswered As New List(Of String)
    Protected ReadOnly Temp As String = IO.Path.Combine(IO.Path.GetTempPath(), "CalneRioTest" & Guid.NewGuid.ToString("N"))

    Protected Sub New()
        Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree("Software\CALDATEC", False)
        IO.Directory.CreateDirectory(Temp)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Ticker?.Dispose()
        For Each f In Forms
            f.Dispose()
        Next
        IO.Directory.Delete(Temp, True)
    End Sub

    ''' <summary>A new main form, shown; the tests start it as `ed` does, empty.</summary>
    Protected Function NewContent() As frmContent
        Dim frm As New frmContent
        Forms.Add(frm)
        frm.Show()
        Application.DoEvents()
        Return frm
    End Function

    ''' <summary>
    ''' Each action answers the next modal dialog that opens, in turn; a dialog with no action
    ''' left is closed and its title kept in Unanswered.
    ''' </summary>
    Protected Sub Answer(ParamArray Actions As Action(Of Form)())
        For Each a In Actions
            Pending.Enqueue(a)
        Next
        If Ticker IsNot Nothing Then Return
        Dim Seen As New List(Of Form)
        Ticker = New Timer With {.Interval = 50}
        AddHandler Ticker.Tick,
            Sub()
                Dim Top As Form = Application.OpenForms.Cast(Of Form).LastOrDefault
                If Top Is Nothing OrElse Not Top.Modal Or Seen.Contains(Top) Then Return
                Seen.Add(Top)
                If Pending.Count > 0 Then
                    ' Run after the tick, so that a dialog the action opens gets its answer too.
                    Dim Act As Action(Of Form) = Pending.Dequeue()
                    Top.BeginInvoke(Sub() Act(Top))
                Else
                    Unanswered.Add(Top.Text)
                    Top.Close()
                End If
            End Sub
        Ticker.Start()
    End Sub

    Protected Shared Function Field(ByVal Target As Object, ByVal Name As String) As Object
        Dim t As Type = Target.GetType
        Do Until t.GetField(Name, Hidden) IsNot Nothing
            t = t.BaseType
        Loop
        Return t.GetField(Name, Hidden).GetValue(Target)
    End Function

    ''' <summary>Answers a file dialog with the file name Path.</summary>
    Protected Shared Function ChooseFile(ByVal Path As String) As Action(Of Form)
        Return Sub(f)
                   Dim Dialog As Object = Field(f, "owner")
                   CType(Field(Dialog, "fileNameComboBox"), ComboBox).Text = Path
                   CType(Field(Dialog, "openSaveButton"), Button).PerformClick()
               End Sub
    End Function

    ''' <summary>Answers the folder dialog with the folder Path.</summary>
    Protected Shared Function ChooseFolder(ByVal Path As String) As Action(Of Form)
        Return Sub(f)
                   Dim Dialog As Object = Field(f, "owner")
                   Dialog.GetType.GetField("selectedPath", Hidden).SetValue(Dialog, Path)
                   CType(Field(Dialog, "okButton"), Button).PerformClick()
               End Sub
    End Function

    ''' <summary>Clicks the dialog's button with this text (Yes, No, OK, Cancel).</summary>
    Protected Shared Function Press(ByVal Text As String, Optional ByVal Seen As List(Of String) = Nothing) As Action(Of Form)
        Return Sub(f)
                   If Seen IsNot Nothing Then Seen.Add(CStr(Field(f, "msgbox_text")))
                   Dim Buttons = From b In AllControls(f).OfType(Of Button)() Where b.Text = Text
                   Buttons.First.PerformClick()
               End Sub
    End Function

    Protected Shared Function AllControls(ByVal c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control).SelectMany(Function(cc) {cc}.Concat(AllControls(cc)))
    End Function

    Private Shared Function Xdotool(ByVal Args As String) As String()
        Using p As Process = Process.Start(New ProcessStartInfo("xdotool", Args) With {.UseShellExecute = False, .RedirectStandardOutput = True})
            Dim Lines As String() = p.StandardOutput.ReadToEnd.Split({vbLf}, StringSplitOptions.RemoveEmptyEntries)
            p.WaitForExit()
            Return Lines
        End Using
    End Function

    ''' <summary>
    ''' Starts the built program with Args in Folder (a copy of it there, when given) and waits for
    ''' it to end; with Closing, its window is closed with its Close button once it shows.
    ''' </summary>
    Protected Function RunProgram(ByVal Args As String, Optional ByVal Folder As String = Nothing, Optional ByVal Closing As Boolean = False) As Integer
        Dim Built As String = AppDomain.CurrentDomain.BaseDirectory
        If Folder Is Nothing Then
            Folder = Built
        Else
            For Each f In IO.Directory.GetFiles(Built, "CalneRio.exe*").Concat(IO.Directory.GetFiles(Built, "System.*.dll"))
                IO.File.Copy(f, IO.Path.Combine(Folder, IO.Path.GetFileName(f)), True)
            Next
        End If
        Application.DoEvents()
        Const Search As String = "search --onlyvisible --name ""CALDATEC Table Editor"""
        Dim Before As String() = Xdotool(Search)
        Using p As Process = Process.Start(New ProcessStartInfo("mono", "CalneRio.exe " & Args) With {.WorkingDirectory = Folder, .UseShellExecute = False})
            Try
                Dim Window As String = Nothing
                Do While Closing And Window Is Nothing And Not p.HasExited
                    Threading.Thread.Sleep(500)
                    Window = Xdotool(Search).Except(Before).FirstOrDefault
                Loop
                If Window IsNot Nothing Then
                    Threading.Thread.Sleep(1000)
                    Dim Size = Xdotool("getwindowgeometry --shell " & Window).ToDictionary(Function(l) l.Split("="c)(0), Function(l) CInt(l.Split("="c)(1)))
                    Xdotool(String.Format("mousemove --window {0} {1} {2} click 1", Window, Size("WIDTH") - 41, Size("HEIGHT") - 16))
                End If
                Assert.True(p.WaitForExit(60000), "the program did not end")
                Return p.ExitCode
            Finally
                If Not p.HasExited Then p.Kill()
            End Try
        End Using
    End Function

    ''' <summary>Sample data: Items (auto-increment ID, Name, Picture as base64Binary) and Notes.</summary>
    Protected Function WriteSample(Optional ByVal Name As String = "sample.xml") As String
        Dim Ds As New DataSet("RsXml")
        Dim Items As DataTable = Ds.Tables.Add("Items")
        With Items.Columns.Add("ID", GetType(Int32))
            .AutoIncrement = True
            .AutoIncrementSeed = 1
        End With
        Items.Columns.Add("Name", GetType(String))
        Items.Columns.Add("Picture", GetType(Byte()))
        For Each n In {"alpha", "beta", "gamma", "delta"}
            Items.Rows.Add(Nothing, n)
        Next
        Dim Notes As DataTable = Ds.Tables.Add("Notes")
        Notes.Columns.Add("Title", GetType(String))
        Notes.Columns.Add("Note", GetType(String))
        Notes.Rows.Add("one", "first")
        Notes.Rows.Add("two", "second")
        Dim Path As String = IO.Path.Combine(Temp, Name)
        Ds.WriteXml(Path, XmlWriteMode.WriteSchema)
        Return Path
    End Function

    ''' <summary>Open xml on the toolbar, answered with Path.</summary>
    Protected Sub OpenXml(ByVal frm As frmContent, ByVal Path As String)
        Answer(ChooseFile(Path))
        frm.ToolStripButtonOpen.PerformClick()
        Application.DoEvents()
    End Sub

    ''' <summary>A new main form with the sample data opened.</summary>
    Protected Function OpenSample(Optional ByRef Path As String = Nothing) As frmContent
        Path = WriteSample()
        Dim frm As frmContent = NewContent()
        OpenXml(frm, Path)
        Return frm
    End Function

    Protected Shared Function Grid(ByVal frm As frmContent, ByVal Tab As Integer) As ctrlTableGrid
        frm.TabControlData1.SelectedIndex = Tab
        Application.DoEvents()
        Return CType(frm.TabControlData1.TabPages(Tab).Controls(0), ctrlTableGrid)
    End Function

    ''' <summary>A column's values in the rows that the grid's binding shows.</summary>
    Protected Shared Function Column(ByVal ct As ctrlTableGrid, ByVal Name As String) As String()
        Return (From v As DataRowView In ct.Bs.List Where Not v.IsNew Select CStr(v(Name))).ToArray
    End Function

    Protected Shared Sub SelectRows(ByVal g As DataGridView, ParamArray Rows As Integer())
        g.ClearSelection()
        For Each i In Rows
            g.Rows(i).Selected = True
        Next
    End Sub

    Protected Shared Function ReadTable(ByVal Path As String, Optional ByVal Table As Integer = 0) As DataTable
        Dim Ds As New DataSet
        Ds.ReadXml(Path)
        Return Ds.Tables(Table)
    End Function
End Class
