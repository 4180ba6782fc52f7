' The system information, the log and Send For Help of FormTechSupport, with a mailbox file, the registry values and a user folder of
' their own (XDG_DATA_HOME); registry values are put back afterwards.
Imports Microsoft.Win32
Imports Outlook = Interop.Outlook

Public Class FormTechSupportTests
    Implements IDisposable

    Private Const HKCU As String = "HKEY_CURRENT_USER\Software\TelmeVio\Associate"
    Private Const HKLM As String = "HKEY_LOCAL_MACHINE\Software\TelmeVio\Associate"
    Private ReadOnly myDir As String = Path.Combine(Path.GetTempPath(), "ts-" & Guid.NewGuid.ToString("N"))
    Private ReadOnly mySaved As New List(Of Object())
    Private ReadOnly myUser As String

    ' HKLM (FN, SN) goes to a registry folder of these tests' own: Mono reads MONO_REGISTRY_PATH once, when the
    ' registry is first used in the AppDomain, so it is set before any test runs and removed when the domain unloads.
    Shared Sub New()
        Dim reg As String = Path.Combine(Path.GetTempPath(), "ts-reg-" & Guid.NewGuid.ToString("N"))
        Environment.SetEnvironmentVariable("MONO_REGISTRY_PATH", reg)
        AddHandler AppDomain.CurrentDomain.DomainUnload, Sub() Directory.Delete(reg, True)
    End Sub

    Public Sub New()
        Directory.CreateDirectory(myDir)
        Environment.SetEnvironmentVariable("XDG_DATA_HOME", myDir)
        myUser = Path.Combine(myDir, "TelmeVio", "Associate")
        Dim box As String = Path.Combine(myDir, "mailbox.xml")
        File.WriteAllText(box, "<mailbox><folder name=""Mailbox""><folder name=""Inbox"" default=""Inbox""/><folder name=""Sent Mail"" default=""SentMail""/>" & _
                          "<folder name=""Deleted Items"" default=""DeletedItems""/><folder name=""Drafts"" default=""Drafts""/></folder></mailbox>")
        Outlook.MailboxFile.Open(box)
        ' The install folder holds an OA.dll: any assembly with a file version serves.
        Directory.CreateDirectory(Path.Combine(myDir, "install"))
        File.Copy(GetType(Outlook.MailboxFile).Assembly.Location, Path.Combine(myDir, "install", "OA.dll"))
        SetReg(HKCU, "Path", Path.Combine(myDir, "install"))
        SetReg(HKLM, "FN", "Ada Lovelace")
        SetReg(HKLM, "SN", "SN-1234")
    End Sub

    Private Sub SetReg(ByVal key As String, ByVal name As String, ByVal value As String)
        mySaved.Add(New Object() {key, name, Registry.GetValue(key, name, Nothing)})
        Registry.SetValue(key, name, value)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each s As Object() In mySaved
            If s(2) IsNot Nothing Then
                Registry.SetValue(CStr(s(0)), CStr(s(1)), s(2))
            Else
                Using k As RegistryKey = If(CStr(s(0)) = HKCU, Registry.CurrentUser, Registry.LocalMachine).OpenSubKey("Software\TelmeVio\Associate", True)
                    k.DeleteValue(CStr(s(1)), False)
                End Using
            End If
        Next
        Directory.Delete(myDir, True)
    End Sub

    Private Shared Function Text(ByVal form As Form, ByVal name As String) As String
        Return form.Controls.Find(name, True)(0).Text
    End Function

    ' Clicks Send For Help; a timer closes the message box it shows and keeps its text.
    Private Shared Function SendAndAnswer(ByVal form As Form) As String
        Dim shown As String = Nothing
        Dim t As New Timer With {.Interval = 200}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms
                                   If f IsNot form Then
                                       Dim fi As Reflection.FieldInfo = f.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                                       shown = If(fi Is Nothing, f.Text, CStr(fi.GetValue(f)))
                                       f.Close()
                                       t.Stop()
                                       Exit For
                                   End If
                               Next
                           End Sub
        t.Start()
        form.Show()
        CType(form.Controls.Find("SendButton", True)(0), Button).PerformClick()
        t.Dispose()
        Return shown
    End Function

    Private Function SentMail() As Outlook.MailItem()
        Return New Outlook.Application().Session.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderSentMail).Items.Cast(Of Outlook.MailItem).ToArray
    End Function

    <Fact>
    Public Sub SystemInformationAndLog()
        Directory.CreateDirectory(Path.Combine(myUser, "Logs"))
        File.WriteAllText(Path.Combine(myUser, "Logs", "Associate.log"), "one" & vbLf & vbLf & "two" & vbLf & vbLf & vbLf & "three" & vbLf)
        Using form As New BelriNor.FormTechSupport
            Dim info() As String = Text(form, "SystemInfoRichTextBox").Split(New String() {vbCrLf, vbLf}, StringSplitOptions.None)
            Dim version As String = Diagnostics.FileVersionInfo.GetVersionInfo(Path.Combine(myDir, "install", "OA.dll")).FileVersion
            Assert.Equal(New String() {"Outlook " & New Outlook.Application().Version, "Outlook Associate " & version, "Ada Lovelace", "SN-1234", ""}, info.Take(5).ToArray)
            Assert.Contains("Running Processes:", info)
            Assert.Equal("one" & vbCrLf & "two" & vbCrLf & "three" & vbCrLf, Text(form, "LogTextBox").Replace(vbLf, vbCrLf).Replace(vbCr & vbCrLf, vbCrLf))
        End Using
        File.Delete(Path.Combine(myUser, "Logs", "Associate.log"))
        Using form As New BelriNor.FormTechSupport
            Assert.Equal("Log is empty", Text(form, "LogTextBox").Trim)
        End Using
    End Sub

    ' Without OA.dll the rest of the system information is still collected; a timer closes any message box the
    ' form shows.
    <Fact>
    Public Sub NoAddinFile()
        Dim t As New Timer With {.Interval = 200}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms
                                   f.Close()
                                   Exit For
                               Next
                           End Sub
        t.Start()
        File.Delete(Path.Combine(myDir, "install", "OA.dll"))
        Using form As New BelriNor.FormTechSupport
            Assert.Equal(New String() {"Outlook " & New Outlook.Application().Version, "Outlook Associate ", "Ada Lovelace", "SN-1234"}, _
                         Text(form, "SystemInfoRichTextBox").Split(New String() {vbCrLf, vbLf}, StringSplitOptions.None).Take(4).ToArray)
        End Using
        t.Dispose()
    End Sub

    ' A process that ends while the list is walked is left out, and the processes after it are still listed.
    <Fact>
    Public Sub ProcessesAfterOneThatEndsAreListed()
        Dim later As String = Path.Combine(myDir, "tslater")
        File.Copy("/bin/sleep", later)
        Using form As New BelriNor.FormTechSupport
            Dim ending As Process = Process.Start("sleep", "60")
            Dim after As Process = Process.Start(later, "60")
            form.Show()
            ' The first DoEvents of the walk runs this, before the walk reaches the newest processes.
            form.BeginInvoke(New MethodInvoker(Sub()
                                                   ending.Kill()
                                                   ending.WaitForExit()
                                               End Sub))
            Dim listing As String = form.GetRunningProcesses()
            after.Kill()
            Assert.True(ending.HasExited)
            Assert.Contains("--TSLATER--", listing)
        End Using
    End Sub

    ' A failed read or write hands its exception back in err, which the callers pass in as Nothing.
    <Fact>
    Public Sub WinRegistryReportsFailures()
        Dim err As Exception = Nothing
        Assert.Null(BelriNor.WinRegistry.GetValue(Registry.LocalMachine, New String("k"c, 300), "FN", err))
        Assert.IsType(Of ArgumentException)(err)
        err = Nothing
        Using root As RegistryKey = Registry.LocalMachine.OpenSubKey("Software")
            BelriNor.WinRegistry.SetValue(root, "TelmeVio\Associate\New", "FN", "x", err)
        End Using
        Assert.IsType(Of UnauthorizedAccessException)(err)
    End Sub

    <Fact>
    Public Sub SendFilesTheMailOrAborts()
        Using form As New BelriNor.FormTechSupport
            Assert.Equal("Abort sending message", SendAndAnswer(form))
            Assert.True(form.IsDisposed)
        End Using
        Assert.Equal(0, SentMail.Length)

        Directory.CreateDirectory(Path.Combine(myUser, "Logs"))
        File.WriteAllText(Path.Combine(myUser, "settings.xml"), "<s/>")
        File.WriteAllText(Path.Combine(myUser, "Logs", "Associate.log"), "line")
        Using form As New BelriNor.FormTechSupport
            form.Controls.Find("ProblemTextBox", True)(0).Text = "It hangs."
            Assert.Equal("Message Sent", SendAndAnswer(form))
        End Using
        Outlook.MailboxFile.Open(Outlook.MailboxFile.Path)
        Dim mail As Outlook.MailItem = SentMail(0)
        Assert.Equal("support@helpdesk.example", mail.To)
        Assert.Equal("Need Help OutlookAssociate", mail.Subject)
        Assert.StartsWith("It hangs." & Environment.NewLine & Environment.NewLine & "***System Information***", mail.Body)
        ' Mono has no system folder, so the check looks for /eSellerateControl350.dll and /eSellerateEngine.dll: none here.
        Assert.EndsWith("EC: FalseEE: False", mail.Body)
        Assert.Equal(New String() {"settings.xml", "Associate.log"}, mail.Attachments.Cast(Of Outlook.Attachment).Select(Function(a) a.FileName).ToArray)
    End Sub

    ' Send For Help in an AppDomain of its own, as TechSupport.exe beside a running Outlook: its own copy of the mailbox.
    Private Shared Sub SendBesideOutlook()
        Outlook.MailboxFile.Open(CStr(AppDomain.CurrentDomain.GetData("box")))
        Using form As New BelriNor.FormTechSupport
            AppDomain.CurrentDomain.SetData("shown", SendAndAnswer(form))
        End Using
    End Sub

    <Fact>
    Public Sub TheMailStaysWhenOutlookWritesTheMailboxAfterwards()
        Directory.CreateDirectory(Path.Combine(myUser, "Logs"))
        ' Mono writes registry changes to its files later; the other AppDomain reads "Path" from there.
        Registry.CurrentUser.OpenSubKey("Software\TelmeVio\Associate").Flush()
        Dim domain As AppDomain = AppDomain.CreateDomain("TechSupport", Nothing, AppDomain.CurrentDomain.SetupInformation)
        domain.SetData("box", Outlook.MailboxFile.Path)
        domain.DoCallBack(AddressOf SendBesideOutlook)
        Assert.Equal("Message Sent", CStr(domain.GetData("shown")))
        AppDomain.Unload(domain)
        Dim draft As Outlook.MailItem = CType(New Outlook.Application().CreateItem(Outlook.OlItemType.olMailItem), Outlook.MailItem)
        draft.To = "ann@example.com"
        draft.Send()
        Outlook.MailboxFile.Open(Outlook.MailboxFile.Path)
        Assert.Equal(2, SentMail.Length)
    End Sub
End Class
