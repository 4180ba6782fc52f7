''' <summary>
''' Removes an installed MSI product through a Windows Forms wizard. The constructor takes the
''' program name and product code from settings or, when both settings are empty, from the command
''' line, along with an optional /nc switch. UninstallNow is reached from the Yes button, or from
''' Load when /nc is given. It shows the progress page and starts the background worker, which ends
''' processes named OUTLOOK and runs msiexec silently. The completed handler turns the worker's
''' result, error or cancellation into the text on the last page.
''' </summary>
Public Class Uninstall
    Dim progName As String
    Dim msiProductCode As String
    ''' <summary>
    ''' Set only from a "/nc" argument, compared case-insensitively; when true, Load starts the
    ''' uninstall without waiting for the Yes button.
    ''' </summary>
    Dim skipConfirm As Boolean = False
    Dim regKey As String = "HKEY_LOCAL_MACHINE\SOFTWARE\TelmeVio\Associate"
    Dim regValueName As String = "Version"
    Dim version As String = String.Empty

    Public Sub New()
        InitializeComponent()

        ' Index 0 holds the executable path, so the program name and product code sit at 1 and 2,
        ' and the optional switch follows them.
        Dim cmdArgs As String() = Environment.GetCommandLineArgs()

        ' The command line is read only when both settings are empty; if either one is set, both
        ' values come from settings and the switch is looked for at index 1.
        If My.Settings.ProductCode = String.Empty AndAlso My.Settings.ProgramName = String.Empty Then
            If IsNothing(cmdArgs) OrElse cmdArgs.Length < 3 Then
                MessageBox.Show("Usage: uninstall.exe <program name> <msi product code>", "Uninstall", MessageBoxButtons.OK, MessageBoxIcon.Error)
                ' Returning here leaves msiProductCode as Nothing, which VB's = treats as equal to
                ' String.Empty, so Load closes the form.
                Return
            End If

            progName = cmdArgs(1)
            msiProductCode = cmdArgs(2)
            If cmdArgs.Length > 3 Then skipConfirm = String.Compare(cmdArgs(3), "/nc", True) = 0
        Else
            progName = My.Settings.ProgramName
            msiProductCode = My.Settings.ProductCode
            If cmdArgs.Length > 1 Then skipConfirm = String.Compare(cmdArgs(1), "/nc", True) = 0
        End If

        ' The designer title is used as a format string, so a {0} in it takes the program name.
        Me.Text = String.Format(Me.Text, progName)


        version = GetCurrentVersion(regKey, regValueName)

        If version <> String.Empty Then
            ConfirmRemoveProgNameLabel.Text = String.Format("{0} Installed Version: {1}", progName, version)
        Else
            ConfirmRemoveProgNameLabel.Text = String.Format(ConfirmRemoveProgNameLabel.Text, progName)
        End If

    End Sub

    Private Sub KillOutlook()
        ' Any failing step, such as ending a process that has already exited, goes on to the next
        ' statement.
        On Error Resume Next

        Dim ProcessArray As Process() = Process.GetProcessesByName("OUTLOOK")
        Dim i As Integer

        If ProcessArray.Length > 0 Then
            OutlookKillProgressBar.Maximum = ProcessArray.Length
            OutlookKillProgressLabel.Text = String.Format(OutlookKillProgressLabel.Text, ProcessArray.Length)

            ' Each process is first asked to close its main window, then killed if still running
            ' and waited for in steps of Wait4Exit_TimeoutInterval, with messages pumped between
            ' waits.
            For i = 0 To ProcessArray.Length - 1
                OutlookKillLabel.Text = String.Format(OutlookKillLabel.Text, i + 1, ProcessArray.Length)
                If ProcessArray(i).CloseMainWindow() = False Then ProcessArray(i).Kill()
                If ProcessArray(i).HasExited = False Then
                    ProcessArray(i).Kill()
                    While ProcessArray(i).WaitForExit(My.Settings.Wait4Exit_TimeoutInterval) = False
                        Application.DoEvents()
                    End While
                End If
                OutlookKillProgressBar.Value = i + 1
            Next
        End If

    End Sub

    Private Function GetCurrentVersion(ByVal regKey As String, ByVal regValueName As String) As String
        On Error Resume Next
        ' If the registry read throws, the empty string assigned here is what the function
        ' returns.
        GetCurrentVersion = String.Empty
        GetCurrentVersion = CStr(My.Computer.Registry.GetValue(regKey, regValueName, String.Empty))
    End Function

    Private Sub UninstallNow()
        TabWizard.SelectedTab = TabPage2
        Worker.RunWorkerAsync()
    End Sub

    Private Sub NoUninstallButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NoUninstallButton.Click
        Me.Close()
    End Sub

    Private Sub YesUninstallButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles YesUninstallButton.Click
        UninstallNow()
    End Sub

    Private Sub ExitSuccessButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitSuccessButton.Click
        Me.Close()
    End Sub

    Private Sub CancelUninstallButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelUninstallButton.Click
        CancelUninstallButton.Enabled = False
        ' CancelAsync only sets CancellationPending, which DoWork checks between waits; disabling
        ' the button keeps the request from being sent twice.
        Worker.CancelAsync()
    End Sub

    Private Sub Worker_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles Worker.DoWork
        KillOutlook()

        ' Quotes are removed from the product code so it stays a single quoted argument; /qn runs
        ' with no UI and /x removes the product.
        Dim p As Process = System.Diagnostics.Process.Start("""" & Environment.SystemDirectory & "\MsiExec.exe""", "/qn /x """ & Replace(msiProductCode, """", "") & """")
        While p.WaitForExit(My.Settings.Wait4Exit_TimeoutInterval) = False
            If p.HasExited Then Exit While
            If Worker.CancellationPending Then e.Cancel = True : Return
        End While
        ' The exit code becomes e.Result; for example, 3010 is later accepted as success.
        e.Result = p.ExitCode

    End Sub

    ''' <summary>
    ''' Runs on the UI thread. Outlook is closed again on TabPage4 before the last page is shown. It
    ''' reports success only when msiexec ran to the end with a success code (0, or 1641 and 3010
    ''' when a restart is needed).
    ''' </summary>
    Private Sub Worker_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles Worker.RunWorkerCompleted
        TabWizard.SelectedTab = TabPage4
        KillOutlook()
        If e.Error IsNot Nothing Then
            UninstallSuccessLabel.Text = "The program has not been uninstalled:" & vbCrLf & e.Error.Message
        ElseIf e.Cancelled Then
            UninstallSuccessLabel.Text = "The uninstall has been cancelled"
        ElseIf Array.IndexOf(New Integer() {0, 1641, 3010}, CInt(e.Result)) < 0 Then
            UninstallSuccessLabel.Text = "The program has not been uninstalled:" & vbCrLf & "msiexec error " & CStr(e.Result)
        End If
        TabWizard.SelectedTab = TabPage3
    End Sub

    Private Sub Uninstall_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Without a product code (the usage box was shown) the wizard closes.
        If msiProductCode = String.Empty Then Me.Close() : Return
        ' With /nc, the version read from the registry is shown as the older version and the
        ' uninstall starts at once.
        If skipConfirm = True Then
            UninstallVersionLabel.Text = "Older version " & version & " ..."
            UninstallVersionLabel.Visible = True
            UninstallNow()
        End If
    End Sub

End Class
