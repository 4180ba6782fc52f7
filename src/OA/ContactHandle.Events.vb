' Event handlers for a panel that shows and edits an Outlook contact next to the mail item open in
' the inspector. Edits are written into the wrapped contact (myContact.Item) as soon as a control
' changes, and the status link then offers to save, add or merge. One set of address boxes is
' reused for business, home, other and mailing addresses, with each box's Tag holding the Outlook
' property name it edits. Detail text boxes use their Tag as an index into the parallel buttons
' and textBoxes lists, where the button's Tag holds the property name, and date-typed fields swap
' in a shared date picker whose Tag holds the active index, or -1 when none is active. The
' text-box context menu acts on whichever control is stored in its Tag.
Option Explicit On
Imports System.ComponentModel
Imports System.Text.RegularExpressions
Imports System.Text
Imports System.Drawing.Imaging
Imports Interop.Outlook
Imports Outlook = Interop.Outlook

Imports ObroVik.OL

Partial Friend Class ContactHandle
    Inherits PanelHandle

    ''' <summary>
    ''' Stored in ContactStatus.Tag to choose what a click on the status link does; None (0)
    ''' triggers nothing in ContactStatus_Click.
    ''' </summary>
    Public Enum LinkActions
        None = 0
        AddContact
        SaveContact
        MergeContact
    End Enum

    Public Enum PreferredView
        Notes
        Address
    End Enum

    Private Delegate Sub SafeProcessContactCallBack(ByVal results As Outlook.Results)

#Region "Status Bar"

    ''' <summary>
    ''' Carries the status text together with the LinkActions value that a later click on the status
    ''' link will run.
    ''' </summary>
    Private Delegate Sub SafeSetStatusCallBack(ByVal [text] As String, ByVal urlAction As LinkActions)
    Private Delegate Sub SafeSetWaitStateCallBack(ByVal [enable] As Boolean)
#End Region

#Region "Save Contact"

    ''' <summary>
    ''' Moves the contact into the configured contacts folder and returns that folder's path, or the
    ''' default Contacts folder's path when no folder ID can be resolved. If an exception is thrown,
    ''' it is logged and whatever path was assigned before the failure is returned, which may be the
    ''' empty string.
    ''' </summary>
    Private Function SaveContact2Folder(ByVal contact As Outlook.ContactItem) As String
        Dim newContact As Outlook.ContactItem = Nothing
        Dim MAPIFolder As Outlook.MAPIFolder = Nothing
        Dim ID As String = String.Empty
        Dim storeID As String = String.Empty
        Dim folderPath As String = String.Empty

        Try
            ' The setting is read again after the modal dialog returns, so any value the dialog
            ' stores is used in this same call.
            If My.Settings.ContactSave2Folder = String.Empty Then
                Dim frmChooseFolder As New SaveContact(MyOutlookInst)
                frmChooseFolder.ShowDialog()
            End If
            OutlookHandle.OutlookCommon.GetFolderEntryId(My.Settings.ContactSave2Folder, ID, storeID)
            If Not IsNothing(ID) AndAlso ID.Length > 0 Then
                MAPIFolder = MyOutlookInst.Session.GetFolderFromID(ID, storeID) 'Changing from GetDefaultFolder to GetFolderFromID
                folderPath = My.Settings.ContactSave2Folder
            Else
                MAPIFolder = MyOutlookInst.Session.GetDefaultFolder(OlDefaultFolders.olFolderContacts)
                folderPath = OutlookHandle.OutlookCommon.GetFullPath(MAPIFolder)
            End If
            ' The item is saved and closed before Move, so the copy placed in the target folder
            ' carries the current edits.
            contact.Close(OlInspectorClose.olSave)
            If Not IsNothing(MAPIFolder) Then
                ' Move returns the item in its new location, and that item replaces
                ' myContact.OutlookContact so later edits reach it; if the cast fails, the old
                ' reference is kept.
                newContact = TryCast(contact.Move(MAPIFolder), Outlook.ContactItem)
                If Not IsNothing(newContact) Then
                    myContact.OutlookContact = newContact
                End If
            End If
        Catch ex As Exception
            SafeLog(ex.ToString, TraceLevel.Error, 0)
        Finally
            If Not IsNothing(MAPIFolder) Then
                MAPIFolder = Nothing
            End If

            If Not IsNothing(newContact) Then
                newContact = Nothing
            End If
        End Try

        Return folderPath
    End Function
#End Region

    ''' <summary>
    ''' Rebuilds the menu each time it opens, with the most recently used entries loaded first. If
    ''' the MRU setting is Nothing, the menu keeps whatever items it already had.
    ''' </summary>
    Private Sub RightClickMenu_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles RightClickMenu.Opening
        Dim mruList As Collections.Queue = My.Settings.ContactMostRecentlyUsedList
        If Not IsNothing(mruList) Then
            RightClickMenu.Items.Clear()

            'Load the most recently selected first
            LoadMostRecentlyUsedList()
            LoadContextMenu()
        End If
    End Sub

    Private Sub ContactStatus_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ContactStatus.Click
        If ContactStatus.IsLink Then
            ' The Tag must hold a boxed LinkActions value; None falls through the Select and does
            ' nothing.
            Select Case DirectCast(ContactStatus.Tag, LinkActions)
                Case LinkActions.MergeContact
                    MergeContact()
                Case LinkActions.AddContact
                    AddNewContact()
                Case LinkActions.SaveContact
                    SaveContact()
            End Select
        End If
    End Sub

#Region "Form Control"

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        OnShowContactFields(ContactFields.cfHome)
    End Sub

    Private Sub AddressButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddressButton.Click
        Switch2AddressView()
    End Sub

    Private Sub NoteButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NoteButton.Click
        Switch2NoteView()
    End Sub

    Private Sub ContactButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ContactButton.Click
        OpenContact()
    End Sub

    Private Sub SaveButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveButton.Click
        SaveContact()
    End Sub

    Private Sub DeleteButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteButton.Click
        ' Disabled before the delete runs, so a second click cannot start another delete on the
        ' same contact.
        DeleteButton.Enabled = False
        DeleteContact()
    End Sub

    ''' <summary>
    ''' Has no Handles clause, so it runs only if it is attached with AddHandler.
    ''' </summary>
    Private Sub AddButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        AddNewContact()
    End Sub

    Private Sub MergeButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MergeButton.Click
        MergeContact()
    End Sub

    Private Sub AddressGroupBox_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles AddressGroupBox.DoubleClick
        Switch2AddressView()
    End Sub

    Private Sub NotesGroupBox_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles NotesGroupBox.DoubleClick
        Switch2NoteView()
    End Sub

    ' Write the address fields of the given type back to the contact
    Private Sub SaveAddress(ByVal addressType As Outlook.OlMailingAddress)
        ' Copies the shared street, city, state, zip and country controls into the property family
        ' for addressType; olNone maps to the Mailing* properties.
        If IsNothing(myContact) Then Exit Sub

        Select Case addressType
            Case Outlook.OlMailingAddress.olBusiness
                myContact.Item("BusinessAddressStreet") = StreetTextBox.Text
                myContact.Item("BusinessAddressCity") = CityTextBox.Text
                myContact.Item("BusinessAddressState") = StateTextBox.Text
                myContact.Item("BusinessAddressPostalCode") = ZipTextBox.Text
                myContact.Item("BusinessAddressCountry") = CountryComboBox.Text

            Case Outlook.OlMailingAddress.olHome
                myContact.Item("HomeAddressStreet") = StreetTextBox.Text
                myContact.Item("HomeAddressCity") = CityTextBox.Text
                myContact.Item("HomeAddressState") = StateTextBox.Text
                myContact.Item("HomeAddressPostalCode") = ZipTextBox.Text
                myContact.Item("HomeAddressCountry") = CountryComboBox.Text

            Case Outlook.OlMailingAddress.olOther
                myContact.Item("OtherAddressStreet") = StreetTextBox.Text
                myContact.Item("OtherAddressCity") = CityTextBox.Text
                myContact.Item("OtherAddressState") = StateTextBox.Text
                myContact.Item("OtherAddressPostalCode") = ZipTextBox.Text
                myContact.Item("OtherAddressCountry") = CountryComboBox.Text

            Case Outlook.OlMailingAddress.olNone
                myContact.Item("MailingAddressStreet") = StreetTextBox.Text
                myContact.Item("MailingAddressCity") = CityTextBox.Text
                myContact.Item("MailingAddressState") = StateTextBox.Text
                myContact.Item("MailingAddressPostalCode") = ZipTextBox.Text
                myContact.Item("MailingAddressCountry") = CountryComboBox.Text

        End Select
    End Sub

    Private Sub PopulateAddress(ByVal addressType As Outlook.OlMailingAddress)
        ' olNone is shown as the business address, so the group box never displays a "none" type
        ' from here.
        If addressType = Outlook.OlMailingAddress.olNone Then
            addressType = Outlook.OlMailingAddress.olBusiness
        End If
        ' Records the shown type for MailingAddressCheckBox_CheckedChanged, which reads it back
        ' from this Tag.
        AddressGroupBox.Tag = addressType

        ' The checkbox is ticked only when the shown type is the contact's selected mailing
        ' address. Setting Checked raises CheckedChanged, which only writes the value that is
        ' already stored in both branches.
        If addressType = myContact.Item("SelectedMailingAddress") Then
            MailingAddressCheckBox.Checked = True
        Else
            MailingAddressCheckBox.Checked = False
        End If
        'This should preserve the current selection!!!
        Dim selection As Outlook.OlMailingAddress = CType(myContact.Item("SelectedMailingAddress"), Outlook.OlMailingAddress)

        Select Case addressType
            Case Outlook.OlMailingAddress.olBusiness
                AddressGroupBox.Text = My.Resources.CH_BusinessAddress
                ' Each Tag is set before its Text, so a TextChanged handler that reads sender.Tag,
                ' such as AddressDetails_TextChanged, writes the loaded value to the new type's
                ' property and not the previous type's.
                StreetTextBox.Tag = "BusinessAddressStreet"
                StreetTextBox.Text = myContact.Item("BusinessAddressStreet")

                CityTextBox.Tag = "BusinessAddressCity"
                CityTextBox.Text = myContact.Item("BusinessAddressCity")

                StateTextBox.Tag = "BusinessAddressState"
                StateTextBox.Text = myContact.Item("BusinessAddressState")

                ZipTextBox.Tag = "BusinessAddressPostalCode"
                ZipTextBox.Text = myContact.Item("BusinessAddressPostalCode")

                CountryComboBox.Tag = "BusinessAddressCountry"
                CountryComboBox.Text = myContact.Item("BusinessAddressCountry")

            Case Outlook.OlMailingAddress.olHome
                AddressGroupBox.Text = My.Resources.CH_HomeAddress
                StreetTextBox.Tag = "HomeAddressStreet"
                StreetTextBox.Text = myContact.Item("HomeAddressStreet")

                CityTextBox.Tag = "HomeAddressCity"
                CityTextBox.Text = myContact.Item("HomeAddressCity")

                StateTextBox.Tag = "HomeAddressState"
                StateTextBox.Text = myContact.Item("HomeAddressState")

                ZipTextBox.Tag = "HomeAddressPostalCode"
                ZipTextBox.Text = myContact.Item("HomeAddressPostalCode")

                CountryComboBox.Tag = "HomeAddressCountry"
                CountryComboBox.Text = myContact.Item("HomeAddressCountry")

            Case Outlook.OlMailingAddress.olNone
                AddressGroupBox.Text = My.Resources.CH_MailingAddress
                StreetTextBox.Tag = "MailingAddressStreet"
                StreetTextBox.Text = myContact.Item("MailingAddressStreet")

                CityTextBox.Tag = "MailingAddressCity"
                CityTextBox.Text = myContact.Item("MailingAddressCity")

                StateTextBox.Tag = "MailingAddressState"
                StateTextBox.Text = myContact.Item("MailingAddressState")

                ZipTextBox.Tag = "MailingAddressPostalCode"
                ZipTextBox.Text = myContact.Item("MailingAddressPostalCode")

                CountryComboBox.Tag = "MailingAddressCountry"
                CountryComboBox.Text = myContact.Item("MailingAddressCountry")

            Case Outlook.OlMailingAddress.olOther
                AddressGroupBox.Text = My.Resources.CH_OtherAddress
                StreetTextBox.Tag = "OtherAddressStreet"
                StreetTextBox.Text = myContact.Item("OtherAddressStreet")

                CityTextBox.Tag = "OtherAddressCity"
                CityTextBox.Text = myContact.Item("OtherAddressCity")

                StateTextBox.Tag = "OtherAddressState"
                StateTextBox.Text = myContact.Item("OtherAddressState")

                ZipTextBox.Tag = "OtherAddressPostalCode"
                ZipTextBox.Text = myContact.Item("OtherAddressPostalCode")

                CountryComboBox.Tag = "OtherAddressCountry"
                CountryComboBox.Text = myContact.Item("OtherAddressCountry")
        End Select
        myContact.Item("SelectedMailingAddress") = selection
    End Sub

    ''' <summary>
    ''' Stores the picker value as the contact's last-contacted date; it does nothing when there is
    ''' no contact or no Outlook item, and failures are logged.
    ''' </summary>
    Private Sub SaveLastSeenDate()
        If IsNothing(myContact) Then Exit Sub
        If IsNothing(myContact.OutlookContact) Then Exit Sub

        Try
            myContact.LastContacted = LastSeenDateTimePicker.Value
        Catch ex As Exception
            SafeLog(ex.ToString, TraceLevel.Error, 0)
        End Try
    End Sub

    'This should fill the date picker values
    Private Sub PopulateLastSeenDate()
        ' Chooses the date to show. With no stored date, it uses the current mail's SentOn when
        ' auto-detect is on, and today otherwise. With a stored date and auto-detect on, the later
        ' of SentOn and the stored date wins: a mail sent after the stored date shows the mail's
        ' time. Otherwise the stored date is shown.
        If IsNothing(myContact) Then Exit Sub
        If IsNothing(myContact.OutlookContact) Then Exit Sub

        Dim myMailItem As Outlook.MailItem = CType(MyOutlookInspector.CurrentItem, Outlook.MailItem)

        Try
            Dim lastContacted As Date
            Try
                lastContacted = myContact.LastContacted
                ' A Date compared with Nothing tests for the type's default value, which here
                ' means no last-contacted date was stored.
                If lastContacted = Nothing Then
                    If My.Settings.ContactAutoDetectLastSeen Then
                        LastSeenDateTimePicker.Value = myMailItem.SentOn
                    Else
                        LastSeenDateTimePicker.Value = Date.Today
                    End If
                    Return
                End If

                If My.Settings.ContactAutoDetectLastSeen Then
                    If myMailItem.SentOn.Ticks > lastContacted.Ticks Then
                        LastSeenDateTimePicker.Value = myMailItem.SentOn
                        Return
                    End If
                End If
                LastSeenDateTimePicker.Value = lastContacted
            Catch ex As Exception
                SafeLog(ex.ToString, TraceLevel.Error, 0)
            End Try
        Finally
            If Not IsNothing(myMailItem) Then myMailItem = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' This also fires when PopulateLastSeenDate sets the value in code, so the displayed date is
    ''' written back to the contact straight away.
    ''' </summary>
    Private Sub LastSeenDateTimePicker_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LastSeenDateTimePicker.ValueChanged
        SaveLastSeenDate()
    End Sub

#End Region

#Region "Address"

    ''' <summary>
    ''' Any failure, for example when no contact is loaded, is logged instead of being raised to the
    ''' form.
    ''' </summary>
    Private Sub HomeAddressLinkLabel_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles HomeAddressLinkLabel.LinkClicked
        Try
            PopulateAddress(Outlook.OlMailingAddress.olHome)
        Catch ex As Exception
            SafeLog(ex.ToString, TraceLevel.Error, 0)
        End Try
    End Sub

    Private Sub BusinessAddressLinkLabel_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles BusinessAddressLinkLabel.LinkClicked
        Try
            PopulateAddress(Outlook.OlMailingAddress.olBusiness)
        Catch ex As Exception
            SafeLog(ex.ToString, TraceLevel.Error, 0)
        End Try
    End Sub

    Private Sub OtherAddressLinkLabel_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles OtherAddressLinkLabel.LinkClicked
        Try
            PopulateAddress(Outlook.OlMailingAddress.olOther)
        Catch ex As Exception
            SafeLog(ex.ToString, TraceLevel.Error, 0)
        End Try
    End Sub

    ''' <summary>
    ''' Marks the contact as changed with a Save link before anything is written, so the link
    ''' appears even if the write fails. The box's Tag indexes buttons, and that button's Tag is the
    ''' property name. Date properties change only when the trimmed text parses, so a half-typed
    ''' date keeps the old value; other text is stored trimmed, so " 12 Main " becomes "12 Main".
    ''' </summary>
    Private Sub TextBox_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        SafeSetStatus(My.Resources.CH_SContactChanged, LinkActions.SaveContact)
        Dim tb As TextBox = TryCast(sender, TextBox)
        Try
            If IsNothing(tb) Then Exit Sub
            Dim dt As Date
            Dim index As Integer = DirectCast(tb.Tag, Integer)
            If index >= 0 And index < buttons.Count Then
                Dim outlookPropertyName As String = buttons(index).Tag 'get the appropriate outlook property name
                If myContact.IsDateType(outlookPropertyName) Then
                    If Date.TryParse(Trim(tb.Text), dt) Then
                        myContact.Item(outlookPropertyName) = dt
                    End If
                Else
                    myContact.Item(outlookPropertyName) = Trim(tb.Text)
                End If
            End If
        Catch ex As Exception
            SafeLog(ex.ToString, TraceLevel.Error, 0)
        End Try
    End Sub

    'On Ctrl+V set the textbox.Text to the clipboard text
    Private Sub TextBox_Paste(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Dim doit As Boolean = False
        ' KeyData must equal exactly Control+V, so Ctrl+Shift+V does not match. The second case
        ' changes nothing.
        Select Case e.KeyData
            Case Keys.Control Or Keys.V
                doit = True
                Exit Select
            Case Keys.Insert Or Keys.Shift Or Keys.Back Or Keys.Space Or Keys.LButton Or Keys.MButton
                Exit Select
        End Select
        If doit Then
            ' Replaces the whole text with the clipboard text instead of inserting it at the
            ' caret; the call on sender is late-bound.
            sender.Text = My.Computer.Clipboard.GetText()
        End If
    End Sub

    Private Sub RichTextBoxNotes_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RichTextBoxNotes.KeyDown
        Dim myFormat As DataFormats.Format = DataFormats.GetFormat(DataFormats.Text)
        ' The equals sign binds tighter than And, so this tests Control together with (KeyCode =
        ' V). Pasting happens only when plain text is available.
        If (e.Control And e.KeyCode = Keys.V) AndAlso Me.RichTextBoxNotes.CanPaste(myFormat) Then
            RichTextBoxNotes.Paste()
            ' Handled, so the box's own Ctrl+V does not paste the text a second time.
            e.Handled = True
        End If
    End Sub

    Private Sub RichTextBoxNotes_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkClickedEventArgs) Handles RichTextBoxNotes.LinkClicked
        'Open URL in Browser
        On Error Resume Next
        System.Diagnostics.Process.Start(e.LinkText)
    End Sub

    ' save the body
    Private Sub RichTextBoxNotes_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RichTextBoxNotes.TextChanged
        ' Failures, for example with no contact loaded, are skipped silently. Only the status text
        ' changes here; ContactStatus.Tag, and so the link action, is left as it was.
        On Error Resume Next
        ContactStatus.Text = My.Resources.CH_SContactChanged
        ' RTF is preferred, so formatting survives in RTFBody; plain Body is written only when Rtf
        ' is empty.
        If Me.RichTextBoxNotes.Rtf <> String.Empty Then
            Me.myContact.Item("RTFBody") = Trim(Me.RichTextBoxNotes.Rtf)
        Else
            Me.myContact.Item("Body") = Trim(Me.RichTextBoxNotes.Text)
        End If
    End Sub

    ''' <summary>
    ''' Has no Handles clause. It writes to the property named by the sender's Tag, which
    ''' PopulateAddress sets, and skips senders whose Tag is empty or not a string.
    ''' </summary>
    Private Sub AddressDetails_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim text2Update As String = TryCast(sender.Tag, String)
        If Not IsNothing(text2Update) AndAlso text2Update.Length > 0 Then
            myContact.Item(text2Update) = sender.Text
        End If

    End Sub

#End Region

#Region "MailingAddress Checkbox"

    ' Click event of the mailing address checkbox
    Private Sub MailingAddressCheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MailingAddressCheckBox.CheckedChanged
        'Sets it to the same as the current address type
        Dim currentAddressType As Outlook.OlMailingAddress = CType(AddressGroupBox.Tag, Outlook.OlMailingAddress)
        ' AddressGroupBox.Tag holds the shown type, set in PopulateAddress; ticking the box makes
        ' that type the mailing address.
        If MailingAddressCheckBox.Checked Then
            myContact.Item("SelectedMailingAddress") = currentAddressType
        Else
            'We need to check if the selected address type is the same
            If currentAddressType = myContact.Item("SelectedMailingAddress") Then
                myContact.Item("SelectedMailingAddress") = Outlook.OlMailingAddress.olNone
            End If
        End If
    End Sub

#End Region

#Region "Button Layer"

    ''' <summary>
    ''' Ends date editing for the field whose index is in myDatePicker.Tag: it copies the picker's
    ''' text into the text box and its Date value into the property, then shows the box again. An
    ''' index of -1 or out of range changes nothing.
    ''' </summary>
    Private Sub HideDateTimeControlAtButton()
        Dim index As Integer
        Dim key As String = String.Empty
        index = DirectCast(myDatePicker.Tag, Integer)
        Try
            ' Reset before the swap, so the picker counts as inactive even if a later step throws.
            myDatePicker.Tag = -1

            If index >= 0 And index < buttons.Count Then
                textBoxes(index).Text = myDatePicker.Text
                key = CType(buttons(index).Tag, String)
                myContact.Item(key) = myDatePicker.Value
                textBoxes(index).Visible = True
                textBoxes(index).Enabled = True
                myDatePicker.Visible = False
                myDatePicker.Enabled = False
            End If

        Catch ex As Exception
            SafeLog(ex.ToString, TraceLevel.Error, 0)
        End Try
    End Sub

    ''' <summary>
    ''' Stores the box in the context menu's Tag so the Copy, Cut and Paste items act on it, then
    ''' highlights it. Date-typed fields bring up the date picker over the box.
    ''' </summary>
    Private Sub TextBox_GotFocus(ByVal sender As Object, ByVal e As EventArgs)
        Dim index As Integer
        Dim key As String = String.Empty
        Try
            index = DirectCast(sender.Tag, Integer)
            TextBoxContextMenuStrip.Tag = sender
            OnMouseEnterColor(sender)
            If index >= 0 And index < buttons.Count Then
                key = DirectCast(buttons(index).Tag, String)
                If myContact.IsDateType(key) Then
                    ShowDateTimeControlAtButton(index)
                End If
            End If
        Catch ex As Exception
            SafeLog(ex.ToString, TraceLevel.Error, 0)
        End Try
    End Sub

    Private Sub TextBox_LostFocus(ByVal sender As Object, ByVal e As EventArgs)
        Dim index As Integer
        Dim key As String = String.Empty
        Dim tBox As TextBox
        Try
            tBox = CType(sender, TextBox)
            index = DirectCast(tBox.Tag, Integer)
            If index >= 0 Or index < buttons.Count Then
                ' The untrimmed text is written under the property name from the matching button's
                ' Tag, and the highlight colour is then restored.
                key = buttons(index).Tag
                myContact.Item(key) = tBox.Text
            End If
            OnMouseLeaveColor(sender)

        Catch ex As Exception
            SafeLog(ex.ToString, TraceLevel.Error, 0)
        End Try
    End Sub

    ''' <summary>
    ''' Enter and Leave forward to the focus handlers, so either event path gives the same
    ''' behaviour.
    ''' </summary>
    Private Sub TextBox_Enter(ByVal sender As Object, ByVal e As System.EventArgs)
        TextBox_GotFocus(sender, e)
    End Sub

    Private Sub TextBox_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        TextBox_LostFocus(sender, e)
    End Sub

    Private Sub myDatePicker_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles myDatePicker.Leave
        ' The index is read before HideDateTimeControlAtButton resets the Tag to -1; it restores
        ' the colour of the text box the picker covered.
        Dim index As Integer = DirectCast(myDatePicker.Tag, Integer)
        If index >= 0 And index < buttons.Count Then
            OnMouseLeaveColor(textBoxes(index))
        End If
        HideDateTimeControlAtButton()
    End Sub

#End Region

#Region "Custom ContextMenu"

    ''' <summary>
    ''' The notes menu items work on RichTextBoxNotes directly; paste only runs when plain text is
    ''' on the clipboard.
    ''' </summary>
    Private Sub PasteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PasteToolStripMenuItem.Click
        Dim myFormat As DataFormats.Format = DataFormats.GetFormat(DataFormats.Text)
        If Me.RichTextBoxNotes.CanPaste(myFormat) Then
            RichTextBoxNotes.Paste()
        End If
    End Sub

    Private Sub TextBoxPasteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxPasteToolStripMenuItem.Click
        Dim o As Object = TextBoxContextMenuStrip.Tag
        If Not IsNothing(o) Then
            ' Late-bound call on the stored box; TextBoxBase.Paste(String) replaces the current
            ' selection with the clipboard text.
            o.Paste(My.Computer.Clipboard.GetText)
        End If
    End Sub

    ''' <summary>
    ''' Has no Handles clause; when attached, it makes the address box the target of the text-box
    ''' menu items.
    ''' </summary>
    Private Sub AddressBox_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs)
        TextBoxContextMenuStrip.Tag = sender
    End Sub

    Private Sub CopyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyToolStripMenuItem.Click
        RichTextBoxNotes.Copy()
    End Sub

    Private Sub TextBoxCopyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxCopyToolStripMenuItem.Click
        Dim o As Object = TextBoxContextMenuStrip.Tag
        If Not IsNothing(o) Then
            o.Copy()
        End If
    End Sub

    Private Sub CutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CutToolStripMenuItem.Click
        RichTextBoxNotes.Cut()
    End Sub

    Private Sub TextBoxCutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxCutToolStripMenuItem.Click
        Dim o As Object = TextBoxContextMenuStrip.Tag
        If Not IsNothing(o) Then
            o.Cut()
        End If
    End Sub

    Private Sub GoToURLToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GoToURLToolStripMenuItem.Click
        ' The URL was stored in this Tag when the menu opened. It is checked against
        ' RegExUrlPattern again before it is passed to iexplore as an argument.
        Dim urlText As String = DirectCast(GoToURLToolStripMenuItem.Tag, String)
        If System.Text.RegularExpressions.Regex.IsMatch(urlText, My.Settings.RegExUrlPattern) Then
            Process.Start("iexplore", urlText)
        End If
    End Sub

    Private Sub TextBoxContextMenuStrip_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TextBoxContextMenuStrip.Opening
        ' The menu works on the box it was opened on, which need not be the focused one.
        If Not IsNothing(TextBoxContextMenuStrip.SourceControl) Then TextBoxContextMenuStrip.Tag = TextBoxContextMenuStrip.SourceControl
        Dim o As Object = TextBoxContextMenuStrip.Tag
        'Enable the URL item when the text is a link
        If Not IsNothing(o) AndAlso System.Text.RegularExpressions.Regex.IsMatch(CStr(o.Text), My.Settings.RegExUrlPattern) Then
            GoToURLToolStripMenuItem.Tag = o.Text
            GoToURLToolStripMenuItem.Enabled = True
        Else
            GoToURLToolStripMenuItem.Enabled = False
        End If
    End Sub


#End Region

End Class
