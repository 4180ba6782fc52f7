Imports ESELLERATECONTROL350Lib

Public Class VersionChecker

    Const MyESellerId As String = "YOUR_ESELLER_ID"
    Const MyPubId As String = "YOUR_PUBLISHER_ID"

    Const MyPurchaseActId As String = "YOUR_ACTIVATION_ID"

    ''' <summary>
    ''' The single-threaded apartment lets the COM-based eSeller control and the message boxes run
    ''' on the main thread.
    ''' </summary>
    <STAThread()> _
    Public Shared Sub Main()
        Dim checker As New VersionChecker()
        checker.Check4Update()
    End Sub

    Private Function GetInstallPath() As String
        Dim RegKey As String = String.Format("HKEY_LOCAL_MACHINE\Software\{0}\{1}", My.Application.Info.CompanyName, My.Application.Info.ProductName)

        ' Reads the "Path" value under the company and product key, falling back to an empty
        ' string when the value is absent.
        Dim path As String = My.Computer.Registry.GetValue(RegKey, "Path", String.Empty)
        ' Backslashes become forward slashes, so C:\App\Bin comes back as C:/App/Bin.
        Return path.Replace("\", "/")
    End Function

    Private Function GetVersion() As String
        ' Any registry error is skipped instead of being raised.
        On Error Resume Next
        Dim RegKey As String = String.Format("HKEY_LOCAL_MACHINE\Software\{0}\{1}", My.Application.Info.CompanyName, My.Application.Info.ProductName)
        Return My.Computer.Registry.GetValue(RegKey, "Version", String.Empty)
    End Function

    Private Function KillOutlook() As Boolean
        On Error Resume Next

        ' Every running process with this name is handled in turn, and On Error Resume Next skips
        ' any error.
        Dim processes() As Process = Process.GetProcessesByName("OUTLOOK")

        If processes.Length > 0 Then
            Dim i As Integer
            For i = 0 To processes.Length - 1
                ' A polite close is tried first, and the process is killed at once if
                ' CloseMainWindow reports failure.
                If Not processes(i).CloseMainWindow() Then
                    processes(i).Kill()
                End If
                If Not processes(i).HasExited Then
                    processes(i).Kill()
                    ' Waits in 500 ms slices and pumps messages in between, so the loop ends only
                    ' once the process has exited.
                    Do While Not processes(i).WaitForExit(500)
                        Application.DoEvents()
                    Loop
                End If
            Next
        End If
    End Function

    Private Sub Check4Update()
        Dim fileCount As Integer
        Dim updateResult As Integer
        Dim LaunchFile As String

        Dim previewAccepted As Integer = 1
        Dim eS As eSeller = Nothing
        Try
            eS = New eSeller
            ' The installed version is appended as the query string, so the update URL carries the
            ' version that is asking.
            updateResult = eS.CheckForUpdate(MyPubId, MyESellerId, My.Settings.Mode, My.Settings.UpdateURL & "?" & GetVersion(), "", "", previewAccepted, "", _
            "", "", MyPurchaseActId, "")

            ' Only a result of 0 leads to a download and launch, and any other result ends without
            ' a message.
            If updateResult = 0 Then
                ' perform download and autorun process
                fileCount = eS.GetFileLocationCount()
                If fileCount > 0 Then
                    ' The count itself is the index, so with three locations the third one is
                    ' launched.
                    LaunchFile = eS.GetFileLocation(fileCount)
                    eS.LaunchUpdate(LaunchFile, "")
                End If
            End If
            ' Finally still runs after Exit Sub.
            Exit Sub
        Catch ex As Exception
            MessageBox.Show("Unable to launch the update engine." & Environment.NewLine & _
            "Please try again later", "Error", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            If Not IsNothing(eS) Then eS = Nothing
        End Try
    End Sub

    Private Function Resizer(ByVal margin As Integer) As Integer
        Dim safety As Integer
        Dim sname As String
        Dim tParse As Integer
        safety = margin
        ' For margin -123 the text "-123" gives the last digit 3, so the result is (3+4000)*5 =
        ' 20015, while margin 10 gives 20050.
        If margin <= -100 Then
            sname = margin
            tParse = Right(sname, 1)
            safety = tParse
        End If
        Return (safety + 4000) * 5
    End Function

End Class
