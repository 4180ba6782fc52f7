' Base user control for search panels backed by Outlook. It reads the sender of the inspector's
' current mail item to build an Id, gathers folder paths into an AdvancedSearch scope string, and
' runs the search tagged with SearchId. Derived classes override GetQueryStr, RunQuery,
' InitSearchFolders, Run and Cleanup, while SearchComplete and SearchStopped signal
' MySearchCompleteEvent so that a waiting worker can continue. Folders accumulate without
' duplicates through the SearchScope setter, which the Add...2SearchFolders helpers call. SafeLog
' moves logging onto the UI thread.
Imports System.ComponentModel
Imports Outlook = Interop.Outlook
Imports System.Threading
Imports System.IO

Class PanelHandle
    Inherits System.Windows.Forms.UserControl

    Protected WithEvents Searcher As BackgroundWorker
    Friend WithEvents SearchTimer As System.Windows.Forms.Timer
    ''' <summary>
    ''' The event is auto-reset and starts unsignalled, so each Set releases one waiter.
    ''' </summary>
    Protected MySearchCompleteEvent As AutoResetEvent = New AutoResetEvent(False)
    Private components As System.ComponentModel.IContainer
    Friend Const TempDirName As String = "Temp"
    Private MyModuleName As String, MyScope As String = String.Empty

    Private MySearchFolders As New ArrayList
    Protected MySenderInfo As EmailSender, MyId As String, MyInstId As Integer
    Protected MyOutlookInspector As Outlook.Inspector, MyOutlookInst As Outlook.Application

    Protected Delegate Sub SafeLoggingCallBack(ByVal text As String, ByVal level As TraceLevel, ByVal callerId As Integer)

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        Me.InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
    End Sub
    Public Sub New(ByVal ModuleName As String, ByVal InspectorObj As Outlook.Inspector, ByVal Id As Integer)

        ' This call is required by the Windows Form Designer.
        Me.InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.MyModuleName = ModuleName
        Me.MyInstId = Id
        ' When the current item is not a mail item, the constructor returns early and leaves the
        ' Outlook references, MySenderInfo and MyId as Nothing.
        Dim Item As Outlook.MailItem = TryCast(InspectorObj.CurrentItem, Outlook.MailItem)
        If IsNothing(Item) Then Exit Sub
        MyOutlookInst = InspectorObj.Application
        Me.MyOutlookInspector = InspectorObj
        Me.MySenderInfo = New EmailSender(Item)
        If Me.MySenderInfo.HasSmtpAddress Then
            ' With instance id 3, the Id is the sender's SMTP address followed by "-3". Without an
            ' SMTP address, the sender name is used instead.
            Me.MyId = Me.MySenderInfo.Address + "-" + MyInstId.ToString
        Else
            Me.MyId = Me.MySenderInfo.SenderName + "-" + MyInstId.ToString
        End If
        ' Drops the local reference to the COM mail item.
        Item = Nothing
    End Sub
    Public ReadOnly Property SearchId() As String
        Get
            ' Joins the module name and the instance hash code; module "X" with hash 42 gives the
            ' tag "X42".
            Return Me.MyModuleName + Me.GetHashCode().ToString
        End Get
    End Property
    ''' <summary>
    ''' The setter appends to the scope instead of replacing it, and the getter returns the
    ''' accumulated comma-separated list of quoted paths.
    ''' </summary>
    Protected Property SearchScope() As String
        Get
            Return MyScope
        End Get
        Set(ByVal Value As String)
            On Error Resume Next
            ' A path starting with two backslashes loses one, because the format below adds one
            ' back. Both "\\Box" and "Box" stay in the list as "\Box" and "Box", and both end up
            ' as '\\Box' and '\Box'.
            If Value.IndexOf("\\") = 0 Then
                Value = Value.Substring(1, Value.Length - 1)
            End If
            ' Duplicates are checked on the stripped value, before quotes are doubled.
            If MySearchFolders.Contains(Value) Then Exit Property
            MySearchFolders.Add(Value)
            ' Doubling a single quote keeps it inside the quoted path, so A'B becomes '\A''B'.
            Value = Value.Replace("'", "''")
            If MyScope.Length > 0 Then
                ' Adding folders "A" and then "B" gives '\A','\B'.
                MyScope += String.Format(",'\{0}'", Value)
            Else
                MyScope = String.Format("'\{0}'", Value)
            End If
        End Set
    End Property
    Public ReadOnly Property Id() As String
        Get
            Return MyId
        End Get
    End Property
    Protected Property OutlookApp() As Outlook.Application
        Get
            Return Me.MyOutlookInst
        End Get
        Set(ByVal Value As Outlook.Application)
            Me.MyOutlookInst = Value
        End Set
    End Property
    Protected Sub SafeLog(ByVal Text As String, ByVal Level As TraceLevel, Optional ByVal CallerId As Integer = 0)
        ' The thread id is taken before marshalling, so the log shows the calling worker thread
        ' and not the UI thread.
        If CallerId = 0 Then CallerId = Thread.CurrentThread.ManagedThreadId
        If Me.InvokeRequired Then
            Dim d As New SafeLoggingCallBack(AddressOf SafeLog)
            ' Invoke blocks until the UI thread has run the re-entered SafeLog.
            Me.Invoke(d, New Object() {Text, Level, CallerId})
        Else
            Text = String.Format("[{0}] {1}", CallerId.ToString, Text)
            Log.WriteLog(Me.MyId, Text, MyModuleName + MyInstId.ToString, Level)
        End If
    End Sub
    Public Overridable Sub SearchComplete(ByVal SearchObject As Outlook.Search)
        ' Complete and stopped set the same event, so a waiter cannot tell which of them happened.
        Me.MySearchCompleteEvent.Set()
    End Sub
    Public Overridable Sub SearchStopped(ByVal SearchObject As Outlook.Search)
        Me.MySearchCompleteEvent.Set()
    End Sub
    Public Overridable Sub Close()
        ' Errors raised by Cleanup are ignored.
        On Error Resume Next
        Me.Cleanup()
    End Sub
    Protected Overridable Function GetQueryStr() As String
        Return String.Empty
    End Function
    Protected Overridable Function RunQuery(ByVal QueryStr As String) As Outlook.Search
        ' Runs AdvancedSearch over the accumulated scope, including subfolders, tagged with
        ' SearchId; MyOutlookInst must have been set.
        Return MyOutlookInst.AdvancedSearch(SearchScope, QueryStr, True, SearchId)
    End Function
    Protected Overridable Sub Cleanup()
        On Error Resume Next
        Me.MyOutlookInspector = Nothing
        Me.MyOutlookInst = Nothing
    End Sub
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Searcher = New System.ComponentModel.BackgroundWorker()
        Me.SearchTimer = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'Searcher
        '
        Me.Searcher.WorkerSupportsCancellation = True
        '
        'PanelHandle
        '
        Me.Name = "PanelHandle"
        Me.ResumeLayout(False)

    End Sub
    Protected ReadOnly Property AutoConfigFile() As String
        Get
            ' Joins the user path and the configured file name with a forward slash.
            Return String.Format("{0}/{1}", ThisAssembly.inst.userPath, My.Settings.FolderConfigFile)
        End Get
    End Property
    Public Shared ReadOnly Property AutoConfigFileExists() As Boolean
        Get
            Dim Result As Boolean = True
            Dim FullName As String = String.Format("{0}/{1}", ThisAssembly.inst.userPath, My.Settings.FolderConfigFile)
            Dim info As New FileInfo(FullName)
            ' OrElse reads Length only when the file exists; a missing or empty file counts as
            ' absent.
            If Not File.Exists(FullName) OrElse _
               info.Length = 0 Then Result = False
            Return Result
        End Get
    End Property
    Protected Sub AddCurrentFolder2SearchFolders()
        On Error Resume Next
        ' Adds the folder that holds the current mail item; on any error, execution moves on to
        ' the next statement.
        Dim item As Outlook.MailItem = DirectCast(Me.MyOutlookInspector.CurrentItem, Outlook.MailItem)
        Dim folder As Outlook.MAPIFolder = DirectCast(item.Parent, Outlook.MAPIFolder)
        SearchScope = OutlookHandle.OutlookCommon.GetFullPath(folder)
        folder = Nothing
        item = Nothing
    End Sub
    Protected Sub AddPersonalFolder2SearchFolders()
        On Error Resume Next
        Dim personalFolder As Outlook.MAPIFolder = OutlookHandle.OutlookCommon.GetPersonalFolder(MyOutlookInst)
        SearchScope = personalFolder.Name
        personalFolder = Nothing
    End Sub
    Protected Sub AddContactsRepository2SearchFolders()
        On Error Resume Next
        ' Adds the configured folder only when the setting is not empty.
        If My.Settings.ContactSave2Folder <> String.Empty Then
            SearchScope = My.Settings.ContactSave2Folder
        End If
    End Sub
    Protected Sub AddContactsFolder2SearchFolders()
        On Error Resume Next
        Dim contactsFolder As Outlook.MAPIFolder = MyOutlookInst.Session.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderContacts)
        SearchScope = OutlookHandle.OutlookCommon.GetFullPath(contactsFolder)
        contactsFolder = Nothing
    End Sub

    Protected Overridable Function InitSearchFolders() As Integer
        ' By default only the personal folder is added; the count also includes any folders added
        ' earlier.
        AddPersonalFolder2SearchFolders()
        Return Me.MySearchFolders.Count
    End Function
    Private Function InitSearchFolders_NextVersion() As Integer
        ' Without a usable saved folder tree (missing, empty, or with no folders), this falls back
        ' to the personal folder alone.
        If Not AutoConfigFileExists Then
            AddPersonalFolder2SearchFolders()
            Return Me.MySearchFolders.Count
        End If
        Dim sfolders As OutlookHandle.OutlookFolderTreeArray = OutlookHandle.OutlookFolderTreeArray.Load(AutoConfigFile)
        If IsNothing(sfolders) OrElse IsNothing(sfolders.folders) OrElse sfolders.folders.Length = 0 Then
            AddPersonalFolder2SearchFolders()
            Return Me.MySearchFolders.Count
        End If
        Dim i As Integer
        For i = 0 To sfolders.folders.Length - 1
            ' A checked node adds its full path and its children are not visited, since RunQuery
            ' already searches subfolders; an unchecked node is searched for checked descendants.
            If sfolders.folders(i).checked Then
                SearchScope = sfolders.folders(i).fullpath
            Else
                InitSearchSubFolders(sfolders.folders(i))
            End If
            ' DoEvents lets the UI process messages during a long folder list.
            Application.DoEvents()
        Next
        Return MySearchFolders.Count
    End Function
    Private Sub InitSearchSubFolders(ByVal node As OutlookHandle.OutlookFolderTreeData)
        ' The same rule applies at every depth: the first checked node on each branch ends the
        ' descent.
        If node.checked Then
            SearchScope = node.fullpath
            Exit Sub
        End If
        If IsNothing(node.nextFolder) OrElse node.nextFolder.Length = 0 Then Exit Sub
        Dim i As Integer
        For i = 0 To node.nextFolder.Length - 1
            InitSearchSubFolders(node.nextFolder(i))
        Next
    End Sub
    Private Sub SerializeResults2File(ByVal filename As String, ByVal maxItems As Integer)
        On Error Resume Next
    End Sub
    ''' <summary>
    ''' The base implementation does nothing; derived panels supply the search run.
    ''' </summary>
    Public Overridable Sub Run()
    End Sub
End Class
