' A side panel for an Outlook inspector that finds mail exchanged with the current message's
' sender and lists it in a grid, newest first. Run checks the sender and starts the Searcher
' background worker, which builds a DASL query from GetQueryStr, runs it, and passes batches of
' results to ProcessSearchedItems. Each mail becomes an EmailMsg that is marshalled to the UI
' thread through the Safe* wrappers and added as a grid row whose cell tags hold its direction,
' date and entry id. The date, status and calendar filters, the hover summary and the
' click-to-open handler all read those tags. The InfWait and fatalErr overlays take turns with
' PanelContent to show loading and error states.
Imports System.IO
Imports Outlook = Interop.Outlook
Imports OutlookHandle
Imports OutlookHandle.MapiId

Partial Friend Class EmailHandle
    Inherits PanelHandle

    Friend Const moduleName As String = "Associated E-Mail"

    ''' <summary>
    ''' Full-panel error overlay, hidden until FatalError fills it in; its link label click goes to
    ''' FatalErrorLink_Click.
    ''' </summary>
    Friend fatalErr As New FatalError
    ''' <summary>
    ''' Loading overlay shown from construction until the first batch of results is processed
    ''' (WaitState = False) or an error replaces it.
    ''' </summary>
    Friend InfWait As New IndefiniteWait
    ''' <summary>
    ''' Mail summary viewer placed over the calendar area; ShowMailSummary and CloseMailSummary swap
    ''' it with the calendar.
    ''' </summary>
    Private myEmailViewer As New FrmMail
    ''' <summary>
    ''' Dates of every row added to the grid, one per row, appended from the worker's marshalled
    ''' calls; turned into the calendar's bolded dates when the search worker completes.
    ''' </summary>
    Private myActiveDates As New ArrayList
    ''' <summary>
    ''' Final results captured by SearchComplete; Searcher_DoWork reads them after its polling loop
    ''' to pick up anything the partial passes missed.
    ''' </summary>
    Private mySearchCompleteResults As Outlook.Results

    ''' <summary>
    ''' Parameterless constructor used only to run the designer initialisation.
    ''' </summary>
    Private Sub New()
        MyBase.New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Builds the panel in its loading state: wait overlay on top, the list and calendar disabled,
    ''' the summary viewer hidden, and the "show last N" menu filled. The search itself does not
    ''' start here; Run starts it.
    ''' </summary>
    Sub New(ByVal inspectorObj As Outlook.Inspector, ByVal instId As Integer)
        MyBase.New(My.Settings.EmailHandlerModName, inspectorObj, instId)
        InitializeComponent()

        ' The wait overlay is added to the form's own controls, not PanelContent, so WaitState can
        ' hide the content panel while the overlay stays visible.
        Me.Controls.Add(InfWait)
        InfWait.Dock = DockStyle.Fill
        InfWait.Show()

        ' The list takes the panel's background colour and stretches from its top to the panel's
        ' bottom.
        Me.PanelContent.BackColor = Color.FromArgb(214, 223, 247)
        Me.ItemListView.BackgroundColor = PanelContent.BackColor
        Me.ItemListView.Height = PanelContent.Height - ItemListView.Top

        Me.UseWaitCursor = True                 'Report to the user
        Me.rightClickMenu.Enabled = False

        ' The viewer shares the calendar's top and the list's left and width, so showing it covers
        ' the calendar exactly; its height is set each time it is shown.
        Me.PanelContent.Controls.Add(Me.myEmailViewer)
        Me.myEmailViewer.Visible = False
        Me.myEmailViewer.Top = Me.Calendar.Top
        Me.myEmailViewer.Left = Me.ItemListView.Left
        Me.myEmailViewer.Width = Me.ItemListView.Width

        ' The calendar allows the previous year's January 1 through this year's December 31 and
        ' stays disabled until PopulateCalendar first supplies bolded dates.
        Dim thisYear As Integer = Date.Now.Year
        ' MinDate is set after MaxDate, so the new range is applied in an order where the minimum
        ' never exceeds the current maximum.
        Dim calendarMinDate As New Date(thisYear - 1, 1, 1)
        Dim calendarMaxDate As New Date(thisYear, 12, Date.DaysInMonth(thisYear, 12))

        Me.Calendar.MaxDate = calendarMaxDate
        Me.Calendar.MinDate = calendarMinDate
        Me.Calendar.Enabled = False
        Me.Calendar.SetDate(Date.Today)

        ' Defined outside this class; it runs before any menu or search work.
        InitSearchFolders()

        ' Builds the menu entries in steps of MaxIemsInc until MaxItemsShowOnSidePanel is reached
        ' or passed; e.g. step 10 and max 25 give entries for 10, 20 and 30. The loop runs at
        ' least once and needs a positive step to end.
        Dim itemsToShow As Integer = 0

        Do
            itemsToShow += My.Settings.MaxIemsInc

            Dim newItem As ToolStripMenuItem = CType(Menu_NumEmails.DropDownItems.Add("Show last " & itemsToShow.ToString & " related items"), ToolStripMenuItem)

            ' The count is stored in Tag so the drop-down handler can read it back as the new
            ' NumItemsShowOnSidePanel.
            newItem.Tag = itemsToShow
            newItem.CheckOnClick = True

            ' Only an entry equal to the current setting starts checked and bold; if the setting
            ' is not a multiple of the step, no entry is marked.
            If itemsToShow = My.Settings.NumItemsShowOnSidePanel Then
                newItem.CheckState = Windows.Forms.CheckState.Checked
                newItem.Font = New Font(newItem.Font, FontStyle.Bold)
            Else
                newItem.CheckState = Windows.Forms.CheckState.Unchecked
            End If

        Loop Until itemsToShow >= My.Settings.MaxItemsShowOnSidePanel

        My.Settings.Save()

        Me.rightClickMenu.Enabled = False              'We disable it since no contact has been set.
        Application.DoEvents()

        ' Added after InfWait, so both overlays fill the form; FatalError shows this one and hides
        ' InfWait.
        Me.Controls.Add(fatalErr)

        fatalErr.Dock = DockStyle.Fill
        AddHandler fatalErr.InfoLinkLabel.Click, AddressOf FatalErrorLink_Click
        fatalErr.Hide()
    End Sub

    ''' <summary>
    ''' Entry point that starts the search. A sender that fails validation, or one found in the
    ''' exclusion list file under the user path, gets an error overlay instead, and the worker never
    ''' starts.
    ''' </summary>
    Public Overrides Sub Run()
        If MySenderInfo.Validated Then
            If Not MySenderInfo.IsInExclusionList(ThisAssembly.inst.userPath & "/" & My.Settings.ContactExclusionNamesOrEmailAddress) Then
                Searcher.RunWorkerAsync()
            Else
                ' Passing the link text lets the user open the exclusion list editor from the
                ' overlay.
                FatalError(My.Resources.EH_SExcludeSenderAddress, My.Resources.EH_SRemoveSenderFromExclusionList)

            End If

        Else
            FatalError(My.Resources.EH_SInvalidSenderAddress)

        End If
    End Sub

    ''' <summary>
    ''' The link label is shared by all errors, so its text decides the action; only the
    ''' exclusion-list link opens the editor dialog.
    ''' </summary>
    Private Sub FatalErrorLink_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        If fatalErr.InfoLinkLabel.Text = My.Resources.EH_SRemoveSenderFromExclusionList Then
            Dim modif As New FrmExclusionList

            modif.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' Switches the panel to its error state. Info.Tag acts as a format template whose {0} receives
    ''' the message text, and the link is shown only for a non-empty link string.
    ''' </summary>
    Private Sub FatalError(ByVal text As String, Optional ByVal link As String = Nothing)

        fatalErr.Dock = DockStyle.Fill
        fatalErr.Info.Text = String.Format(fatalErr.Info.Tag, text)

        If Not IsNothing(link) AndAlso link <> String.Empty Then
            fatalErr.InfoLinkLabel.Text = link
            fatalErr.InfoLinkLabel.Show()
        Else
            fatalErr.InfoLinkLabel.Hide()
        End If

        fatalErr.Show()

        ' Hiding the wait overlay and the content leaves the error overlay as the only thing on
        ' screen.
        InfWait.Hide()
        PanelContent.Hide()
        Me.UseWaitCursor = False
    End Sub

    ''' <summary>
    ''' Replaces the whole set of bolded dates, not adds to it, and enables the calendar the first
    ''' time dates arrive.
    ''' </summary>
    Private Sub PopulateCalendar(ByVal dates() As Date)
        ' add specially-formatted dates
        Me.Calendar.BoldedDates = dates

        If Me.Calendar.Enabled = False Then
            Me.Calendar.Enabled = True
            Me.Calendar.UseWaitCursor = False
        End If
    End Sub

    ''' <summary>
    ''' The Subject cell's Tag holds the Outlook entry id set by PopulateItem; it is appended to the
    ''' "outlook:" URL scheme and passed to the shell, which opens the item.
    ''' </summary>
    Private Sub ItemListView_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles ItemListView.CellContentClick
        ' The bounds check skips header-row clicks, which report RowIndex -1.
        If e.RowIndex >= 0 AndAlso e.RowIndex < ItemListView.Rows.Count Then
            Dim myLinkCell As DataGridViewLinkCell = TryCast(ItemListView.Rows(e.RowIndex).Cells("Subject"), DataGridViewLinkCell)

            If Not IsNothing(myLinkCell) Then
                Diagnostics.Process.Start("outlook:" + myLinkCell.Tag)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Hovering a row selects it before showing the summary; ShowMailSummary relies on this,
    ''' because it writes the folder tooltip to SelectedRows(0).
    ''' </summary>
    Private Sub ItemListView_CellMouseEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles ItemListView.CellMouseEnter

        If e.RowIndex >= 0 AndAlso e.RowIndex < ItemListView.Rows.Count Then
            Dim myRow As DataGridViewRow = ItemListView.Rows(e.RowIndex)
            If Not IsNothing(myRow) Then
                myRow.Selected = True

                Dim myLinkCell As DataGridViewLinkCell = TryCast(myRow.Cells("Subject"), DataGridViewLinkCell)
                If Not IsNothing(myLinkCell) Then
                    ShowMailSummary(myLinkCell.Tag)
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Leaving a row reverses CellMouseEnter: it clears the selection and puts the calendar back in
    ''' place of the summary viewer.
    ''' </summary>
    Private Sub ItemListView_CellMouseLeave(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles ItemListView.CellMouseLeave
        If e.RowIndex >= 0 AndAlso e.RowIndex < ItemListView.Rows.Count Then
            Dim myRow As DataGridViewRow = ItemListView.Rows(e.RowIndex)

            If Not IsNothing(myRow) Then
                myRow.Selected = False

                CloseMailSummary()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Layout is suspended so hiding the viewer and showing the calendar happen as a single layout
    ''' pass.
    ''' </summary>
    Private Sub CloseMailSummary()
        Me.SuspendLayout()
        Me.myEmailViewer.Reset()
        Me.myEmailViewer.Visible = False
        Me.Calendar.Visible = True
        Me.ResumeLayout()
    End Sub

    ''' <summary>
    ''' Loads the mail by entry id and fills the summary viewer; null or empty ids and items that
    ''' cannot be found are ignored. Any exception is logged, and the viewer is left as it was.
    ''' </summary>
    Private Sub ShowMailSummary(ByVal entryId As String)
        If Not IsNothing(entryId) Then
            If entryId = "" Then Return
            Dim mailItem As Outlook.MailItem
            Try
                mailItem = MyOutlookInst.Session.GetItemFromID(entryId)

                If IsNothing(mailItem) Then Exit Sub

                ' EmailMsg is given the sender's name and address so it can work out whether the
                ' mail was sent to or from this contact.
                Dim curEmailMsg As New EmailMsg(mailItem, MySenderInfo.SenderName, MySenderInfo.Address)

                With Me.myEmailViewer
                    .SetFrom = curEmailMsg.fromStr
                    .SetTo = curEmailMsg.toStr
                    .SetSubject = curEmailMsg.subjectStr
                    .SetMailBody = curEmailMsg.bodyStr

                    ' Picks the date field: an unopened mail shows its received date in the plain
                    ' date slot; an opened mail sent to the user shows "received on", and any
                    ' other opened mail shows "sent on".
                    If Not curEmailMsg.mailOpened Then
                        'This email has not been received yet ...
                        .SetDate = curEmailMsg.receivedOnDate
                    Else
                        If curEmailMsg.isSentToMe Then       'Only sent to me, so received date has to be valid
                            .SetReceiveOn = curEmailMsg.receivedOnDate
                        Else
                            'this is a mail send from me to someone else ...
                            .SetSentOn = curEmailMsg.sentOnDate
                        End If
                    End If
                End With

                ' The folder tooltip is refreshed on the selected row each time the summary is
                ' shown.
                If Not IsNothing(curEmailMsg.inFolderStr) _
                               AndAlso curEmailMsg.inFolderStr <> String.Empty Then

                    Me.ItemListView.SelectedRows(0).Cells("Subject").ToolTipText = "In Folder: " & curEmailMsg.inFolderStr
                End If

                Me.Calendar.Visible = False
                ' The viewer's height runs from the calendar's top to the list's top, so it fills
                ' exactly the space the calendar uses.
                Me.myEmailViewer.Height = Me.ItemListView.Top - Me.Calendar.Top
                Me.myEmailViewer.Visible = True
                Me.myEmailViewer.BringToFront()
            Catch ex As Exception
                Me.SafeLog(ex.ToString, TraceLevel.Error, 0)
            Finally
                ' Dropping the reference and forcing a collection with finalizers makes the COM
                ' wrapper for the mail item release it promptly, instead of waiting for a later
                ' collection.
                mailItem = Nothing
                System.GC.Collect()
                System.GC.WaitForPendingFinalizers()
            End Try
        End If
    End Sub


    ''' <summary>
    ''' Dates up to today filter the list to the selected range. A future date hides every row and
    ''' shows the "no e-mails" message for that date instead.
    ''' </summary>
    Private Sub Calendar_DateSelected(ByVal sender As Object, ByVal e As System.Windows.Forms.DateRangeEventArgs) Handles Calendar.DateSelected
        'Now we must get all the DB matters on that date: The value of that date is in e.Start 

        If Not Me.IsFutureDate(Date.Today, e.Start) Then

            FilterViewByDate(e.Start, e.End)

        Else
            Me.PanelMsg.Visible = True
            Me.TextBoxMsg.Text = _
                     String.Format(My.Resources.EH_SNoEmailsOnClickedDate, e.Start.ToLongDateString)

            If Me.ItemListView.RowCount > 0 Then

                For row As Integer = 0 To Me.ItemListView.Rows.Count - 1
                    Me.ItemListView.Rows(row).Visible = False
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Compares whole days since the tick origin, so time of day is ignored; e.g. today at 09:00
    ''' against today at 23:00 gives equal day counts and returns False.
    ''' </summary>
    Private Function IsFutureDate(ByVal Dref As Date, ByVal dateToCheck As Date) As Boolean

        Dim timeSpan0 As New TimeSpan(Dref.Ticks)
        Dim timeSpan1 As New TimeSpan(dateToCheck.Ticks)

        Return (timeSpan1.Days > timeSpan0.Days)

    End Function

    ''' <summary>
    ''' The Safe* methods below are called from the Searcher worker thread; each one re-invokes
    ''' itself on the UI thread through a delegate when InvokeRequired and otherwise does the work
    ''' directly.
    ''' </summary>
    Private Sub SafeSetRightClickMenu(ByVal enable As Boolean)

        If Me.InvokeRequired Then
            Dim d As New SafeSetRightClickMenuCallBack(AddressOf SafeSetRightClickMenu)
            Me.Invoke(d, New Object() {enable})
        Else
            Me.rightClickMenu.Enabled = enable
        End If
    End Sub

    Private Function SafeGetItemCount() As Integer
        If Me.InvokeRequired Then
            Dim d As New SafeGetItemCountCallBack(AddressOf SafeGetItemCount)
            ' Invoke blocks the worker until the UI thread returns the row count, so the count is
            ' current when the worker checks its limit.
            Return CInt(Me.Invoke(d))
        Else
            Return Me.ItemListView.Rows.Count
        End If
    End Function

    Private Sub SafePopulateItem(ByRef item As EmailMsg)
        If Me.InvokeRequired Then
            Dim d As New SafePopulateItemCallBack(AddressOf SafePopulateItem)
            Me.Invoke(d, New Object() {item})
        Else
            PopulateItem(item)
        End If
    End Sub

    Private Sub SafePopulateCalendar(ByRef dates() As Date)

        If Me.InvokeRequired Then
            Dim d As New SafePopulateCalendarCallBack(AddressOf SafePopulateCalendar)
            Me.Invoke(d, New Object() {dates})
        Else
            PopulateCalendar(dates)
        End If

    End Sub

    ''' <summary>
    ''' Adds rows the same way as PopulateItem, but for a whole EmailCollection, and stores the icon
    ''' resources as they are rather than as bitmaps. The same NumItemsShowOnSidePanel row cap
    ''' applies.
    ''' </summary>
    Private Sub PopulateView(ByRef emailList As EmailCollection)

        For Each curEmail As EmailMsg In emailList

            'Add EmailMsg object to the List. Just to load it in advance

            If Not IsNothing(curEmail) _
                   AndAlso Me.ItemListView.Rows.Count < My.Settings.NumItemsShowOnSidePanel Then

                Me.ItemListView.Rows.Add()

                Dim row As DataGridViewRow = ItemListView.Rows(Me.ItemListView.Rows.Count - 1)
                Dim IconCell As DataGridViewImageCell = CType(row.Cells(0), DataGridViewImageCell)
                Dim SubjectCell As DataGridViewLinkCell = CType(row.Cells(1), DataGridViewLinkCell)


                If curEmail.isSentToMe Then
                    IconCell.Value = My.Resources.mail_received
                    ' Each added row also adds one date to myActiveDates: the received date for
                    ' incoming mail, the sent date otherwise.
                    Me.myActiveDates.Add(New Date(curEmail.receivedOnDate.Ticks))
                    IconCell.Tag = New Object() {curEmail.isSentToMe, curEmail.receivedOnDate}
                Else
                    IconCell.Value = My.Resources.mail_sent
                    Me.myActiveDates.Add(New Date(curEmail.sentOnDate.Ticks))
                    IconCell.Tag = New Object() {curEmail.isSentToMe, curEmail.sentOnDate}
                End If

                If curEmail.subjectStr = String.Empty Then
                    curEmail.subjectStr = "(no subject)"
                End If
                SubjectCell.Value = curEmail.subjectStr

                SubjectCell.Tag = curEmail.entryId
                SubjectCell.LinkBehavior = LinkBehavior.HoverUnderline

                If curEmail.inFolderStr <> String.Empty Then
                    SubjectCell.ToolTipText = "In Folder: " & curEmail.inFolderStr
                End If
            End If
        Next
        ' The caller's variable is cleared because the parameter is passed ByRef.
        emailList = Nothing

        PanelMsg.Visible = (ItemListView.RowCount <= 0)

        If PanelMsg.Visible Then
            Me.TextBoxMsg.Text = My.Resources.EH_SNoEmailsFound
        End If

        Me.rightClickMenu.Enabled = Not PanelMsg.Visible

        If ItemListView.Rows.Count > 0 Then Me.UseWaitCursor = False

    End Sub

    ''' <summary>
    ''' Adds one grid row for a mail while the grid holds fewer than NumItemsShowOnSidePanel rows;
    ''' extra calls are ignored apart from refreshing the message panel. Column 0 is the icon and
    ''' column 1 is the subject link.
    ''' </summary>
    Private Sub PopulateItem(ByRef item As EmailMsg)


        'Add EmailMsg object to the List. Just to load it in advance

        If Not IsNothing(item) _
               AndAlso Me.ItemListView.Rows.Count < My.Settings.NumItemsShowOnSidePanel Then

            Me.ItemListView.Rows.Add()

            Dim row As DataGridViewRow = ItemListView.Rows(Me.ItemListView.Rows.Count - 1)
            Dim IconCell As DataGridViewImageCell = CType(row.Cells(0), DataGridViewImageCell)
            Dim SubjectCell As DataGridViewLinkCell = CType(row.Cells(1), DataGridViewLinkCell)


            ' The icon cell's Tag is an array {isSentToMe, date}; FilterViewByStatus reads index 0
            ' and FilterViewByDate reads index 1. The date is the received date for incoming mail
            ' and the sent date for outgoing mail.
            If item.isSentToMe Then
                IconCell.Value = My.Resources.mail_received.ToBitmap()
                Me.myActiveDates.Add(New Date(item.receivedOnDate.Ticks))
                IconCell.Tag = New Object() {item.isSentToMe, item.receivedOnDate}
            Else
                IconCell.Value = My.Resources.mail_sent.ToBitmap()
                Me.myActiveDates.Add(New Date(item.sentOnDate.Ticks))
                IconCell.Tag = New Object() {item.isSentToMe, item.sentOnDate}
            End If

            ' An empty subject is replaced on the EmailMsg itself, so the caller's object also
            ' carries "(no subject)" afterwards.
            If item.subjectStr = String.Empty Then
                item.subjectStr = "(no subject)"
            End If
            SubjectCell.Value = item.subjectStr

            ' The entry id stored here is what the click and hover handlers use to open or load
            ' the mail.
            SubjectCell.Tag = item.entryId
            SubjectCell.LinkBehavior = LinkBehavior.HoverUnderline

            If item.inFolderStr <> String.Empty Then
                SubjectCell.ToolTipText = "In Folder: " & item.inFolderStr
            End If
        End If

        ' The message panel is shown only while the grid is empty, and the right-click menu is
        ' enabled only once at least one row exists.
        PanelMsg.Visible = (ItemListView.Rows.Count <= 0)

        If PanelMsg.Visible Then
            Me.TextBoxMsg.Text = My.Resources.EH_SNoEmailsFound
        End If

        Me.rightClickMenu.Enabled = Not PanelMsg.Visible

        If ItemListView.Rows.Count > 0 Then Me.UseWaitCursor = False

    End Sub

    ''' <summary>
    ''' Undoes any date or status filter by making every row visible again; the message panel is
    ''' hidden only when there are rows.
    ''' </summary>
    Private Sub ShowAllView()
        Dim curRow As DataGridViewRow

        'Show all views ...

        For itemIndex As Integer = 0 To Me.ItemListView.Rows.Count - 1
            curRow = Me.ItemListView.Rows(itemIndex)

            If Not IsNothing(curRow) Then
                curRow.Visible = True
            End If

        Next

        If ItemListView.RowCount > 0 Then
            PanelMsg.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' The menu item stays disabled while the filter runs so it cannot be triggered again mid-pass.
    ''' </summary>
    Private Sub Menu_SentItems_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Menu_SentItems.Click
        Me.Menu_SentItems.Enabled = False
        Me.FilterViewByStatus(False) 'Shows items that are not SentToMe
        Me.Menu_SentItems.Enabled = True
    End Sub

    Private Sub Menu_ShowMostRecentItems_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Menu_ShowMostRecentItems.Click
        Me.ShowAllView()
    End Sub

    ''' <summary>
    ''' The range runs from day 1 to the last day of the current month; FilterViewByDate includes
    ''' both ends.
    ''' </summary>
    Private Sub Menu_ThisMonthItems_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Menu_ThisMonthItems.Click
        Dim beginMonthDate As New Date(Date.Today.Year, Date.Today.Month, 1)
        Dim endMonthDate As New Date(Date.Today.Year, Date.Today.Month, Date.DaysInMonth(Date.Today.Year, Date.Today.Month))

        Me.FilterViewByDate(beginMonthDate, endMonthDate)
    End Sub

    ''' <summary>
    ''' A single-day range, because FilterViewByDate compares whole days.
    ''' </summary>
    Private Sub Menu_TodayItems_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Menu_TodayItems.Click

        Me.FilterViewByDate(Date.Today, Date.Today)

    End Sub

    ''' <summary>
    ''' Shared per-user temp folder, created the first time it is read if it does not exist.
    ''' </summary>
    Public Shared ReadOnly Property XmlStoragePath() As String
        Get
            Dim rc = ThisAssembly.inst.userPath & "/Temp"
            If Not Directory.Exists(rc) Then Directory.CreateDirectory(rc)
            Return rc
        End Get
    End Property

    Private Delegate Sub SafeSetRightClickMenuCallBack(ByVal enable As Boolean)
    Private Delegate Function SafeGetItemCountCallBack() As Integer
    Private Delegate Sub SafePopulateCalendarCallBack(ByRef dates() As Date)
    Private Delegate Sub SafePopulateItemCallBack(ByRef item As EmailMsg)
    Private Delegate Sub SafePopulateViewCallBack(ByRef items As EmailCollection)
    Private Delegate Sub SafeSetWaitStateCallBack(ByVal enable As Boolean)

    ''' <summary>
    ''' Per-search file named after SearchId inside the temp folder; Cleanup deletes it.
    ''' </summary>
    Private ReadOnly Property XmlStore() As String
        Get
            Return XmlStoragePath & "/" & Me.SearchId & ".xml"
        End Get
    End Property

    Private Sub Menu_ReceivedItems_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Menu_ReceivedItems.Click
        Me.Menu_ReceivedItems.Enabled = False
        Me.FilterViewByStatus(True) 'Shows items that are SentToMe
        Me.Menu_ReceivedItems.Enabled = True
    End Sub

    ''' <summary>
    ''' Hides every row, then makes visible only those whose stored direction matches: received mail
    ''' when showReceivedEmailsOnly is True, sent mail otherwise. Visible rows are counted, so an
    ''' empty result shows the matching "no sent" or "no received" message.
    ''' </summary>
    Private Sub FilterViewByStatus(ByVal showReceivedEmailsOnly As Boolean)
        'Shows the list for all the email that match the sent/received status

        Dim curEmailTag As Object
        Dim curRow As DataGridViewRow
        Dim totalRows As Integer = 0

        For i As Integer = 0 To Me.ItemListView.Rows.Count - 1  'Set all grid items to hidden ...
            curRow = Me.ItemListView.Rows(i)


            ' Reads the {isSentToMe, date} array that PopulateItem put in the icon cell's Tag.
            curEmailTag = curRow.Cells("Icon").Tag
            Dim isSentToMe As Boolean = CBool(curEmailTag(0))

            curRow.Visible = False

            If Not showReceivedEmailsOnly Then
                curRow.Visible = Not isSentToMe
            Else
                If showReceivedEmailsOnly Then
                    curRow.Visible = isSentToMe
                End If
            End If

            If curRow.Visible Then
                totalRows += 1
            End If

        Next

        Me.PanelMsg.Visible = (totalRows <= 0)

        If PanelMsg.Visible Then
            If Not showReceivedEmailsOnly Then
                Me.TextBoxMsg.Text = My.Resources.EH_SNoEmailsSent
            ElseIf showReceivedEmailsOnly Then
                Me.TextBoxMsg.Text = My.Resources.EH_SNoEmailsReceived
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shows rows whose stored date falls between the two dates inclusive, comparing whole days;
    ''' e.g. with begin = end = today, a row dated today at 15:30 has the same day count and stays
    ''' visible. When nothing matches, the message names only the begin date.
    ''' </summary>
    Private Sub FilterViewByDate(ByVal beginDate As Date, ByVal endDate As Date)
        'Shows the list for all the email that match the beginDate/endDate range

        Dim timeSpanEndDate As New TimeSpan(endDate.Ticks)
        Dim timeSpanBeginDate As New TimeSpan(beginDate.Ticks)
        Dim curEmailDate As Date
        Dim timeSpanCurEmailDate As TimeSpan
        Dim curRow As DataGridViewRow
        Dim totalRows As Integer = 0
        ' The message panel is cleared first and shown again only if no row matches.
        Me.PanelMsg.Visible = False

        For i As Integer = 0 To Me.ItemListView.Rows.Count - 1
            curRow = Me.ItemListView.Rows(i)


            curEmailDate = CDate(curRow.Cells("Icon").Tag(1))
            timeSpanCurEmailDate = New TimeSpan(curEmailDate.Ticks)

            If timeSpanCurEmailDate.Days >= timeSpanBeginDate.Days And timeSpanCurEmailDate.Days <= timeSpanEndDate.Days Then
                curRow.Visible = True
                totalRows += 1
            Else
                curRow.Visible = False
            End If
        Next

        If totalRows <= 0 Then
            Me.PanelMsg.Visible = True
            Me.TextBoxMsg.Text = String.Format(My.Resources.EH_SNoEmailsOnClickedDate, beginDate.ToLongDateString)
        End If
    End Sub

    ''' <summary>
    ''' Keeps the finished search's results before the base class handles the event; On Error Resume
    ''' Next means a failure reading Results is ignored and leaves the field unset.
    ''' </summary>
    Public Overrides Sub SearchComplete(ByVal SearchObject As Outlook.Search)
        On Error Resume Next

        Me.mySearchCompleteResults = SearchObject.Results

        MyBase.SearchComplete(SearchObject)

    End Sub


    ''' <summary>
    ''' Picks the query builder by the sender's address type; any type other than "SMTP" or "EX"
    ''' yields an empty query string.
    ''' </summary>
    Protected Overrides Function GetQueryStr() As String
        Dim rc As String = String.Empty

        Select Case MySenderInfo.EmailType
            Case "SMTP"
                rc = GetQueryStr4Smtp()

            Case "EX"
                rc = GetQueryStr4Exchange()

            Case Else
        End Select

        Return rc
    End Function

    ''' <summary>
    ''' Builds the query for an Exchange sender as OR-ed LIKE clauses on MAPI properties. Without an
    ''' SMTP address it matches only the name against the sender and display fields. With one, it
    ''' matches the address against the sender address fields and all display fields, and adds the
    ''' name clauses for names longer than two characters.
    ''' </summary>
    Private Function GetQueryStr4Exchange() As String
        ' Single quotes are doubled because the values are placed inside single-quoted literals in
        ' the filter; e.g. O'Neil becomes O''Neil.
        Dim senderName As String = MySenderInfo.SenderName.Replace("'", "''")
        Dim senderAddress As String = Replace(MySenderInfo.Address, "'", "''")

        Dim rc As String

        If Not MySenderInfo.HasSmtpAddress Then
            rc = String.Format("""{0}"" like '%{1}%'", MapiId.E2K(MAPIProp.PR_SENDER_NAME), senderName)                        'Sender Name
            rc = rc & " OR " & String.Format("""{0}"" like '%{1}%'", MapiId.E2K(MAPIProp.PR_DISPLAY_TO), senderName)
            rc = rc & " OR " & String.Format("""{0}"" like '%{1}%'", MapiId.E2K(MAPIProp.PR_DISPLAY_NAME), senderName)
            rc = rc & " OR " & String.Format("""{0}"" like '%{1}%'", MapiId.E2K(MAPIProp.PR_DISPLAY_CC), senderName)
            rc = rc & " OR " & String.Format("""{0}"" like '%{1}%'", MapiId.E2K(MAPIProp.PR_DISPLAY_BCC), senderName)
        Else
            rc = String.Format("""{0}"" like '%{1}%'", MapiId.E2K(MAPIProp.PR_SENDER_EMAIL_ADDRESS), senderAddress)                'Sent to me
            rc = rc & " OR " & String.Format("""{0}"" like '%{1}%'", MapiId.E2K(MAPIProp.PR_SENT_REPRESENTING_EMAIL_ADDRESS), senderAddress)
            rc = rc & " OR " & String.Format("""{0}"" like '%{1}%'", MapiId.E2K(MAPIProp.PR_SENDER_NAME), senderName)          'Sender Name 
            ' A name of two characters or fewer is left out of the display-field clauses; e.g.
            ' "Al" only reaches the sender-name clause above.
            If senderName.Length > 2 Then
                rc = rc & " OR " & String.Format("""{0}"" like '%{1}%'", MapiId.E2K(MAPIProp.PR_DISPLAY_TO), senderName)
                rc = rc & " OR " & String.Format("""{0}"" like '%{1}%'", MapiId.E2K(MAPIProp.PR_DISPLAY_NAME), senderName)
                rc = rc & " OR " & String.Format("""{0}"" like '%{1}%'", MapiId.E2K(MAPIProp.PR_DISPLAY_CC), senderName)
                rc = rc & " OR " & String.Format("""{0}"" like '%{1}%'", MapiId.E2K(MAPIProp.PR_DISPLAY_BCC), senderName)
            End If
            rc = rc & " OR " & String.Format("""{0}"" like '%{1}%'", MapiId.E2K(MAPIProp.PR_DISPLAY_TO), senderAddress)
            rc = rc & " OR " & String.Format("""{0}"" like '%{1}%'", MapiId.E2K(MAPIProp.PR_DISPLAY_NAME), senderAddress)
            rc = rc & " OR " & String.Format("""{0}"" like '%{1}%'", MapiId.E2K(MAPIProp.PR_DISPLAY_CC), senderAddress)
            rc = rc & " OR " & String.Format("""{0}"" like '%{1}%'", MapiId.E2K(MAPIProp.PR_DISPLAY_BCC), senderAddress)
        End If

        ' The message-class condition is joined with AND onto the end of the OR-ed clauses.
        rc = rc & " AND """ & MapiId.E2K(MAPIProp.PR_MESSAGE_CLASS) & """='" & OutlookCommon.GetMessageClass(Outlook.OlItemType.olMailItem) & "'"

        Return rc
    End Function

    'This function is used to initialize the search object

    Private Function GetQueryStr4Smtp() As String
        Dim senderAddress As String = Replace(MySenderInfo.Address, "'", "''")

        Dim qs As String = String.Format("""{0}"" like '%{1}%'", MapiId.E2K(MAPIProp.PR_SENDER_EMAIL_ADDRESS), _
           senderAddress)

        qs &= " OR " & String.Format("""{0}"" like '%{1}%'", MapiId.E2K(MAPIProp.PR_SENT_REPRESENTING_EMAIL_ADDRESS), _
           senderAddress)

        Dim senderName As String = MySenderInfo.SenderName.Replace("'", "''")

        If senderName.Length > 2 Then
            qs &= " OR " & String.Format("""{0}"" like '%{1}%'", MapiId.E2K(MAPIProp.PR_DISPLAY_TO), senderName)
            qs &= " OR " & String.Format("""{0}"" like '%{1}%'", MapiId.E2K(MAPIProp.PR_DISPLAY_NAME), senderName)
            qs &= " OR " & String.Format("""{0}"" like '%{1}%'", MapiId.E2K(MAPIProp.PR_DISPLAY_CC), senderName)
            qs = qs & " OR " & String.Format("""{0}"" like '%{1}%'", MapiId.E2K(MAPIProp.PR_DISPLAY_BCC), senderName)
        End If

        qs = qs & " OR " & String.Format("""{0}"" like '%{1}%'", MapiId.E2K(MAPIProp.PR_DISPLAY_TO), senderAddress)
        qs = qs & " OR " & String.Format("""{0}"" like '%{1}%'", MapiId.E2K(MAPIProp.PR_DISPLAY_NAME), senderAddress)
        qs = qs & " OR " & String.Format("""{0}"" like '%{1}%'", MapiId.E2K(MAPIProp.PR_DISPLAY_CC), senderAddress)
        qs = qs & " OR " & String.Format("""{0}"" like '%{1}%'", MapiId.E2K(MAPIProp.PR_DISPLAY_BCC), senderAddress)

        qs = qs & " AND """ & E2K(MAPIProp.PR_MESSAGE_CLASS) & """='" & OutlookCommon.GetMessageClass(Outlook.OlItemType.olMailItem) & "'"

        Return qs

    End Function

    ''' <summary>
    ''' Runs on the worker thread. It starts the search and polls it: each pass waits up to
    ''' MaxSearchCancelInterval for the completion signal, stops the search once the grid holds
    ''' MaxItemsShowOnSidePanel rows, and processes partial results while the search is still
    ''' running.
    ''' </summary>
    Protected Sub Searcher_DoWork(ByVal sender As Object, _
        ByVal e As System.ComponentModel.DoWorkEventArgs) Handles Searcher.DoWork

        Dim maxItemsFound As Integer = 0

        Dim mySearch As Outlook.Search = Me.RunQuery(Me.GetQueryStr())


        ' The loop ends on cancellation or when MySearchCompleteEvent is signalled during the
        ' wait; a zero-timeout WaitOne inside the loop only tests the signal without blocking.
        Do Until (Me.Searcher.CancellationPending = True OrElse _
                  Me.MySearchCompleteEvent.WaitOne(My.Settings.MaxSearchCancelInterval, False) = True)

            maxItemsFound = Me.SafeGetItemCount()

            If maxItemsFound >= My.Settings.MaxItemsShowOnSidePanel Then
                ' Stopping is reported through SearchStopped so the base class handles it like the
                ' other search endings.
                mySearch.Stop()
                SearchStopped(mySearch)
                Exit Do
            End If

            ' Partial results are processed only while the search has not finished; once it
            ' finishes, the full results are handled after the loop.
            If mySearch.Results.Count > 0 And (Me.MySearchCompleteEvent.WaitOne(0, False) = False) Then
                Me.ProcessSearchedItems(mySearch.Results, My.Settings.MaxItemsShowOnSidePanel)
            End If

            If Me.Searcher.CancellationPending Then Exit Do

            If Me.MySearchCompleteEvent.WaitOne(0, False) = True Then Exit Do 'Search terminated

            System.Threading.Thread.Sleep(My.Settings.MaxSearchCancelInterval)
            Application.DoEvents()
        Loop

        ' After a completed, uncancelled search, the final results are processed only if the grid
        ' still holds fewer than NumItemsShowOnSidePanel rows. ProcessSearchedItems skips the
        ' items earlier passes already read.
        If Not Me.Searcher.CancellationPending AndAlso _
            Not IsNothing(Me.mySearchCompleteResults) Then

            maxItemsFound = Me.SafeGetItemCount()

            If maxItemsFound < My.Settings.NumItemsShowOnSidePanel Then
                Me.ProcessSearchedItems(mySearchCompleteResults, My.Settings.MaxItemsShowOnSidePanel)
            End If

        End If

        mySearch = Nothing 'To ensure it is no longer available to run more stuff ...
    End Sub

    ''' <summary>
    ''' BackgroundWorker raises this on the thread that started it, here the UI thread. It bolds the
    ''' collected dates on the calendar, logs any worker exception, and shows the "no e-mails"
    ''' message when the grid is empty. On Error Resume Next keeps a failure in one step from
    ''' stopping the rest.
    ''' </summary>
    Protected Sub Searcher_RunWorkerCompleted(ByVal sender As Object, _
        ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles Searcher.RunWorkerCompleted
        On Error Resume Next
        Me.SafePopulateCalendar(CType(Me.myActiveDates.ToArray(GetType(Date)), Date()))

        If Not IsNothing(e.Error) Then Me.SafeLog(e.Error.ToString, TraceLevel.Error, 0)

        If ItemListView.RowCount = 0 Then
            Me.TextBoxMsg.Text = My.Resources.EH_SNoEmailsFound
            Me.PanelMsg.Visible = True
        End If

        Me.UseWaitCursor = False
    End Sub

    ''' <summary>
    ''' Worker-thread wrapper for WaitState, used to drop the loading overlay when the first batch
    ''' arrives.
    ''' </summary>
    Private Sub SafeSetWaitState(ByVal enable As Boolean)

        If Me.InvokeRequired Then
            Dim d As New SafeSetWaitStateCallBack(AddressOf SafeSetWaitState)
            Me.Invoke(d, New Object() {enable})
        Else
            WaitState = enable
        End If
    End Sub

    ''' <summary>
    ''' True means loading: the content panel is hidden and the wait overlay shown; the getter
    ''' reports loading whenever PanelContent is hidden.
    ''' </summary>
    Private Property WaitState() As Boolean
        Get
            Return Me.PanelContent.Visible = False
        End Get

        Set(ByVal value As Boolean)

            If value = True Then
                Me.PanelContent.Hide()
                InfWait.Show()
            Else
                Me.PanelContent.Show()
                InfWait.Hide()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Walks the results newest first by CreationTime and adds each mail other than the inspector's
    ''' own message through SafePopulateItem. It stops on cancellation, at the end of the results,
    ''' or once itemIndex reaches maxItems, and returns the running index.
    ''' </summary>
    Private Function ProcessSearchedItems(ByVal results As Outlook.Results, ByVal maxItems As Integer) As Integer
        On Error Resume Next

        ' Static keeps itemIndex for the life of this panel. Each call may pass a different Results
        ' object (the completed one after the partial ones), so the walk starts at GetFirst and
        ' steps past the items earlier calls already read.
        Static itemIndex As Integer = 0

        ' Nothing is done when every item up to the saved index has already been read; e.g. an
        ' index of 7 and a Count of 7 skips the call.
        If results.Count > 0 AndAlso itemIndex < results.Count Then
            Dim item As Object

            results.Sort("[CreationTime]", True)

            If itemIndex = 0 Then
                ' Only the first call, while the index is still 0, switches from the loading
                ' overlay to the content panel.
                Me.SafeSetWaitState(False)
            End If
            item = results.GetFirst()
            ' Advances past the items earlier calls consumed; e.g. an index of 7 means GetFirst
            ' plus seven GetNext calls, so reading starts at the eighth item.
            For walked As Integer = 1 To itemIndex
                item = results.GetNext()
            Next

            Do Until (Me.Searcher.CancellationPending) OrElse _
                    IsNothing(item) Or itemIndex >= maxItems

                ' The index counts every item walked, including non-mail items and the inspector's
                ' own message, so maxItems limits items read, not rows added.
                itemIndex += 1

                Select Case item.MessageClass
                    Case OutlookCommon.GetMessageClass(Outlook.OlItemType.olMailItem)
                        ' The message open in this panel's inspector is left out so it is not listed
                        ' against itself.
                        If item.EntryID <> MyOutlookInspector.CurrentItem().EntryID Then
                            Dim EmailItem As New EmailMsg(item, MySenderInfo.SenderName, MySenderInfo.Address)
                            Me.SafePopulateItem(EmailItem)
                            Application.DoEvents()
                        End If

                    ' The other Outlook item classes are recognised and skipped without adding a
                    ' row.
                    Case OutlookCommon.GetMessageClass(Outlook.OlItemType.olNoteItem)
                        Exit Select
                    Case OutlookCommon.GetMessageClass(Outlook.OlItemType.olAppointmentItem)
                        Exit Select
                    Case OutlookCommon.GetMessageClass(Outlook.OlItemType.olDistributionListItem)
                        Exit Select
                    Case OutlookCommon.GetMessageClass(Outlook.OlItemType.olJournalItem)
                        Exit Select
                    Case OutlookCommon.GetMessageClass(Outlook.OlItemType.olPostItem)
                        Exit Select
                    Case OutlookCommon.GetMessageClass(Outlook.OlItemType.olTaskItem)
                        Exit Select
                    Case OutlookCommon.GetMessageClass(Outlook.OlItemType.olContactItem)
                        Exit Select
                End Select

                item = results.GetNext()

                Application.DoEvents()
            Loop

        End If

        Return itemIndex

    End Function

    ''' <summary>
    ''' Asks a running search worker to cancel before the base class closes the panel; DoWork and
    ''' ProcessSearchedItems check CancellationPending to stop.
    ''' </summary>
    Public Overrides Sub Close()
        If Me.Searcher.IsBusy Then
            Me.Searcher.CancelAsync()
        End If

        MyBase.Close()

    End Sub

    ''' <summary>
    ''' Runs the base cleanup, deletes this search's XML file, drops the held results and logs
    ''' sign-off; On Error Resume Next lets each step run even if an earlier one fails.
    ''' </summary>
    Protected Overrides Sub Cleanup()
        On Error Resume Next
        MyBase.Cleanup()

        If File.Exists(Me.XmlStore) Then
            File.Delete(Me.XmlStore)
        End If

        Me.mySearchCompleteResults = Nothing

        Me.SafeLog("Signed Off", TraceLevel.Info, 0)
    End Sub


    ''' <summary>
    ''' Filters to the previous calendar month, wrapping January back to December of the previous
    ''' year. The end date is the begin date plus the month's length minus one; e.g. a 30-day month
    ''' gives day 1 to day 30.
    ''' </summary>
    Private Sub Menu_LastMonthItems_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Menu_LastMonthItems.Click
        Dim currentMonth As Integer = Now.Month
        Dim beginMonthDate As Date

        If currentMonth = 1 Then
            beginMonthDate = New Date(Now.Year - 1, 12, 1)
        Else
            beginMonthDate = New Date(Now.Year, Now.Month - 1, 1)
        End If

        Dim endMonthDate As Date = beginMonthDate.AddDays(Date.DaysInMonth(beginMonthDate.Year, beginMonthDate.Month) - 1)

        Me.FilterViewByDate(beginMonthDate, endMonthDate)
    End Sub

    ''' <summary>
    ''' Makes the clicked entry the new row limit. It unchecks and unbolds the entry matching the
    ''' old setting, bolds the clicked one and saves the setting. The new limit is applied by
    ''' PopulateItem to rows added later; rows already shown remain.
    ''' </summary>
    Private Sub Menu_NumEmails_DropDownItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles Menu_NumEmails.DropDownItemClicked
        Dim mItem As ToolStripMenuItem = CType(e.ClickedItem, ToolStripMenuItem)
        Dim boldFont As New Font(mItem.Font, FontStyle.Bold)
        Dim regularFont As New Font(mItem.Font, FontStyle.Regular)
        Dim mnu As ToolStripMenuItem

        For Each mnu In Me.Menu_NumEmails.DropDownItems
            ' Entries are matched by their Tag count, so only the previously selected entry loses
            ' its check and bold; CheckOnClick toggles the clicked entry's own check.
            If Not IsNothing(mnu) AndAlso My.Settings.NumItemsShowOnSidePanel = CInt(mnu.Tag) Then
                mnu.CheckState = CheckState.Unchecked
                mnu.Checked = False
                mnu.Font = regularFont
            End If
        Next

        mItem.Font = boldFont
        My.Settings.NumItemsShowOnSidePanel = CInt(mItem.Tag)
        My.Settings.Save()
    End Sub

End Class
