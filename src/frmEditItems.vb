''' <summary>
''' Lets the user pick one column of the DataGridView that must be assigned to C before the form is
''' shown. Load lists that grid's visible, editable String or Date columns as checkable items tagged
''' with their column index. Checking an item unchecks all others and stores its index in ColIdx. OK
''' returns OK only if an item is checked.
''' </summary>
Public Class frmEditItems

    Public C As DataGridView = Nothing
    ''' <summary>
    ''' Stays True while Load fills the list and while the handler unchecks other items, so those
    ''' changes don't re-run the ItemCheck logic.
    ''' </summary>
    Dim Starting As Boolean = True
    Public ColIdx As Integer

    Private Sub frmEditItems_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If C Is Nothing Then Me.Close() : Exit Sub
        For Each CH As DataGridViewColumn In C.Columns
            Dim ItemX = New ListViewItem With {
                .Tag = CH.Index,
                .Text = CH.Name,
                .Checked = False
            }
            If CH.Visible = True And CH.ReadOnly = False Then
                If CH.ValueType Is GetType(String) Or CH.ValueType Is GetType(Date) Then
                    ListViewColumns.Items.Add(ItemX)
                End If
            End If
        Next
        ListViewColumns.Sort()
        Starting = False
    End Sub

    Private Sub ListViewColumns_ItemCheck(sender As Object, e As ItemCheckEventArgs) Handles ListViewColumns.ItemCheck
        If Not Starting Then
            Starting = True
            For Kol As Integer = 0 To ListViewColumns.Items.Count - 1
                Dim I As ListViewItem = ListViewColumns.Items(Kol)
                If I.Index = e.Index And e.NewValue = CheckState.Checked Then
                    ' Tag holds the grid column index, which can differ from the item's list
                    ' position after Sort.
                    ColIdx = CInt(I.Tag)
                Else
                    I.Checked = False
                End If
            Next
            Starting = False
        End If
    End Sub

    Private Sub ButtonOk_Click(sender As Object, e As EventArgs) Handles ButtonOk.Click
        If ListViewColumns.CheckedItems.Count = 0 Then
            Me.DialogResult = DialogResult.Cancel
            Exit Sub
        End If
        Me.DialogResult = DialogResult.OK
    End Sub


    Private Sub ButtonCancel_Click(sender As Object, e As EventArgs) Handles ButtonCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub
End Class
