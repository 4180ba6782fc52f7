Imports Outlook = Interop.Outlook

''' <summary>
''' The add-in as the Outlook host joins it: each start runs in a new AppDomain without
''' an entry assembly (AddinDomainTests), creates OA.AddinModule by its ProgId, connects it and
''' opens an inspector. Local data (settings, user folder, log) and the mailbox live in a temp folder.
''' </summary>
Public Class HostTests
    Inherits AddinDomainTests

    ''' <summary>
    ''' The add-in's log file, inside the test's temp folder dir, which
    ''' EntriesBelowTheLevelAreNotWritten reads after each start.
    ''' </summary>
    Private ReadOnly logFile As String = Path.Combine(dir, "TelmeVio/Associate/Logs/Associate.log")

    Public Sub New()
        ' The Inbox item is marked Sent and has an SMTP sender, while the Drafts item is not sent,
        ' so SidesAndDraft expects a panel for the first and none for the second.
        MyBase.New(
            "<mailbox><folder name='Mailbox'><folder name='Inbox' default='Inbox'><item class='IPM.Note'><Subject>Figures</Subject>" &
            "<SenderName>Ann Lee</SenderName><SenderEmailAddress>ann@example.com</SenderEmailAddress><SenderEmailType>SMTP</SenderEmailType>" &
            "<Sent>true</Sent><ReceivedTime>2024-03-04T09:15:00</ReceivedTime></item></folder><folder name='Sent Mail' default='SentMail'/>" &
            "<folder name='Drafts' default='Drafts'><item class='IPM.Note'><Subject>Draft</Subject><To>ann@example.com</To></item></folder>" &
            "<folder name='Deleted Items' default='DeletedItems'/><folder name='Contacts' default='Contacts' type='olContactItem'/></folder></mailbox>")
    End Sub

    ''' <summary>
    ''' Joins the add-in as the host does, opens the first mail of the folder and reports the docked panel
    ''' ("none", or its side, the controls in its two sections and its footer), then closes it all.
    ''' </summary>
    Private Shared Function Show(ByVal folder As Outlook.OlDefaultFolders) As String
        Dim app As New Outlook.Application
        Dim addin As ObroVik.MSO.ADXAddinModule = Connect(app)
        ' Opens the first item of the chosen default folder; a Nothing result, meaning no side
        ' panel appeared, is reported as "none".
        Dim form As OA.SideShowForm = Display(app, app.Session.GetDefaultFolder(folder).Items.Cast(Of Object).First)
        Dim seen As String = "none"
        ' The report is space-joined: the dock side, the type names of the first control in each
        ' of the two sections, then the trimmed footer text, for example "Right EmailHandle
        ' ContactHandle Trial expires in 14 days. Click here to buy".
        If form IsNot Nothing Then seen = String.Join(" ", form.Dock, form.PanelEmailContent.Controls(0).GetType.Name, form.PanelContactContent.Controls(0).GetType.Name, form.FooterLinkLabel.Text.Trim)
        ' Each call closes its inspector and disconnects its own add-in, so several calls in one
        ' domain, as in SidesAndDraft, each connect afresh.
        app.ActiveInspector.Close(Outlook.OlInspectorClose.olDiscard)
        addin.OnBeginShutdown()
        addin.OnDisconnection()
        Return seen
    End Function

    ''' <summary>Writes a trial record installed args(0) days back into both copies, the way ModCosmestics.Text does.</summary>
    Private Shared Sub WriteRecord()
        ' args(0) is the day count passed to Start; "15" puts the install date 15 days back, and
        ' the AppInfo setting is the format the record uses.
        Dim installed As String = Format(Date.Now.AddDays(-CInt(CType(AppDomain.CurrentDomain.GetData("args"), String())(0))), OA.My.Settings.AppInfo)
        ' The record has five pipe-separated fields: the install date twice, the OS name, the OS
        ' version and the trial length of 14 days.
        OA.My.Settings.ContactsGUID = OA.ModCosmestics.SetText(String.Join("|", installed, installed, New Devices.ComputerInfo().OSFullName, New Devices.ComputerInfo().OSVersion, "14"))
        OA.My.Settings.Save()
        ' The second copy goes into the config store under the GUID setting and the key "C:\",
        ' which FirstStart reads back the same way.
        OA.ModRedemption.SetConfig(New Outlook.Application, OA.My.Settings.GUID, "C:\", OA.My.Settings.ContactsGUID)
    End Sub

    Private Shared Sub SidesAndDraft()
        ' The lower-case "left" still yields a Left dock in the test, so the side is matched
        ' without regard to case.
        OA.My.Settings.DockStyle = "left"
        Dim left As String = Show(Outlook.OlDefaultFolders.olFolderInbox)
        OA.My.Settings.DockStyle = "Right"
        ' Start splits the report on "|", giving one entry per Show: left inbox, right inbox,
        ' right draft.
        Report(String.Join("|", left, Show(Outlook.OlDefaultFolders.olFolderInbox), Show(Outlook.OlDefaultFolders.olFolderDrafts)))
    End Sub

    <Fact>
    Public Sub PanelOnlyBesideSentMailOnTheDockStyleSide()
        Dim seen() As String = Start(AddressOf SidesAndDraft)
        Assert.StartsWith("Left EmailHandle ContactHandle", seen(0))
        Assert.StartsWith("Right EmailHandle ContactHandle", seen(1))
        Assert.Equal("none", seen(2))
    End Sub

    Private Shared Sub FirstStart()
        Dim seen As String = Show(Outlook.OlDefaultFolders.olFolderInbox)
        ' Start splits this on "|": seen(0) is the panel, seen(1) to seen(5) are the settings copy
        ' of the record and seen(6) to seen(10) are the config copy.
        Report(String.Join("|", seen, OA.ModCosmestics.GetText(OA.My.Settings.ContactsGUID), OA.ModCosmestics.GetText(OA.ModRedemption.GetConfig(New Outlook.Application, OA.My.Settings.GUID, "C:\"))))
    End Sub

    Private Shared Sub ExpiredStart()
        WriteRecord()
        Report(Show(Outlook.OlDefaultFolders.olFolderInbox))
    End Sub

    Private Shared Sub NegativeStatusStart()
        WriteRecord()
        OA.ModRedemption.SetConfig(New Outlook.Application, OA.My.Settings.GUID, OA.My.Settings.SidePanelModName, "-25")
        Report(Show(Outlook.OlDefaultFolders.olFolderInbox))
    End Sub

    <Fact>
    Public Sub FirstStartWritesTrialRecordAndExpiredOrNegativeStatusGivePlaceholders()
        Dim seen() As String = Start(AddressOf FirstStart)
        ' FirstStart sets no DockStyle, and the panel still docks right.
        Assert.Equal("Right EmailHandle ContactHandle Trial expires in 14 days. Click here to buy", seen(0))
        ' Must match the date the first start wrote, in the record's own format.
        Dim today As String = Format(Date.Now, "dd MMM yyyy zz")
        Assert.Equal({today, "14"}, {seen(1), seen(5)})
        Assert.Equal({today, "14"}, {seen(6), seen(10)})
        ' A record 15 days old with a 14-day trial gives placeholder handles in both sections and
        ' a footer reading "{0}".
        Assert.Equal("Right LibHandle LibHandle {0}", Start(AddressOf ExpiredStart, "15")(0))
        ' A fresh record still gets the placeholders once the status under SidePanelModName is
        ' negative.
        Assert.Equal("Right LibHandle LibHandle {0}", Start(AddressOf NegativeStatusStart, "0")(0))
    End Sub

    Private Shared Sub StartAtLevel()
        ' CStr of a TraceLevel gives its number, so Warning arrives as "2" and CInt turns it back
        ' into 2.
        OA.My.Settings.LogLevel = CInt(CType(AppDomain.CurrentDomain.GetData("args"), String())(0))
        Report(Show(Outlook.OlDefaultFolders.olFolderInbox))
    End Sub

    <Fact>
    Public Sub EntriesBelowTheLevelAreNotWritten()
        Start(AddressOf StartAtLevel, CStr(TraceLevel.Warning))
        Dim log As String = File.ReadAllText(logFile)
        Assert.StartsWith("Time" & vbTab & "Module", log)
        ' These entries do not appear at Warning but do appear at Info, so they are written at a
        ' level lower in priority than Warning.
        Assert.DoesNotContain("Config(reg) read", log)
        Assert.DoesNotContain("Signed Off", log)
        Start(AddressOf StartAtLevel, CStr(TraceLevel.Info))
        log = File.ReadAllText(logFile)
        Assert.Contains(vbTab & "All" & vbTab & "Config(reg) read", log)
        Assert.Contains("Signed Off", log)
    End Sub
End Class
