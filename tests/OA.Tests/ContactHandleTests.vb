Imports Outlook = Interop.Outlook
Imports OA
Imports Settings = OA.My.MySettings
Imports Res = OA.My.Resources.Resources

' The associated contact panel (A4) and the contacts merger (A5) as SideShowForm joins them:
' ContactHandle beside a mail's inspector, its search events passed on, Run called once shown.
' The user folder's ch.config, fav.config and chprops.config and the settings touched are put back.
Public Class ContactHandleTests
    Implements IDisposable

    Private Shared ReadOnly Files() As String = {"ch.config", "fav.config", "chprops.config"}
    Private ReadOnly myBox As String = Path.GetTempFileName()
    Private ReadOnly myFiles As New Dictionary(Of String, String)
    Private ReadOnly myFolder As String = Settings.Default.ContactSave2Folder
    Private ReadOnly myForms As New List(Of Form)

    Public Sub New()
        For Each f As String In Files
            Dim p As String = ThisAssembly.inst.userPath & "/" & f
            If File.Exists(p) Then myFiles(p) = File.ReadAllText(p) : File.Delete(p)
        Next
        Settings.Default.ContactMostRecentlyUsedList = Nothing
        Dim dan As String = "<FullName>Dan Dup</FullName><Email1Address>dan@example.com</Email1Address>"
        File.WriteAllText(myBox, "<mailbox><folder name=""Mailbox""><folder name=""Inbox"" default=""Inbox"">" & _
            Mail("N", "Nora New", "nora@example.com") & Mail("A", "Ann Lee", "ann.lee@example.com") & Mail("D", "Dan Dup", "dan@example.com") & _
            "</folder><folder name=""Sent Mail"" default=""SentMail""/><folder name=""Deleted Items"" default=""DeletedItems""/>" & _
            "<folder name=""Contacts"" default=""Contacts"" type=""olContactItem"">" & _
            "<item id=""CA"" class=""IPM.Contact""><FullName>Ann Lee</FullName><Email1Address>ann.lee@example.com</Email1Address>" & _
            "<CompanyName>Example Ltd</CompanyName><WebPage>http://ann.example.com</WebPage><Body>Likes tea.</Body></item>" & _
            "<item id=""C1"" class=""IPM.Contact"">" & dan & "<JobTitle>Sales</JobTitle><Body>Met at the fair.</Body><attachment name=""fair.txt"">Zg==</attachment></item>" & _
            "</folder><folder name=""Clients"" type=""olContactItem""><item id=""C2"" class=""IPM.Contact"">" & dan & _
            "<CompanyName>Dup &amp; Co</CompanyName><Body>Prefers calls.</Body></item></folder></folder></mailbox>")
        Outlook.MailboxFile.Open(myBox)
    End Sub

    Private Shared Function Mail(ByVal id As String, ByVal name As String, ByVal address As String) As String
        Return String.Format("<item id=""{0}"" class=""IPM.Note""><Subject>Hi</Subject><SenderName>{1}</SenderName><SenderEmailAddress>{2}</SenderEmailAddress>" & _
            "<SenderEmailType>SMTP</SenderEmailType><To>Me &lt;me@example.com&gt;</To><Sent>True</Sent><SentOn>2024-05-02T09:14:00</SentOn></item>", id, name, address)
    End Function

    ' The panel beside the inspector of a mail, after its contact search has been handled.
    Private Function Panel(ByVal entryId As String) As ContactHandle
        Dim app As New Outlook.Application
        Dim item As Object = app.Session.GetItemFromID(entryId)
        Dim ch As New ContactHandle(item.GetInspector(), 1)
        AddHandler app.AdvancedSearchComplete, Sub(s) If s.Tag = ch.SearchId Then ch.SearchComplete(s)
        AddHandler app.AdvancedSearchStopped, Sub(s) If s.Tag = ch.SearchId Then ch.SearchStopped(s)
        Dim f As New Form With {.ClientSize = New Drawing.Size(257, 505)}
        myForms.Add(f)
        f.Controls.Add(ch)
        f.Show()
        ch.Run()
        Pump(Function() ch.PanelContent.Visible)
        Return ch
    End Function

    Private Shared Sub Pump(ByVal done As Func(Of Boolean))
        Dim until As Date = Now.AddSeconds(20)
        While Not done() AndAlso Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
    End Sub

    ' A timer runs the steps in turn (each until it returns True), also inside modal dialogs; after
    ' 30 seconds it gives up and closes the modal dialogs left open.
    Private Shared Sub Drive(ByVal ParamArray steps() As Func(Of Boolean))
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

    Private Shared Function Contacts(ByVal folder As String) As String()
        Dim app As New Outlook.Application
        Dim items As New List(Of String)
        For Each c As Outlook.ContactItem In app.Session.Folders("Mailbox").Folders(folder).Items
            items.Add(c.Email1Address & "|" & c.FileAs & "|" & c.CompanyName & "|" & c.JobTitle)
        Next
        Return items.ToArray
    End Function

    <Fact>
    Public Sub NoContact_OffersNewContactFromSender()
        Dim ch As ContactHandle = Panel("N")
        Assert.Equal("nora@example.com|Nora New", ch.textBoxes(0).Text & "|" & ch.textBoxes(1).Text)
        Assert.Equal(Res.CH_SContactAddNew, ch.ContactStatus.Text)
        Assert.False(ch.DeleteButton.Enabled)
    End Sub

    <Fact>
    Public Sub OneContact_ShowsDefaultFieldsAndWritesChConfig()
        Dim ch As ContactHandle = Panel("A")
        Assert.Equal("ann.lee@example.com|Ann Lee|Example Ltd", ch.textBoxes(0).Text & "|" & ch.textBoxes(1).Text & "|" & ch.textBoxes(2).Text)
        Assert.Equal(Res.CH_SContactSingleFound, ch.ContactStatus.Text)
        Assert.Equal(6, OutlookFields.Load(ThisAssembly.inst.userPath & "/ch.config").Count)
        Assert.Equal(#5/2/2024 9:14:00 AM#, ch.LastSeenDateTimePicker.Value)
    End Sub

    <Fact>
    Public Sub TwoContacts_OfferTheMergeLink()
        Dim ch As ContactHandle = Panel("D")
        Assert.Equal(String.Format(Res.CH_SContactDuplicateFound, 2), ch.ContactStatus.Text)
        Assert.True(ch.ContactStatus.IsLink And ch.MergeButton.Enabled)
    End Sub

    <Fact>
    Public Sub NewContact_IsSavedIntoTheChosenFolder()
        Settings.Default.ContactSave2Folder = "Mailbox\Clients"
        Dim ch As ContactHandle = Panel("N")
        ch.SaveButton.PerformClick()
        Assert.Contains("nora@example.com|Nora New||", Contacts("Clients"))
        Assert.Equal(Res.CH_ContactSaved, ch.ContactStatus.Text)
    End Sub

    <Fact>
    Public Sub Delete_RemovesTheContactForGoodAndShowsTheNextDuplicate()
        Dim ch As ContactHandle = Panel("D")
        Drive(Answer("Yes"), Answer("OK"))
        ch.DeleteButton.PerformClick()
        Assert.Empty(Contacts("Contacts").Where(Function(c) c.StartsWith("dan@")))
        Assert.Empty(Contacts("Deleted Items"))
        Assert.Equal("Dup & Co", ch.textBoxes(2).Text)
    End Sub

    <Fact>
    Public Sub FieldChoice_IsSavedAndRecalled()
        Dim ch As ContactHandle = Panel("A")
        ch.RightClickMenu.Tag = 2
        ch.RightClickMenu.Items.OfType(Of ToolStripMenuItem)().First(Function(i) i.Text = "Web Page").PerformClick()
        Assert.Equal("http://ann.example.com", ch.textBoxes(2).Text)
        Dim again As ContactHandle = Panel("A")
        Assert.Equal("Web Page|WebPage|http://ann.example.com", again.buttons(2).Text & "|" & again.buttons(2).Tag & "|" & again.textBoxes(2).Text)
        Assert.Equal("Web Page", OutlookFields.Load(ThisAssembly.inst.userPath & "/fav.config")(0).FriendlyName)
        Assert.Equal("Web Page", again.RightClickMenu.Items(0).Text)
    End Sub

    <Fact>
    Public Sub Merge_KeepsThePickedContactWithTheTickedValues()
        Dim ch As ContactHandle = Panel("D")
        Dim m As FrmContactsMerger = Nothing
        Dim tick = Function(name As String) As Boolean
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
                  m.SaveToContextMenuStrip.Items(1).PerformClick()
                  m.CmdNext2TabPage3.PerformClick()
                  m.CopyFileAttach2ContactRadioButton.Checked = True
                  m.CmdDoMerge.PerformClick()
                  Return True
              End Function,
              Function() Not m.UserCanceled AndAlso Not m.MergeWorker.IsBusy,
              Function()
                  m.OKButton.PerformClick()
                  Return True
              End Function)
        ch.MergeButton.PerformClick()
        Assert.Equal({"dan@example.com|Dup, Dan|Dup & Co|Sales"}, Contacts("Clients"))
        Assert.Empty(Contacts("Contacts").Where(Function(c) c.StartsWith("dan@")))
        Dim kept As Outlook.ContactItem = CType(New Outlook.Application().Session.GetItemFromID("C2"), Outlook.ContactItem)
        Assert.Contains("Met at the fair.", kept.Body)
        Assert.Equal(1, kept.Attachments.Count)
        Assert.Equal(Res.CH_SContactDuplicateDeleted, ch.ContactStatus.Text)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each f As Form In myForms
            f.Dispose()
        Next
        For Each f As String In Files
            File.Delete(ThisAssembly.inst.userPath & "/" & f)
        Next
        For Each p As KeyValuePair(Of String, String) In myFiles
            File.WriteAllText(p.Key, p.Value)
        Next
        Settings.Default.ContactSave2Folder = myFolder
        Settings.Default.ContactMostRecentlyUsedList = Nothing
        Settings.Default.Save()
        File.Delete(myBox)
    End Sub
End Class
