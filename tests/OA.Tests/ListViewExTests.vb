''' <summary>
''' The editable result list of the contacts merger (ListViewEx), in a form of its own, in a new AppDomain as the
''' other add-in tests run.
''' </summary>
Public Class ListViewExTests
    Inherits AddinDomainTests

    Public Sub New()
        MyBase.New("<mailbox/>")
    End Sub

    Private Shared ReadOnly Edited As New Date(2026, 3, 4, 10, 30, 0)

    Private Shared Sub EditDate()
        Dim f As New Form
        Dim lv As New OA.ListViewEx With {.View = View.Details, .CanEditRow = True}
        lv.Columns.Add("Field")
        lv.Columns.Add("Value")
        f.Controls.Add(lv)
        f.Show()
        lv.Items.Add("Birthday").SubItems.Add(Edited.ToString)
        lv.Items(0).Selected = True
        lv.EditCell()
        Dim opened As String = lv.Items(0).SubItems(1).Text
        lv.Controls.OfType(Of DateTimePicker)().Single.Value = Edited.AddDays(1)
        Report(opened, lv.Items(0).SubItems(1).Text)
    End Sub

    <Fact>
    Public Sub EditingADateCellKeepsItsTimeUntilADateIsPicked()
        Assert.Equal({Edited.ToString, Edited.AddDays(1).ToLongDateString}, Start(AddressOf EditDate))
    End Sub
End Class
