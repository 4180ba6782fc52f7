Imports System.IO
Imports Xunit

' Runs the Uninstall form in a child process (this assembly's Probe), since the form reads
' the process's own command line. The child's machine registry is this test's own folder.
Public Class UninstallTests
    Implements IDisposable

    ''' <summary>
    ''' Each test gets its own randomly named temp folder, which holds the child's registry and any
    ''' copied programs; Dispose removes it with everything inside.
    ''' </summary>
    Private ReadOnly myDir As String = Path.Combine(Path.GetTempPath(), "un-" & Guid.NewGuid.ToString("N"))

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The guard is needed because the folder only exists once SetVersion or a test has created
        ' it.
        If Directory.Exists(myDir) Then Directory.Delete(myDir, True)
    End Sub

    ' Writes HKLM "Version" as Mono keeps it under MONO_REGISTRY_PATH.
    Private Sub SetVersion(ByVal version As String)
        Dim key As String = Path.Combine(myDir, "reg/LocalMachine/software/telmevio/associate")
        Directory.CreateDirectory(key)
        ' Passing Nothing writes an empty values list, so the key exists but has no Version value.
        ' The version text is inserted without escaping, so it must not contain XML markup
        ' characters.
        File.WriteAllText(Path.Combine(key, "values.xml"), "<values>" & If(version Is Nothing, "", "<value name=""Version"" type=""string"">" & version & "</value>") & "</values>")
    End Sub

    Private Function RunProbe(ByVal args As String, Optional ByVal clickYes As Boolean = False) As String
        Dim exe As String = GetType(Probe).Assembly.Location
        ' The assembly path is quoted so a location with spaces stays one argument; args is
        ' appended as is and becomes the form's command line.
        Dim info As New ProcessStartInfo("mono", """" & exe & """ " & args)
        info.UseShellExecute = False
        info.RedirectStandardOutput = True
        info.EnvironmentVariables("MONO_REGISTRY_PATH") = Path.Combine(myDir, "reg")
        ' Probe only checks whether this variable exists, not its value.
        If clickYes Then info.EnvironmentVariables("PROBE_CLICK_YES") = "1"
        Using p As Process = Process.Start(info)
            ' Reading all output before WaitForExit keeps the child from blocking on a full output
            ' pipe while the parent waits for it to exit.
            Dim output As String = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            Return output
        End Using
    End Function

    <Fact>
    Public Sub NameAndVersionComeFromArgumentsAndRegistry()
        SetVersion("2.1.0")
        Dim found As String = RunProbe("Associate {0000-TEST}")
        Assert.Contains("Title=Uninstall Associate" & vbLf, found)
        Assert.Contains("Label=Associate Installed Version: 2.1.0" & vbLf, found)
        ' An empty Box line means no dialog was open while the form was being constructed.
        Assert.Contains("Box=" & vbLf, found)

        SetVersion(Nothing)
        Assert.Contains("Label=Associate?" & vbLf, RunProbe("Associate {0000-TEST}"))

        ' With no arguments, a window titled "Uninstall" is open during construction; Probe
        ' records its title and closes it.
        Assert.Contains("Box=Uninstall" & vbLf, RunProbe(""))
    End Sub

    ' Yes closes a running OUTLOOK (a copy of a native program) and reaches the last page; msiexec cannot
    ' start here, so that page says the program has not been uninstalled.
    <Fact>
    Public Sub YesClosesOutlookAndReportsTheResult()
        Directory.CreateDirectory(myDir)
        Dim copy As String = Path.Combine(myDir, "OUTLOOK")
        ' The copy of sleep is named OUTLOOK so its process carries that name, and 60 seconds
        ' outlasts the whole test.
        File.Copy("/bin/sleep", copy)
        Dim outlook As Process = Process.Start(copy, "60")
        Dim found As String = RunProbe("Associate {0000-TEST}", True)
        Dim closed As Boolean = outlook.WaitForExit(5000)
        ' The process is killed if it is still running, so a failing test does not leave it
        ' behind.
        If Not closed Then outlook.Kill()
        Assert.True(closed, "OUTLOOK still runs")
        Assert.Contains("Page=TabPage3" & vbLf & "Result=The program has not been uninstalled:" & vbCrLf, found)
    End Sub

    <Fact>
    Public Sub NoConfirmFlagStartsRemovalAtLoad()
        SetVersion("2.1.0")
        ' The /NC flag replaces the Yes click: without PROBE_CLICK_YES, the older-version label
        ' and the last page must come from the form's own load.
        Dim found As String = RunProbe("Associate {0000-TEST} /NC")
        Assert.Contains("Version=Older version 2.1.0 ..." & vbLf, found)
        Assert.Contains("Page=TabPage3" & vbLf, found)
    End Sub
End Class

' The child process: creates the form as Uninstall.exe does and prints what it shows.
Public Module Probe
    Public Sub Main()
        Dim box As String = String.Empty
        ' A WinForms timer only ticks while messages are being pumped. During construction, that
        ' happens only inside a modal loop such as a dialog. Each tick records the text of the
        ' first open form and closes it.
        Dim closer As New Timer With {.Interval = 300}
        AddHandler closer.Tick, Sub()
                                    For Each f As Form In Application.OpenForms
                                        box = f.Text : f.Close() : Exit For
                                    Next
                                End Sub
        closer.Start()
        Dim wizard As New Global.Uninstall.Uninstall()
        ' The timer is stopped before Show, so it cannot close the wizard itself.
        closer.Stop()
        Console.Write("Box=" & box & vbLf & "Title=" & wizard.Text & vbLf & "Label=" & wizard.ConfirmRemoveProgNameLabel.Text & vbLf)
        wizard.Show()
        ' If the form is disposed during Show, only the first three lines are printed.
        If wizard.IsDisposed Then Return
        If Environment.GetEnvironmentVariable("PROBE_CLICK_YES") IsNot Nothing Then wizard.YesUninstallButton.PerformClick()
        Dim until As Date = Now.AddSeconds(10)
        ' Pumps events for up to 10 seconds until TabPage3 or TabPage1 is selected. If TabPage1 is
        ' already selected, the wait ends at once, and whatever page is current at the end is
        ' printed.
        While wizard.TabWizard.SelectedTab IsNot wizard.TabPage3 AndAlso wizard.TabWizard.SelectedTab IsNot wizard.TabPage1 AndAlso Now < until
            Application.DoEvents()
        End While
        Console.Write("Version=" & wizard.UninstallVersionLabel.Text & vbLf & "Page=" & wizard.TabWizard.SelectedTab.Name & vbLf)
        Console.Write("Result=" & wizard.UninstallSuccessLabel.Text & vbLf)
    End Sub
End Module
