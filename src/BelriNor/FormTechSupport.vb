' Builds a support form that gathers a text report about Outlook, the add-in, the machine and the
' current user, shows it next to the latest log, and sends both by mail through Outlook. The
' constructor sets myUserPath first, then fills the report from CollectSystemInfo, which calls the
' registry, process, software and assembly helpers, and loads the log from that folder. On Send,
' every file in the folder and its Logs subfolder is attached to the mail item made when the form
' was created. A value read through GetConfig and the DLL check from GetESInfo are added, then the
' mail is sent and the form closes. The Outlook objects are created by field initializers, before
' the constructor's Try, so a failure there is not caught by it.
Imports System.Text
Imports System.IO
Imports Microsoft.Win32
Imports Outlook = Interop.Outlook

''' <summary>
''' Description of FormTechSupport.
''' </summary>

Public Class FormTechSupport


  ''' <summary>
  ''' Per-user data folder built from company and product name. It is the root for the log file and
  ''' for the mail attachments, so it must be set before GetLastestLog or SendButton_Click use it.
  ''' </summary>
  Private myUserPath As String
  Private myOutlookApp As New Outlook.Application
  ''' <summary>
  ''' The only mail item for this form. Sending always closes the form, so it is filled and sent at
  ''' most once.
  ''' </summary>
  Private myMail As Outlook.MailItem = myOutlookApp.CreateItem(Outlook.OlItemType.olMailItem)

  Public Sub New()
    ' The InitializeComponent() call is required for Windows Forms designer support.
    InitializeComponent()
    Try
      ' Joined with backslashes, while later code appends parts with "/". Windows accepts both
      ' separators.
      Me.myUserPath = String.Concat(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "\", My.Application.Info.CompanyName, "\", _
                                   My.Application.Info.ProductName)
      ' This call enumerates processes, modules and registry keys and pumps messages while the
      ' form is still being built, so it can take a while.
      Me.SystemInfoRichTextBox.Text = CollectSystemInfo()
      Me.LogTextBox.Text = GetLastestLog()
    Catch ex As Exception
      ' Shows the full exception text. Any text box not yet filled when the exception is raised
      ' keeps its designer text.
      MessageBox.Show(ex.ToString())
    End Try
  End Sub

  ''' <summary>
  ''' Install folder of the add-in, with backslashes turned into slashes so CollectSystemInfo can
  ''' append "/OA.dll". For example, "C:\A\B" becomes "C:/A/B".
  ''' </summary>
  ReadOnly Property OAInstallPath() As String
    Get
      Dim val As String
      Dim key As String = "HKEY_CURRENT_USER\Software\TelmeVio\Associate"
      ' A missing key gives Nothing instead of the default, so it counts as an empty path.
      val = CStr(If(My.Computer.Registry.GetValue(key, "Path", String.Empty), String.Empty))
      Return val.Replace("\", "/")
    End Get
  End Property

  ''' <summary>
  ''' Returns the FN and SN values of the machine-wide key on two lines. When both values are
  ''' absent, the result is only a line break.
  ''' </summary>
  Private Function GetLicInfo() As String
    Dim val As String

    val = CStr(My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\TelmeVio\Associate", "FN", String.Empty))
    val = CStr(val + (System.Environment.NewLine + My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\TelmeVio\Associate", "SN", String.Empty)))
    Return val
  End Function

  Private Function GetESInfo() As String
    ' Any failing step, such as a system directory with no parent, is skipped and the next step
    ' runs, so the result can lack one or both entries.
    On Error Resume Next
    Dim SB As New Text.StringBuilder()
    Dim DirInfo As IO.DirectoryInfo = New DirectoryInfo(Environment.SystemDirectory)
    ' Looks in the parent of the system folder, for example C:\Windows when the system folder is
    ' C:\Windows\System32.
    Dim path As String = DirInfo.Parent.FullName
    Dim result As Boolean = File.Exists(path & "/eSellerateControl350.dll")
    SB.AppendFormat("EC: {0}", result.ToString())
    result = File.Exists(path & "/eSellerateEngine.dll")
    ' The two entries have no separator between them, giving for example "EC: TrueEE: False".
    SB.AppendFormat("EE: {0}", result.ToString())

    Return SB.ToString()
  End Function

  Private Function CollectSystemInfo() As String

    Dim SB As New Text.StringBuilder
    SB.AppendLine("Outlook " + myOutlookApp.Version)
    SB.AppendLine("Outlook Associate " + GetMyProgramVersion(OAInstallPath & "/OA.dll"))
    SB.AppendLine(GetLicInfo())
    SB.AppendLine()
    SB.AppendLine("Microsoft .NET Framework " + System.Environment.Version.ToString)
    SB.AppendLine(My.Computer.Info.OSFullName + " " + My.Computer.Info.OSVersion)
    SB.AppendLine("---------------------------------------------------")
    SB.AppendLine("IE " + GetIEVersion())
    SB.AppendLine("MDAC " + GetMDACVersion())
    ' Read before InitializeWithWindowsUser runs below, so it reports the principal as it stands
    ' at this point.
    SB.AppendLine("Auth: " + My.User.CurrentPrincipal.Identity.AuthenticationType.ToString)
    SB.AppendLine("Computer Name:" + My.Computer.Name)

    ' Binds My.User to the Windows identity. If its name is still empty, the environment user name
    ' is reported instead.
    My.User.InitializeWithWindowsUser()
    If My.User.Name = String.Empty Then
      SB.AppendLine("User:" + System.Environment.UserName)
    Else
      SB.AppendLine("User:" + My.User.Name)
    End If


    If System.Security.Principal.WindowsIdentity.GetCurrent.IsAuthenticated Then
      SB.AppendLine("WindowsIdentity: NetworkUser")
    End If

    ' Only the first matching role in this order is reported, so a user who is both Administrator
    ' and User shows "Administrator".
    If My.User.IsInRole(ApplicationServices.BuiltInRole.AccountOperator) = True Then
      SB.AppendLine("Role: AccountOperator")
    ElseIf My.User.IsInRole(ApplicationServices.BuiltInRole.Administrator) = True Then
      SB.AppendLine("Role: Administrator")
    ElseIf My.User.IsInRole(ApplicationServices.BuiltInRole.BackupOperator) = True Then
      SB.AppendLine("Role: BackupOperator")
    ElseIf My.User.IsInRole(ApplicationServices.BuiltInRole.Guest) = True Then
      SB.AppendLine("Role: Guest")
    ElseIf My.User.IsInRole(ApplicationServices.BuiltInRole.PowerUser) = True Then
      SB.AppendLine("Role: PowerUser")
    ElseIf My.User.IsInRole(ApplicationServices.BuiltInRole.PrintOperator) = True Then
      SB.AppendLine("Role: PrintOperator")
    ElseIf My.User.IsInRole(ApplicationServices.BuiltInRole.Replicator) = True Then
      SB.AppendLine("Role: Replicator")
    ElseIf My.User.IsInRole(ApplicationServices.BuiltInRole.SystemOperator) = True Then
      SB.AppendLine("Role: SystemOperator")
    ElseIf My.User.IsInRole(ApplicationServices.BuiltInRole.User) = True Then
      SB.AppendLine("Role: User")
    End If

    ' Both memory totals are written as raw byte counts.
    SB.AppendLine("Physical Memory: " + My.Computer.Info.TotalPhysicalMemory.ToString)
    SB.AppendLine("Virtual Memory: " + My.Computer.Info.TotalVirtualMemory.ToString)
    SB.AppendLine("Network Available: " + My.Computer.Network.IsAvailable.ToString)
    SB.AppendLine("System Directory: " + System.Environment.SystemDirectory)

    SB.AppendLine("---------------------------------------------------")
    SB.AppendLine("Installed Applications:")
    SB.AppendLine(GetSoftwareListing())

    SB.AppendLine("---------------------------------------------------")
    SB.AppendLine("Running Processes:")
    SB.AppendLine(GetRunningProcesses())
    SB.AppendLine(GetLoadedAssemblies())
    Return SB.ToString
  End Function

  ''' <summary>
  ''' Lists each loaded assembly with a 1-based position, so the third of twelve is headed "Loaded
  ''' Assembly 3 of 12". If none are loaded, the result is empty.
  ''' </summary>
  Private Function GetLoadedAssemblies() As String
    Dim SB As New Text.StringBuilder()
    Dim i As Integer
    Dim Assbly As System.Reflection.Assembly

    If Not My.Application.Info.LoadedAssemblies.Count >= 1 Then
      Return String.Empty
    End If

    For i = 0 To My.Application.Info.LoadedAssemblies.Count - 1
      Assbly = My.Application.Info.LoadedAssemblies.Item(i)
      If Not IsNothing(Assbly) Then
        SB.AppendFormat("--- Loaded Assembly {0} of {1} ---", (i + 1), My.Application.Info.LoadedAssemblies.Count)
        SB.AppendLine()
        SB.AppendLine("Assembly:" + Assbly.ToString())
        SB.AppendLine("Codebase: " + Assbly.CodeBase)
        SB.AppendLine("RuntimeVersion:" + Assbly.ImageRuntimeVersion)
      End If
    Next

    Return SB.ToString
  End Function

  Private Function GetMDACVersion() As String
    Return CStr(WinRegistry.GetValue(Registry.LocalMachine, "Software\Microsoft\DataAccess", "FullInstallVer", Nothing))
  End Function

  Private Function GetIEVersion() As String
    ' String.Format writes a Nothing argument as empty text, so missing values give just " Build
    ' ".
    Return String.Format("{0} Build {1}", _
                              WinRegistry.GetValue(Microsoft.Win32.Registry.LocalMachine, "Software\Microsoft\Internet Explorer", "Version", Nothing), _
                              WinRegistry.GetValue(Microsoft.Win32.Registry.LocalMachine, "Software\Microsoft\Internet Explorer", "Build", Nothing))
  End Function

  ''' <summary>
  ''' Writes an upper-case header for each process, then each module path on a new line, followed by
  ''' its product version when the module file exists.
  ''' </summary>
  Public Function GetRunningProcesses() As String
    Dim SB As New StringBuilder
    Dim ProcModule As ProcessModule
    Dim ProcessRunning As Process
    Dim i As Integer
    Try
      Dim Processes() As Process
      ' A process that cannot be read, for example one whose modules are protected or one that
      ' has just exited, is left at the inner Catch and the listing goes on with the next process.
      Processes = Process.GetProcesses
      For i = 0 To Processes.Length - 1
        ProcessRunning = Processes(i)
        Try
          ' The header is written before any check, so even a process whose modules cannot be read
          ' still appears by name.
          SB.AppendLine("--" + ProcessRunning.ProcessName.ToUpper + "--")
          If Not IsNothing(ProcessRunning) Then
            If ProcessRunning.HasExited = False Then
              For Each ProcModule In ProcessRunning.Modules
                If Not IsNothing(ProcModule) Then
                  If Not ProcessRunning.HasExited = True Then
                    If Not IsNothing(ProcessRunning.Modules) Then
                      If ProcessRunning.Modules.Count > 0 Then
                        SB.Append(ControlChars.NewLine + ProcModule.FileName)
                        If File.Exists(ProcModule.FileName) = True Then
                          SB.Append(", " + ProcModule.FileVersionInfo.ProductVersion)
                        End If
                      End If
                    End If
                  End If
                End If
                ' Pumps messages after each module so the form stays responsive during a long
                ' listing.
                System.Windows.Forms.Application.DoEvents()
              Next ProcModule
            End If
          End If
        Catch ex As Exception

        End Try
        ' Each Process object is disposed once it has been read. If the outer Catch is reached,
        ' the partial listing built so far is returned.
        ProcessRunning.Dispose()
        ProcessRunning = Nothing
        System.Windows.Forms.Application.DoEvents()
      Next i
    Catch ex As Exception

    End Try
    Return SB.ToString
  End Function

  ''' <summary>
  ''' Lists one line per process, the main module's file path. Processes that cannot be read or have
  ''' no path are left out.
  ''' </summary>
  Public Function GetRunningProcesses_Old() As String
    Dim SB As New StringBuilder
    Dim ProcModule As ProcessModule
    Dim FP As String
    Dim ProcessRunning As Process
    Try
      Dim Processes() As Process
      Dim i As Integer
      Processes = Process.GetProcesses
      For i = 0 To Processes.Length - 1
        ProcessRunning = Processes(i)
        Try
          If Not IsNothing(ProcessRunning) Then
            If ProcessRunning.HasExited = False Then
              ProcModule = ProcessRunning.MainModule
              If Not IsNothing(ProcModule) Then
                FP = ProcModule.FileName
                If Not IsNothing(FP) Then
                  If Not FP = String.Empty Then
                    SB.AppendLine(FP)
                  End If
                End If
              End If
            End If
          End If
        Catch ex As Exception

        End Try
        ProcessRunning.Dispose()
        ProcessRunning = Nothing
        System.Windows.Forms.Application.DoEvents()
      Next i
    Catch ex As Exception

    End Try
    Return SB.ToString
  End Function

  ''' <summary>
  ''' Collects the DisplayName of each subkey under the machine-wide Uninstall key. Subkeys without
  ''' one are left out.
  ''' </summary>
  Public Function GetSoftwareListing() As String
    Dim i As Int32
    Dim Result As New StringBuilder
    Dim sKeyName As String
    Dim subkeyNames() As String
    Dim regKey As RegistryKey = Nothing

    Try
      regKey = Registry.LocalMachine.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Uninstall")
      If Not IsNothing(regKey) Then
        subkeyNames = regKey.GetSubKeyNames
        If Not subkeyNames.Length < 0 Then
          For i = 0 To subkeyNames.Length - 1
            If Not IsNothing(subkeyNames(i)) Then
              If Not subkeyNames(i) = String.Empty Then
                sKeyName = "Software\Microsoft\Windows\CurrentVersion\Uninstall\" & subkeyNames(i)
                Dim myvalue As String = WinRegistry.GetValue(Registry.LocalMachine, sKeyName, "DisplayName", Nothing)
                If Not IsNothing(myvalue) AndAlso myvalue <> "" Then
                  Result.AppendLine(myvalue)
                End If
              End If
            End If
            ' Pauses 5 ms per subkey, so 400 subkeys add about two seconds.
            System.Threading.Thread.Sleep(5)
            System.Windows.Forms.Application.DoEvents()
          Next i
        End If
      End If
    Catch ex As Exception
    Finally
      ' Closes the key even when reading throws. Any names found before the error are kept.
      If Not IsNothing(regKey) Then
        regKey.Close()
      End If
    End Try

    Return Result.ToString
  End Function

  Private Function GetMyProgramVersion(ByVal filename As String) As String
    ' GetVersionInfo throws when the file is missing, so a missing OA.dll gives an empty version.
    If Not File.Exists(filename) Then
      Return String.Empty
    End If
    Return System.Diagnostics.FileVersionInfo.GetVersionInfo(filename).FileVersion
  End Function

  ''' <summary>
  ''' Reads Associate.log line by line and drops blank lines. If the file does not exist, the result
  ''' is "Log is empty".
  ''' </summary>
  Private Function GetLastestLog() As String
    Dim LogFilePath As String = (myUserPath & "/Logs/Associate.log")
    Dim objReader As StreamReader = Nothing
    Dim LogLine As String = String.Empty
    Dim SB As New StringBuilder()
    Try
      If File.Exists(LogFilePath) Then

        objReader = New StreamReader(LogFilePath)

        ' The final pass reads Nothing, appends nothing and ends the loop. The 5 ms pause per line
        ' makes a 1000-line log take about five seconds.
        Do
          LogLine = objReader.ReadLine()
          If Not IsNothing(LogLine) Then
            If Not LogLine = String.Empty Then
              SB.AppendLine(LogLine)
            End If
          End If
          System.Threading.Thread.Sleep(5)
          System.Windows.Forms.Application.DoEvents()
        Loop Until LogLine Is Nothing

      Else
        SB.AppendLine("Log is empty")
      End If

    Catch ex As Exception

    Finally
      ' Closes the reader even when reading fails. The lines read so far are returned.
      If Not IsNothing(objReader) Then
        objReader.Close()
      End If
    End Try

    Return SB.ToString

  End Function

  ''' <summary>
  ''' Takes only the files directly inside the folder, not in subfolders, which is why the caller
  ''' passes the Logs folder separately. If the folder is missing, GetFiles throws to the caller.
  ''' </summary>
  Private Sub AddFile(ByVal fullpath As String)
    'Adds Attachment.
    Dim files() As String
    Dim File As String
    files = Directory.GetFiles(fullpath)
    For Each File In files
      If Not IsNothing(File) Then
        myMail.Attachments.Add(File)
      End If
      System.Windows.Forms.Application.DoEvents()
    Next
  End Sub

  Private Sub SendButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SendButton.Click
    ' A second click while AddFile pumps messages would send the same mail again.
    SendButton.Enabled = False
    Try
      'Adds Attachment.
      AddFile(myUserPath)
      ' If either folder is missing, the exception skips the rest of this block and the Catch
      ' reports the abort, so no mail is sent.
      AddFile(myUserPath + "/Logs")
      With myMail
        .To = My.Settings.SupportEmailAddress
        .Subject = "Need Help OutlookAssociate"
        .Body = ProblemTextBox.Text & System.Environment.NewLine & System.Environment.NewLine & "***System Information***" & System.Environment.NewLine _
          & SystemInfoRichTextBox.Text
        ' Appended directly after the system information with no separator line.
        .Body += GetConfig(myOutlookApp, "{DA57AB90-A331-4551-9CA1-D073235FF433}", "C:\")
        .Body += System.Environment.NewLine
        .Body += GetESInfo()

        ' Sent only after every body part has been added. An exception in any earlier step skips
        ' sending.
        .Send()
      End With
      MessageBox.Show("Message Sent", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
    Catch ex As Exception
      MessageBox.Show("Abort sending message", "Information", MessageBoxButtons.OK, MessageBoxIcon.Error)
    Finally
      ' Runs after success or failure alike, so the form is never reused for a second attempt.
      Me.Close()
    End Try
  End Sub

  Friend Function CreateRedemptionInst(ByVal progId As String) As Object
    ' If no loaded class has this ProgID, CreateObject throws.
    Return CreateObject(progId)
  End Function

  ''' <summary>
  ''' Wraps the default Inbox in a late-bound Redemption folder and takes the hidden item keyed by
  ''' the GUID plus the name. It looks up the named property's ID, adds 30, and reads that field.
  ''' </summary>
  Friend Function GetConfig(ByVal outlookApp As Outlook.Application, ByVal appGuid As String, ByVal name As String) As String
    ' Every failing step is skipped. If the field is never read, the empty string set below is
    ' returned.
    On Error Resume Next
    Dim result As String = String.Empty

    Dim ofi As Outlook.MAPIFolder = outlookApp.Session.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderInbox)
    Dim rfi As Redemption.MAPIFolder = CreateRedemptionInst("gm.GMMapiFolder")
    rfi.Item = ofi
    Dim rmi As Redemption.MessageItem = rfi.HiddenItems.Item(appGuid + name)
    Dim propTag As Integer = rmi.GetIDsFromNames(appGuid, name)
    propTag = propTag + 30
    result = rmi.Fields(propTag)
    rmi = Nothing
    rfi = Nothing
    ofi = Nothing

    Return result
  End Function

  ''' <summary>
  ''' Only drops the references to the mail item and Outlook. No Quit call is made here.
  ''' </summary>
  Private Sub FormTechSupport_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
    If Not IsNothing(myMail) Then
      myMail = Nothing
    End If

    If Not IsNothing(myOutlookApp) Then
      myOutlookApp = Nothing
    End If
  End Sub


End Class
