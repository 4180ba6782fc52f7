Imports Outlook = Interop.Outlook
Imports OA
Imports Res = OA.My.Resources.Resources

''' <summary>
''' The associated e-mail panel as the add-in shows it: OA.AddinModule joined to the Outlook stand-in, a mail's
''' inspector opened and the Emails section of the docked SideShowForm read once its search is done.
''' </summary>
Public Class EmailHandleTests
    Inherits AddinDomainTests

    ''' <summary>
    ''' This is always the 15th of the previous month at 10:00: first of this month, back one month,
    ''' plus 14 days. It is never today, and adding 1 or 3 days stays inside that month.
    ''' </summary>
    Private Shared ReadOnly LastMonth As Date = Date.Today.AddDays(1 - Date.Today.Day).AddMonths(-1).AddDays(14).AddHours(10)

    Public Sub New()
        MyBase.New(Box())
    End Sub

    Private Shared Function Box() As String
        Dim ann As String = "<SenderName>Ann Lee</SenderName><SenderEmailAddress>ann.lee@example.com</SenderEmailAddress>"
        Dim toAnn As String = "<SenderName>Me</SenderName><SenderEmailAddress>me@example.com</SenderEmailAddress><To>Ann Lee &lt;ann.lee@example.com&gt;</To>"
        ' The sender has OPEN, T and L in Inbox and P three months back in Inbox\Projects, plus S
        ' sent to them. B comes from another sender and X from an address without "@". T's body is
        ' 150 characters long.
        Return "<mailbox><folder name=""Mailbox""><folder name=""Inbox"" default=""Inbox""><folder name=""Projects"">" & _
            Mail("P", "Project plan", ann, Date.Today.AddMonths(-3)) & "</folder>" & _
            Mail("OPEN", "Open one", ann, Date.Today.AddHours(1)) & Mail("T", "Today's", ann, Date.Today, String.Concat(Enumerable.Repeat("0123456789", 15))) & _
            Mail("L", "Last month's", ann, LastMonth) & Mail("B", "Bob's", "<SenderName>Bob</SenderName><SenderEmailAddress>bob@example.net</SenderEmailAddress>", Date.Today.AddHours(2)) & _
            Mail("X", "Nameless", "<SenderName>Nameless</SenderName><SenderEmailAddress>nameless</SenderEmailAddress>", Date.Today) & _
            "</folder><folder name=""Sent Mail"" default=""SentMail"">" & Mail("S", "Sent to Ann", toAnn, LastMonth.AddDays(1)) & _
            "</folder><folder name=""Contacts"" default=""Contacts"" type=""olContactItem""><item id=""C"" class=""IPM.Contact""><FullName>Ann Lee</FullName>" & _
            "<Email1Address>ann.lee@example.com</Email1Address></item></folder></folder></mailbox>"
    End Function

    Private Shared Function Mail(ByVal id As String, ByVal subject As String, ByVal from As String, ByVal d As Date, Optional ByVal body As String = "b") As String
        ' d fills SentOn, ReceivedTime and CreationTime in sortable "s" form, so sorting and date
        ' filters see the same moment whichever field they read.
        Return String.Format("<item id=""{0}"" class=""IPM.Note""><Subject>{1}</Subject><To>Me &lt;me@example.com&gt;</To>{2}<SenderEmailType>SMTP</SenderEmailType>" & _
            "<Sent>True</Sent><SentOn>{3:s}</SentOn><ReceivedTime>{3:s}</ReceivedTime><CreationTime>{3:s}</CreationTime><Body>{4}</Body></item>", id, subject, from, d, body)
    End Function

    ' The Emails section beside the inspector of the mail with this EntryID; waits for its search when one starts.
    Private Shared Function Section(ByVal app As Outlook.Application, ByVal entryId As String, Optional ByVal wait As Boolean = True) As EmailHandle
        Dim eh As EmailHandle = CType(Display(app, app.Session.GetItemFromID(entryId)).PanelEmailContent.Controls(0), EmailHandle)
        ' The calendar being enabled is taken as the search having finished; wait False returns at
        ' once, for tests that feed the results themselves or expect no search.
        If wait Then Pump(Function() Cal(eh).Enabled)
        Return eh
    End Function

    Private Shared Function Cal(ByVal eh As EmailHandle) As MonthCalendar
        Return CType(eh.Controls.Find("Calendar", True)(0), MonthCalendar)
    End Function

    Private Shared Function Shown(ByVal eh As EmailHandle) As String
        ' Filters are read through row visibility, so only visible rows are listed.
        Return String.Join(",", eh.ItemListView.Rows.Cast(Of DataGridViewRow).Where(Function(r) r.Visible).Select(Function(r) CStr(r.Cells("Subject").Value)))
    End Function

    Private Shared Sub NewestFirst()
        ' Of the sender's four other mails, the three newest are T, S and L, and P drops out as
        ' the oldest; OPEN itself is not listed.
        OA.My.Settings.NumItemsShowOnSidePanel = 3
        Dim app As New Outlook.Application
        Connect(app)
        Dim eh As EmailHandle = Section(app, "OPEN")
        Report(Shown(eh), String.Join(",", eh.ItemListView.Rows.Cast(Of DataGridViewRow).Select(Function(r) CBool(r.Cells("Icon").Tag(0)))),
               eh.ItemListView.Rows(1).Cells("Subject").ToolTipText, Cal(eh).BoldedDates.Length)
    End Sub

    <Fact>
    Public Sub ListsTheSendersOtherMailNewestFirstUpToTheChosenCount()
        ' The Icon tag reads False only for S, the mail sent to the sender; its tooltip names its
        ' folder, and three dates are bolded.
        Assert.Equal({"Today's,Sent to Ann,Last month's", "True,False,True", "In Folder: Sent Mail", "3"}, Start(AddressOf NewestFirst))
    End Sub

    ' Results read while the search runs, then the completed Results (another object, as Outlook hands it over).
    Private Shared Sub PartThenWhole()
        OA.My.Settings.NumItemsShowOnSidePanel = 20
        Dim app As New Outlook.Application
        Connect(app)
        Dim eh As EmailHandle = Section(app, "X", False)
        Dim subject As String = """urn:schemas:httpmail:subject"" = "
        Dim part As Outlook.Search = app.AdvancedSearch("\Mailbox", subject & "'Open one' OR " & subject & "'Today''s'", True, "test")
        Dim whole As Outlook.Search = app.AdvancedSearch("\Mailbox", """urn:schemas:httpmail:senderemail"" like '%ann.lee%' OR ""urn:schemas:httpmail:displayto"" like '%ann.lee%'", True, "test")
        Pump(Function() part.Results.Count = 2 AndAlso whole.Results.Count = 5)
        ' ProcessSearchedItems gets the partial Results first and then the completed ones, each
        ' with a limit of 20; the list must keep the partial two first and add the rest once each.
        Dim walk As Reflection.MethodInfo = GetType(EmailHandle).GetMethod("ProcessSearchedItems", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
        For Each s As Outlook.Search In {part, whole}
            walk.Invoke(eh, {s.Results, 20})
        Next
        Report(Shown(eh))
    End Sub

    <Fact>
    Public Sub CompletedResultsTopUpAfterThePartialOnesWithoutRepeats()
        Assert.Equal({"Open one,Today's,Sent to Ann,Last month's,Project plan"}, Start(AddressOf PartThenWhole))
    End Sub

    Private Shared Sub SavedList()
        Dim app As New Outlook.Application
        Dim list As New EmailCollection, loaded As New EmailCollection
        For Each id As String In {"T", "S"}
            list.Add(New EmailMsg(app.Session.GetItemFromID(id), "Ann Lee", "ann.lee@example.com"))
        Next
        ' The file path comes from the test through args; no add-in is connected here.
        Dim file As String = CType(AppDomain.CurrentDomain.GetData("args"), String())(0)
        list.SaveToFile(file)
        loaded.LoadFromFile(file)
        Report(loaded.Cast(Of EmailMsg).Select(Function(m) m.subjectStr & " " & m.isSentToMe).ToArray)
    End Sub

    <Fact>
    Public Sub MailListSavedToAFileLoadsBack()
        ' isSentToMe survives the round trip: True for T and False for S.
        Assert.Equal({"Today's True", "Sent to Ann False"}, Start(AddressOf SavedList, Path.Combine(dir, "list.xml")))
    End Sub

    Private Shared Sub Filters()
        OA.My.Settings.NumItemsShowOnSidePanel = 20
        Dim app As New Outlook.Application
        Connect(app)
        Dim eh As EmailHandle = Section(app, "OPEN")
        Dim seen As New List(Of Object)
        ' Each menu item filters the same full list: sent, received, today, last month, and then
        ' all four again.
        For Each item As ToolStripMenuItem In {eh.Menu_SentItems, eh.Menu_ReceivedItems, eh.Menu_TodayItems, eh.Menu_LastMonthItems, eh.Menu_ShowMostRecentItems}
            item.PerformClick()
            seen.Add(Shown(eh))
        Next
        Dim pick As Reflection.MethodInfo = GetType(MonthCalendar).GetMethod("OnDateSelected", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
        ' Calling OnDateSelected by reflection acts as a click on a date. LastMonth shows L; three
        ' days later matches nothing; two days ahead matches nothing and shows the message panel
        ' with that date.
        For Each d As Date In {LastMonth.Date, LastMonth.Date.AddDays(3), Date.Today.AddDays(2)}
            pick.Invoke(Cal(eh), {New DateRangeEventArgs(d, d)})
            seen.Add(Shown(eh))
        Next
        Report(seen.Concat({eh.PanelMsg.Visible, eh.TextBoxMsg.Text}).ToArray)
    End Sub

    <Fact>
    Public Sub FiltersByStatusAndDate()
        Assert.Equal({"Sent to Ann", "Today's,Last month's,Project plan", "Today's", "Sent to Ann,Last month's", "Today's,Sent to Ann,Last month's,Project plan",
                      "Last month's", "", "", "True", String.Format(Res.EH_SNoEmailsOnClickedDate, Date.Today.AddDays(2).ToLongDateString)}, Start(AddressOf Filters))
    End Sub

    Private Shared Sub Senders()
        ' The exclusion file named by the setting is written before connecting, with a pattern
        ' that covers the sender of OPEN; X's sender has an address without "@".
        IO.File.WriteAllText(ThisAssembly.inst.userPath & "/" & OA.My.Settings.ContactExclusionNamesOrEmailAddress, "*@example.com" & Environment.NewLine)
        Dim app As New Outlook.Application
        Connect(app)
        Dim seen As New List(Of Object)
        For Each id As String In {"OPEN", "X"}
            Dim eh As EmailHandle = Section(app, id, False)
            seen.AddRange({eh.fatalErr.Info.Text, eh.fatalErr.InfoLinkLabel.Visible, eh.fatalErr.InfoLinkLabel.Text, eh.ItemListView.Rows.Count})
        Next
        Report(seen.ToArray)
    End Sub

    <Fact>
    Public Sub ExcludedSenderGetsTheLinkToTheListAndAnInvalidSenderOnlyTheMessage()
        ' Items 0 to 3 come from OPEN and items 4 to 7 from X; X's link text, item 6, is not
        ' checked.
        Dim seen() As String = Start(AddressOf Senders)
        Assert.Contains(Res.EH_SExcludeSenderAddress, seen(0))
        Assert.Equal({"True", Res.EH_SRemoveSenderFromExclusionList, "0"}, seen.Skip(1).Take(3))
        Assert.Contains(Res.EH_SInvalidSenderAddress, seen(4))
        Assert.Equal({"False", "0"}, {seen(5), seen(7)})
    End Sub

    Private Shared Sub Preview()
        Dim app As New Outlook.Application
        Connect(app)
        Dim eh As EmailHandle = Section(app, "OPEN")
        Dim enter As Reflection.MethodInfo = GetType(DataGridView).GetMethod("OnCellMouseEnter", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
        ' Raising OnCellMouseEnter on row 0's Subject cell acts as the mouse entering it; exactly
        ' one FrmMail must then sit in PanelContent above the list.
        enter.Invoke(eh.ItemListView, {New DataGridViewCellEventArgs(eh.ItemListView.Columns("Subject").Index, 0)})
        Dim viewer As FrmMail = eh.PanelContent.Controls.OfType(Of FrmMail)().Single
        Report(viewer.Visible, viewer.llbSubject.Text, viewer.Bottom <= eh.ItemListView.Top, viewer.txtMailBody.Text)
    End Sub

    <Fact>
    Public Sub HoveringTheFirstRowPreviewsItsMailAboveTheList()
        ' T's 150-character body is previewed as its first 100 characters.
        Assert.Equal({"True", "Today's", "True", String.Concat(Enumerable.Repeat("0123456789", 10))}, Start(AddressOf Preview))
    End Sub
End Class
