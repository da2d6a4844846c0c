''' <summary>
''' Drives the table editor form frmContent and its per-table ctrlTableGrid tabs through toolbar
''' buttons, the filter grid and menu items, then checks the grids, the XML and CSV files on disk
''' and the stored settings. Forms and sample files come from the FormTest helpers. Tests that raise
''' dialogs first pass Answer the responses for those dialogs and only then press the button.
''' TypeFilter and SetCell enter values the way a user would, so the form's own commit and filter
''' paths run.
''' </summary>
Public Class TableTests
    Inherits FormTest

    ''' <summary>
    ''' Writes a filter into column 1 of one filter-grid row; in these tests the row index lines up
    ''' with the table column, so row 1 of Items filters Name.
    ''' </summary>
    Private Shared Sub TypeFilter(ByVal ct As ctrlTableGrid, ByVal Row As Integer, ByVal Text As String)
        ct.DataGridView2.Rows(Row).Cells(1).Value = Text
        ct.DataGridView2.EndEdit()
        ' OnKeyUp is protected on Control, so it is reached by reflection. The Enter key-up is
        ' what applies the typed filter, and without it the rows stay unfiltered.
        GetType(Control).GetMethod("OnKeyUp", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(ct.DataGridView2, {New KeyEventArgs(Keys.Enter)})
    End Sub

    ''' <summary>
    ''' Edits the bound row grid by column name.
    ''' </summary>
    Private Shared Sub SetCell(ByVal ct As ctrlTableGrid, ByVal Row As Integer, ByVal Name As String, ByVal Value As String)
        ct.DataGridView1.Rows(Row).Cells(Name).Value = Value
        ' Committing through the binding source pushes the value into the table, which is what
        ' later makes Save and the close prompt see a change.
        ct.Bs.EndEdit()
    End Sub

    <Fact>
    Sub Open_xml_and_a_file_on_the_command_line_give_a_tab_per_table()
        Dim Path As String = WriteSample()
        ' The path is wrapped in quotes so that a Temp path containing spaces still arrives as one
        ' command-line argument.
        RunProgram("""" & Path & """", Closing:=True)
        Assert.Equal(Path, read_value(RegistryRoot.CurrentUser, "Software\CALDATEC\DbEditor\XML\xmlPath"))
        ' Only checks that some NameW setting was stored for the Items grid, not its value.
        Assert.NotEqual("", read_value(RegistryRoot.CurrentUser, "Software\CALDATEC\DbEditor\XML\DataGridView1_Items\NameW"))

        Dim frm As frmContent = NewContent()
        OpenXml(frm, Path)
        Assert.Equal({"Items", "Notes"}, From p As TabPage In frm.TabControlData1.TabPages Select p.Text)
        Assert.Equal({"alpha", "beta", "gamma", "delta"}, Column(Grid(frm, 0), "Name"))
        Assert.Equal({"one", "two"}, Column(Grid(frm, 1), "Title"))
        Assert.True(frm.ToolStripButtonSave.Enabled And frm.ToolStripButtonSaveas.Enabled)
        Assert.Equal(Path, frm.ToolStripStatusLabel1.Text)
    End Sub

    <Fact>
    Sub Open_xml_after_a_click_into_a_grid_shows_the_other_file_s_tabs()
        Dim frm As frmContent = OpenSample()
        Dim g As DataGridView = Grid(frm, 0).DataGridView1
        ' Focus and a current cell put the grid into an active state before the second file is
        ' opened, so the old tabs must still be torn down cleanly.
        g.Focus()
        g.CurrentCell = g.Rows(1).Cells("Name")
        Dim Other As String = IO.Path.Combine(Temp, "other.xml")
        With New DataSet("RsXml")
            .Tables.Add("Parts").Columns.Add("Part")
            .WriteXml(Other, XmlWriteMode.WriteSchema)
        End With
        OpenXml(frm, Other)
        Assert.Equal({"Parts"}, From p As TabPage In frm.TabControlData1.TabPages Select p.Text)
    End Sub

    <Fact>
    Sub Open_xml_cancelled_or_on_an_unreadable_file_keeps_the_edits_for_Save()
        Dim Path As String = Nothing
        Dim frm As frmContent = OpenSample(Path)
        SetCell(Grid(frm, 1), 0, "Note", "kept")
        ' The first Open is cancelled. The second picks a file whose text is not XML, and OK
        ' dismisses the dialog it raises.
        Answer(Press("Cancel"))
        frm.ToolStripButtonOpen.PerformClick()
        Dim Bad As String = IO.Path.Combine(Temp, "bad.xml")
        IO.File.WriteAllText(Bad, "no xml")
        Answer(ChooseFile(Bad), Press("OK"))
        frm.ToolStripButtonOpen.PerformClick()
        Dim Asked As New List(Of String)
        ' Asked collects the prompt text, so the close must raise exactly one "Save changes?"
        ' after both failed opens.
        Answer(Press("Yes", Asked))
        frm.Close()
        Assert.Equal({"Save changes?"}, Asked)
        Assert.Equal("kept", ReadTable(Path, 1).Rows(0)("Note"))
        ' An unreadable file is only read, never overwritten.
        Assert.Equal("no xml", IO.File.ReadAllText(Bad))
        Assert.Empty(Unanswered)
    End Sub

    <Fact>
    Sub Each_tab_marks_the_read_only_columns_of_its_own_table()
        Dim frm As frmContent = OpenSample()
        Dim Id As DataGridViewColumn = Grid(frm, 0).DataGridView1.Columns("ID")
        Assert.True(Id.ReadOnly)
        Assert.Equal(Color.LightGray, Id.DefaultCellStyle.BackColor)
        Dim Title As DataGridViewColumn = Grid(frm, 1).DataGridView1.Columns("Title")
        Assert.False(Title.ReadOnly)
        Assert.NotEqual(Color.LightGray, Title.DefaultCellStyle.BackColor)
    End Sub

    <Fact>
    Sub Filter_typed_in_the_filter_grid_filters_the_rows_until_reset()
        Dim ct As ctrlTableGrid = Grid(OpenSample(), 0)
        ' "*ta" keeps the names ending in "ta": of alpha, beta, gamma and delta, only beta and
        ' delta remain.
        TypeFilter(ct, 1, "*ta")
        Assert.Equal({"beta", "delta"}, Column(ct, "Name"))
        ct.ResetFilter()
        Assert.Equal(4, Column(ct, "Name").Length)
    End Sub

    <Fact>
    Sub Filters_join_with_AND_or_OR_and_take_values_as_typed()
        Answer()
        Dim ct As ctrlTableGrid = Grid(OpenSample(), 1)
        ' Quotes are part of the value as typed, so "'one'" matches the Title "one". "s%" matches
        ' only the second row.
        TypeFilter(ct, 0, "'one'")
        TypeFilter(ct, 1, "s%")
        ' With AND, the two filters select disjoint rows, so nothing is left.
        Assert.Empty(Column(ct, "Title"))
        ' Index 1 of ComboBoxAndOr is OR. SetFilter reapplies the filters without another key-up.
        ct.ComboBoxAndOr.SelectedIndex = 1
        ct.SetFilter()
        Assert.Equal({"one", "two"}, Column(ct, "Title"))
        ' Emptying row 0 drops that filter, leaving only "s%", which selects "two".
        TypeFilter(ct, 0, "")
        Assert.Equal({"two"}, Column(ct, "Title"))
        Assert.Empty(Unanswered)
    End Sub

    <Fact>
    Sub Edit_selected_items_changes_the_chosen_column_of_the_selected_rows()
        Dim ct As ctrlTableGrid = Grid(OpenSample(), 0)
        ' Only rows 0 and 1 are selected, so gamma and delta stay unchanged.
        SelectRows(ct.DataGridView1, 0, 1)
        Answer(Sub(f)
                   Dim Edit As frmEditItems = f
                   Edit.ListViewColumns.Items.Cast(Of ListViewItem).Single(Function(i) i.Text = "Name").Checked = True
                   Edit.TextBox1.Text = "x_"
                   Edit.TextBox2.Text = "_1"
                   Edit.TextBoxFrom.Text = "a"
                   Edit.TextBoxTo.Text = "A"
                   Edit.ButtonOk.PerformClick()
               End Sub)
        CType(ct.ParentForm, frmContent).ToolStripButtonEdit.PerformClick()
        ' Worked example: "alpha" has every "a" replaced by "A" to give "AlphA", then gets prefix
        ' "x_" and suffix "_1", giving "x_AlphA_1". "beta" becomes "x_betA_1" the same way.
        Assert.Equal({"x_AlphA_1", "x_betA_1", "gamma", "delta"}, Column(ct, "Name"))
    End Sub

    <Fact>
    Sub Edit_changes_nothing_on_Cancel_without_a_checked_column_selected_row_or_table()
        ' With no table loaded, Edit must do nothing and show no dialog.
        NewContent().ToolStripButtonEdit.PerformClick()
        Dim ct As ctrlTableGrid = Grid(OpenSample(), 0)
        Dim frm As frmContent = ct.ParentForm
        SelectRows(ct.DataGridView1, 0)
        Answer(Sub(f)
                   CType(f, frmEditItems).ListViewColumns.Items(0).Checked = True
                   CType(f, frmEditItems).TextBox1.Text = "x"
                   CType(f, frmEditItems).ButtonCancel.PerformClick()
               End Sub,
               Sub(f)
                   CType(f, frmEditItems).TextBox1.Text = "x"
                   CType(f, frmEditItems).ButtonOk.PerformClick()
               End Sub)
        ' The first click uses the Cancel handler. The second presses OK with no column checked.
        ' After ClearSelection, the third click has no selected row. None of the three may alter a
        ' name.
        frm.ToolStripButtonEdit.PerformClick()
        frm.ToolStripButtonEdit.PerformClick()
        ct.DataGridView1.ClearSelection()
        frm.ToolStripButtonEdit.PerformClick()
        Assert.Equal({"alpha", "beta", "gamma", "delta"}, Column(ct, "Name"))
        Assert.Empty(Unanswered)
    End Sub

    <Fact>
    Sub Saveas_writes_and_reopens_a_new_file_and_Save_writes_it_with_its_schema()
        Dim Sample As String = Nothing
        Dim frm As frmContent = OpenSample(Sample)
        SetCell(Grid(frm, 1), 0, "Title", "uno")
        Answer(Press("Cancel"))
        ' A cancelled Save as must keep the private xmlPath on the sample file.
        frm.ToolStripButtonSaveas.PerformClick()
        Assert.Equal(Sample, Field(frm, "xmlPath"))
        Dim Path As String = IO.Path.Combine(Temp, "copy.xml")
        Answer(ChooseFile(Path))
        frm.ToolStripButtonSaveas.PerformClick()
        Assert.Equal("uno", ReadTable(Path, 1).Rows(0)("Title"))
        Assert.Equal(Path, frm.ToolStripStatusLabel1.Text)
        Assert.Equal(2, frm.TabControlData1.TabCount)

        SetCell(Grid(frm, 1), 0, "Note", "primero")
        frm.ToolStripButtonSave.PerformClick()
        Assert.Equal("primero", ReadTable(Path, 1).Rows(0)("Note"))
        ' The schema is written along with the data, so ID keeps AutoIncrement after Save.
        Assert.True(ReadTable(Path).Columns("ID").AutoIncrement)
        frm.Close()
        Assert.Empty(Unanswered)
    End Sub

    <Fact>
    Sub Export_writes_the_selected_rows_as_CSV_and_as_XML()
        Dim frm As frmContent = OpenSample()
        SelectRows(Grid(frm, 0).DataGridView1, 1, 3)
        Dim Csv As String = IO.Path.Combine(Temp, "rows.csv")
        Dim Xml As String = IO.Path.Combine(Temp, "rows.xml")
        Answer(ChooseFile(Csv), ChooseFile(Xml))
        frm.SaveSelectionAsCSVToolStripMenuItem.PerformClick()
        frm.SaveSelectedItemsAsXMLToolStripMenuItem.PerformClick()
        Dim Lines As String() = IO.File.ReadAllLines(Csv)
        ' The CSV header quotes each column name and separates names with semicolons.
        Assert.Equal("""ID"";""Name"";""Picture""", Lines(0))
        ' Field 1 of each data line is Name. Rows 1 and 3 give beta and delta.
        Assert.Equal({"beta", "delta"}, Lines.Skip(1).Select(Function(l) l.Split(";"c)(1).Trim(""""c)))

        OpenXml(frm, Xml)
        Assert.Equal({"Items"}, From p As TabPage In frm.TabControlData1.TabPages Select p.Text)
        Assert.Equal({"beta", "delta"}, Column(Grid(frm, 0), "Name"))
        ' Reopening the exported XML shows that only the Items table and its schema were written.
        Assert.True(Grid(frm, 0).Ds.Tables(0).Columns("ID").AutoIncrement)
    End Sub

    <Fact>
    Sub Export_writes_nothing_without_a_table_or_selected_rows_or_when_cancelled()
        NewContent().SaveSelectionAsCSVToolStripMenuItem.PerformClick()
        Dim frm As frmContent = OpenSample()
        Grid(frm, 0).DataGridView1.ClearSelection()
        ' Answer with no responses: clicking with nothing selected must not open a file dialog.
        Answer()
        frm.SaveSelectionAsCSVToolStripMenuItem.PerformClick()
        Assert.Empty(Unanswered)
        SelectRows(Grid(frm, 0).DataGridView1, 0)
        Answer(Press("Cancel"), Press("Cancel"))
        frm.SaveSelectionAsCSVToolStripMenuItem.PerformClick()
        frm.SaveSelectedItemsAsXMLToolStripMenuItem.PerformClick()
        ' Temp holding only sample.xml proves that none of the three attempts wrote a file.
        Assert.Equal({"sample.xml"}, IO.Directory.GetFiles(Temp).Select(Function(f) IO.Path.GetFileName(f)))
    End Sub

    <Fact>
    Sub Closing_asks_to_save_changed_data_and_Yes_saves()
        Dim Path As String = Nothing
        Dim frm As frmContent = OpenSample(Path)
        SetCell(Grid(frm, 1), 1, "Note", "changed")
        Dim Asked As New List(Of String)
        Answer(Press("Yes", Asked))
        frm.Close()
        Assert.Equal({"Save changes?"}, Asked)
        Assert.Equal("changed", ReadTable(Path, 1).Rows(1)("Note"))
    End Sub

    <Fact>
    Sub Closing_asks_nothing_when_unchanged_and_No_keeps_the_file()
        Dim Path As String = Nothing
        Dim frm As frmContent = OpenSample(Path)
        ' The form is closed unchanged, so no prompt is expected.
        Answer()
        frm.Close()
        Assert.Empty(Unanswered)

        frm = OpenSample(Path)
        SetCell(Grid(frm, 1), 1, "Note", "changed")
        Answer(Press("No"))
        frm.Close()
        ' "No" leaves the file's original Note "second" in place.
        Assert.Equal("second", ReadTable(Path, 1).Rows(1)("Note"))
    End Sub

    <Fact>
    Sub Donate_opens_the_donation_dialog()
        Dim frm As frmContent = NewContent()
        Dim Opened As Form = Nothing
        ' The handler records the form that opens and closes it, so the modal call returns.
        Answer(Sub(f)
                   Opened = f
                   f.Close()
               End Sub)
        frm.ButtonDonate.PerformClick()
        Assert.IsType(Of frmDonate)(Opened)
    End Sub
End Class
