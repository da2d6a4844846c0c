''' <summary>
''' Keeps a form's layout and selections in the current user's registry, and offers shared helpers:
''' file dialogs, a time-based key, per-user encryption, an alphanumeric counter and checks on
''' Access database files. SaveControls and ReadControls walk a control and every control inside it.
''' They decode the Exclude flags through BytesArray and pass each value to SaveKey or ReadKey,
''' which build a path from ProgName, a control name and a value name before calling basRegistry.
''' Values are matched only by those names, so reading needs the same Names, Tags and column names
''' as saving. ReadControls skips lists, trees and grids that are still empty, so it belongs after
''' they are filled.
''' </summary>
Module basCommon
    ''' <summary>
    ''' Part of every registry path built below, so each program keeps its own settings; a different
    ''' product name starts with nothing stored.
    ''' </summary>
    Public ProgName As String = Application.ProductName
    Public dbType As String = "XML"

    ''' <summary>
    ''' Shows an open dialog and returns the chosen path, or "" when the user cancels, so callers
    ''' test for the empty string. Ext must be a filter in description|pattern pairs; "File: " is
    ''' joined to its first description, so the default shows "File:  (*.xml)" and "(*.*)".
    ''' </summary>
    Public Function OpenFile(Optional ByVal Path As String = "",
                             Optional ByVal Ext As String = "") As String
        Dim OpenFileDialog As OpenFileDialog
        Dim vbResult As DialogResult
        Dim fx As String = "File: "

        If Ext = "" Then Ext = " (*.xml)|*.xml|(*.*)|*.*"
        OpenFileDialog = New OpenFileDialog()
        OpenFileDialog.Title = ""
        If Not Path = "" Then OpenFileDialog.InitialDirectory = Path
        OpenFileDialog.Filter = fx & Ext
        OpenFileDialog.FilterIndex = 1
        OpenFileDialog.AddExtension = True
        ' RestoreDirectory puts the process's current directory back after the dialog closes, so
        ' relative paths used elsewhere keep their meaning.
        OpenFileDialog.RestoreDirectory = True
        vbResult = OpenFileDialog.ShowDialog()

        If vbResult = DialogResult.OK Then
            If OpenFileDialog.FileName <> "" Then
                ' Debug.Print is compiled only into debug builds.
                Debug.Print(OpenFileDialog.FileName)
                Return OpenFileDialog.FileName
            Else
                Return ""
            End If
        Else
            Return ""
        End If
    End Function

    ''' <summary>
    ''' Same dialog setup and return rule as OpenFile, for choosing a file to write; with
    ''' AddExtension, a name typed without an extension gets the one from the selected filter, .xml
    ''' by default.
    ''' </summary>
    Public Function SaveFile(Optional ByVal Path As String = "",
                             Optional ByVal Ext As String = "") As String
        Dim SaveFileDialog As SaveFileDialog
        Dim vbResult As DialogResult
        Dim fx As String = "File: "

        If Ext = "" Then Ext = " (*.xml)|*.xml|(*.*)|*.*"
        SaveFileDialog = New SaveFileDialog()
        SaveFileDialog.Title = ""
        If Not Path = "" Then SaveFileDialog.InitialDirectory = Path
        SaveFileDialog.Filter = fx & Ext
        SaveFileDialog.FilterIndex = 1
        SaveFileDialog.AddExtension = True
        SaveFileDialog.RestoreDirectory = True
        vbResult = SaveFileDialog.ShowDialog()

        If vbResult = DialogResult.OK Then
            If SaveFileDialog.FileName <> "" Then
                Debug.Print(SaveFileDialog.FileName)
                Return SaveFileDialog.FileName
            Else
                Return ""
            End If
        Else
            Return ""
        End If
    End Function

    ''' <summary>
    ''' Stores Value under the program's key in HKEY_CURRENT_USER at ...\ProgName\Cn\Name; Cn groups
    ''' the values of one control and is usually its Name.
    ''' </summary>
    Public Sub SaveKey(ByVal Cn As String, ByVal Name As String, ByVal Value As String)
        Dim KeyOk As String
        Dim SubKey As String

        KeyOk = "Software\CALDATEC\" & ProgName & "\" & Cn & "\" & Name
        SubKey = "Software\CALDATEC\" & ProgName & "\" & Cn

        ' The key is opened only to test that Cn exists, and Using closes it again; a missing Cn
        ' key is created before the value is written.
        Using Key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(SubKey)
            If Key Is Nothing Then
                basRegistry.create_Sub_Key(basRegistry.RegistryRoot.CurrentUser, SubKey)
            End If
        End Using

        ' KeyOk, not SubKey, is passed, so Name travels as the last part of the path.
        basRegistry.set_Key_Value(basRegistry.RegistryRoot.CurrentUser, KeyOk, Value)

    End Sub

    ''' <summary>
    ''' Removes the value SaveKey wrote for the same Cn and Name; SaveControls uses it to drop a
    ''' stored sort from grid columns that are no longer sorted.
    ''' </summary>
    Public Sub DeleteKey(ByVal Cn As String, ByVal Name As String)
        Dim KeyOk As String

        KeyOk = "Software\CALDATEC\" & ProgName & "\" & Cn & "\" & Name
        basRegistry.delete_Key_Value(basRegistry.RegistryRoot.CurrentUser, KeyOk, Name)
    End Sub


    ''' <summary>
    ''' Splits the exclude value into the flags that SaveControls and ReadControls test: 256 no
    ''' grid sort, 128 SplitContainer, 64 ToolStrip, 32 TreeView, 16 ComboBox, 8 ListView, 4
    ''' DataGridView, 2 CheckBox and 1 RadioButton. Each flag is subtracted at most once, largest
    ''' first, so 200 gives 128, 64 and 8.
    ''' </summary>
    Public Function BytesArray(ByVal Int As Integer) As ArrayList
        Dim A As New ArrayList

        If Int = 1024 Then
            A.Add(1024)
            Int = Int - 1024
        End If

        If Int >= 512 Then
            A.Add(512)
            Int = Int - 512
        End If

        If Int >= 256 Then
            A.Add(256)
            Int = Int - 256
        End If

        If Int >= 128 Then
            A.Add(128)
            Int = Int - 128
        End If

        If Int >= 64 Then
            A.Add(64)
            Int = Int - 64
        End If

        If Int >= 32 Then
            A.Add(32)
            Int = Int - 32
        End If

        If Int >= 16 Then
            A.Add(16)
            Int = Int - 16
        End If

        If Int >= 8 Then
            A.Add(8)
            Int = Int - 8
        End If

        If Int >= 4 Then
            A.Add(4)
            Int = Int - 4
        End If

        If Int >= 2 Then
            A.Add(2)
            Int = Int - 2
        End If


        If Int >= 1 Then
            A.Add(1)
            Int = Int - 1
        End If

        ' A value below 1 gives an empty list, so Exclude 0 skips nothing; 7, for example, gives
        ' 4, 2 and 1.
        Return A

    End Function


    ''' <summary>
    ''' Writes the state of C and, by recursion, of every control inside it. Exclude is decoded on
    ''' each call and handed down unchanged, so the same kinds are skipped at every depth. The
    ''' ElseIf chain lets a control match one branch only. TextBox and DateTimePicker are not
    ''' handled here but by SaveTextBoxValues and SaveDateTimePicker.
    ''' </summary>
    Public Sub SaveControls(ByVal C As Control, Optional ByVal Exclude As Integer = 0)
        Dim A As ArrayList = BytesArray(Exclude)

        If (TypeOf (C) Is SplitContainer And Not A.Contains(128)) Then
            With CType(C, SplitContainer)
                Dim SplitName As String = .Name
                ' Appending the Tag keeps two containers that share a Name apart: a Name split1
                ' with Tag 2 is stored under split1_2, and ReadControls builds the same key.
                If Not .Tag Is Nothing Then SplitName = SplitName & "_" & .Tag.ToString
                SaveKey(SplitName, "Distance", .SplitterDistance.ToString)
            End With
        ElseIf (TypeOf (C) Is ToolStrip And Not A.Contains(64)) Then
            With CType(C, ToolStrip)
                ' MenuStrip and StatusStrip derive from ToolStrip, so their position is stored
                ' here too.
                SaveKey(.Name, "Top", .Top.ToString)
                SaveKey(.Name, "Left", .Left.ToString)
            End With

        ElseIf (TypeOf (C) Is TreeView And Not A.Contains(32)) Then
            With CType(C, TreeView)
                ' Without a selected node, or with one that has no Tag, nothing is stored.
                If .SelectedNode IsNot Nothing AndAlso .SelectedNode.Tag IsNot Nothing Then
                    SaveKey(.Name, "Tag", .SelectedNode.Tag.ToString)
                End If
            End With
        ElseIf (TypeOf (C) Is ComboBox And Not A.Contains(16)) Then
            With CType(C, ComboBox)
                ' SelectedIndex is -1 when nothing is chosen, and that -1 is stored as well.
                SaveKey(.Name, "Index", .SelectedIndex.ToString)
            End With
        ElseIf (TypeOf (C) Is ListView And Not A.Contains(8)) Then
            With CType(C, ListView)
                If .SelectedItems.Count > 0 Then
                    ' Only the first selected item is kept, by its position in Items.
                    SaveKey(.Name, "Index", .SelectedItems.Item(0).Index.ToString)
                End If
                If .Columns.Count > 0 Then
                    For I As Integer = 0 To .Columns.Count - 1
                        ' Keys are built from the header Text, so two columns with the same text
                        ' share one key, and renaming a header loses its stored width and order.
                        SaveKey(.Name, .Columns(I).Text & "W", .Columns(I).Width.ToString)
                        SaveKey(.Name, .Columns(I).Text & "I", .Columns(I).DisplayIndex.ToString)
                    Next
                End If
            End With
        ElseIf (TypeOf (C) Is DataGridView And Not A.Contains(4)) Then
            With CType(C, DataGridView)
                If .Columns.Count > 0 Then
                    For I As Integer = 0 To .Columns.Count - 1
                        Dim GrdName As String = .Name
                        If Not .Tag Is Nothing Then GrdName = GrdName & "_" & .Tag.ToString
                        SaveKey(GrdName, .Columns(I).Name & "W", .Columns(I).Width.ToString)
                        SaveKey(GrdName, .Columns(I).Name & "I", .Columns(I).DisplayIndex.ToString)
                        SaveKey(GrdName, .Columns(I).Name & "V", .Columns(I).Visible.ToString)
                        ' Flag 256 leaves stored sort keys untouched.
                        If Not A.Contains(256) Then
                            ' Only the sorted column keeps an S key, holding SortOrder as text
                            ' (Ascending or Descending); the others are deleted, so at most one
                            ' column carries a sort when the grid is read back.
                            If .Columns(I) Is .SortedColumn Then
                                SaveKey(GrdName, .Columns(I).Name & "S", .SortOrder.ToString)
                            Else
                                DeleteKey(GrdName, .Columns(I).Name & "S")
                            End If
                        End If
                    Next
                End If
            End With
        ElseIf (TypeOf (C) Is CheckBox And Not A.Contains(2)) Then
            With CType(C, CheckBox)
                SaveKey(.Name, "Checked", .Checked.ToString)
            End With
        ElseIf (TypeOf (C) Is RadioButton And Not A.Contains(1)) Then
            With CType(C, RadioButton)
                SaveKey(.Name, "Checked", .Checked.ToString)
            End With
        End If

        ' Children are visited after C itself, depth first.
        If C.Controls.Count > 0 Then
            For Each CC As Control In C.Controls
                SaveControls(CC, Exclude)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Saves the Text of every TextBox below C, but not of C itself; ReadControls restores these
    ''' through its TextBox branch.
    ''' </summary>
    Public Sub SaveTextBoxValues(ByVal C As Control)
        Dim Ci As Control

        For Each Ci In C.Controls

            If TypeOf (Ci) Is TextBox Then
                SaveKey(Ci.Name, "Text", Ci.Text)
            End If

            If Ci.Controls.Count > 0 Then
                SaveTextBoxValues(Ci)
            End If
        Next
    End Sub

    Public Sub SaveDateTimePicker(ByVal C As Control)
        Dim Ci As Control

        For Each Ci In C.Controls

            If TypeOf (Ci) Is DateTimePicker Then
                With CType(Ci, DateTimePicker)
                    ' Value is written as text in the current culture's format and read back with
                    ' CDate, which parses in that same culture.
                    SaveKey(.Name, "Value", .Value.ToString)
                End With
            End If

            If Ci.Controls.Count > 0 Then
                SaveDateTimePicker(Ci)
            End If
        Next
    End Sub


    ''' <summary>
    ''' Returns what basRegistry.read_value gives for the path SaveKey wrote; every caller treats ""
    ''' as no stored value and leaves the control as it is.
    ''' </summary>
    Public Function ReadKey(ByVal Cn As String, ByVal Name As String) As String
        Dim KeyOk As String

        KeyOk = "Software\CALDATEC\" & ProgName & "\" & Cn & "\" & Name

        Return basRegistry.read_value(basRegistry.RegistryRoot.CurrentUser, KeyOk)

    End Function

    ''' <summary>
    ''' Restores what SaveControls and the two text savers stored, for C and every control inside
    ''' it. TextBox and DateTimePicker are restored whatever Exclude holds. Each value is applied
    ''' only when its key is non-empty, and many assignments sit in their own Try so a bad value is
    ''' skipped silently.
    ''' </summary>
    Public Sub ReadControls(ByVal C As Control, Optional ByVal Exclude As Integer = 0)
        Dim A As ArrayList = BytesArray(Exclude)
        ' W names the control being handled, so the message box says where a failure happened.
        Dim W As String = ""
        Try
            If (TypeOf (C) Is SplitContainer And Not A.Contains(128)) Then
                W = C.Name
                With CType(C, SplitContainer)
                    Dim SplitName As String = .Name
                    If Not .Tag Is Nothing Then SplitName = SplitName & "_" & .Tag.ToString
                    Dim S As String = ReadKey(SplitName, "Distance")
                    ' Convert.ToInt16 throws above 32767; that, and any distance the container
                    ' refuses, falls to the outer Catch.
                    If S <> "" Then .SplitterDistance = Convert.ToInt16(S)
                End With
            ElseIf (TypeOf (C) Is ToolStrip And Not A.Contains(64)) Then
                W = C.Name
                With CType(C, ToolStrip)
                    Dim S As String = ReadKey(.Name, "Top")
                    If S <> "" Then .Top = Convert.ToInt16(S)
                    S = ReadKey(.Name, "Left")
                    ' Only Left has its own Try; a failing Top goes to the outer Catch and also
                    ' skips Left and the strip's children.
                    Try
                        If S <> "" Then .Left = Convert.ToInt16(S)
                    Catch ex As Exception

                    End Try
                End With
            ElseIf (TypeOf (C) Is TreeView And Not A.Contains(32)) Then
                W = C.Name
                With CType(C, TreeView)
                    If .Nodes.Count > 0 Then
                        Dim S As String = ReadKey(.Name, "Tag")
                        Try
                            ' The node whose Tag was stored is searched at every level and selected.
                            Dim Ns As New Queue(Of TreeNode)(.Nodes.Cast(Of TreeNode))
                            ' The search is breadth first, so when several nodes share a Tag text,
                            ' the one nearest the root (then the first in order) is selected; an
                            ' empty S skips the search.
                            Do While S <> "" And Ns.Count > 0
                                Dim N As TreeNode = Ns.Dequeue()
                                If N.Tag IsNot Nothing AndAlso N.Tag.ToString = S Then
                                    .SelectedNode = N
                                    Exit Do
                                End If
                                For Each Ch As TreeNode In N.Nodes
                                    Ns.Enqueue(Ch)
                                Next
                            Loop
                        Catch ex As Exception

                        End Try
                    End If
                End With
            ElseIf (TypeOf (C) Is ComboBox And Not A.Contains(16)) Then
                W = C.Name
                With CType(C, ComboBox)
                    ' Only filled lists are touched; an index beyond the items throws and is
                    ' ignored, and a stored -1 clears the selection.
                    If .Items.Count > 0 Then
                        Dim S As String = ReadKey(.Name, "Index")
                        Try
                            If S <> "" Then .SelectedIndex = Convert.ToInt16(S)
                        Catch ex As Exception

                        End Try
                    End If
                End With
            ElseIf (TypeOf (C) Is ListView And Not A.Contains(8)) Then
                W = C.Name
                With CType(C, ListView)
                    If .Columns.Count > 0 Then
                        ' A small table pairs each header text with its stored display index; a
                        ' column without a stored index keeps Id as DBNull.
                        Dim DS As New DataSet
                        Dim DT As New DataTable("Table1")
                        Dim DC, DC1 As DataColumn
                        Dim DR As DataRow
                        Dim S As String
                        DS.Tables.Add(DT)
                        DC = New DataColumn("Id")
                        DC1 = New DataColumn("Name")
                        DC.DataType = GetType(Int16)
                        DS.Tables(0).Columns.Add(DC)
                        DS.Tables(0).Columns.Add(DC1)
                        For I As Integer = 0 To .Columns.Count - 1
                            W = C.Name & "-I"
                            DR = DS.Tables(0).NewRow()
                            DR(1) = .Columns(I).Text
                            S = ReadKey(.Name, .Columns(I).Text & "I")
                            ' The string is converted to Int16 by the Id column's type; text that
                            ' cannot convert throws to the outer Catch.
                            If S <> "" Then DR(0) = ReadKey(.Name, .Columns(I).Text & "I")
                            DS.Tables(0).Rows.Add(DR)
                        Next
                        S = ReadKey(.Name, "Index")
                        Try
                            If S <> "" Then
                                ' Marks the stored item as selected without clearing any other
                                ' selection; an index out of range is ignored.
                                .Items.Item(Convert.ToInt16(S)).Selected = True
                            End If
                        Catch ex As Exception

                        End Try
                        For I As Integer = 0 To .Columns.Count - 1
                            W = C.Name & "-W"
                            S = ReadKey(.Name, .Columns(I).Text & "W")
                            If S <> "" Then .Columns.Item(I).Width = Convert.ToInt32(S)
                        Next
                        W = C.Name & "-Id"
                        ' Rows with a DBNull Id fail the filter, and sorting by Id applies display
                        ' indexes from lowest to highest: stored 2, 0 and 1 are set in the order
                        ' 0, 1, 2, so each column is placed after those with lower indexes.
                        Dim DRs() As DataRow = DS.Tables(0).Select("Id>-1", "Id")
                        For I As Integer = 0 To DRs.Count - 1
                            Dim St As String = DRs(I)(1).ToString
                            If St <> "" Then
                                Dim In1 As Integer = Convert.ToInt32(DRs(I)(0))
                                For Each CH As ColumnHeader In .Columns
                                    ' Every header with that Text gets the index.
                                    If CH.Text = St Then CH.DisplayIndex = In1
                                Next
                            End If
                        Next
                    End If
                End With
            ElseIf (TypeOf (C) Is DataGridView And Not A.Contains(4)) Then
                W = C.Name
                With CType(C, DataGridView)
                    ' Same Tag suffix as in SaveControls, so both use one key name.
                    Dim GrdName As String = .Name
                    If Not .Tag Is Nothing Then GrdName = GrdName & "_" & .Tag.ToString
                    If .Columns.Count > 0 Then
                        Dim DS As New DataSet
                        Dim DT As New DataTable("Table1")
                        Dim DC, DC1 As DataColumn
                        Dim DR As DataRow
                        Dim S As String
                        DS.Tables.Add(DT)
                        DC = New DataColumn("Id")
                        DC1 = New DataColumn("Name")
                        DC.DataType = GetType(Int16)
                        DS.Tables(0).Columns.Add(DC)
                        DS.Tables(0).Columns.Add(DC1)
                        For I As Integer = 0 To .Columns.Count - 1
                            DR = DS.Tables(0).NewRow()
                            DR(1) = .Columns(I).Name
                            S = ReadKey(GrdName, .Columns(I).Name & "I")
                            If S <> "" Then DR(0) = ReadKey(GrdName, .Columns(I).Name & "I")
                            DS.Tables(0).Rows.Add(DR)
                        Next
                        For I As Integer = 0 To .Columns.Count - 1
                            S = ReadKey(GrdName, .Columns(I).Name & "W")
                            Try
                                If S <> "" Then .Columns.Item(I).Width = Convert.ToInt32(S)
                            Catch ex As Exception

                            End Try
                            ' Sort is called for each column with a stored S, and SaveControls
                            ' keeps at most one such key; a column without one only has its sort
                            ' glyph cleared.
                            S = ReadKey(GrdName, .Columns(I).Name & "S")
                            If S <> "" Then
                                If S = "Ascending" Then
                                    .Sort(.Columns.Item(I), System.ComponentModel.ListSortDirection.Ascending)
                                Else
                                    .Sort(.Columns.Item(I), System.ComponentModel.ListSortDirection.Descending)
                                End If
                            Else
                                .Columns.Item(I).HeaderCell.SortGlyphDirection = System.Windows.Forms.SortOrder.None
                            End If
                            S = ReadKey(GrdName, .Columns(I).Name & "V")
                            Try
                                ' CBool accepts the True and False text that Boolean.ToString
                                ' wrote.
                                If S <> "" Then .Columns.Item(I).Visible = CBool(S)
                            Catch ex As Exception

                            End Try
                        Next
                        Dim DRs() As DataRow = DS.Tables(0).Select("Id>-1", "Id")
                        For I As Integer = 0 To DRs.Count - 1
                            Dim St As String = DRs(I)(1).ToString
                            Dim In1 As Integer = Convert.ToInt32(DRs(I)(0))
                            ' Columns are found by Name; a stored name no longer in the grid, or
                            ' an index the grid refuses, goes to the outer Catch.
                            .Columns.Item(St).DisplayIndex = In1
                        Next
                    End If
                End With
            ElseIf (TypeOf (C) Is CheckBox And Not A.Contains(2)) Then
                W = C.Name
                With CType(C, CheckBox)
                    Dim S As String = ReadKey(.Name, "Checked")
                    Try
                        If S <> "" Then .Checked = CBool(S)
                    Catch ex As Exception

                    End Try
                End With
            ElseIf (TypeOf (C) Is RadioButton And Not A.Contains(1)) Then
                W = C.Name
                With CType(C, RadioButton)
                    Dim S As String = ReadKey(.Name, "Checked")
                    Try
                        If S <> "" Then .Checked = CBool(S)
                    Catch ex As Exception

                    End Try
                End With
            ElseIf (TypeOf (C) Is TextBox) Then
                ' Unlike the branches above, TextBox and DateTimePicker have no Exclude flag.
                W = C.Name
                With CType(C, TextBox)
                    Dim S As String = ReadKey(.Name, "Text")
                    Try
                        ' An empty stored text is never applied, so a box saved as empty keeps its
                        ' current text.
                        If S <> "" Then .Text = S
                    Catch ex As Exception

                    End Try
                End With
            ElseIf (TypeOf (C) Is DateTimePicker) Then
                W = C.Name
                With CType(C, DateTimePicker)
                    Dim S As String = ReadKey(.Name, "Value")
                    Try
                        If S <> "" Then .Value = CDate(S)
                    Catch ex As Exception

                    End Try

                End With
            End If

            ' A failure above jumps to the Catch and skips this control's children. A failure
            ' inside a child is caught in that child's own call, so its siblings still load.
            If C.Controls.Count > 0 Then
                For Each CC As Control In C.Controls
                    ReadControls(CC, Exclude)
                Next
            End If
        Catch ex As Exception
            ' Err.Description holds the message of the caught exception.
            MsgBox("ReadControls-" & W & ": " & Err.Description, MsgBoxStyle.SystemModal)
        End Try
    End Sub

    ''' <summary>
    ''' Builds a hexadecimal key from the current time to the second and the character codes of the
    ''' 2nd to 4th characters of Adds; strings shorter than 5 are padded with X first. For ABCDE,
    ''' the codes 66, 67 and 68 add the digits 666768 after the 12 time digits, and the 18-digit
    ''' number is written in upper-case hex. TrimStart drops the leading 0 that BigInteger's hex
    ''' format can add. Two calls in the same second with the same three characters give the same
    ''' key.
    ''' </summary>
    Public Function CreateUKey(ByVal Adds As String) As String
        If Adds.Length < 5 Then Adds = Adds & "XXXXX"
        Dim s As String = ""
        For I As Integer = 2 To 4
            s = s & Asc(Mid(Adds, I, 1))
        Next
        ' The digits can pass the range of a Long, so they are converted as a BigInteger.
        Return System.Numerics.BigInteger.Parse(Format(Now, "yyMMddHHmmss") & s).ToString("X").TrimStart("0"c)
    End Function

    ''' <summary>
    ''' Encrypts Text for the current Windows user, so that a stored connection string holds no
    ''' plain password. Decrypt gives the text back.
    ''' </summary>
    Public Function Encrypt(ByVal Text As String) As String
        ' UTF-8 here and in Decrypt keeps every character intact on the round trip, and the Base64
        ' result is plain text that fits a string setting.
        Dim Data As Byte() = System.Text.Encoding.UTF8.GetBytes(Text)
        Data = System.Security.Cryptography.ProtectedData.Protect(Data, Nothing, System.Security.Cryptography.DataProtectionScope.CurrentUser)
        Return Convert.ToBase64String(Data)
    End Function

    ''' <summary>
    ''' Returns "" when Text is no value that Encrypt gave for this user.
    ''' </summary>
    Public Function Decrypt(ByVal Text As String) As String
        Try
            Dim Data As Byte() = Convert.FromBase64String(Text)
            ' Data protected under another Windows user cannot be unprotected here and lands in
            ' the Catch.
            Data = System.Security.Cryptography.ProtectedData.Unprotect(Data, Nothing, System.Security.Cryptography.DataProtectionScope.CurrentUser)
            Return System.Text.Encoding.UTF8.GetString(Data)
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Increments a code by one with carry. A last 9 becomes 0, a last Z becomes A and a last z
    ''' becomes a, while the rest is incremented in turn; any other last character moves to the next
    ''' character code. Traced, A9 gives B0, 99 gives 100 and Z gives 1A, because an empty prefix is
    ''' treated as 0 and becomes 1. Any exception gives "".
    ''' </summary>
    Public Function AutoNumChar(ByVal num As String) As String
        Dim Result, Prefix, NextPrefix As String, Char_Num As Integer
        ' An empty input becomes 0, so an empty string gives 1, and a carry past the first
        ' character adds a leading digit.
        If num.Length = 0 Then num = "0" & num
        Try
            Prefix = Mid(num, 1, num.Length - 1)
            If Mid(num, num.Length) = "9" Then
                NextPrefix = AutoNumChar(Prefix)
                Result = NextPrefix & "0"
            ElseIf Mid(num, num.Length) = "Z" Then
                NextPrefix = AutoNumChar(Prefix)
                Result = NextPrefix & "A"
            ElseIf Mid(num, num.Length) = "z" Then
                NextPrefix = AutoNumChar(Prefix)
                Result = NextPrefix & "a"
            Else
                Char_Num = Asc(Mid(num, num.Length))
                Result = Prefix & Chr(Char_Num + 1)
            End If
        Catch ex As Exception
            Result = ""
        End Try
        Return Result

    End Function

    ''' <summary>
    ''' True only when the file exists, opens with the Jet 4.0 provider and has a readable
    ''' tabParameter table; any failure gives False.
    ''' </summary>
    Public Function CheckLegacyDbFile(ByVal OlePath As String) As Boolean
        Dim MyConn As New System.Data.OleDb.OleDbConnection
        Dim FileDbType As String = ""
        Dim Inf As New IO.FileInfo(OlePath)
        Dim Src As String = ""
        If Inf.Exists Then
            Try
                Src = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & OlePath & "; Persist Security Info=True"
                MyConn.ConnectionString = Src
                MyConn.Open()
                MyConn.Close()
                FileDbType = "mdb"
            Catch ex As Exception
                Return False
            End Try
            Try
                Dim Ds As New DataSet
                ' Fill opens the closed connection itself and closes it afterwards, so no Open is
                ' needed here.
                Dim MyAd As New System.Data.OleDb.OleDbDataAdapter("Select * from tabParameter", MyConn)
                MyAd.Fill(Ds)
                Return True
            Catch ex As Exception
                Return False
            End Try
        End If
        Return False
    End Function

    ''' <summary>
    ''' True when the existing file opens with either the ACE 12.0 or the Jet 4.0 provider. ACE is
    ''' tried first, and a failure in either attempt is ignored, so the other still decides.
    ''' </summary>
    Public Function CheckValidOleDbFile(ByVal OlePath As String) As Boolean
        Dim MyConn As New System.Data.OleDb.OleDbConnection
        Dim FileDbType As String = ""
        Dim Inf As New IO.FileInfo(OlePath)
        Dim Src As String = ""
        If Inf.Exists Then
            Try
                Src = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & OlePath & "; Persist Security Info=True"
                MyConn.ConnectionString = Src
                MyConn.Open()
                MyConn.Close()
                FileDbType = "accdb"
            Catch ex As Exception

            End Try
            Try
                Src = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & OlePath & "; Persist Security Info=True"
                MyConn.ConnectionString = Src
                MyConn.Open()
                MyConn.Close()
                FileDbType = "mdb"
            Catch ex As Exception

            End Try
            Try
                ' FileDbType stays empty only when both opens failed.
                If FileDbType = "" Then
                    Return False
                Else
                    Return True
                End If
            Catch ex As Exception

            End Try
        End If
        Return False
    End Function

End Module
