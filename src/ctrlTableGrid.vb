''' <summary>
''' A user control that shows one DataSet table in DataGridView1 and, in DataGridView2, one row per
''' grid column where the user types filter text. Callers set Ds, TableId, TabName and the binding
''' of Bs before the control loads, because Load reads Ds.Tables(TableId) and builds the filter rows
''' from the grid's existing columns. Pressing Enter in DataGridView2 calls SetFilter, which turns
''' the filter rows into a row filter on the grid's BindingSource. ResetFilter empties every filter
''' text and then reapplies the filter, which shows all rows again.
''' </summary>
Public Class ctrlTableGrid
    Dim txColumn As String = "Column"
    Dim txFilter As String = "Filter"
    Dim tbFilter As DataTable

    Public Bs As BindingSource
    Public Ds As DataSet
    Public TableId As Integer = 0
    Public TabName As String = ""

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Bs = New BindingSource
        ' The selected text is used in SetFilter as the word that joins conditions.
        ComboBoxAndOr.SelectedIndex = 0

    End Sub

    Private Sub ctrlTableGrid_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load


        DataGridView1.DataSource = Bs


        DataGridView1.Tag = TabName
        DataGridView2.Tag = TabName
        SplitContainer1.Tag = TabName

        ' Init builds the filter rows only when DataGridView1 already has columns, so the grid
        ' must be bound first.
        Init()
        DataGridView1.Columns(0).Width = 70
        DataGridView2.Columns(0).ReadOnly = True
        DataGridView2.Columns(0).Width = 70
        DataGridView2.Columns(1).Width = 100
        DataGridView2.Columns(0).DefaultCellStyle.BackColor = Color.LightGray

        ' The grid columns match Ds.Tables(TableId) by index, the table Bs is bound to.
        For i As Integer = 0 To Ds.Tables(TableId).Columns.Count - 1 Step 1
            If Ds.Tables(TableId).Columns(i).AutoIncrement Or Ds.Tables(TableId).Columns(i).ReadOnly Then
                DataGridView1.Columns(i).ReadOnly = True
                DataGridView1.Columns(i).DefaultCellStyle.BackColor = Color.LightGray
            End If
        Next

        LabelStatus.Text = DataGridView1.Rows.Count
    End Sub

    Sub Init()

        If DataGridView1.ColumnCount > 0 Then
            ' The table is rebuilt on each call, with the column name in field 0 and an empty
            ' filter text in field 1.
            tbFilter = New DataTable("Filter")

            tbFilter.Columns.Clear()
            tbFilter.Columns.Add(txColumn)
            tbFilter.Columns.Add(txFilter)

            For Each dc As DataGridViewColumn In DataGridView1.Columns
                Dim dr As DataRow = tbFilter.NewRow
                dr(0) = dc.Name
                tbFilter.Rows.Add(dr)
            Next

            DataGridView2.DataSource = tbFilter
        End If

    End Sub

    Private Sub DataGridView2_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataGridView2.KeyUp
        If e.KeyCode = Keys.Enter Then SetFilter()
    End Sub

    Public Sub SetFilter()
        Dim whereFilter As String = ""
        ' This local variable hides the public field and is filled from the grid at the Bs
        ' assignment.
        Dim Bs As BindingSource = Nothing

        Dim andOr As String = ComboBoxAndOr.Text

        Try
            Me.Cursor = Cursors.WaitCursor

            For Each dr As DataRow In tbFilter.Rows

                ' Brackets keep a name with spaces or other signs one column; "\" and "]" are
                ' escaped inside them.
                Dim col As String = "[" & dr(0).ToString.Replace("\", "\\").Replace("]", "\]") & "]"
                Dim filter As String = dr(1).ToString

                If filter <> "" Then

                    ' Both * and % work as wildcards, e.g. ab* on column Name becomes [Name] like
                    ' 'ab%'.
                    filter = Replace(filter, "*", "%")

                    ' For example, with And selected, the result is [A]=1 And [B] like 'x%'.
                    If whereFilter <> "" Then whereFilter &= " " & andOr & " "

                    If filter.IndexOf("%") > -1 Then
                        whereFilter &= col & " like '" & filter.Replace("'", "''") & "'"
                    Else
                        ' Without a wildcard, the text goes in unquoted, so text values must be
                        ' typed with their own quotes, e.g. 'Smith'.
                        whereFilter &= col & "=" & filter
                    End If
                End If
            Next

            Bs = DataGridView1.DataSource
            ' An empty expression removes the filter.
            Bs.Filter = whereFilter

            LabelStatus.Text = DataGridView1.Rows.Count

        Catch ex As Exception
            ' Errors from a bad expression are shown to the user in a message box.
            MsgBox("GridviewFilter: " & Err.Description, MsgBoxStyle.SystemModal)
        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    Public Sub ResetFilter()
        Try
            Me.Cursor = Cursors.WaitCursor

            For Each dr As DataRow In tbFilter.Rows
                ' With every filter text empty, SetFilter builds an empty expression.
                dr(1) = ""
            Next

            SetFilter()

        Catch ex As Exception
            MsgBox("GridviewResetFilter: " & Err.Description, MsgBoxStyle.SystemModal)
        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Sub

End Class
