Imports Outlook = Interop.Outlook

''' <summary>
''' The control panel, exclusion list, the panel's rotate menu and the weekly check on send. Each test runs
''' in a new AppDomain without an entry assembly (as under the Outlook host), with local data (settings, user
''' folder) and the mailbox in a temp folder.
''' </summary>
Public Class PanelMenuTests
    Inherits AddinDomainTests

    Public Sub New()
        ' An empty mailbox with the default folders, including an Outbox, and a Contacts folder of
        ' contact items, whose path the control panel test enters as Mailbox\Contacts.
        MyBase.New("<mailbox><folder name='Mailbox'><folder name='Inbox' default='Inbox'/>" &
            "<folder name='Sent Mail' default='SentMail'/><folder name='Drafts' default='Drafts'/><folder name='Deleted Items' default='DeletedItems'/>" &
            "<folder name='Outbox' default='Outbox'/><folder name='Contacts' default='Contacts' type='olContactItem'/></folder></mailbox>")
    End Sub

    Private Shared Sub ControlPanelOK()
        Dim f As New OA.FrmControlPanel(New Outlook.Application)
        Dim openAfterBadTimeout As Boolean
        ' ShowDialog blocks this thread, so a 200 ms timer on the dialog's message loop does the
        ' typing and clicking while the dialog runs.
        Dim t As New Timer With {.Interval = 200}
        ' First tick: OK with a time-out that is not a number; the second tick only comes while the dialog is still open.
        AddHandler t.Tick, Sub()
                               ' The time-out text serves as the tick counter: only the first tick
                               ' finds it not yet "abc".
                               If f.SearchTimeoutTextBox.Text <> "abc" Then
                                   f.SearchTimeoutTextBox.Text = "abc"
                                   f.CmdOK.PerformClick()
                                   Return
                               End If
                               ' Stopped before the final OK, so no further tick reaches a closed
                               ' form.
                               t.Stop()
                               openAfterBadTimeout = f.Visible
                               f.SearchTimeoutTextBox.Text = "30"
                               f.LogLevelComboBox.Text = "Verbose"
                               f.AutoDetectLastSeenCheckBox.Checked = False
                               f.SaveContactFolderButton.Text = "Mailbox\Contacts"
                               f.CmdOK.PerformClick()
                           End Sub
        ' Starting on Shown makes sure the first tick finds the dialog on screen.
        AddHandler f.Shown, Sub() t.Start()
        f.ShowDialog()
        ' Reload reads back what OK saved, so the report shows stored values, not just the form's
        ' in-memory ones.
        OA.My.Settings.Reload()
        Report(openAfterBadTimeout, OA.My.Settings.SearchTimeout, CType(OA.My.Settings.LogLevel, TraceLevel), OA.My.Settings.ContactSave2Folder, OA.My.Settings.ContactAutoDetectLastSeen, OA.Log.LoggingLevel)
    End Sub

    <Fact>
    Public Sub ControlPanelOKSavesAllFourAndAppliesTheLevel()
        ' The 30 entered is stored as 30000, and Verbose is both stored and already in effect on
        ' the log.
        Assert.Equal({"True", "30000", "Verbose", "Mailbox\Contacts", "False", "Verbose"}, Start(AddressOf ControlPanelOK))
    End Sub

    <Fact>
    Public Sub AddonThatCannotBeWrittenThrows()
        ' The "missing" directory is never created, so SaveAs fails; ThrowsAny also accepts
        ' subclasses such as DirectoryNotFoundException.
        Assert.ThrowsAny(Of IOException)(Sub() Call New OA.Addon With {.name = "Quick Notes", .progid = "X.Y"}.SaveAs(Path.Combine(dir, "missing", "notes.xml")))
    End Sub

    Private Shared Sub ExclusionRoundTrip()
        Dim file As String = OA.ThisAssembly.inst.userPath & "/" & OA.My.Settings.ContactExclusionNamesOrEmailAddress
        ' The first entry is padded with spaces and followed by a blank line; the loaded list
        ' shows it trimmed, with the blank skipped.
        IO.File.WriteAllText(file, "  old@example.com " & vbLf & vbLf & "ann@example.com" & vbLf)
        Dim f As New OA.FrmExclusionList
        f.Show()
        Dim loaded As String = String.Join(",", f.ExclusionListBox.Items.Cast(Of String))
        ' The same address with and without padding gives one entry, so input is trimmed before
        ' the duplicate check.
        For Each s As String In {"  bob@example.org ", "bob@example.org"}
            f.InputTextBox.Text = s
            f.AddButton.PerformClick()
        Next
        f.ExclusionListBox.SelectedItem = "old@example.com"
        f.RemoveButton.PerformClick()
        f.ExclusionListBox.SelectedItem = "ann@example.com"
        ' OnKeyDown is protected, so the Delete key is sent through reflection to remove the
        ' selected entry.
        GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f.ExclusionListBox, {New KeyEventArgs(Keys.Delete)})
        f.OK_Button.PerformClick()
        ' Line endings are normalised to LF so the check holds whichever ending the file was
        ' written with.
        Report(loaded, IO.File.ReadAllText(file).Replace(vbCrLf, vbLf))
    End Sub

    <Fact>
    Public Sub ExclusionListLoadsAddsTrimmedOnceRemovesAndSaves()
        Assert.Equal({"old@example.com,ann@example.com", "bob@example.org" & vbLf}, Start(AddressOf ExclusionRoundTrip))
    End Sub

    Private Shared Function EmailsOnTop(ByVal f As OA.SideShowForm) As Boolean
        ' Layout is forced first so that Top reflects the current section order.
        f.XpPanels.PerformLayout()
        Return f.XpPanelEmails.Top < f.XpPanelContacts.Top
    End Function

    Private Shared Sub RotateRemembered()
        Const key As String = "HKEY_CURRENT_USER\Software\TelmeVio\Associate"
        Dim old As Object = Microsoft.Win32.Registry.GetValue(key, "WND", Nothing)
        Try
            ' WND is set to a known value, under which a new panel shows emails below contacts, so
            ' the first report is False.
            Microsoft.Win32.Registry.SetValue(key, "WND", "CH")
            Dim first As New OA.SideShowForm
            Dim before As Boolean = EmailsOnTop(first)
            first.RotateWindowsToolStripMenuItem.PerformClick()
            ' The third value, from a new form, shows that the rotation was stored and read by the
            ' next panel.
            Report(before, EmailsOnTop(first), EmailsOnTop(New OA.SideShowForm))
        Finally
            ' With no earlier value, WND is deleted so the registry is left as it was found.
            If old Is Nothing Then Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\TelmeVio\Associate", True).DeleteValue("WND") Else Microsoft.Win32.Registry.SetValue(key, "WND", old)
        End Try
    End Sub

    <Fact>
    Public Sub RotatePutsEmailsOnTopAndTheNextPanelKeepsIt()
        Assert.Equal({"False", "True", "True"}, Start(AddressOf RotateRemembered))
    End Sub

    Private Shared Sub SendTwice()
        Dim app As New Outlook.Application
        ' Created by its ProgId and connected directly, as the host does.
        Dim addin As OA.AddinModule = CType(CreateObject("OA.AddinModule"), OA.AddinModule)
        addin.OnConnection(app)
        Dim starts As Integer
        ' DoWork runs on a worker thread, so starts is counted with Interlocked.
        AddHandler addin.BgWorker.DoWork, Sub() Threading.Interlocked.Increment(starts)
        Dim weeks As New List(Of String)
        For i As Integer = 1 To 2
            Dim mail As Outlook.MailItem = CType(app.CreateItem(Outlook.OlItemType.olMailItem), Outlook.MailItem)
            mail.To = "ann@example.com"
            mail.Send()
            Dim until As Date = Now.AddSeconds(20)
            ' Waits up to 20 seconds, pumping messages so the worker's completion can run on this
            ' thread.
            While addin.BgWorker.IsBusy AndAlso Now < until
                Application.DoEvents()
            End While
            ' The week stored by the check, read from the config store under the PubID key.
            weeks.Add(OA.ModRedemption.GetConfig(app, OA.My.Settings.GUID, OA.My.Settings.PubID))
        Next
        addin.OnBeginShutdown()
        addin.OnDisconnection()
        Report(starts, weeks(0), weeks(1), New Devices.Network().IsAvailable)
    End Sub

    <Fact>
    Public Sub FirstSendStoresTheWeekAndASecondSendStartsNoCheck()
        Dim seen() As String = Start(AddressOf SendTwice)
        ' Week numbers start on Sunday, and the week holding January 1 is week 1; with no network
        ' the expected week is empty.
        Dim week As String = If(seen(3) = "True", CStr(DatePart(DateInterval.WeekOfYear, Now, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1)), "")
        ' Without a network the check stores nothing and the next send tries again.
        Assert.Equal({If(week = "", "2", "1"), week, week}, seen.Take(3).ToArray)
    End Sub
End Class
