''' <summary>
''' Checks the two ways a picture gets into a grid cell: a chosen image file, and a 16x16 square
''' taken from the screen. It also checks frmRubberRectangle's drag. Mouse input is sent by calling
''' a form's protected mouse handlers through reflection, and the dialogs the toolbar buttons open
''' are answered through FormTest's queue. The tests first make a Picture cell current, since both
''' buttons act on the current cell and refuse a cell of another type.
''' </summary>
Public Class PictureTests
    Inherits FormTest

    Private Shared Sub Raise(ByVal f As Form, ByVal Name As String, ByVal Button As MouseButtons, ByVal At As Point)
        ' Cursor.Position is moved too, so the point is the same whether the handler reads the
        ' event or the screen cursor.
        Cursor.Position = At
        GetType(Control).GetMethod(Name, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(f, {New MouseEventArgs(Button, 1, At.X, At.Y, 0)})
    End Sub

    ''' <summary>
    ''' The first Items row's Picture cell, made current. Mono's grid leaves byte-array columns
    ''' out and types its cells as Object, so the column that Windows' grid makes for them, with
    ''' cells typed Byte(), is added here.
    ''' </summary>
    Private Shared Function PictureCell(ByVal frm As frmContent) As DataGridViewCell
        Dim g As DataGridView = Grid(frm, 0).DataGridView1
        ' Bound to the Picture field by DataPropertyName, so writing the cell writes the row's
        ' bytes.
        g.Columns.Add(New DataGridViewTextBoxColumn With {.Name = "Picture", .DataPropertyName = "Picture"})
        ' The Byte() type is what lets both buttons accept this cell.
        g.Rows(0).Cells("Picture").ValueType = GetType(Byte())
        g.CurrentCell = g.Rows(0).Cells("Picture")
        Return g.CurrentCell
    End Function

    <Fact>
    Sub Import_Imagefile_puts_the_chosen_picture_into_the_cell_as_BMP()
        Dim Path As String = Nothing
        Dim frm As frmContent = OpenSample(Path)
        Dim Png As String = IO.Path.Combine(Temp, "blue.png")
        Using Blue As New Bitmap(8, 8)
            Graphics.FromImage(Blue).Clear(Color.Blue)
            Blue.Save(Png, Imaging.ImageFormat.Png)
        End Using
        Dim Cell As DataGridViewCell = PictureCell(frm)
        Dim Filter As String = Nothing
        Answer(Sub(f)
                   ' Filter is read from the file dialog before it is answered, to check that PNG
                   ' files are offered.
                   Filter = CType(Field(f, "owner"), FileDialog).Filter
                   ChooseFile(Png)(f)
               End Sub)
        frm.ToolStripButtonImport.PerformClick()
        Assert.Contains("*.png", Filter)
        Dim Bytes As Byte() = Cell.Value
        ' A BMP file starts with the bytes B and M, so the PNG source was converted.
        Assert.Equal("BM", Text.Encoding.ASCII.GetString(Bytes, 0, 2))
        Using Picture As New Bitmap(New IO.MemoryStream(Bytes))
            Assert.Equal(New Size(8, 8), Picture.Size)
            Assert.Equal(Color.Blue.ToArgb, Picture.GetPixel(4, 4).ToArgb)
        End Using
        ' The edit is committed to the table before Save, so the saved file holds the picture.
        Grid(frm, 0).Bs.EndEdit()
        frm.ToolStripButtonSave.PerformClick()
        Assert.Equal(Bytes, ReadTable(Path).Rows(0)("Picture"))
    End Sub

    <Fact>
    Sub Icon_from_Screen_puts_the_16x16_square_where_the_mouse_is_released_into_the_cell()
        Dim frm As frmContent = OpenSample()
        Dim Cell As DataGridViewCell = PictureCell(frm)
        ' A red borderless form from 800,600 to 900,700 gives known screen content to capture.
        Using Marker As New Form With {.FormBorderStyle = FormBorderStyle.None, .BackColor = Color.Red, .StartPosition = FormStartPosition.Manual, .Bounds = New Rectangle(800, 600, 100, 100)}
            Marker.Show()
            Application.DoEvents()
            Answer(Sub(f)
                       ' A move without a button comes first, then a left-button press and release
                       ' at 820,620, well inside the red form.
                       Raise(f, "OnMouseMove", MouseButtons.None, New Point(500, 500))
                       Raise(f, "OnMouseDown", MouseButtons.Left, New Point(820, 620))
                       Raise(f, "OnMouseMove", MouseButtons.Left, New Point(820, 620))
                       Raise(f, "OnMouseUp", MouseButtons.Left, New Point(820, 620))
                   End Sub)
            frm.ToolStripButtonIconScreen.PerformClick()
        End Using
        Using Picture As New Bitmap(New IO.MemoryStream(CType(Cell.Value, Byte())))
            Assert.Equal(New Size(16, 16), Picture.Size)
            ' Any 16x16 square at or around 820,620 lies inside the red form, so its middle pixel
            ' is red.
            Assert.Equal(Color.Red.ToArgb, Picture.GetPixel(8, 8).ToArgb)
        End Using
    End Sub

    <Fact>
    Sub Both_say_Wrong_Datatype_in_a_column_of_another_type()
        Dim frm As frmContent = OpenSample()
        Dim g As DataGridView = Grid(frm, 0).DataGridView1
        g.CurrentCell = g.Rows(0).Cells("Name")
        Dim Said As New List(Of String)
        ' One Press for each button's message, answered in turn.
        Answer(Press("OK", Said), Press("OK", Said))
        frm.ToolStripButtonImport.PerformClick()
        frm.ToolStripButtonIconScreen.PerformClick()
        Assert.Equal({"Wrong Datatype", "Wrong Datatype"}, Said)
        ' The refused cell keeps its text.
        Assert.Equal("alpha", g.Rows(0).Cells("Name").Value)
        Assert.Empty(Unanswered)
    End Sub

    <Fact>
    Sub Free_drag_gives_the_dragged_rectangle_and_only_starts_with_the_left_button()
        Using Rubber As New frmRubberRectangle
            Rubber.Show()
            Dim Said As New List(Of String)
            Answer(Press("OK", Said))
            Raise(Rubber, "OnMouseDown", MouseButtons.Right, New Point(300, 300))
            ' A right-button press shows a message and starts no drag.
            Assert.Equal(1, Said.Count)
            Raise(Rubber, "OnMouseDown", MouseButtons.Left, New Point(300, 300))
            Raise(Rubber, "OnMouseMove", MouseButtons.Left, New Point(250, 260))
            Raise(Rubber, "OnMouseUp", MouseButtons.Left, New Point(250, 260))
            ' The rectangle is normalized: dragging up and left from 300,300 to 250,260 gives
            ' corner 250,260, width 50 and height 40.
            Assert.Equal(New Rectangle(250, 260, 50, 40), Rubber.Rectangle)
        End Using
    End Sub
End Class
