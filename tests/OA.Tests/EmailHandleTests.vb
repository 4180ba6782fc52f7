Imports Outlook = Interop.Outlook
Imports OA
Imports Settings = OA.My.MySettings
Imports Res = OA.My.Resources.Resources

' The associated e-mail panel (A3) as SideShowForm joins it: EmailHandle beside the inspector of an
' opened mail, its searches' AdvancedSearchComplete/Stopped passed on, Run called once shown.
Public Class EmailHandleTests
    Implements IDisposable

    Private ReadOnly myBox As String = Path.GetTempFileName()
    Private ReadOnly myPrevBox As String = Outlook.MailboxFile.Path
    Private ReadOnly myPrevCount As Integer = Settings.Default.NumItemsShowOnSidePanel
    Private ReadOnly myForms As New List(Of Form)
    Private Shared ReadOnly LastMonth As Date = Date.Today.AddDays(1 - Date.Today.Day).AddMonths(-1).AddDays(14).AddHours(10)

    Public Sub New()
        Dim ann As String = "<SenderName>Ann Lee</SenderName><SenderEmailAddress>ann.lee@example.com</SenderEmailAddress>"
        Dim toAnn As String = "<SenderName>Me</SenderName><SenderEmailAddress>me@example.com</SenderEmailAddress><To>Ann Lee &lt;ann.lee@example.com&gt;</To>"
        File.WriteAllText(myBox, "<mailbox><folder name=""Mailbox""><folder name=""Inbox"" default=""Inbox""><folder name=""Projects"">" & _
            Mail("P", "Project plan", ann, Date.Today.AddMonths(-3)) & "</folder>" & _
            Mail("OPEN", "Open one", ann, Date.Today.AddHours(1)) & Mail("T", "Today's", ann, Date.Today) & _
            Mail("L", "Last month's", ann, LastMonth) & Mail("B", "Bob's", "<SenderName>Bob</SenderName><SenderEmailAddress>bob@example.net</SenderEmailAddress>", Date.Today.AddHours(2)) & _
            Mail("X", "Nameless", "<SenderName>Nameless</SenderName><SenderEmailAddress>nameless</SenderEmailAddress>", Date.Today) & _
            "</folder><folder name=""Sent Mail"" default=""SentMail"">" & Mail("S", "Sent to Ann", toAnn, LastMonth.AddDays(1)) & _
            "</folder><folder name=""Contacts"" default=""Contacts""><item id=""C"" class=""IPM.Contact""><FullName>Ann Lee</FullName>" & _
            "<Email1Address>ann.lee@example.com</Email1Address></item></folder></folder></mailbox>")
        Outlook.MailboxFile.Open(myBox)
    End Sub

    Private Shared Function Mail(ByVal id As String, ByVal subject As String, ByVal from As String, ByVal d As Date) As String
        Return String.Format("<item id=""{0}"" class=""IPM.Note""><Subject>{1}</Subject><To>Me &lt;me@example.com&gt;</To>{2}<SenderEmailType>SMTP</SenderEmailType>" & _
            "<Sent>True</Sent><SentOn>{3:s}</SentOn><ReceivedTime>{3:s}</ReceivedTime><CreationTime>{3:s}</CreationTime><Body>b</Body></item>", id, subject, from, d)
    End Function

    ' Opens the mail's inspector and the panel beside it; waits for the search when one starts.
    Private Function Panel(ByVal entryId As String, Optional ByVal wait As Boolean = True) As EmailHandle
        Dim app As New Outlook.Application
        Dim item As Object = app.Session.GetItemFromID(entryId)
        item.Display()
        myForms.Add(item.GetInspector().Window)
        Dim eh As New EmailHandle(item.GetInspector(), 1)
        AddHandler app.AdvancedSearchComplete, Sub(s) If s.Tag = eh.SearchId Then eh.SearchComplete(s)
        AddHandler app.AdvancedSearchStopped, Sub(s) If s.Tag = eh.SearchId Then eh.SearchStopped(s)
        Dim f As New Form With {.ClientSize = New Drawing.Size(240, 505)}
        myForms.Add(f)
        f.Controls.Add(eh)
        f.Show()
        eh.Run()
        Dim until As Date = Now.AddSeconds(20)
        While wait AndAlso Not Cal(eh).Enabled AndAlso Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
        Return eh
    End Function

    Private Shared Function Cal(ByVal eh As EmailHandle) As MonthCalendar
        Return CType(eh.Controls.Find("Calendar", True)(0), MonthCalendar)
    End Function

    Private Shared Function Shown(ByVal eh As EmailHandle) As String
        Return String.Join(",", eh.ItemListView.Rows.Cast(Of DataGridViewRow).Where(Function(r) r.Visible).Select(Function(r) CStr(r.Cells("Subject").Value)))
    End Function

    <Fact>
    Public Sub ListsTheSendersOtherMailNewestFirstUpToTheChosenCount()
        Settings.Default.NumItemsShowOnSidePanel = 3
        Dim eh As EmailHandle = Panel("OPEN")
        Assert.Equal("Today's,Sent to Ann,Last month's", Shown(eh))
        Assert.Equal({True, False, True}, eh.ItemListView.Rows.Cast(Of DataGridViewRow).Select(Function(r) CBool(r.Cells("Icon").Tag(0))))
        Assert.Equal("In Folder: Sent Mail", eh.ItemListView.Rows(1).Cells("Subject").ToolTipText)
        Assert.Equal(3, Cal(eh).BoldedDates.Length)
    End Sub

    <Fact>
    Public Sub FiltersByStatusAndDate()
        Settings.Default.NumItemsShowOnSidePanel = 20
        Dim eh As EmailHandle = Panel("OPEN")
        eh.Menu_SentItems.PerformClick()
        Assert.Equal("Sent to Ann", Shown(eh))
        eh.Menu_ReceivedItems.PerformClick()
        Assert.Equal("Today's,Last month's,Project plan", Shown(eh))
        eh.Menu_TodayItems.PerformClick()
        Assert.Equal("Today's", Shown(eh))
        eh.Menu_LastMonthItems.PerformClick()
        Assert.Equal("Sent to Ann,Last month's", Shown(eh))
        eh.Menu_ShowMostRecentItems.PerformClick()
        Assert.Equal(4, Shown(eh).Split(","c).Length)
        Dim pick As Reflection.MethodInfo = GetType(MonthCalendar).GetMethod("OnDateSelected", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
        pick.Invoke(Cal(eh), {New DateRangeEventArgs(LastMonth.Date, LastMonth.Date)})
        Assert.Equal("Last month's", Shown(eh))
        pick.Invoke(Cal(eh), {New DateRangeEventArgs(LastMonth.Date.AddDays(3), LastMonth.Date.AddDays(3))})
        Assert.Equal("", Shown(eh))
        Assert.True(eh.PanelMsg.Visible)
        pick.Invoke(Cal(eh), {New DateRangeEventArgs(Date.Today.AddDays(2), Date.Today.AddDays(2))})
        Assert.Equal("", Shown(eh))
        Assert.Equal(String.Format(Res.EH_SNoEmailsOnClickedDate, Date.Today.AddDays(2).ToLongDateString), eh.TextBoxMsg.Text)
    End Sub

    <Fact>
    Public Sub ExcludedSenderGetsTheMessageWithTheLinkToTheList()
        Dim list As String = ThisAssembly.inst.userPath & "/" & Settings.Default.ContactExclusionNamesOrEmailAddress
        Dim before As String = If(File.Exists(list), File.ReadAllText(list), Nothing)
        File.WriteAllText(list, "*@example.com" & Environment.NewLine)
        Try
            Dim eh As EmailHandle = Panel("OPEN", False)
            Assert.Contains(Res.EH_SExcludeSenderAddress, eh.fatalErr.Info.Text)
            Assert.Equal(Res.EH_SRemoveSenderFromExclusionList, eh.fatalErr.InfoLinkLabel.Text)
            Assert.True(eh.fatalErr.InfoLinkLabel.Visible)
        Finally
            If before Is Nothing Then File.Delete(list) Else File.WriteAllText(list, before)
        End Try
    End Sub

    <Fact>
    Public Sub SenderWithoutAValidAddressGetsTheInvalidSenderMessage()
        Dim eh As EmailHandle = Panel("X", False)
        Assert.Contains(Res.EH_SInvalidSenderAddress, eh.fatalErr.Info.Text)
        Assert.False(eh.fatalErr.InfoLinkLabel.Visible)
        Assert.Equal(0, eh.ItemListView.Rows.Count)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each f As Form In myForms
            f.Close()
        Next
        Settings.Default.NumItemsShowOnSidePanel = myPrevCount
        Settings.Default.Save()
        Outlook.MailboxFile.Open(myPrevBox)
        File.Delete(myBox)
    End Sub
End Class
