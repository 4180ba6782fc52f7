''' <summary>
''' A list box that can remove all of its selected items in one call.
''' </summary>
Class ListBoxEx
    Inherits System.Windows.Forms.ListBox
    Sub New()
    End Sub

    Public Sub RemoveSelectedItems()
        If Me.SelectedItems.Count < 1 Then
            Return
        End If
        Dim count As Integer = Me.SelectedItems.Count
        Dim idx As Integer
        For idx = 0 To count - 1
            ' The code always takes index 0, because each removal shrinks SelectedItems; with
            ' three items selected, the loop removes the current first one three times.
            Dim obj As Object = Me.SelectedItems(0)
            If Not IsNothing(obj) Then
                Me.Items.Remove(obj)
            End If
            Application.DoEvents()
        Next
    End Sub
End Class
