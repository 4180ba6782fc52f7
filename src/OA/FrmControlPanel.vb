' Shows a settings dialog for the log level, the search timeout, the contact folder and
' auto-detect option, with one tab per add-on. The public constructor fills the controls from
' My.Settings. CmdOK_Click writes them back, saves, and updates the live logging level. The
' contact folder button takes the Outlook application in the constructor and reports the picked
' folder's entry ID through CloseDropDown, which checks that the folder holds contacts.
Imports System.Reflection

Partial Friend Class FrmControlPanel
    Private Const MILLI_SECOND As Integer = 1000
    Private ComboDropOutlookFolders As ComboBoxOutlookFolders
    Private OutlookApplication As Interop.Outlook.Application   ' // Possible NULL if this Control Panel is run as a standalong Visual Studio application

    ''' <summary>
    ''' Any failure, such as a non-numeric timeout, is logged and leaves the form open and unsaved.
    ''' </summary>
    Private Sub CmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdOK.Click
        Dim logLevels() As String
        Try
            ' GetNames orders names by enum value, so indexing by a TraceLevel value gives its
            ' name: Off is 0, Error 1, Warning 2, Info 3, Verbose 4.
            logLevels = [Enum].GetNames(GetType(TraceLevel))

            Select Case LogLevelComboBox.Text
                Case logLevels(TraceLevel.Off)
                    My.Settings.LogLevel = TraceLevel.Off
                Case logLevels(TraceLevel.Info)
                    My.Settings.LogLevel = TraceLevel.Info
                Case logLevels(TraceLevel.Error)
                    My.Settings.LogLevel = TraceLevel.Error
                Case logLevels(TraceLevel.Warning)
                    My.Settings.LogLevel = TraceLevel.Warning
                Case logLevels(TraceLevel.Verbose)
                    My.Settings.LogLevel = TraceLevel.Verbose
            End Select

            ' The box holds seconds and the setting holds milliseconds: "5" is stored as 5000.
            My.Settings.SearchTimeout = CInt(SearchTimeoutTextBox.Text) * MILLI_SECOND
            My.Settings.ContactSave2Folder = SaveContactFolderButton.Text
            My.Settings.ContactAutoDetectLastSeen = AutoDetectLastSeenCheckBox.Checked

            My.Settings.Save()

            ' Applies the saved level to the running logger without a restart.
            OA.Log.LoggingLevel = CType(My.Settings.LogLevel, TraceLevel)
            Me.Close()
        Catch ex As Exception
            Me.Log(ex.ToString, TraceLevel.Error)
        End Try
    End Sub

    Private Sub CmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCancel.Click
        Me.Close()
    End Sub

    Private Sub Log(ByVal [text] As String, ByVal level As TraceLevel)
        ' Tags each entry with the current managed thread ID and the source "Control Panel".
        OA.Log.WriteLog(CStr(System.Threading.Thread.CurrentThread.ManagedThreadId), [text], "Control Panel", level)
    End Sub

    Private Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.AutoDetectLastSeenCheckBox.Checked = My.Settings.ContactAutoDetectLastSeen
    End Sub

    ''' <summary>
    ''' InitializeComponent must run first because every following line uses designer-created
    ''' controls.
    ''' </summary>
    Public Sub New(ByVal outlookApp As Interop.Outlook.Application)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        OutlookApplication = outlookApp
        InitializeLogLevel()
        ' The "/" operator divides as Double, so 5000 shows as "5" and 2500 as "2.5".
        SearchTimeoutTextBox.Text = CStr(My.Settings.SearchTimeout / MILLI_SECOND)

        Me.AutoDetectLastSeenCheckBox.Checked = My.Settings.ContactAutoDetectLastSeen
        ' The button gets the Outlook application before its text and title are set.
        Me.SaveContactFolderButton.Initialize(outlookApp)
        Me.SaveContactFolderButton.Text = My.Settings.ContactSave2Folder
        Me.SaveContactFolderButton.Title = "Pick one contact folder"
        ' The contact folder error icon sits 2 pixels to the right of the button.
        Me.ContactFolderErrorProvider.SetIconAlignment(Me.SaveContactFolderButton, ErrorIconAlignment.MiddleRight)
        Me.ContactFolderErrorProvider.SetIconPadding(Me.SaveContactFolderButton, 2)
        LoadTabPages(My.Settings.AddOnDirectory)
    End Sub

    Private Sub LoadTabPages(ByVal dir As String)
        ' A failing add-on is skipped and the loop goes on with the next item.
        On Error Resume Next
        If Addon.items.Count = 0 Then Exit Sub
        Dim ans As Addon
        Dim o As Object
        For i As Integer = 0 To Addon.items.Count - 1
            ' Reset before each assignment so that, if the statement fails under Resume Next, the
            ' previous add-on's value is not reused.
            ans = Nothing
            ans = Addon.items(i)
            If ans.progid = "" Then Continue For

            o = Nothing
            ' CreateObject builds a COM object from the ProgID. If it fails, o stays Nothing and
            ' only the add-on name is logged.
            o = CreateObject(ans.progid)
            If Not IsNothing(o) Then
                Dim t As TabPage = New TabPage(ans.name)
                ' The object must be a Control, and it fills the page its tab shows.
                t.Controls.Add(CType(o, Control))

                ' // I could use a dim statement to put in control instead of the reference to Controls[] collection
                ' // that also worked but got rid of the compiler error about the Dock being type System.Windows.Forms.Control

                t.Controls(0).Dock = DockStyle.Fill
                TabControlPanel.TabPages.Add(t)
            Else
                My.Application.Log.WriteEntry(ans.name)
            End If
        Next
    End Sub

    Private Sub InitializeLogLevel()
        Dim logLevels() As String
        Dim logLevel As String

        logLevels = [Enum].GetNames(GetType(TraceLevel))

        If (IsNothing(logLevels) OrElse logLevels.Length = 0) Then
            Log("Cannot load TraceLevels", TraceLevel.Warning)
            Exit Sub
        End If

        LogLevelComboBox.Items.Clear()
        For Each logLevel In logLevels
            If (Not IsNothing(logLevel) AndAlso logLevel.Length > 0) Then
                LogLevelComboBox.Items.Add(logLevel)
            End If
        Next

        ' Works as an index only because the items are added in GetNames order, which is
        ' enum-value order.
        LogLevelComboBox.SelectedIndex = My.Settings.LogLevel
        LogLevelComboBox.Text = logLevels(My.Settings.LogLevel)
    End Sub

    Private Sub ExclusionListButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExclusionListButton.Click
        Dim dlg As FrmExclusionList

        dlg = New FrmExclusionList()
        dlg.ShowDialog()
        dlg.Dispose()
    End Sub

    ''' <summary>
    ''' Exits early for Nothing, empty or "0" IDs: "0" parses to 0 and skips the Outlook lookup.
    ''' </summary>
    Private Sub SaveContactFolderButton_CloseDropDown(ByVal folderEntryId As String) Handles SaveContactFolderButton.CloseDropDown
        If IsNothing(folderEntryId) Then
            '' this happens if method is called multiple times
            Exit Sub
        End If

        If folderEntryId = String.Empty Then Exit Sub

        Dim number As Integer
        If Integer.TryParse(folderEntryId, number) AndAlso number = 0 Then Exit Sub

        Dim contactsFolder As Interop.Outlook.MAPIFolder = Nothing
        ' Resolves the entry ID in the current Outlook session.
        contactsFolder = Me.OutlookApplication.Session.GetFolderFromID(folderEntryId, System.Reflection.Missing.Value)

        ' A folder whose default item type is not contact gets the error icon and a warning box.
        ' Otherwise any earlier error is cleared.
        If contactsFolder.DefaultItemType <> Interop.Outlook.OlItemType.olContactItem Then
            ContactFolderErrorProvider.SetError(SaveContactFolderButton, My.Resources.Resources.CONTROL_InvalidContactFolder)
            MessageBox.Show(My.Resources.Resources.CONTROL_InvalidContactFolder, "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Else
            ContactFolderErrorProvider.Clear()
        End If

        contactsFolder = Nothing
    End Sub

    Private Sub FrmControlPanel_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Closes an open folder drop-down when the form is activated again.
        If Me.SaveContactFolderButton.DropDownVisible Then
            Me.SaveContactFolderButton.DropDownVisible = False
        End If
    End Sub

    Private Sub FrmControlPanel_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Disposes the folder button as the form closes.
        Me.SaveContactFolderButton.Dispose()
    End Sub
End Class
