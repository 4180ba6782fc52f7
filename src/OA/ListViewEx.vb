''' <summary>
''' A list view with full-row, single selection that deletes the selected row on the Delete key and
''' edits that row's second column in place. Editing lays a hidden child text box or date picker
''' over the cell; the shown editor writes its value back to the cell as it changes and hides itself
''' when it loses focus. A column click toggles the sort order, and entering or leaving the control
''' recolors the selected row. CanDeleteRow and CanEditRow gate DeleteRow and EditCell, and both
''' start False.
''' </summary>
Class ListViewEx
    Inherits ListView

    ''' <summary>
    ''' Both flags are False until set through CanEditRow and CanDeleteRow.
    ''' </summary>
    Private canEdit, canDelete As Boolean
    Public Sub New()
        Me.SuspendLayout()
        Me.FullRowSelect = True
        Me.MultiSelect = False
        ' Both editors are built by their field initializers before this body runs; they start
        ' hidden and are added as children so they can be placed over a cell.
        Me.inputTextBox.Hide()
        Me.Controls.Add(Me.inputTextBox)
        Me.inputTextBox.BackColor = Color.AliceBlue
        Me.datePicker.Hide()
        Me.Controls.Add(Me.datePicker)
        Me.ResumeLayout()
    End Sub
    Public Property CanEditRow() As Boolean
        Get
            Return canEdit
        End Get
        Set(ByVal Value As Boolean)
            canEdit = Value
        End Set
    End Property
    Public Property CanDeleteRow() As Boolean
        Get
            Return canDelete
        End Get
        Set(ByVal Value As Boolean)
            canDelete = Value
        End Set
    End Property
    ' to sort the column
    Private Sub ListViewEx_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles Me.ColumnClick
        ' Any order other than Ascending, including None, becomes Ascending. With no
        ' ListViewItemSorter set, the sort compares item text whichever column was clicked.
        If Me.Sorting = SortOrder.Ascending Then
            Me.Sorting = SortOrder.Descending
        Else
            Me.Sorting = SortOrder.Ascending
        End If
        Me.Sort()
    End Sub

    Private Sub ListViewEx_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Enter
        If Me.SelectedItems.Count < 1 Then
            Exit Sub
        End If
        ' Only the first selected item is used, since MultiSelect is False.
        Dim lvi As ListViewItem = Me.SelectedItems(0)
        If Not IsNothing(lvi) Then
            lvi.BackColor = Me.RowSelectedColor
        End If
    End Sub

    ''' <summary>
    ''' Enter paints the selected row in this color, and Leave restores RowNotSelectedColor.
    ''' </summary>
    Private rSelectedColor As Color = Color.AliceBlue
    Public Property RowSelectedColor() As Color
        Get
            Return Me.rSelectedColor
        End Get
        Set(ByVal value As Color)
            Me.rSelectedColor = value
        End Set
    End Property

    Private rNotSelectedColor As Color = Color.White
    Public Property RowNotSelectedColor() As Color
        Get
            Return Me.rNotSelectedColor
        End Get
        Set(ByVal value As Color)
            Me.rNotSelectedColor = value
        End Set
    End Property

    Private Sub ListViewEx_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.Delete ' removing the selected row
                Me.DeleteRow()
            ' The Enter key does nothing; in-place editing starts only through EditCell.
            Case Keys.Enter
        End Select

    End Sub
    Public Sub DeleteRow()
        If Not canDelete Then Exit Sub
        If Me.SelectedItems.Count < 1 Then
            Exit Sub
        End If
        Dim lvi As ListViewItem = Me.SelectedItems(0)
        If Not IsNothing(lvi) Then
            lvi.Remove()
        End If
    End Sub
    Public Sub EditCell()
        If Not canEdit Then Exit Sub
        If Me.SelectedItems.Count < 1 Then
            Exit Sub
        End If
        Dim lvi As ListViewItem = Me.SelectedItems(0)
        If Not IsNothing(lvi) Then
            Dim myDate As DateTime
            ' The editor depends on the cell: text that DateTime.TryParse accepts under the
            ' current culture gets the picker, and text such as "abc" gets the text box. The row
            ' must have at least two subitems.
            If DateTime.TryParse(lvi.SubItems(1).Text, myDate) Then
                With Me.datePicker
                    ' Subitem bounds are in the list view's client coordinates, which are the
                    ' coordinates its child controls use.
                    .Left = lvi.SubItems(1).Bounds.Left
                    .Top = lvi.SubItems(1).Bounds.Top
                    .Width = lvi.SubItems(1).Bounds.Width
                    .Height = lvi.SubItems(1).Bounds.Height
                    ' Set while the picker is hidden, so its ValueChanged leaves the cell as it is
                    ' until the user picks a date.
                    .Value = myDate
                    .Show()
                    .Select()
                End With
            Else
                With Me.inputTextBox
                    .Left = lvi.SubItems(1).Bounds.Left
                    .Top = lvi.SubItems(1).Bounds.Top
                    .Width = lvi.SubItems(1).Bounds.Width
                    .Height = lvi.SubItems(1).Bounds.Height
                    ' Loading the text can raise TextChanged, which writes the trimmed value back,
                    ' so a cell holding " a " becomes "a" as soon as editing opens.
                    .Text = lvi.SubItems(1).Text
                    .Show()
                    .Select()
                End With
            End If
        End If
    End Sub
    Private WithEvents inputTextBox As New TextBox
    Private WithEvents datePicker As New DateTimePicker
    ''' <summary>
    ''' Hiding is all that is needed here, because every change was already written to the cell.
    ''' </summary>
    Private Sub inputTextBox_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles inputTextBox.LostFocus
        Me.inputTextBox.Hide()
    End Sub

    Private Sub inputTextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles inputTextBox.TextChanged
        If Me.SelectedItems.Count < 1 Then
            Exit Sub
        End If
        Dim lvi As ListViewItem = Me.SelectedItems(0)
        If Not IsNothing(lvi) Then
            ' Each keystroke updates the cell at once with trimmed text, so there is no separate
            ' commit or cancel.
            lvi.SubItems(1).Text = Trim(inputTextBox.Text)
        End If

    End Sub

    Private Sub ListViewEx_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Leave
        If Me.SelectedItems.Count < 1 Then
            Exit Sub
        End If
        Dim lvi As ListViewItem = Me.SelectedItems(0)
        If Not IsNothing(lvi) Then
            lvi.BackColor = Me.RowNotSelectedColor
        End If
    End Sub

    Private Sub datePicker_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles datePicker.LostFocus
        Me.datePicker.Hide()
    End Sub

    Private Sub datePicker_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles datePicker.ValueChanged
        Dim lvi As ListViewItem = Me.SelectedItems(0)
        ' Writes the picker's display text, in its current format, into the cell only while the
        ' picker is shown.
        If Not IsNothing(lvi) AndAlso datePicker.Visible Then
            lvi.SubItems(1).Text = datePicker.Text
        End If
    End Sub
End Class
