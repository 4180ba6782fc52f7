Imports Outlook = Interop.Outlook
Imports OA
Imports Res = OA.My.Resources.Resources

''' <summary>
''' The associated contact panel and the contacts merger as the add-in shows them: OA.AddinModule joined to
''' the Outlook stand-in, a mail's inspector opened and the Contacts section of the docked SideShowForm read once its
''' search is handled. Dan Dup has three contacts: two in Contacts, the third in Clients without a company.
''' </summary>
Public Class ContactHandleTests
    Inherits AddinDomainTests

    ''' <summary>
    ''' The base constructor writes this XML to mailbox.xml in the temp folder. Mail N's sender has
    ''' no contact and mail A's sender has one (CA). Mail D's sender has C1 and C2 in Contacts and
    ''' C3 in Clients. Only C1 has a job title, a mobile number and an attachment, and only C3 has a
    ''' business phone.
    ''' </summary>
    Public Sub New()
        MyBase.New("<mailbox><folder name=""Mailbox""><folder name=""Inbox"" default=""Inbox"">" & _
            Mail("N", "Nora New", "nora@example.com") & Mail("A", "Ann Lee", "ann.lee@example.com") & Mail("D", "Dan Dup", "dan@example.com") & _
            "</folder><folder name=""Sent Mail"" default=""SentMail""/><folder name=""Deleted Items"" default=""DeletedItems""/>" & _
            "<folder name=""Contacts"" default=""Contacts"" type=""olContactItem"">" & _
            "<item id=""CA"" class=""IPM.Contact""><FullName>Ann Lee</FullName><Email1Address>ann.lee@example.com</Email1Address>" & _
            "<CompanyName>Example Ltd</CompanyName><WebPage>http://ann.example.com</WebPage><Body>Likes tea.</Body></item>" & _
            Dan("C1", "<CompanyName>Dup Ltd</CompanyName><JobTitle>Sales</JobTitle><MobileTelephoneNumber>111</MobileTelephoneNumber><Body>Met at the fair.</Body><attachment name=""fair.txt"">Zg==</attachment>") & _
            Dan("C2", "<CompanyName>Dup &amp; Co</CompanyName><Body>Prefers calls.</Body>") & _
            "</folder><folder name=""Clients"" type=""olContactItem"">" & Dan("C3", "<BusinessTelephoneNumber>333</BusinessTelephoneNumber><Body>Old notes.</Body>") & _
            "</folder></folder></mailbox>")
    End Sub

    ''' <summary>
    ''' Each mail is a sent SMTP item from the sender whose contact is looked up, and all of them
    ''' share one SentOn value, which the single-contact test expects in the Last Seen picker.
    ''' </summary>
    Private Shared Function Mail(ByVal id As String, ByVal name As String, ByVal address As String) As String
        Return String.Format("<item id=""{0}"" class=""IPM.Note""><Subject>Hi</Subject><SenderName>{1}</SenderName><SenderEmailAddress>{2}</SenderEmailAddress>" & _
            "<SenderEmailType>SMTP</SenderEmailType><To>Me &lt;me@example.com&gt;</To><Sent>True</Sent><SentOn>2024-05-02T09:14:00</SentOn></item>", id, name, address)
    End Function

    ''' <summary>
    ''' The three duplicates share the same full name and Email1Address, so a lookup by the sender's
    ''' address finds all of them; rest supplies the fields in which they differ.
    ''' </summary>
    Private Shared Function Dan(ByVal id As String, ByVal rest As String) As String
        Return String.Format("<item id=""{0}"" class=""IPM.Contact""><FullName>Dan Dup</FullName><Email1Address>dan@example.com</Email1Address>{1}</item>", id, rest)
    End Function

    ' The Contacts section beside the inspector of the mail with this EntryID, once its search is handled.
    Private Shared Function Section(ByVal app As Outlook.Application, ByVal entryId As String) As ContactHandle
        Dim ch As ContactHandle = CType(Display(app, app.Session.GetItemFromID(entryId)).PanelContactContent.Controls(0), ContactHandle)
        ' PanelContent turns visible once the search is handled. Pump gives up after 20 seconds
        ' without failing, so a search that never finishes shows up as wrong reported values
        ' rather than as a hang.
        Pump(Function() ch.PanelContent.Visible)
        Return ch
    End Function

    ''' <summary>
    ''' This overload is for starts that show a single mail: it makes its own Outlook.Application
    ''' and connects the add-in to it before the mail is displayed, as the host would.
    ''' </summary>
    Private Shared Function Section(ByVal entryId As String) As ContactHandle
        Dim app As New Outlook.Application
        Connect(app)
        Return Section(app, entryId)
    End Function

    ' A timer runs the steps in turn (each until it returns True), also inside modal dialogs; after
    ' 30 seconds it gives up and closes the modal dialogs left open.
    Private Shared Sub Drive(ByVal ParamArray steps() As Func(Of Boolean))
        ' Drive returns at once and the steps run later on timer ticks, which keep firing inside
        ' the message loops of modal dialogs opened by a following PerformClick. The handler
        ' captures i and moves on only when the current step returns True. The deadline stops the
        ' timer and closes any modal form left open, so a dialog that is never answered cannot
        ' block the start.
        Dim i As Integer = 0
        Dim until As Date = Now.AddSeconds(30)
        Dim t As New Timer With {.Interval = 150}
        AddHandler t.Tick, Sub()
                               If i < steps.Length AndAlso steps(i)() Then i += 1
                               If i >= steps.Length Or Now > until Then t.Stop()
                               If Now > until Then Application.OpenForms.OfType(Of Form)().Where(Function(f) f.Modal).ToList().ForEach(Sub(f) f.Close())
                           End Sub
        t.Start()
    End Sub

    ' Clicks the button of the open message box whose text is answer.
    Private Shared Function Answer(ByVal text As String) As Func(Of Boolean)
        ' A form counts as a message box when its type name contains MessageBox, and "&" mnemonics
        ' are stripped, so "&Yes" matches "Yes". The function returns False while no such box is
        ' open, so Drive retries it on the next tick.
        Return Function()
                   For Each f As Form In Application.OpenForms
                       If f.GetType.Name.Contains("MessageBox") Then
                           For Each b As Button In f.Controls.OfType(Of Button)()
                               If b.Text.Replace("&", "") = text Then b.PerformClick() : Return True
                           Next
                       End If
                   Next
                   Return False
               End Function
    End Function

    ' The contacts of a folder of the mailbox file as "address|File As|company|job title|phone".
    Private Shared Function Contacts(ByVal folder As String) As String
        ' A fresh Outlook.Application reads the mailbox file, so this shows what was saved rather
        ' than the panel's objects. The fields are Email1Address, FileAs, CompanyName, JobTitle
        ' and BusinessTelephoneNumber, joined by "/" with contacts joined by ","; empty fields
        ' leave slashes side by side, e.g. an address with only a company gives
        ' "address//company//".
        Dim items As New List(Of String)
        For Each c As Outlook.ContactItem In New Outlook.Application().Session.Folders("Mailbox").Folders(folder).Items
            items.Add(String.Join("/", c.Email1Address, c.FileAs, c.CompanyName, c.JobTitle, c.BusinessTelephoneNumber))
        Next
        Return String.Join(",", items)
    End Function

    Private Shared Sub OneContact()
        Dim ch As ContactHandle = Section("A")
        ' The order reported here is status, button captions, the first three field boxes, notes,
        ' the number of fields stored in ch.config and Last Seen, and the test's expected array
        ' follows the same order.
        Report(ch.ContactStatus.Text, String.Join(",", ch.buttons.Cast(Of Button).Select(Function(b) b.Text)), ch.textBoxes(0).Text, ch.textBoxes(1).Text, ch.textBoxes(2).Text,
               ch.RichTextBoxNotes.Text.Trim, OutlookFields.Load(ThisAssembly.inst.userPath & "/ch.config").Count, ch.LastSeenDateTimePicker.Value)
    End Sub

    <Fact>
    Public Sub OneContact_ShowsTheChosenFieldsNotesAndLastSeen()
        ' Six field buttons appear, and ch.config in the user folder (under the temp XDG_DATA_HOME
        ' set by the base class) holds six entries to match.
        Assert.Equal({Res.CH_SContactSingleFound, "E-mail,Full Name,Company,Business Phone,Mobile Phone,Home Phone", "ann.lee@example.com", "Ann Lee", "Example Ltd",
                      "Likes tea.", "6", CStr(#5/2/2024 9:14:00 AM#)}, Start(AddressOf OneContact))
    End Sub

    <Fact>
    Public Sub OneContact_ShowsTheBodyWhenTheStoredRtfHoldsNoText()
        Dim file As String = Path.Combine(dir, "mailbox.xml")
        ' The mailbox file is edited before Start, so contact CA also carries an empty prop
        ' element; the notes, report item 5, must still show the plain Body.
        IO.File.WriteAllText(file, IO.File.ReadAllText(file).Replace("<Body>Likes tea.</Body>", "<Body>Likes tea.</Body><prop tag=""10090102""/>"))
        Assert.Equal("Likes tea.", Start(AddressOf OneContact)(5))
    End Sub

    ' Ctrl+V in the notes as the box's KeyDown gets it; Handled keeps the box's own paste from running too.
    Private Shared Sub PasteIntoNotes()
        Dim ch As ContactHandle = Section("A")
        Clipboard.SetText("Call back. ")
        ch.RichTextBoxNotes.Select(0, 0)
        Dim key As New KeyEventArgs(Keys.Control Or Keys.V)
        ' Invoking Control.OnKeyDown by reflection raises the box's KeyDown handlers with this
        ' exact KeyEventArgs, so Handled can be read back afterwards. The caret at 0 puts the
        ' pasted text in front of the existing notes.
        GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(ch.RichTextBoxNotes, {key})
        Report(ch.RichTextBoxNotes.Text.Trim, key.Handled)
    End Sub

    <Fact>
    Public Sub CtrlVInTheNotes_PastesOnce()
        ' The clipboard text appears once, ahead of the notes, and a second paste would show it
        ' twice; Handled is True, so the handler claimed the key.
        Assert.Equal({"Call back. Likes tea.", "True"}, Start(AddressOf PasteIntoNotes))
    End Sub

    Private Shared Sub NoneOrSeveral()
        Dim app As New Outlook.Application
        ' Both mails are displayed through one application and one connected add-in.
        Connect(app)
        Dim none As ContactHandle = Section(app, "N")
        Dim several As ContactHandle = Section(app, "D")
        Report(none.ContactStatus.Text, none.textBoxes(0).Text, none.textBoxes(1).Text, none.DeleteButton.Enabled,
               several.ContactStatus.Text, several.ContactStatus.IsLink And several.MergeButton.Enabled)
    End Sub

    <Fact>
    Public Sub NoContactOffersOneFromTheSenderAndDuplicatesOfferTheMerge()
        ' For mail N the boxes are prefilled from the sender and Delete is disabled. For mail D
        ' the count is 3, taken across Contacts and Clients, and the status becomes a link with
        ' Merge enabled.
        Assert.Equal({Res.CH_SContactAddNew, "nora@example.com", "Nora New", "False", String.Format(Res.CH_SContactDuplicateFound, 3), "True"}, Start(AddressOf NoneOrSeveral))
    End Sub

    Private Shared Sub SaveNew()
        ' This is set inside this start's AppDomain before the panel is shown.
        OA.My.Settings.ContactSave2Folder = "Mailbox\Clients"
        Dim ch As ContactHandle = Section("N")
        ch.SaveButton.PerformClick()
        Report(Contacts("Clients"), ch.ContactStatus.Text)
    End Sub

    <Fact>
    Public Sub NewContact_IsSavedIntoTheChosenFolder()
        ' Clients already held C3, which has only business phone 333 and no FileAs. The new
        ' contact follows it with FileAs taken from the sender's name and company, job title and
        ' phone left empty.
        Assert.Equal({"dan@example.com////333,nora@example.com/Nora New///", Res.CH_ContactSaved}, Start(AddressOf SaveNew))
    End Sub

    ' A new contact saved by folder path while the mailbox file cannot be read, then a found contact saved while the
    ' mailbox file cannot be written.
    Private Shared Sub SaveFails()
        Dim mailbox As String = Environment.GetEnvironmentVariable("OUTLOOK_MAILBOX")
        Dim text As String = File.ReadAllText(mailbox)
        ' Cutting the file down to "<mailbox>" leaves it unreadable while Save2 looks up the
        ' folder by its path.
        File.WriteAllText(mailbox, "<mailbox>")
        Dim byPath As Boolean = New OutlookContactAccess(CType(New Outlook.Application().CreateItem(Outlook.OlItemType.olContactItem), Outlook.ContactItem)).Save2("Mailbox\Clients")
        File.WriteAllText(mailbox, text)
        ' Writing back the text and calling MailboxFile.Open reloads the mailbox before the ".tmp"
        ' directory is put in place for the second save.
        Outlook.MailboxFile.Open(mailbox)
        Directory.CreateDirectory(mailbox & ".tmp")
        Report(byPath, New OutlookContactAccess(CType(New Outlook.Application().Session.GetItemFromID("C1"), Outlook.ContactItem)).Save())
    End Sub

    <Fact>
    Public Sub SavesThatFailReturnFalse()
        ' Both saves must return False; an exception would instead end the callback and fail the
        ' start.
        Assert.Equal({"False", "False"}, Start(AddressOf SaveFails))
    End Sub

    Private Shared Sub DeleteThenMerge()
        Dim ch As ContactHandle = Section("D")
        ' Drive is set up before the click because Delete opens modal boxes and PerformClick
        ' returns only after they close. The first step answers Yes to the confirmation and the
        ' second answers OK to the box that follows.
        Drive(Answer("Yes"), Answer("OK"))
        ch.DeleteButton.PerformClick()
        ' After the delete the panel moves on to the next duplicate, and textBoxes(2) shows that
        ' contact's company.
        Dim shown As String = ch.textBoxes(2).Text
        Dim found As String = Nothing
        ' This Drive waits for the merger form, reads its status and closes it, so the MergeButton
        ' click below can return.
        Drive(Function()
                  Dim m As FrmContactsMerger = Application.OpenForms.OfType(Of FrmContactsMerger)().FirstOrDefault
                  If m Is Nothing Then Return False
                  found = m.StatusToolStripLabel.Text
                  m.Close()
                  Return True
              End Function)
        ch.MergeButton.PerformClick()
        Report(shown, Contacts("Contacts"), Contacts("Deleted Items"), found)
    End Sub

    <Fact>
    Public Sub Delete_RemovesTheContactForGoodShowsTheNextAndTheMergerGetsTheRest()
        ' C2 is shown next; Contacts keeps CA and C2, Deleted Items stays empty because the delete
        ' is permanent, and the merger counts only the two duplicates left.
        Assert.Equal({"Dup & Co", "ann.lee@example.com//Example Ltd//,dan@example.com//Dup & Co//", "", "2 Duplicate Contacts Found"}, Start(AddressOf DeleteThenMerge))
    End Sub

    Private Shared Sub FieldChoice()
        Dim app As New Outlook.Application
        Connect(app)
        Dim ch As ContactHandle = Section(app, "A")
        ' RightClickMenu.Tag tells the menu which field slot the choice is for, as a right click
        ' on that slot's button would set it.
        ch.RightClickMenu.Tag = 2
        ch.RightClickMenu.Items.OfType(Of ToolStripMenuItem)().First(Function(i) i.Text = "Web Page").PerformClick()
        ' Displaying mail A again on the same add-in builds a new section, which has to recall the
        ' choice: caption, field name in the button's Tag, value, and Web Page as the first menu
        ' item.
        Dim again As ContactHandle = Section(app, "A")
        Report(ch.textBoxes(2).Text, again.buttons(2).Text, again.buttons(2).Tag, again.textBoxes(2).Text,
               OutlookFields.Load(ThisAssembly.inst.userPath & "/fav.config")(0).FriendlyName, again.RightClickMenu.Items(0).Text)
    End Sub

    <Fact>
    Public Sub FieldChoice_IsSavedAndRecalled()
        Assert.Equal({"http://ann.example.com", "Web Page", "WebPage", "http://ann.example.com", "Web Page", "Web Page"}, Start(AddressOf FieldChoice))
    End Sub

    ' A date field in slot 2 puts the picker over its box; a plain field then chosen for slot 3 hides the picker.
    Private Shared Sub DateThenPlainField()
        Dim ch As ContactHandle = Section("A")
        ' choose sets the slot and then clicks a field by its menu caption.
        Dim choose = Sub(slot As Integer, name As String)
                         ch.RightClickMenu.Tag = slot
                         ch.RightClickMenu.Items.OfType(Of ToolStripMenuItem)().First(Function(i) i.Text = name).PerformClick()
                     End Sub
        choose(2, "Birthday")
        ' This is read before the second choice, which can change what slot 2 shows.
        Dim covered As Boolean = Not ch.textBoxes(2).Visible
        choose(3, "Web Page")
        Report(covered, ch.textBoxes(2).Visible, ch.textBoxes(3).Visible)
    End Sub

    <Fact>
    Public Sub DateFieldThenPlainFieldElsewhere_ShowsBothBoxesAgain()
        Assert.Equal({"True", "True", "True"}, Start(AddressOf DateThenPlainField))
    End Sub

    <Fact>
    Public Sub FieldChoiceThatCannotBeWrittenThrows()
        ' The folder named missing is never created, so Save must throw an IOException of some
        ' kind (ThrowsAny also accepts subclasses) instead of swallowing the failure.
        Assert.ThrowsAny(Of IOException)(Sub() Call New OutlookFields().Save(Path.Combine(dir, "missing", "ch.config")))
    End Sub

    ' args(0): "pick" merges into contact 3 picked from the save-to menu; "back" picks it, then chooses the default
    ' option again; "cancel" presses Cancel while the merge runs; "fail" merges while the mailbox file cannot be written.
    Private Shared Sub Merge()
        ' how comes from the args that Start put into the AppDomain. The steps are set up before
        ' the MergeButton click, which opens the merger as a modal dialog, so each step runs on a
        ' timer tick inside that dialog's loop.
        Dim how As String = CType(AppDomain.CurrentDomain.GetData("args"), String())(0)
        Dim ch As ContactHandle = Section("D")
        Dim m As FrmContactsMerger = Nothing
        Dim picked As String = Nothing
        Dim tick = Function(name As String) As Boolean
                       ' ListViewContact items are keyed by field name: "JobTitle" ticks C1's job
                       ' title on the first page, and after CmdNextContact "CompanyName" ticks
                       ' C2's company.
                       m.ListViewContact.Items(name).Checked = True
                       Return True
                   End Function
        Drive(Function() Application.OpenForms.OfType(Of FrmContactsMerger)().Any(),
              Function()
                  m = Application.OpenForms.OfType(Of FrmContactsMerger)().First()
                  Return tick("JobTitle")
              End Function,
              Function()
                  m.CmdNextContact.PerformClick()
                  Return tick("CompanyName")
              End Function,
              Function()
                  m.CmdNext2TabPage2.PerformClick()
                  m.MergeContactCustomPickRadioButton.Checked = True
                  m.CmdSave.PerformClick()
                  ' A mouse click on the open menu's third item: it raises the menu's ItemClicked (the preview), then the item's Click (the pick).
                  Dim at As Drawing.Point = m.SaveToContextMenuStrip.Items(2).Bounds.Location + New Drawing.Size(5, 5)
                  ' The move comes first so the strip has the item under the point when the left
                  ' button is released.
                  For Each name As String In {"OnMouseMove", "OnMouseUp"}
                      GetType(Control).GetMethod(name, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(m.SaveToContextMenuStrip, {New MouseEventArgs(MouseButtons.Left, 1, at.X, at.Y, 0)})
                  Next
                  Return True
              End Function,
              Function()
                  ' The preview of contact 3 in its two first slots (contact 1 filled both).
                  picked = m.SaveContactCustom1NameLabel.Text & "=" & m.SaveContactCustom1Label.Text & "," & m.SaveContactCustom2NameLabel.Text & "=" & m.SaveContactCustom2Label.Text
                  ' Choosing the default option after the pick must make the merge keep the first
                  ' contact again.
                  If how = "back" Then m.MergeContactDefaultRadioButton.Checked = True
                  m.CmdNext2TabPage3.PerformClick()
                  m.CopyFileAttach2ContactRadioButton.Checked = True
                  ' The ".tmp" directory is created just before the merge starts, as in SaveFails.
                  If how = "fail" Then Directory.CreateDirectory(Environment.GetEnvironmentVariable("OUTLOOK_MAILBOX") & ".tmp")
                  m.CmdDoMerge.PerformClick()
                  ' Cancel is pressed right after CmdDoMerge, while MergeWorker is still running
                  ' in the background.
                  If how = "cancel" Then m.CmdCancelMerge.PerformClick()
                  Return True
              End Function,
              Function() Not m.MergeWorker.IsBusy,
              Function()
                  ' OK closes the merger, so the PerformClick below returns.
                  m.OKButton.PerformClick()
                  Return True
              End Function)
        ch.MergeButton.PerformClick()
        ' The worker can still be busy after the dialog returns; Pump waits up to 20 seconds.
        Pump(Function() Not m.MergeWorker.IsBusy)
        Dim kept As Outlook.ContactItem = m.GetMergedContact
        ' The kept contact must hold both duplicates' notes, C1's single attachment (copied
        ' because CopyFileAttach2ContactRadioButton was set) and be saved.
        Report(picked, Contacts("Clients"), Contacts("Contacts"), kept.Body.Contains("Met at the fair.") And kept.Body.Contains("Prefers calls."), kept.Attachments.Count,
               m.MergeFinishedLabel.Text, ch.ContactStatus.Text, kept.Saved)
    End Sub

    <Fact>
    Public Sub Merge_KeepsThePickedContactWithTheTickedValues()
        ' The preview shows C3's business phone in its first slot and nothing in its second. C3
        ' stays in Clients with C1's job title, C2's company and its own phone, and FileAs in
        ' last-name-first form; Contacts keeps only CA.
        Assert.Equal({"Business Phone=333,=", "dan@example.com/Dup, Dan/Dup & Co/Sales/333", "ann.lee@example.com//Example Ltd//", "True", "1",
                      "Contact data has been successfully copied", Res.CH_SContactDuplicateDeleted, "True"}, Start(AddressOf Merge, "pick"))
    End Sub

    <Fact>
    Public Sub Merge_DefaultOptionAfterAPickKeepsTheFirstContact()
        ' Under the default option C3 is removed from Clients, and C1 stays in Contacts with C2's
        ' company and no phone.
        Assert.Equal({"Business Phone=333,=", "", "ann.lee@example.com//Example Ltd//,dan@example.com/Dup, Dan/Dup & Co/Sales/", "True", "1",
                      "Contact data has been successfully copied", Res.CH_SContactDuplicateDeleted, "True"}, Start(AddressOf Merge, "back"))
    End Sub

    <Fact>
    Public Sub Merge_CancelOrAFailedSaveDeletesNothingAndIsNotReportedAsDone()
        ' Only items 2, 5 and 6 are compared: Contacts is unchanged with C1 still at its own
        ' company, the finish label reports an abort, and the panel still counts three duplicates.
        For Each how As String In {"cancel", "fail"}
            Dim seen() As String = Start(AddressOf Merge, how)
            Assert.Equal({"ann.lee@example.com//Example Ltd//,dan@example.com/Dup, Dan/Dup Ltd/Sales/,dan@example.com//Dup & Co//",
                          "Aborted before copying all of the contact data", String.Format(Res.CH_SContactDuplicateFound, 3)}, {seen(2), seen(5), seen(6)})
        Next
    End Sub
End Class
