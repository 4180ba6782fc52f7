' Shows the Outlook contact that matches the current mail's sender in a panel of labelled buttons
' paired with text boxes, and lets the user edit, save, merge or delete it. Search callbacks hand
' their results to the UI thread through SafeProcessContact. DoProcessContact then either prepares
' a new contact from the sender info or fills the view through PopulateContactView. Each button's
' Tag holds a MAPI field name used to index myContact, so button i names the field shown in text
' box i. myResultCount, taken from the search results and updated by merge and delete, selects the
' new, single or duplicate mode. Saving starts in SaveContact, which routes never-saved new
' contacts to AddNewContact and all others through SaveIfEmailDisplayName.
Imports System.Text.RegularExpressions
Imports Interop

Partial Class ContactHandle
    Inherits PanelHandle

#Region " Windows Form Designer generated code "

#End Region

    ''' <summary>
    ''' Lays the shared date picker over the text box paired with button btnIndex and hides that
    ''' box. It first restores the box covered on the previous call, whose index is kept in the
    ''' picker's Tag, so only one box is hidden at a time; a negative Tag means no box is covered.
    ''' </summary>
    Private Sub ShowDateTimeControlAtButton(ByVal btnIndex As Integer)
        Dim linkTextbox As TextBox = Nothing
        If (btnIndex >= 0) And (btnIndex <= buttons.Count) Then
            linkTextbox = DirectCast(textBoxes.Item(btnIndex), TextBox)
            Dim safeDateTime As DateTime
            Dim lastIndex As Integer = CInt(myDatePicker.Tag)
            If lastIndex >= 0 Then
                textBoxes(lastIndex).Visible = True
                textBoxes(lastIndex).Enabled = True
                OnMouseLeaveColor(textBoxes(lastIndex))
            End If
            ' The picker lies over the fields table (in its parent), so the box's place is offset by the table's.
            myDatePicker.Top = linkTextbox.Top + TableLayoutPanelFields.Top
            myDatePicker.Left = linkTextbox.Left + TableLayoutPanelFields.Left
            myDatePicker.BringToFront()
            myDatePicker.Width = linkTextbox.Width
            myDatePicker.Height = linkTextbox.Height
            ' The recorded index is what the next call reads back to unhide this box.
            myDatePicker.Tag = btnIndex
            linkTextbox.Visible = False
            linkTextbox.Enabled = False
            ' The picker starts at the box's date but never later than today's midnight. For
            ' example, any time later today parses to more ticks than DateTime.Today and becomes
            ' today; text that does not parse also becomes today.
            If DateTime.TryParse(linkTextbox.Text, safeDateTime) Then
                If safeDateTime.Ticks > DateTime.Today.Ticks Then
                    safeDateTime = DateTime.Today
                End If
            Else
                safeDateTime = DateTime.Today
            End If
            myDatePicker.Value = safeDateTime
            myDatePicker.Visible = True
            myDatePicker.Enabled = True
        End If
    End Sub

#Region "Error/Progress handle"

    ''' <summary>
    ''' Fills the error panel, using Info's Tag as a format string whose {0} receives text. It shows
    ''' the link label only when linkText is given, then hides the wait indicator and the normal
    ''' content so the error panel is all that remains.
    ''' </summary>
    Private Sub FatalError(ByVal text As String, Optional ByVal linkText As String = Nothing)
        fatalErr.Dock = DockStyle.Fill
        fatalErr.Info.Text = String.Format(fatalErr.Info.Tag, text)
        If Not IsNothing(linkText) Then
            fatalErr.InfoLinkLabel.Text = linkText
            fatalErr.InfoLinkLabel.Visible = True
        Else
            fatalErr.InfoLinkLabel.Visible = False
        End If
        fatalErr.Show()
        InfWait.Hide()
        PanelContent.Hide()
    End Sub

    Private Sub FatalErrorLink_Click(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub


    ' Initialize the MRU list
    Private Sub LoadMostRecentlyUsedList()
        ' The list comes from settings. When the setting is Nothing, it is rebuilt from
        ' MRUSettingsFile and stored back. Menu items are added only on a call where the setting
        ' already held a queue.
        Dim MRUList As Queue = My.Settings.ContactMostRecentlyUsedList
        Dim mruItem As ToolStripItem = Nothing
        Dim bodyFont As Font = New Font("Verdana", 8, FontStyle.Bold)
        Dim tmpOutlookField As OutlookField
        If IsNothing(MRUList) Then
            Dim myFields As OutlookFields = OutlookFields.Load(MRUSettingsFile)
            Dim index As Integer
            If Not IsNothing(myFields) Then
                ' An empty file exits at once and leaves the setting as Nothing.
                If (myFields.Count = 0) Then Exit Sub
                MRUList = New Queue
                For index = 0 To myFields.Count - 1
                    MRUList.Enqueue(myFields.Item(index))
                Next
                My.Settings.ContactMostRecentlyUsedList = MRUList
            End If
        Else
            If (MRUList.Count > 0) Then
                For Each tmpOutlookField In MRUList
                    If Not IsNothing(tmpOutlookField) Then
                        ' Each entry carries its MapiId in Tag for the shared
                        ' OnChangedContactField handler. The star image and bold font mark it as a
                        ' recent field.
                        mruItem = RightClickMenu.Items.Add(tmpOutlookField.FriendlyName)
                        mruItem.Tag = tmpOutlookField.MapiId
                        mruItem.Image = Pics.Images.Item("star")
                        mruItem.Font = bodyFont
                        AddHandler mruItem.Click, AddressOf OnChangedContactField
                    End If
                Next
                ' The separator is appended only when the menu already has items.
                If RightClickMenu.Items.Count > 0 Then RightClickMenu.Items.Add("-")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Labels the buttons from the saved menu file, falling back to the embedded CH_Initfields XML
    ''' when the file gives no fields. Field i goes to button i, with its MapiId in the button's
    ''' Tag. The method expects no more fields than there are buttons.
    ''' </summary>
    Private Sub LoadButtonNames()
        Dim myFields As OutlookFields = OutlookFields.Load(MenuSettingsFile)
        Dim buttonIndex As Integer
        Dim tmpOutlookField As OutlookField
        If IsNothing(myFields) OrElse (myFields.Count = 0) Then
            Dim sReader As New IO.StringReader(My.Resources.CH_Initfields)
            Dim xmlFormat As New Xml.Serialization.XmlSerializer(GetType(OutlookFields))
            myFields = TryCast(xmlFormat.Deserialize(sReader), OutlookFields)
            sReader.Close()
            sReader = Nothing
        End If
        If Not IsNothing(myFields) Then
            ' An empty list even after the fallback leaves the panel without fields, so it
            ' switches to the fatal error view.
            If myFields.Count = 0 Then
                FatalError(My.Resources.CH_ErrMenuLaunch)
                Exit Sub
            End If
        End If

        For buttonIndex = 0 To myFields.Count - 1
            tmpOutlookField = myFields(buttonIndex)
            If Not IsNothing(tmpOutlookField) Then
                buttons.Item(buttonIndex).Text = tmpOutlookField.FriendlyName
                buttons.Item(buttonIndex).Tag = tmpOutlookField.MapiId
            End If
        Next
        ' The file is written only when absent, so a user's existing menu file, even an empty one,
        ' is never overwritten.
        If Not IO.File.Exists(MenuSettingsFile) Then myFields.Save(MenuSettingsFile)
    End Sub

    ' Load Button context menu
    Private Sub LoadContextMenu()
        ' Builds the full field menu from the embedded CH_Outlookfields XML. Entries whose
        ' FriendlyName is "-" become separators; every other entry becomes an item tagged with its
        ' MapiId and handled by OnChangedContactField.
        Dim sReader As New IO.StringReader(My.Resources.CH_Outlookfields)
        Dim xmlFormat As New Xml.Serialization.XmlSerializer(GetType(OutlookFields))
        Dim myFields As OutlookFields = TryCast(xmlFormat.Deserialize(sReader), OutlookFields)
        sReader.Close()
        sReader = Nothing
        Dim myField As OutlookField
        Dim MenuItem As ToolStripMenuItem
        For Each myField In myFields
            If Not IsNothing(myField) Then
                If (myField.FriendlyName = "-") Then
                    RightClickMenu.Items.Add(New ToolStripSeparator)
                Else
                    MenuItem = New ToolStripMenuItem(myField.FriendlyName, Nothing, _
                            New EventHandler(AddressOf OnChangedContactField))
                    MenuItem.Tag = myField.MapiId
                    RightClickMenu.Items.Add(MenuItem)
                End If
            End If
        Next
    End Sub

    ' Highlight Text box if in focus
    Private Sub OnMouseEnterColor(ByVal component As Object)
        ' The parameter is Object, so BackColor is late-bound and any control that has the
        ' property works here.
        component.BackColor = Color.AliceBlue
    End Sub
    Private Sub OnMouseLeaveColor(ByVal component As Object)
        component.backColor = Color.White
    End Sub

#End Region

    ''' <summary>
    ''' Buttons 1 to 5 map to the zero-based indexes 0 to 4 that OnShowContactFields uses for the
    ''' buttons and textBoxes lists.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        OnShowContactFields(0)
    End Sub

    Private Sub Button2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button2.Click
        OnShowContactFields(1)
    End Sub

    Private Sub Button3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button3.Click
        OnShowContactFields(2)
    End Sub

    Private Sub Button4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button4.Click
        OnShowContactFields(3)
    End Sub

    Private Sub Button5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button5.Click
        OnShowContactFields(4)
    End Sub

#Region "Search Handlers"

    ''' <summary>
    ''' Errors are ignored. Results are processed only while the worker is not cancelling and only
    ''' while myResultCount is still 0, so a later completion does not repopulate a view that
    ''' already holds results.
    ''' </summary>
    Public Overrides Sub SearchComplete(ByVal SearchObject As Outlook.Search)
        On Error Resume Next
        If Not Searcher.CancellationPending Then
            If myResultCount = 0 Then
                SafeProcessContact(SearchObject.Results)
            End If
        End If
    End Sub

    Public Overrides Sub SearchStopped(ByVal SearchObject As Outlook.Search)
        ' Acts only while the panel is still waiting, and shows whatever results the stopped
        ' search gathered.
        If WaitState Then
            SafeSetWaitState(False)
            SafeProcessContact(SearchObject.Results)
        End If
        Refresh()
    End Sub

    Private Sub SafeProcessContact(ByVal results As Outlook.Results)
        ' When called from the search thread, Invoke re-enters this method on the UI thread, where
        ' InvokeRequired is False. DoProcessContact therefore always touches controls on the UI
        ' thread, and the caller blocks until it finishes.
        If Me.InvokeRequired Then
            Dim tempCallBack As New SafeProcessContactCallBack(AddressOf SafeProcessContact)
            Me.Invoke(tempCallBack, New Object(0) {results})
            Return
        End If
        DoProcessContact(results)
    End Sub

#End Region

#Region "Other Handlers"

    ''' <summary>
    ''' Presses the Notes button, releases the Address button and raises the notes box. The choice
    ''' is stored by its enum name and saved at once, so it persists across sessions.
    ''' </summary>
    Private Sub Switch2NoteView()
        NoteButton.Pressed = True
        AddressButton.Pressed = False
        NotesGroupBox.BringToFront()
        My.Settings.PreferView = [Enum].GetName(GetType(PreferredView), PreferredView.Notes)
        My.Settings.Save()
    End Sub

    ''' <summary>
    ''' Mirrors Switch2NoteView for the address box, storing the Address enum name.
    ''' </summary>
    Private Sub Switch2AddressView()
        AddressButton.Pressed = True
        NoteButton.Pressed = False
        AddressGroupBox.BringToFront()
        My.Settings.PreferView = [Enum].GetName(GetType(PreferredView), PreferredView.Address)
        My.Settings.Save()
    End Sub

    Private Sub PopulateContactView(ByVal c As Outlook.ContactItem)
        ' Any failing field read moves on to the next statement, so one bad field leaves its box
        ' unchanged instead of aborting the fill.
        On Error Resume Next
        If IsNothing(c) Then
            Exit Sub
        End If
        ' After binding, every read goes through myContact, using the field name held in each
        ' button's Tag.
        myContact.OutlookContact = c
        Dim buttonIndex As Integer
        For buttonIndex = 0 To buttons.Count - 1
            textBoxes.Item(buttonIndex).Text = myContact(buttons.Item(buttonIndex).Tag)
        Next
        RichTextBoxNotes.Rtf = CStr(myContact("RTFBody"))
        ' RTF notes are preferred; plain Body is the fallback when the RTF holds no text (Rtf
        ' itself is never empty, as the box always returns at least an RTF header).
        If RichTextBoxNotes.Text = String.Empty Then
            RichTextBoxNotes.Text = CStr(myContact("Body"))
        End If
        PopulateLastSeenDate()
        ' The stored mailing-address selector is passed on as an integer to choose which address
        ' to display.
        PopulateAddress(CInt(myContact("SelectedMailingAddress")))
        ' Example: one result shows the single-contact status with no link. Three results format
        ' the duplicate message with 3 and offer the Merge link.
        If myResultCount = 1 Then
            ShowExistingContact()
            SafeSetStatus(My.Resources.CH_SContactSingleFound, ContactHandle.LinkActions.None)
        Else
            ShowExistingMultipleContacts()
            SafeSetStatus(String.Format(My.Resources.CH_SContactDuplicateFound, myResultCount), ContactHandle.LinkActions.MergeContact)
        End If
    End Sub

    Private Sub PopulateCategory(ByVal contact As Outlook.ContactItem)
        Dim mycat As String = String.Empty
        Dim categories As String
        Dim index As Integer
        Dim tempFolder As Outlook.MAPIFolder = MyOutlookInst.Session.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderContacts)
        categories = contact.Categories
        For index = 0 To categories.Length - 1
            mycat = categories(index)
            If String.IsNullOrEmpty(mycat) Then Continue For
        Next
        tempFolder = Nothing
    End Sub

    Private Sub DoProcessContact(ByRef results As Outlook.Results)
        ' Errors are ignored so the wait state is always cleared first. The result count is stored
        ' before the view is built because PopulateContactView branches on it.
        On Error Resume Next
        SafeSetWaitState(False)
        myResultCount = results.Count
        Dim c As Outlook.ContactItem = Nothing
        Select Case results.Count
            ' With no match, the first two buttons are retagged to EMail1Address and FileAs and
            ' prefilled with the sender's address and name.
            Case 0 ' No contact found
                ShowAddNewContact()
                buttons.Item(0).Tag = "EMail1Address"
                buttons.Item(0).Text = "E-mail"
                textBoxes.Item(0).text = MySenderInfo.Address
                buttons.Item(1).tag = "FileAs"
                buttons.Item(1).Text = "File As"
                textBoxes.Item(1).text = MySenderInfo.SenderName
            Case Else
                ' Outlook collections are 1-based, so Item(1) is the first match. A non-contact
                ' item gives Nothing through TryCast, which PopulateContactView ignores.
                PopulateContactView(TryCast(results.Item(1), Outlook.ContactItem))
        End Select
        ' results is ByRef, so this also clears the caller's reference.
        results = Nothing
    End Sub

    ' Clean up our objects
    Protected Overrides Sub Cleanup()
        ' Errors are ignored so the references are always dropped and the sign-off is always
        ' logged, even if the base cleanup fails.
        On Error Resume Next
        MyBase.Cleanup()
        mySearch = Nothing
        myContact = Nothing
        SafeLog("Signed off", TraceLevel.Info, 0)
    End Sub

    Private Sub OpenContact()
        Try
            ' The contact is opened in Outlook only when myContact reports it valid. Any failure
            ' is logged in full and the user sees a short warning.
            If myContact.Valid Then myContact.OutlookContact.Display()
        Catch ex As Exception
            SafeLog(ex.ToString(), TraceLevel.Error, 0)
            MessageBox.Show("Contact not found", My.Application.Info.ProductName, _
                        MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    Private Sub MergeContact()
        ' The merger dialog works over all results of the current search.
        Dim merger As New FrmContactsMerger(mySearch.Results)
        merger.ShowDialog()
        If Not merger.UserCanceled Then
            ' The count is set to 1 before repopulating so PopulateContactView takes the
            ' single-contact branch.
            myResultCount = 1
            PopulateContactView(merger.GetMergedContact)
            SafeSetStatus(My.Resources.CH_SContactDuplicateDeleted, ContactHandle.LinkActions.None)
        End If
    End Sub

#End Region

#Region "Save Delete My Contact"

    ''' <summary>
    ''' Collects the text of each box whose button is tagged with an EmailNDisplayName field, saves
    ''' the contact, then writes those names and saves a second time. The second save happens only
    ''' when such a field exists.
    ''' </summary>
    Private Sub SaveIfEmailDisplayName()
        Dim btn As Button
        Dim lKey As Integer = 0
        Dim IndexKey As Integer = 0
        Dim MapiMatch As Match = Match.Empty
        Dim myKey As String
        Dim displayNames As New Collections.Specialized.NameValueCollection
        For Each btn In buttons
            If Not IsNothing(btn) Then
                ' The match is case-insensitive and may fall anywhere in the tag, so
                ' "email2displayname" also qualifies.
                MapiMatch = Regex.Match(btn.Tag, "(Email1DisplayName|Email2DisplayName|Email3DisplayName)", RegexOptions.IgnoreCase Or RegexOptions.IgnorePatternWhitespace)
                If MapiMatch.Success Then
                    For lKey = 0 To textBoxes.Count - 1
                        ' Each text box's Tag holds the index of its button, so the pair is found
                        ' by button identity rather than by list position.
                        IndexKey = textBoxes(lKey).Tag
                        If buttons.Item(IndexKey) Is btn Then displayNames.Add(btn.Tag.ToString(), textBoxes.Item(lKey).Text)
                        ' DoEvents keeps the UI responsive but lets other queued events run in the
                        ' middle of the loop.
                        Application.DoEvents()
                    Next
                End If
            End If
            Application.DoEvents()
        Next
        SaveMyContact()
        If displayNames.Count > 0 Then
            For lKey = 0 To displayNames.Count - 1
                myKey = displayNames.GetKey(lKey)
                If Not IsNothing(myKey) Then myContact.Item(myKey) = displayNames.Item(myKey)
                Application.DoEvents()
            Next
            SaveMyContact()
        End If
    End Sub

    Private Sub SaveContact()
        ' If the e-mail check fails, button 0 is reset to Email1Address and its box is focused and
        ' turned pink. The user is told why, and nothing is saved.
        If Not myContact.ValidateEmailAddressField Then
            buttons.Item(0).Text = "Email"
            buttons.Item(0).tag = "Email1Address"
            textBoxes(0).Focus()
            textBoxes(0).BackColor = Color.Pink
            MessageBox.Show(My.Resources.CH_WContactEmailAddressRequired, My.Application.Info.ProductName, _
                                            MessageBoxButtons.OK, MessageBoxIcon.Information)
            SafeSetStatus(My.Resources.CH_WContactEmailAddressRequired, ContactHandle.LinkActions.None)
            Exit Sub
        End If
        Application.DoEvents()
        ' A search with no match whose contact was never saved goes to AddNewContact to choose a
        ' folder. Every other contact is saved where it already lives.
        If (myResultCount = 0) AndAlso Not myContact.OutlookContact.Saved() Then
            AddNewContact()
        Else
            SaveIfEmailDisplayName()
            If (SaveMyContact()) Then
                SafeSetStatus(My.Resources.CH_ContactSaved, ContactHandle.LinkActions.None)
                ContactButton.Enabled = True
                SaveButton.Enabled = True
                DeleteButton.Enabled = True
            Else
                ' A failed in-place save is only logged, at Verbose level, with no message to the
                ' user.
                SafeLog(myContact.LastError, TraceLevel.Verbose, 0)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Gives the same preparation as SaveMyContact, then saves into the folder named by a path
    ''' string. The search key is the SMTP address when the sender has one, otherwise the sender
    ''' name. Notes go to RTFBody unless Rtf is empty, in which case plain Body is used.
    ''' </summary>
    Private Function SaveMyContact2(ByVal folder As String) As Boolean
        If MySenderInfo.HasSmtpAddress Then
            myContact.SearchKey = MySenderInfo.Address
        Else
            myContact.SearchKey = MySenderInfo.SenderName
        End If
        If RichTextBoxNotes.Rtf = String.Empty Then
            myContact("Body") = RichTextBoxNotes.Text
        Else
            myContact("RTFBody") = RichTextBoxNotes.Rtf
        End If
        Return myContact.Save2(folder)
    End Function

    ''' <summary>
    ''' Overload of the path version that takes the MAPIFolder object itself; the three save methods
    ''' must be kept in step.
    ''' </summary>
    Private Function SaveMyContact2(ByVal folder As Outlook.MAPIFolder) As Boolean
        If MySenderInfo.HasSmtpAddress Then
            myContact.SearchKey = MySenderInfo.Address
        Else
            myContact.SearchKey = MySenderInfo.SenderName
        End If
        If RichTextBoxNotes.Rtf = String.Empty Then
            myContact("Body") = RichTextBoxNotes.Text
        Else
            myContact("RTFBody") = RichTextBoxNotes.Rtf
        End If
        Return myContact.Save2(folder)
    End Function

    ''' <summary>
    ''' Saves the contact in its current location with the same search key and notes preparation as
    ''' the folder overloads.
    ''' </summary>
    Private Function SaveMyContact() As Boolean
        If MySenderInfo.HasSmtpAddress Then
            myContact.SearchKey = MySenderInfo.Address
        Else
            myContact.SearchKey = MySenderInfo.SenderName
        End If
        If RichTextBoxNotes.Rtf = String.Empty Then
            myContact("Body") = RichTextBoxNotes.Text
        Else
            myContact("RTFBody") = RichTextBoxNotes.Rtf
        End If
        Return myContact.Save()
    End Function

    Private Sub DeleteContact()
        ' Static, so the position keeps its value across calls for the life of the panel. Outlook's
        ' Results drops a deleted item, so the next result moves up to this position.
        Static Position As Integer = 1
        ' Nothing is deleted unless the user answers Yes.
        Dim vRes As DialogResult = MessageBox.Show("Are you sure you want to delete this contact?", My.Application.Info.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        Dim buttonIndex As Integer
        If vRes = DialogResult.Yes Then
            myContact.Delete()
            myResultCount -= 1
            MessageBox.Show("Contact has been deleted", My.Application.Info.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            ' When matches remain, the view moves to the result now at Position. Example: with 3
            ' results, deleting the one at position 1 leaves 2, and the former second result is
            ' shown.
            If myResultCount > 0 Then
                PopulateContactView(TryCast(mySearch.Results.Item(Position), Outlook.ContactItem))
            Else
                SaveButton.Enabled = True
                MergeButton.Enabled = False
                ContactButton.Enabled = False
                SafeSetStatus(My.Resources.CH_SContactDeleted, ContactHandle.LinkActions.AddContact)
                ' With no matches left, a fresh unsaved contact item takes over. The next
                ' SaveContact then sees a count of 0 and an unsaved item and goes through
                ' AddNewContact.
                myContact.OutlookContact = CType(MyOutlookInst.CreateItem(Outlook.OlItemType.olContactItem), Outlook.ContactItem)
                For buttonIndex = 0 To buttons.Count - 1
                    textBoxes.Item(buttonIndex).Text = String.Empty
                    Application.DoEvents()
                Next
                PopulateAddress(Outlook.OlMailingAddress.olNone)
                RichTextBoxNotes.Text = String.Empty
                ' Both Text and Rtf are cleared so neither form of the old notes remains.
                RichTextBoxNotes.Rtf = String.Empty
            End If
        Else
            DeleteButton.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Picks a folder for a new contact. With no stored folder, the SaveContact dialog asks for
    ''' one; on cancel, the user may accept the default Contacts folder or abort with No. With a
    ''' stored path, the contact is saved there directly.
    ''' </summary>
    Private Sub AddNewContact()
        Dim defaultContact As Outlook.MAPIFolder = MyOutlookInst.Session.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderContacts)
        ' This is the path string of the default Contacts folder, shown in the prompt and stored
        ' as the fallback target.
        Dim folderPath As String = OutlookHandle.OutlookCommon.GetFullPath(defaultContact)
        Dim oResult As DialogResult
        Dim hasSaved As Boolean = False
        Try
            PopulateLastSeenDate()
            If My.Settings.ContactSave2Folder = String.Empty Then
                Dim myForm As New SaveContact(MyOutlookInst)
                If myForm.ShowDialog() = DialogResult.OK Then
                    hasSaved = SaveMyContact2(myForm.SelectedContactFolder)
                Else
                    If Not hasSaved Then
                        Dim question As String = String.Format(My.Resources.CH_QContactPickDefaultContactFolder, folderPath)
                        ' The resource text holds literal "\n" sequences, which are replaced here
                        ' with real line breaks.
                        question = question.Replace("\n", Environment.NewLine)
                        oResult = MessageBox.Show(question, My.Application.Info.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        If oResult = Windows.Forms.DialogResult.No Then Exit Sub
                    End If
                End If
            Else
                hasSaved = SaveMyContact2(My.Settings.ContactSave2Folder)
            End If
            ' If no folder save happened, the contact is saved in place and the default folder
            ' path is stored. Later new contacts then go straight to that path without the dialog.
            If Not hasSaved Then
                hasSaved = SaveMyContact()
                My.Settings.ContactSave2Folder = folderPath
                My.Settings.Save()
            End If
            Application.DoEvents()
            If hasSaved Then
                ' A successful save also runs the display-name pass, which saves the contact
                ' again.
                SaveIfEmailDisplayName()
                SafeSetStatus(My.Resources.CH_ContactSaved, ContactHandle.LinkActions.None)
                ShowExistingContact()
            Else
                MessageBox.Show("Encountered error: unable to save contact", My.Application.Info.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                SafeSetStatus("Error Creating New Contact!", ContactHandle.LinkActions.None)
            End If
        Catch ex As Exception
            ' Failures are logged twice, with the contact's own last error and the full exception,
            ' but the user sees no message.
            SafeLog(myContact.LastError, TraceLevel.Error, 0)
            SafeLog(ex.ToString(), TraceLevel.Error, 0)
        Finally
            If Not IsNothing(defaultContact) Then defaultContact = Nothing
        End Try
    End Sub

#End Region

End Class
