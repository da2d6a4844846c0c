''' <summary>
''' Checks how the program keeps window and control layout in the registry, in three ways: through a
''' real restart, through SaveControls and ReadControls on a live form, and through the helpers
''' CreateUKey, BytesArray and the basRegistry functions. Each test starts from the settings key
''' that FormTest's constructor empties, so a value read back can only come from the code under
''' test.
''' </summary>
Public Class LayoutTests
    Inherits FormTest

    <Fact>
    Sub Window_and_columns_come_back_when_the_file_is_opened_again()
        Dim Path As String = Nothing
        Dim frm As frmContent = OpenSample(Path)
        ' These bounds are what the restarted program must bring back and then store again when it
        ' closes.
        frm.SetBounds(40, 50, 760, 480)
        Dim g As DataGridView = Grid(frm, 0).DataGridView1
        g.Columns("Name").Width = 150
        g.Columns("ID").Visible = False
        g.Sort(g.Columns("Name"), ComponentModel.ListSortDirection.Descending)
        frm.Close()

        ' Started again with the file, then closed: what it stores then is what it restored.
        RunProgram("""" & Path & """", Closing:=True)
        ' Window values are read straight from the DbEditor key, while grid values go through
        ' ReadKey once ProgName is set. Each grid value is named by the column plus W for width, V
        ' for visibility or S for sort.
        ProgName = "DbEditor\XML"
        Assert.Equal({"40", "50", "760", "480"}, From v In {"PosH", "PosV", "Width", "Height"} Select read_value(RegistryRoot.CurrentUser, "Software\CALDATEC\DbEditor\" & v))
        Assert.Equal({"150", "False", "Descending"}, From v In {"NameW", "IDV", "NameS"} Select ReadKey("DataGridView1_Items", v))
        Assert.Empty(Unanswered)
    End Sub

    ''' <summary>The branches that the program's controls take: splitter, filter choice, grids.</summary>
    <Fact>
    Sub SaveControls_and_ReadControls_keep_each_control_under_its_own_name()
        Dim frm As frmContent = OpenSample()
        Dim Items As ctrlTableGrid = Grid(frm, 0)
        Dim Notes As ctrlTableGrid = Grid(frm, 1)
        ProgName = "DbEditor\XML"
        ' Both grids hold controls of the same names, so their values only stay apart if each is
        ' stored under its own grid's name.
        Items.SplitContainer1.SplitterDistance = 150
        Notes.SplitContainer1.SplitterDistance = 120
        Items.ComboBoxAndOr.SelectedIndex = 1
        Notes.ComboBoxAndOr.SelectedIndex = 1
        Dim g As DataGridView = Items.DataGridView1
        g.Sort(g.Columns("Name"), ComponentModel.ListSortDirection.Ascending)
        SaveControls(frm)
        Assert.Equal("Ascending", ReadKey("DataGridView1_Items", "NameS"))

        ' A column that is no longer sorted loses its stored sort.
        g.Sort(g.Columns("ID"), ComponentModel.ListSortDirection.Descending)
        g.Columns("ID").Width = 90
        SaveControls(frm)
        ' Sorting by ID empties the stored sort of Name and stores IDS instead.
        Assert.Equal("", ReadKey("DataGridView1_Items", "NameS"))
        Assert.Equal("Descending", ReadKey("DataGridView1_Items", "IDS"))

        ' Flag 4 leaves the grids out, 128 the splitters, 16 the combo boxes.
        g.Columns("ID").Width = 60
        Items.SplitContainer1.SplitterDistance = 100
        SaveControls(frm, 4 + 128 + 16)
        ' The excluded kinds keep what the earlier save stored: ID width 90 and splitter 150, not
        ' 60 and 100.
        Assert.Equal("90", ReadKey("DataGridView1_Items", "IDW"))
        Assert.Equal("150", ReadKey("SplitContainer1_Items", "Distance"))

        Items.ComboBoxAndOr.SelectedIndex = 0
        Notes.SplitContainer1.SplitterDistance = 80
        ' ReadControls brings back every stored kind. That includes combo index 1 and the Notes
        ' splitter at 120 from the first save, plus the sort on ID.
        ReadControls(frm)
        Assert.Equal(90, g.Columns("ID").Width)
        Assert.Equal(150, Items.SplitContainer1.SplitterDistance)
        Assert.Equal(120, Notes.SplitContainer1.SplitterDistance)
        Assert.Equal(1, Items.ComboBoxAndOr.SelectedIndex)
        Assert.Same(g.Columns("ID"), g.SortedColumn)
        Assert.Empty(Unanswered)
    End Sub

    <Fact>
    Sub A_TreeView_keeps_its_selected_node_by_its_Tag()
        Dim frm As frmContent = NewContent()
        Dim Tree As New TreeView With {.Name = "TreeView1"}
        frm.Controls.Add(Tree)
        Dim A As TreeNode = Tree.Nodes.Add("a")
        A.Tag = "a"
        Dim C As TreeNode = Tree.Nodes.Add("b").Nodes.Add("c")
        C.Tag = "c"
        ' Saved first with no node selected, then with the nested node c.
        SaveControls(frm)
        Tree.SelectedNode = C
        SaveControls(frm)
        Tree.SelectedNode = A
        ReadControls(frm)
        ' The node is found again by its Tag c even below b, and reading leaves the other nodes'
        ' tags as they were.
        Assert.Same(C, Tree.SelectedNode)
        Assert.Equal("a", A.Tag)
        Tree.SelectedNode = C.Parent
        ' Node b has no Tag, and saving must still complete.
        SaveControls(frm)
    End Sub

    <Fact>
    Sub CreateUKey_keeps_the_time_and_three_character_codes_of_any_input()
        Dim Key As String = CreateUKey("xdef")
        ' The leading 0 keeps a hex key whose first digit is 8 or above from parsing as negative.
        Dim Digits As String = Numerics.BigInteger.Parse("0" & Key, Globalization.NumberStyles.HexNumber).ToString
        Assert.Equal(21, Digits.Length)
        ' The codes of d, e and f (100, 101 and 102) end the decimal number, and the x is not
        ' among them.
        Assert.EndsWith("100101102", Digits)
    End Sub

    <Fact>
    Sub BytesArray_splits_the_exclude_value_into_its_flags()
        ' Flags come back largest first: 200 is 128 + 64 + 8 and 260 is 256 + 4.
        Assert.Equal({128, 64, 8}, BytesArray(200).Cast(Of Integer))
        Assert.Equal({256, 4}, BytesArray(260).Cast(Of Integer))
        Assert.Empty(BytesArray(0))
    End Sub

    <Fact>
    Sub Registry_values_read_empty_when_missing_and_are_deleted_by_name()
        Dim Path As String = "Software\CALDATEC\DbEditor\Test\Value"
        Assert.Equal("", read_value(RegistryRoot.CurrentUser, Path))
        set_Key_Value(RegistryRoot.CurrentUser, Path, "1")
        Assert.Equal("1", read_value(RegistryRoot.CurrentUser, Path))
        ' Value2 under the same key was never written.
        Assert.Equal("", read_value(RegistryRoot.CurrentUser, Path & "2"))
        ' delete_Value takes the value name from the path's last segment.
        delete_Value(RegistryRoot.CurrentUser, Path)
        Assert.Equal("", read_value(RegistryRoot.CurrentUser, Path))
    End Sub
End Class
