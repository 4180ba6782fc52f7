' Builds and drives the contact side panel for an Outlook inspector. The constructor pairs six
' field buttons with six text boxes, wires the address boxes, adds a shared date picker, loads
' menus and countries, and picks notes or address view. Run either starts a timed contact search
' from a filter built by GetQueryStr, or goes straight to a prefilled new-contact form for
' excluded senders. Picking a field from a button's menu remaps that slot, saves the choice to the
' menu file and updates the most-recently-used list. The Safe* methods move UI updates onto the
' thread that created the control.
Option Explicit On
Option Infer Off

Imports Outlook = Interop.Outlook

Partial Friend Class ContactHandle
    Inherits PanelHandle

    ''' <summary>
    ''' One picker serves all slots; its Tag holds the index of the text box it currently covers, or
    ''' -1 when it covers none.
    ''' </summary>
    Private WithEvents myDatePicker As New System.Windows.Forms.DateTimePicker

    ' Hide the default constructor
    '
    Private Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' InitializeComponent must run before the collections are filled, because the controls are
    ''' created there; the repeated DoEvents calls keep the host window responsive during this long
    ''' setup.
    ''' </summary>
    Public Sub New(ByVal inspectorObj As Outlook.Inspector, ByVal instId As Integer)
        ' PanelHandle receives the module name from settings, the inspector and the instance id.
        MyBase.New(My.Settings.ContactHandlerModName, inspectorObj, instId)

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        Application.DoEvents()

        InitSearchFolders()

        'Place all the buttons on a collection to reference them easily
        buttons.Add(Me.Button1)
        buttons.Add(Me.Button2)
        buttons.Add(Me.Button3)
        buttons.Add(Me.Button4)
        buttons.Add(Me.Button5)
        buttons.Add(Me.Button6)

        Application.DoEvents()

        ' Order must match the buttons list: textBoxes(i) shows the field chosen on buttons(i),
        ' and ShowAddNewContact and OnChangedContactField index both lists with the same number.
        textBoxes.Add(Me.TextBox1)
        textBoxes.Add(Me.TextBox2)
        textBoxes.Add(Me.TextBox3)
        textBoxes.Add(Me.TextBox4)
        textBoxes.Add(Me.TextBox5)
        textBoxes.Add(Me.TextBox6)

        Application.DoEvents()

        Dim objTextBox As TextBox = Nothing

        For i As Integer = 0 To textBoxes.Count - 1
            objTextBox = DirectCast(textBoxes(i), TextBox)

            If Not IsNothing(objTextBox) Then
                ' The index in Tag lets the shared TextChanged, Enter and Leave handlers tell
                ' which slot raised the event.
                objTextBox.Tag = i
                ' A built-in text box menu (Mono's) would hide the designer's ContextMenuStrip.
                objTextBox.ContextMenu = Nothing
                AddHandler objTextBox.TextChanged, AddressOf TextBox_TextChanged
                AddHandler objTextBox.Enter, AddressOf TextBox_Enter
                AddHandler objTextBox.Leave, AddressOf TextBox_Leave
            End If

            Application.DoEvents()
        Next

        ' Attach event handlers to detect when the user has modified the address values
        AddHandler StreetTextBox.TextChanged, AddressOf AddressDetails_TextChanged
        ' The country combo reuses the same change handler through SelectedValueChanged, so
        ' picking a country counts as an address edit like typing in a box.
        AddHandler CityTextBox.TextChanged, AddressOf AddressDetails_TextChanged
        AddHandler StateTextBox.TextChanged, AddressOf AddressDetails_TextChanged
        AddHandler ZipTextBox.TextChanged, AddressOf AddressDetails_TextChanged
        AddHandler CountryComboBox.SelectedValueChanged, AddressOf AddressDetails_TextChanged

        ' Only the four text boxes get the focus handler; the country combo does not.
        AddHandler StreetTextBox.Enter, AddressOf AddressBox_GotFocus
        AddHandler CityTextBox.Enter, AddressOf AddressBox_GotFocus
        AddHandler StateTextBox.Enter, AddressOf AddressBox_GotFocus
        AddHandler ZipTextBox.Enter, AddressOf AddressBox_GotFocus

        Application.DoEvents()

        Me.PanelContent.Controls.Add(myDatePicker)
        ' -1 marks the picker as unattached; OnChangedContactField checks that Tag lies in 0 to
        ' buttons.Count - 1 before using it as an index.
        Me.myDatePicker.Tag = -1
        Me.myDatePicker.Hide()
        Me.myDatePicker.Format = DateTimePickerFormat.Custom
        Me.myDatePicker.Font = New Font("Tahoma", 8.25!, FontStyle.Regular, GraphicsUnit.Point)
        ' This is the same format OnChangedContactField uses to rewrite parsed dates, so typed
        ' text and picker display agree.
        Me.myDatePicker.CustomFormat = My.Settings.ContactPropertyDateFormat

        Application.DoEvents()

        LoadButtonNames()
        LoadMostRecentlyUsedList()

        Application.DoEvents()

        LoadContextMenu()
        LoadCountries()

        Application.DoEvents()

        ' The wait overlay fills the panel; the WaitState setter toggles between it and
        ' PanelContent. The fatal error view is added hidden, also filling the panel.
        Me.Controls.Add(InfWait)
        InfWait.Dock = DockStyle.Fill

        Me.Controls.Add(fatalErr)
        fatalErr.Dock = DockStyle.Fill
        fatalErr.Hide()

        Application.DoEvents()

        ' The setting is compared with the enum member's name, so only the exact text of
        ' PreferredView.Notes picks notes view; any other value, including empty, gives address
        ' view.
        If My.Settings.PreferView = [Enum].GetName(GetType(PreferredView), PreferredView.Notes) Then
            Switch2NoteView()
        Else
            Switch2AddressView()
        End If

        Application.DoEvents()

        AddHandler fatalErr.InfoLinkLabel.Click, AddressOf FatalErrorLink_Click
    End Sub

    Public Overrides Sub Run()
        ' The exclusion list file sits in the user path under the name from settings.
        If Not MySenderInfo.IsInExclusionList(ThisAssembly.inst.userPath & "/" & My.Settings.ContactExclusionNamesOrEmailAddress) Then
            WaitState = True
            ' mySearch keeps the running search so SearchTimer_Tick can stop it. Interval is in
            ' milliseconds, so a setting of 2500 gives a 2.5 second limit.
            mySearch = RunQuery(GetQueryStr())
            SearchTimer.Interval = My.Settings.SearchTimeout
            SearchTimer.Start()
        Else
            ' Excluded senders skip the search entirely: the wait overlay is dropped and the
            ' new-contact form is shown at once.
            WaitState = False
            ContactStatus.Text = My.Resources.CH_QContactAddNew
            ShowAddNewContact()
        End If
    End Sub

    Protected Sub SearchTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SearchTimer.Tick
        ' Errors here are ignored, including a failure of mySearch.Stop; stopping the timer first
        ' means it fires only once per Run.
        On Error Resume Next
        SearchTimer.Stop()
        ' Interval / 1000 is floating division in VB, so 2500 logs as 2.5 seconds.
        SafeLog(String.Format("Search timed-out after {0} seconds", SearchTimer.Interval / 1000), TraceLevel.Info, 0)
        mySearch.Stop()
    End Sub

    ''' <summary>
    ''' Reads the country resource one line at a time. The loop ends at end of text or at the first
    ''' empty line, so entries after a blank line are not loaded; lines of only spaces are added as
    ''' empty items after Trim.
    ''' </summary>
    Private Sub LoadCountries()
        Dim readLine As String
        Dim objReader As New IO.StringReader(My.Resources.CH_Countries)

        Do
            readLine = objReader.ReadLine()

            If Not IsNothing(readLine) AndAlso readLine.Length > 0 Then
                readLine = readLine.Trim()
                CountryComboBox.Items.Add(readLine)
            End If

            Application.DoEvents()

        Loop Until IsNothing(readLine) OrElse readLine = String.Empty

        objReader.Close()
        objReader = Nothing
    End Sub

    Private Sub ShowAddNewContact()
        ' Creates a new, unsaved contact item and rebinds slots 0 and 1 to e-mail and file-as,
        ' filling them from the sender.
        myContact.OutlookContact = DirectCast(MyOutlookInst.CreateItem(Outlook.OlItemType.olContactItem), Outlook.ContactItem)
        Me.buttons.Item(0).Tag = "EMail1Address"
        Me.buttons.Item(0).Text = "E-mail"
        Me.textBoxes.Item(0).text = MySenderInfo.Address
        Me.buttons.Item(1).Tag = "FileAs"
        Me.buttons.Item(1).Text = "File As"
        Me.textBoxes.Item(1).text = MySenderInfo.SenderName


        myContact("Email1Address") = MySenderInfo.Address
        myContact("FileAs") = MySenderInfo.SenderName
        myContact("Email1DisplayName") = MySenderInfo.SenderName

        ' A new contact can only be saved; open, delete and merge need an existing item.
        ContactButton.Enabled = False
        SaveButton.Enabled = True
        DeleteButton.Enabled = False
        MergeButton.Enabled = False

        SafeSetStatus(My.Resources.CH_QContactAddNew, LinkActions.AddContact)
        QuickToolTip.Tag = "This is a new contact." & System.Environment.NewLine & "Do you want to add into your contacts folder?"

        PopulateAddress(Outlook.OlMailingAddress.olNone)
        ' The status set before PopulateAddress is replaced here, so the final status is the
        ' CH_SContactAddNew text.
        SafeSetStatus(My.Resources.CH_SContactAddNew, LinkActions.AddContact)
    End Sub

    Private Sub ShowExistingContact()
        Dim ContactDetails As Outlook.ContactItem = Nothing
        Dim rootFolder As Outlook.MAPIFolder = Nothing

        Try
            ContactButton.Enabled = True
            SaveButton.Enabled = True
            DeleteButton.Enabled = True
            MergeButton.Enabled = False

            ' The found contact is looked up again by EntryID only to name its parent folder in
            ' the save tooltip; any failure is logged, and the buttons enabled above stay enabled.
            ContactDetails = TryCast(MyOutlookInst.Session.GetItemFromID(CStr(myContact("EntryID"))), Outlook.ContactItem)
            rootFolder = CType(ContactDetails.Parent, Outlook.MAPIFolder)
            QuickToolTip.Tag = String.Format("Save to '{0}' folder ?", rootFolder.Name)
        Catch ex As Exception
            SafeLog(ex.ToString, TraceLevel.Error, 0)
        Finally
            ' Only clears the local references; the COM objects are not explicitly released here.
            If Not IsNothing(ContactDetails) Then ContactDetails = Nothing
            If Not IsNothing(rootFolder) Then rootFolder = Nothing
        End Try
    End Sub

    Private Sub ShowExistingMultipleContacts()
        ContactButton.Enabled = True
        SaveButton.Enabled = True
        DeleteButton.Enabled = True
        MergeButton.Enabled = True

        ' In VB "\n" is a literal backslash and n, so the next line swaps it for a real newline.
        QuickToolTip.Tag = "Duplicates found!\n Merge Contacts into single contact?"
        QuickToolTip.Tag = QuickToolTip.Tag.Replace("\n", System.Environment.NewLine)
    End Sub

    Private ReadOnly Property MenuSettingsFile() As String
        Get
            Return ThisAssembly.inst.userPath & "/" & My.Settings.ContactConfigFile
        End Get
    End Property

    Private ReadOnly Property MRUSettingsFile() As String
        Get
            Return ThisAssembly.inst.userPath & "/" & My.Settings.ContactMostRecentlyUsedConfig
        End Get
    End Property

    ''' <summary>
    ''' Keeps a bounded queue of chosen fields. A missing or empty queue is replaced with a new one
    ''' holding the item; an item already present (by Contains) is not added again. At the maximum
    ''' the oldest entry is dropped first, e.g. max 5 and count 5 stays at 5; if the count already
    ''' exceeds the maximum, nothing is added. The settings are then saved, and the queue is written
    ''' to the MRU file, oldest first.
    ''' </summary>
    Private Sub Add2MostRecentlyUsedList(ByVal item As OutlookField)
        Dim mru As Queue = My.Settings.ContactMostRecentlyUsedList

        If IsNothing(mru) OrElse mru.Count <= 0 Then
            mru = New Queue
            mru.Enqueue(item)
            My.Settings.ContactMostRecentlyUsedList = mru
        Else
            If Not mru.Contains(item) Then
                If mru.Count = My.Settings.ContactMaxMostRecentlyUsedList Then
                    mru.Dequeue()
                    mru.Enqueue(item)
                ElseIf mru.Count < My.Settings.ContactMaxMostRecentlyUsedList Then
                    mru.Enqueue(item)
                End If
            End If
        End If

        My.Settings.Save()

        If mru.Count > 0 Then
            Dim queueEnumerator As IEnumerator = mru.GetEnumerator()
            Dim items As New OutlookFields
            While (queueEnumerator.MoveNext())
                Dim objItem As OutlookField = TryCast(queueEnumerator.Current, OutlookField)
                If Not IsNothing(objItem) Then items.Add(objItem)
            End While
            items.Save(MRUSettingsFile)
        End If
    End Sub

    Private Sub ResetInfo()
        Dim objTextBox As TextBox = Nothing

        For Each objTextBox In textBoxes
            If Not IsNothing(objTextBox) Then
                objTextBox.Text = String.Empty
            End If
        Next

        RichTextBoxNotes.Text = String.Empty

    End Sub

    ''' <summary>
    ''' True means the content panel is hidden behind the wait overlay; the getter reads only
    ''' PanelContent's visibility.
    ''' </summary>
    Private Property WaitState() As Boolean
        Get
            Return Not PanelContent.Visible
        End Get
        Set(ByVal value As Boolean)
            If value Then
                PanelContent.Hide()
                InfWait.Show()
            Else
                PanelContent.Show()
                InfWait.Hide()
            End If

        End Set
    End Property

    ''' <summary>
    ''' Only "SMTP" and "EX" sender types yield a filter; any other type returns an empty string.
    ''' </summary>
    Protected Overrides Function GetQueryStr() As String
        Dim myResult As String = String.Empty

        Select Case MySenderInfo.EmailType
            Case "SMTP"
                myResult = GetQueryStr4Smtp()
            Case "EX"
                myResult = GetQueryStr4Exchange()
        End Select

        Return myResult
    End Function

    Private Function GetQueryStr4Exchange() As String
        Dim mailProps As New ArrayList
        Dim queryStr As String = String.Empty
        Dim count As Integer

        If MySenderInfo.HasSmtpAddress Then 'e-mail1 address
            mailProps.Add(OutlookHandle.MapiId.E2K(OutlookHandle.MapiId.IPM_CONTACT_GUID, OutlookHandle.MapiId.EMail1Address))
            mailProps.Add(OutlookHandle.MapiId.E2K(OutlookHandle.MapiId.IPM_CONTACT_GUID, OutlookHandle.MapiId.EMail2Address))
            mailProps.Add(OutlookHandle.MapiId.E2K(OutlookHandle.MapiId.IPM_CONTACT_GUID, OutlookHandle.MapiId.EMail3Address))
            mailProps.Add(OutlookHandle.MapiId.E2K(OutlookHandle.MapiId.IPM_CONTACT_GUID, OutlookHandle.MapiId.EMail1DisplayName))
            mailProps.Add(OutlookHandle.MapiId.E2K(OutlookHandle.MapiId.IPM_CONTACT_GUID, OutlookHandle.MapiId.EMail2DisplayName))
            mailProps.Add(OutlookHandle.MapiId.E2K(OutlookHandle.MapiId.IPM_CONTACT_GUID, OutlookHandle.MapiId.EMail3DisplayName))

            For count = 0 To mailProps.Count - 1
                If queryStr = String.Empty Then
                    ' Single quotes are doubled so a value such as O'Neil stays inside the quoted
                    ' literal.
                    queryStr = String.Format("""{0}"" like '%{1}%'", mailProps(count), Replace(MySenderInfo.Address, "'", "''"))
                Else
                    queryStr &= String.Format(" OR ""{0}"" like '%{1}%'", mailProps(count), Replace(MySenderInfo.Address, "'", "''"))
                End If

            Next
        End If

        ' The OR separator is added only when earlier clauses exist, so the filter never starts
        ' with OR.
        If queryStr <> String.Empty Then queryStr &= " OR "
        queryStr &= String.Format("""{0}"" like '%{1}%'", _
                                    OutlookHandle.MapiId.E2K_Custom(myContact.GUID, myContact.SearchKeyName), Replace(MySenderInfo.SenderName, "'", "''"))

        ' If normal contacts, add to search the name
        If MySenderInfo.HasName Then
            If queryStr <> String.Empty Then queryStr &= " OR "
            queryStr &= String.Format("""{0}"" like '%{1}%'", _
                                        OutlookHandle.MapiId.E2K(OutlookHandle.MapiId.IPM_CONTACT_GUID, OutlookHandle.MapiId.FileAs), Replace(MySenderInfo.SenderName, "'", "''"))
        End If

        ' The OR clauses are wrapped in parentheses so the message class condition applies to all
        ' of them rather than only to the last one.
        queryStr = "(" & queryStr & ") AND " & String.Format("""{0}"" ='{1}'", OutlookHandle.MapiId.E2K(OutlookHandle.MapiId.MAPIProp.PR_MESSAGE_CLASS), OutlookHandle.OutlookCommon.GetMessageClass(Outlook.OlItemType.olContactItem))

        Return queryStr
    End Function

    ''' <summary>
    ''' Same pattern as the Exchange filter but matches only the address against the six e-mail
    ''' properties, with no name clauses.
    ''' </summary>
    Private Function GetQueryStr4Smtp() As String
        Dim mailProps As New ArrayList
        Dim queryStr As String = String.Empty
        Dim count As Integer

        mailProps.Add(OutlookHandle.MapiId.E2K(OutlookHandle.MapiId.IPM_CONTACT_GUID, OutlookHandle.MapiId.EMail1Address))
        mailProps.Add(OutlookHandle.MapiId.E2K(OutlookHandle.MapiId.IPM_CONTACT_GUID, OutlookHandle.MapiId.EMail2Address))
        mailProps.Add(OutlookHandle.MapiId.E2K(OutlookHandle.MapiId.IPM_CONTACT_GUID, OutlookHandle.MapiId.EMail3Address))
        mailProps.Add(OutlookHandle.MapiId.E2K(OutlookHandle.MapiId.IPM_CONTACT_GUID, OutlookHandle.MapiId.EMail1DisplayName))
        mailProps.Add(OutlookHandle.MapiId.E2K(OutlookHandle.MapiId.IPM_CONTACT_GUID, OutlookHandle.MapiId.EMail2DisplayName))
        mailProps.Add(OutlookHandle.MapiId.E2K(OutlookHandle.MapiId.IPM_CONTACT_GUID, OutlookHandle.MapiId.EMail3DisplayName))

        For count = 0 To mailProps.Count - 1
            If queryStr = String.Empty Then
                queryStr = String.Format("""{0}"" like '%{1}%'", mailProps(count), Replace(MySenderInfo.Address, "'", "''"))
            Else
                queryStr &= String.Format(" OR ""{0}"" like '%{1}%'", mailProps(count), Replace(MySenderInfo.Address, "'", "''"))
            End If

        Next

        queryStr = "(" & queryStr & ") AND " & String.Format("""{0}"" ='{1}'", OutlookHandle.MapiId.E2K(OutlookHandle.MapiId.MAPIProp.PR_MESSAGE_CLASS), OutlookHandle.OutlookCommon.GetMessageClass(Outlook.OlItemType.olContactItem))

        Return queryStr
    End Function


    Private Sub SafeSetWaitState(ByVal enable As Boolean)
        ' InvokeRequired required compares the thread ID of the 
        ' calling thread to the thread ID of the creating thread. 
        ' If these threads are different, it returns true. 
        If Me.InvokeRequired Then
            Dim d As New SafeSetWaitStateCallBack(AddressOf SafeSetWaitState)
            ' Invoke blocks until the UI thread runs the delegate, which calls this method again
            ' and then takes the Else branch.
            Me.Invoke(d, New Object() {enable})
        Else
            WaitState = enable
        End If
    End Sub

    Private Sub SafeSetStatus(ByVal text As String, Optional ByVal urlAction As LinkActions = LinkActions.None)
        ' InvokeRequired required compares the thread ID of the 
        ' calling thread to the thread ID of the creating thread. 
        ' If these threads are different, it returns true. 
        If Me.InvokeRequired Then
            Dim d As New SafeSetStatusCallBack(AddressOf SafeSetStatus)
            Me.Invoke(d, New Object() {text, urlAction})
        Else
            ContactStatus.Text = text
            ContactStatus.ToolTipText = text
            ' The status becomes a clickable link only when an action is given; Tag stores that
            ' action for the click handler.
            ContactStatus.IsLink = urlAction <> LinkActions.None
            ContactStatus.Tag = urlAction
        End If
    End Sub

    Protected Overridable Sub OnShowContactFields(ByVal btnIndex As Integer)
        Dim objSender As Button = DirectCast(buttons(btnIndex), Button)
        ' The menu opens just below the button, since the y offset equals the button height.
        Dim buttonLocation As New Point(0, objSender.Size.Height)

        RightClickMenu.Show(objSender, buttonLocation)
        ' The slot index in Tag is read by OnChangedContactField when a menu item is clicked.
        RightClickMenu.Tag = btnIndex
    End Sub

    ''' <summary>
    ''' Menu items carry the property id as a string in Tag; items whose Tag is not a string are
    ''' ignored, and any exception is logged.
    ''' </summary>
    Protected Overridable Sub OnChangedContactField(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim objSender As ToolStripMenuItem = DirectCast(sender, ToolStripMenuItem)

            If Not IsNothing(objSender) Then
                Dim buttonIndex As Integer = DirectCast(RightClickMenu.Tag, Integer)
                Dim MAPIInfo As String = TryCast(objSender.Tag, String)

                If Not IsNothing(MAPIInfo) Then
                    If (buttonIndex < buttons.Count) Then
                        buttons(buttonIndex).Text = String.Format("{0} ...", objSender.Text)
                        buttons(buttonIndex).Tag = MAPIInfo

                        ' Field values are read from myContact only when the search found results;
                        ' otherwise the slot is cleared.
                        If myResultCount > 0 Then
                            textBoxes(buttonIndex).Text = myContact(MAPIInfo)

                            If myContact.IsUrl(MAPIInfo) Then
                                GoToURLToolStripMenuItem.Tag = textBoxes(buttonIndex).Text
                                GoToURLToolStripMenuItem.Enabled = True
                            Else
                                GoToURLToolStripMenuItem.Enabled = False
                            End If

                        Else
                            textBoxes(buttonIndex).text = String.Empty
                        End If

                        Application.DoEvents()

                        ' The menu file is reloaded, changed for this slot and saved, so the
                        ' slot's choice survives restarts; the file must hold an entry at
                        ' buttonIndex, or the exception is caught and logged.
                        Dim items As OutlookFields = OutlookFields.Load(MenuSettingsFile)
                        items(buttonIndex).FriendlyName = objSender.Text
                        items(buttonIndex).MapiId = MAPIInfo
                        items.Save(MenuSettingsFile)

                        Add2MostRecentlyUsedList(items(buttonIndex))

                        Application.DoEvents()

                        ' Date fields are reparsed and rewritten in the settings format, then the
                        ' picker is placed over the slot.
                        If myContact.IsDateType(MAPIInfo) Then
                            Dim mydate As DateTime

                            If DateTime.TryParse(CStr(textBoxes(buttonIndex).Text), mydate) Then
                                textBoxes(buttonIndex).Text = Format(mydate, My.Settings.ContactPropertyDateFormat)
                            End If

                            ShowDateTimeControlAtButton(buttonIndex)
                        Else
                            ' For non-date fields, a picker still showing over a valid slot is
                            ' hidden and that slot's text box is made visible and enabled again.
                            If myDatePicker.Visible AndAlso (myDatePicker.Tag >= 0 And myDatePicker.Tag < buttons.Count) Then
                                textBoxes(myDatePicker.Tag).Visible = True
                                textBoxes(myDatePicker.Tag).Enabled = True

                                myDatePicker.Visible = False
                                myDatePicker.Enabled = False
                            End If
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            SafeLog(ex.ToString, TraceLevel.Error, 0)
        End Try
    End Sub

End Class
