' Registers an Outlook add-in that docks a form panel beside mail inspectors. On each item send it
' compares the current week number with a value read through ModRedemption.GetConfig, and starts a
' background worker when they differ. The worker calls ValidateSerialNumber and then
' ActivateSerialNumber on a COM object, and writes both a result code and the current week back
' through ModRedemption.SetConfig. Until the week is written, every later send tries again.
' InitializeComponent must run before the Outlook events object is built, because both use the
' shared components container. Shutdown asks a running worker to cancel.
Imports ObroVik.MSO
Imports System.Runtime.InteropServices
Imports System.ComponentModel
Imports Interop

<Guid("DA57AB90-A331-4551-9CA1-D073235FF433"), ProgId("OA.AddinModule")> _
Friend Class AddinModule
     Inherits ObroVik.MSO.ADXAddinModule

    Friend WithEvents AdxOutlookEvents As ADXOutlookAppEvents
    Friend WithEvents AdxOlFormsManager1 As ObroVik.OL.ADXOlFormsManager
    ''' <summary>
    ''' Panel entry whose Enabled state and docking side are reset for each new mail inspector.
    ''' </summary>
    Public WithEvents AdxOlFormsPanel As ObroVik.OL.ADXOlFormsCollectionItem

    ''' <summary>
    ''' Runs the serial-number work off the Outlook thread; the IsBusy checks keep a second run from
    ''' starting while one is active.
    ''' </summary>
    Friend WithEvents BgWorker As System.ComponentModel.BackgroundWorker

    ' required by the Add-in Express add-in module
    Private components As IContainer

    ' NOTE: The following procedure is required by the component designer
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.AdxOlFormsManager1 = New ObroVik.OL.ADXOlFormsManager(Me.components)
        Me.AdxOlFormsPanel = New ObroVik.OL.ADXOlFormsCollectionItem(Me.components)
        Me.BgWorker = New System.ComponentModel.BackgroundWorker
        Me.AdxOlFormsManager1.Items.Add(Me.AdxOlFormsPanel)
        Me.AdxOlFormsManager1.SetOwner(Me)

        ' 
        ' adxOlFormsPanel
        ' 
        Me.AdxOlFormsPanel.FormClassName = "OA.SideShowForm"
        Me.AdxOlFormsPanel.InspectorItemTypes = ObroVik.OL.ADXOlInspectorItemTypes.olMail
        Me.AdxOlFormsPanel.InspectorLayout = ObroVik.OL.ADXOlInspectorLayout.olRight

        ' 
        ' AddinModule
        ' 
        Me.AddinName = "OA"
        Me.RegisterForAllUsers = True
        Me.ShimProgID = "OAShim.Proxy"
        Me.SupportedApps = ObroVik.MSO.ADXOfficeHostApp.ohaOutlook
    End Sub

    ''' <summary>
    ''' Creates the container lazily, so the base class gets one even if it asks before
    ''' InitializeComponent has run.
    ''' </summary>
    Public Overrides Function GetContainer() As System.ComponentModel.IContainer
        If (Me.components Is Nothing) Then
            Me.components = New System.ComponentModel.Container
        End If
        Return Me.components
    End Function

    ''' <summary>
    ''' COM registration and unregistration hand the type straight to the base module's shared
    ''' helpers.
    ''' </summary>
    <System.Runtime.InteropServices.ComRegisterFunctionAttribute()> _
    Public Shared Sub AddinRegister(ByVal t As System.Type)
        ADXAddinModule.ADXRegister(t)
    End Sub

    <System.Runtime.InteropServices.ComUnregisterFunctionAttribute()> _
    Public Shared Sub AddinUnregister(ByVal t As System.Type)
        ADXAddinModule.ADXUnregister(t)
    End Sub

    Public Overrides Sub UninstallControls()
        MyBase.UninstallControls()
    End Sub

    ''' <summary>
    ''' Must follow InitializeComponent, because the events object is added to the components
    ''' container that method creates.
    ''' </summary>
    Sub New()
        MyBase.New()
        InitializeComponent()
        Me.AdxOutlookEvents = New ObroVik.MSO.ADXOutlookAppEvents(Me.components)
    End Sub


    Public ReadOnly Property OutlookApp() As Outlook._Application
        Get
            Return HostApplication
        End Get
    End Property

    ''' <summary>
    ''' For a mail item, the panel is enabled only when the mail has been sent. It docks right when
    ''' the DockStyle setting is "right" in any letter case, and left otherwise. A non-mail item
    ''' gives Nothing from TryCast and is skipped, and On Error Resume Next lets a failing call fall
    ''' through.
    ''' </summary>
    Private Sub AdxOlFormsManager1_ADXNewInspector(ByVal inspectorObj As Object) Handles AdxOlFormsManager1.ADXNewInspector
        On Error Resume Next
        Dim myMail As Outlook.MailItem = TryCast(inspectorObj.CurrentItem, Outlook.MailItem)
        If Not IsNothing(myMail) Then
            AdxOlFormsManager1.LockUpdates()
            AdxOlFormsPanel.Enabled = myMail.Sent
            If My.Settings.DockStyle.ToLower = "right" Then
                AdxOlFormsPanel.InspectorLayout = ObroVik.OL.ADXOlInspectorLayout.olRight
            Else
                AdxOlFormsPanel.InspectorLayout = ObroVik.OL.ADXOlInspectorLayout.olLeft
            End If
            AdxOlFormsManager1.UnlockUpdates()
            ' Releases the COM reference to the mail item once its Sent flag has been read.
            System.Runtime.InteropServices.Marshal.ReleaseComObject(myMail)
        End If
    End Sub

    Private Sub adxOutlookEvents_ItemSend(ByVal sender As System.Object, ByVal e As ObroVik.MSO.ADXOlItemSendEventArgs) Handles adxOutlookEvents.ItemSend
        On Error Resume Next
        ' Weeks start on Sunday and week 1 holds January 1. In a year where January 1 is a Sunday,
        ' Saturday January 7 is week 1 and Sunday January 8 is week 2.
        Dim weekNum As Integer = DatePart(DateInterval.WeekOfYear, DateTime.Now, Microsoft.VisualBasic.FirstDayOfWeek.Sunday, Microsoft.VisualBasic.FirstWeekOfYear.Jan1)
        Dim gWeekNum As Integer
        Dim ret As String = ModRedemption.GetConfig(HostApplication, My.Settings.GUID, My.Settings.PubID)

        ' An empty stored value leaves gWeekNum at 0, which never matches a week number, so the
        ' first send with nothing stored always starts the worker.
        If ret <> String.Empty Then gWeekNum = CInt(ret)

        If weekNum <> gWeekNum Then
            If Not BgWorker.IsBusy Then
                BgWorker.RunWorkerAsync()
            End If
        End If
    End Sub

    Private Sub BgWorker_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BgWorker.DoWork
        On Error Resume Next
        Dim worker As System.ComponentModel.BackgroundWorker = CType(sender, System.ComponentModel.BackgroundWorker)
        Dim resultCode, weeknum As Integer
        Dim q As ESELLERATECONTROL350Lib.eSeller

        ' Cancels without writing the week when there is no network or cancellation was already
        ' requested, so a later send starts another run.
        If Not My.Computer.Network.IsAvailable Or worker.CancellationPending Then
            e.Cancel = True
            Exit Sub
        End If

        weekNum = DatePart(DateInterval.WeekOfYear, DateTime.Now, Microsoft.VisualBasic.FirstDayOfWeek.Sunday, Microsoft.VisualBasic.FirstWeekOfYear.Jan1)
        q = New ESELLERATECONTROL350Lib.eSellerClass

        ' Activation is tried only when validation returns a positive value. Cancellation is
        ' checked once more just before activating.
        If q.ValidateSerialNumber(ModCosmestics.RegName, ModCosmestics.Reg2, ModCosmestics.ExtraData, My.Settings.PubKey) > 0 Then
            If worker.CancellationPending Then
                e.Cancel = True
            Else
                resultCode = q.ActivateSerialNumber(My.Settings.PubID, My.Settings.PurchaseActId, ModCosmestics.RegName, 0)
                ' The stored code is mapped: -1 is stored as 1 and 0 as 0. Any other code is
                ' replaced by the negated hash of the worker object.
                If resultCode = -1 Then
                    ModRedemption.SetConfig(HostApplication, My.Settings.GUID, My.Settings.SidePanelModName, CStr(resultCode * -1))
                ElseIf resultCode <> 0 Then
                    ModRedemption.SetConfig(HostApplication, My.Settings.GUID, My.Settings.SidePanelModName, CStr(worker.GetHashCode * -1))
                Else
                    ModRedemption.SetConfig(HostApplication, My.Settings.GUID, My.Settings.SidePanelModName, CStr(resultCode))
                End If
            End If
        End If

        q = Nothing
        ' Once past the network check, the week is written even when validation failed or
        ' cancellation came late. Later sends in the same week then do nothing.
        ModRedemption.SetConfig(HostApplication, My.Settings.GUID, My.Settings.PubID, CStr(weekNum))
    End Sub

    ''' <summary>
    ''' Only requests cancellation; DoWork sees it solely at its two CancellationPending checks.
    ''' </summary>
    Private Sub AddinModule_AddinBeginShutdown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.AddinBeginShutdown
        On Error Resume Next
        If BgWorker.IsBusy Then
            BgWorker.CancelAsync()
        End If
    End Sub
End Class
