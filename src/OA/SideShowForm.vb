' Hosts the side pane shown inside an Outlook inspector, with two collapsible panels: one for
' associated emails and one for associated contacts. ADXBeforeFormShow reads a stored config value
' and, depending on it and on the window state, either fills both panels with placeholder
' LibHandle controls or creates the email and contact handlers and records them in PanelHandlers.
' ADXAfterFormShow then runs each recorded handler and applies the saved panel visibility. Outlook
' advanced-search events come in through OutlookApp and are routed to whichever handler owns the
' search. Closing the subpane closes the handlers, and closing the form releases the images and
' gradients.
Imports Microsoft.Win32
Imports Outlook = Interop.Outlook
Imports ESELLERATECONTROL350Lib
Imports System.Threading


Partial Friend Class SideShowForm
    '//This class is run when the new inspector window is created

#Region "Variables"

    ''' <summary>
    ''' Index 0 holds the email handler and index 1 the contact handler. Both stay Nothing in the
    ''' placeholder case, and the array is cleared when the subpane closes.
    ''' </summary>
    Private PanelHandlers(NumPanels - 1) As PanelHandle 'Array that holds the 2 Panels
    ''' <summary>
    ''' Also read by the advanced-search handlers to match a finished search to its owner.
    ''' </summary>
    Private EmailHandler As EmailHandle = Nothing
    Private ContactHandler As ContactHandle = Nothing


    ''' <summary>
    ''' Sets the size of PanelHandlers. It is the element count, so the upper bound declared above
    ''' is 1.
    ''' </summary>
    Private Const NumPanels As Integer = 2
    Private Const GapBetweenControls As Integer = 20
    Private Const SectionHeaderHeight As Integer = 35

    ''' <summary>
    ''' Assigned in ADXBeforeFormShow. Until then no AdvancedSearch events reach this form, and
    ''' Cleanup sets it back to Nothing.
    ''' </summary>
    Dim WithEvents OutlookApp As Outlook.Application

    ''' <summary>
    ''' Set once in the constructor. It tags log entries and is passed to each handler so their
    ''' output can be told apart per inspector.
    ''' </summary>
    Private InstId As Integer

    ''' <summary>
    ''' Shared by every instance and only ever incremented, so the first form gets InstId 1, the
    ''' second 2, and so on.
    ''' </summary>
    Private Shared InstCount As Integer = 0

#End Region

    Public Sub New()
        InitializeComponent()
        ' Panel setup runs after InitializeComponent because it uses the designer-created image
        ' lists and panels.
        InitializePanels()
        InstCount += 1
        InstId = InstCount
    End Sub


    Private Sub InitializePanels()
        ' Builds HeaderImageSet from HeaderImageList, skipping Nothing entries, so the panel
        ' headers can index into it.
        For Each objImage As Image In HeaderImageList.Images
            If Not (IsNothing(objImage)) Then
                HeaderImageSet.Images.Add(objImage)
            End If
            objImage = Nothing
        Next

        With XpPanelContacts

            .SuspendLayout()
          

            ' The contacts header uses image 0 for every state and the emails header uses image 1,
            ' so neither icon changes when pressed or highlighted.
            .ImageItems.ImageSet = HeaderImageSet
            .ImageItems.Normal = 0
            .ImageItems.Pressed = 0
            .ImageItems.Highlight = 0
            .ImageItems.Disabled = 0
            ' Both panels get the same Top, just below the toolbar. XpPanels then decides the
            ' final order.
            .Top = QuickAccessToolbarPanel.Height + XpPanels.PanelSpacing * 2 + 15

            .ResumeLayout()

        End With

        With XpPanelEmails

            .SuspendLayout()
           


            .ImageItems.ImageSet = HeaderImageSet
            .ImageItems.Normal = 1
            .ImageItems.Pressed = 1
            .ImageItems.Highlight = 1
            .ImageItems.Disabled = 1
            .Top = XpPanelContacts.Top


            .ResumeLayout()


        End With

        ' Restores the order saved by RotateWindow. The comparison ignores case, and when the
        ' stored name matches the emails panel's Tag, XpPanels is reordered with MovePanel(1, 0).
        If String.Compare(CStr(XpPanelEmails.Tag), RegTopWindowName, True) = 0 Then
            XpPanels.MovePanel(1, 0)
        End If

    End Sub

    Private Sub Log(ByVal [text] As String, ByVal level As TraceLevel)
        ' For example, InstId 3 writes with source "3" under the module name SidePanelModName
        ' followed by "3".
        Call OA.Log.WriteLog(InstId.ToString(), [text], My.Settings.SidePanelModName + InstId.ToString(), level)
    End Sub


    ''' <summary>
    ''' Walks XpPanels.Controls in order and keeps overwriting the result, so it returns the name of
    ''' the last panel whose Top is above the form's height. It returns an empty string when there
    ''' are none.
    ''' </summary>
    Private Function GetTopPanelName() As String

        Dim CurrentPanelName As String = String.Empty 'REturn Value
        Dim ScreenHeight As Integer = Height
        Dim tempPanel As UIComponents.XPPanel = Nothing

        'Loop Thru each Panel Control in SubPanels
        For intSubPanels As Integer = 0 To XpPanels.Controls.Count - 1
            If Not (IsNothing(XpPanels.Controls(intSubPanels))) Then


                tempPanel = DirectCast(XpPanels.Controls(intSubPanels), UIComponents.XPPanel)

                If tempPanel.Top < ScreenHeight Then
                    CurrentPanelName = tempPanel.Name
                End If

            End If
            Application.DoEvents()
        Next intSubPanels

        Return CurrentPanelName

    End Function

    ''' <summary>
    ''' Stored under HKEY_CURRENT_USER\Software\&lt;company&gt;\&lt;product&gt; with
    ''' SidePanelModName as the value name. When that value is absent, it reads back as
    ''' ContactHandlerModName.
    ''' </summary>
    Private Property RegTopWindowName() As String
        Get
            Dim RegName As String = String.Format("HKEY_CURRENT_USER\Software\{0}\{1}", My.Application.Info.CompanyName, My.Application.Info.ProductName)
            Return CStr(My.Computer.Registry.GetValue(RegName, My.Settings.SidePanelModName, My.Settings.ContactHandlerModName))

        End Get
        Set(ByVal Value As String)
            Dim RegName As String = String.Format("HKEY_CURRENT_USER\Software\{0}\{1}", My.Application.Info.CompanyName, My.Application.Info.ProductName)
            Call My.Computer.Registry.SetValue(RegName, My.Settings.SidePanelModName, Value)
        End Set
    End Property

#Region "Events"

    ''' <summary>
    ''' Runs after ADXBeforeFormShow has filled PanelHandlers, so in the placeholder case nothing is
    ''' run. On Error Resume Next lets a failing Run skip ahead to the next handler and the
    ''' visibility settings.
    ''' </summary>
    Private Sub SideShowForm_ADXAfterFormShow() Handles Me.ADXAfterFormShow
        'Occurs immediately after the form has been drawn. Add-in Express VSTO Task Pane equivalent of the FormRegion.Show event
        On Error Resume Next

        For Each objPanel As PanelHandle In PanelHandlers
            If Not (IsNothing(objPanel)) Then
                objPanel.Run()
                Application.DoEvents()
            End If

        Next
        ' Each menu check mark is taken from the panel's Visible state, so the menu matches the
        ' saved settings.
        XpPanelEmails.Visible = My.Settings.ShowAssociatedEmail
        Me.ShowAssociatedEmailsToolStripMenuItem.Checked = XpPanelEmails.Visible

        XpPanelContacts.Visible = My.Settings.ShowAssociatedContact
        Me.ShowAssociatedContactToolStripMenuItem.Checked = XpPanelContacts.Visible

    End Sub

    ''' <summary>
    ''' Decides which content each panel gets. Any exception, including CInt on a non-numeric stored
    ''' value, is caught and logged, and the panels may be left partly filled.
    ''' </summary>
    Private Sub SideShowForm_ADXBeforeFormShow() Handles Me.ADXBeforeFormShow
        Dim ios As Integer

        Try
            If Not (IsNothing(InspectorObj)) Then

                OutlookApp = OutlookAppObj
                Application.DoEvents()

                ' An empty value leaves ios at 0, which counts as non-negative below.
                Dim strValue As String = ModRedemption.GetConfig(OutlookAppObj, My.Settings.GUID, My.Settings.SidePanelModName)

                If (strValue <> String.Empty) Then
                    ios = CInt(strValue)
                End If

                Application.DoEvents()


                ' In the Normal state, only the sign of ios matters. A negative value gets
                ' LibHandle placeholders, anything else gets the real handlers.
                If WinFormState() = FormWindowState.Normal Then
                    If ios < 0 Then
                        PanelEmailContent.Controls.Add(New LibHandle())
                        PanelContactContent.Controls.Add(New LibHandle())
                        FooterLinkLabel.Hide()
                    Else

                        ' Each handler is added to its content panel and docked to fill it.
                        ' DoEvents between steps lets the UI keep painting while the handlers are
                        ' built.
                        EmailHandler = New EmailHandle(InspectorObj, InstId)
                        PanelEmailContent.Controls.Add(EmailHandler)
                        EmailHandler.Dock = DockStyle.Fill

                        Application.DoEvents()

                        ContactHandler = New ContactHandle(InspectorObj, InstId)
                        PanelContactContent.Controls.Add(ContactHandler)
                        ContactHandler.Dock = DockStyle.Fill

                        Application.DoEvents()

                        PanelHandlers(0) = EmailHandler
                        PanelHandlers(1) = ContactHandler

                        FooterLinkLabel.Hide()

                    End If
                Else
                    ' CLng rounds to even, so a quotient of 3.5 gives 4 and 2.5 gives 2. A result
                    ' of 0 or less, or a negative ios, selects the placeholders.
                    Dim intComputedWid As Long = CLng((WinFormId(Me) / Me.GetHashCode()))

                    ' Or evaluates both sides, but both are plain comparisons with no side
                    ' effects.
                    If intComputedWid <= 0 Or ios < 0 Then

                        PanelEmailContent.Controls.Add(New LibHandle())
                        PanelContactContent.Controls.Add(New LibHandle())
                        FooterLinkLabel.Hide()

                    Else
                        EmailHandler = New EmailHandle(InspectorObj, InstId)
                        PanelEmailContent.Controls.Add(EmailHandler)
                        EmailHandler.Dock = DockStyle.Fill

                        Application.DoEvents()

                        ContactHandler = New ContactHandle(InspectorObj, InstId)
                        PanelContactContent.Controls.Add(ContactHandler)
                        ContactHandler.Dock = DockStyle.Fill

                        Application.DoEvents()

                        PanelHandlers(0) = EmailHandler
                        PanelHandlers(1) = ContactHandler

                        'UPDATES THE CAPTION TEXT
                        FooterLinkLabel.Text = String.Format(FooterLinkLabel.Text, String.Format(My.Settings.Mode, intComputedWid.ToString()))

                    End If
                End If

            End If
        Catch ex As Exception
            ' Only this branch keeps the footer link visible.
            Log(ex.ToString, TraceLevel.Error)
        End Try
    End Sub


    Private Sub ToolStripButtonDockLeft_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' Each dock button acts only when the pane sits on the opposite side. The layout change is
        ' wrapped in LockUpdates/UnlockUpdates, and the choice is saved as "left" or "right".
        With DirectCast(AddinModule, AddinModule)
            If .AdxOlFormsPanel.InspectorLayout = ObroVik.OL.ADXOlInspectorLayout.olRight Then
                .AdxOlFormsManager1.LockUpdates()
                .AdxOlFormsPanel.InspectorLayout = ObroVik.OL.ADXOlInspectorLayout.olLeft
                .AdxOlFormsManager1.UnlockUpdates()
                My.Settings.DockStyle = "left"
                My.Settings.Save()
            End If
        End With
    End Sub

    Private Sub ToolStripButtonDockRight_Click(ByVal sender As Object, ByVal e As EventArgs)
        With DirectCast(AddinModule, AddinModule)
            If .AdxOlFormsPanel.InspectorLayout = ObroVik.OL.ADXOlInspectorLayout.olLeft Then
                .AdxOlFormsManager1.LockUpdates()
                .AdxOlFormsPanel.InspectorLayout = ObroVik.OL.ADXOlInspectorLayout.olRight
                .AdxOlFormsManager1.UnlockUpdates()
                My.Settings.DockStyle = "right"
                My.Settings.Save()
            End If
        End With
    End Sub

    Private Sub ToolStripButton_ControlPanel_Click(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' Using disposes the control panel once its modal dialog returns. Failures are logged
            ' only at Verbose level.
            Using CPForm As New FrmControlPanel(OutlookAppObj)
                CPForm.ShowDialog()
            End Using
        Catch ex As Exception
            Log("I clicked on the Associate's ControlPanel and this is what happened:", TraceLevel.Verbose)
            Log(ex.ToString, TraceLevel.Verbose)
        End Try
    End Sub

    Private Sub ToolStripLabel_ProdName_Click(ByVal sender As Object, ByVal e As EventArgs)
        Process.Start(My.Settings.ProductWebsite)
    End Sub

    Private Sub ToolStripMenuItem_AboutUs_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim BoxAbout As New AboutAssociate
        BoxAbout.ShowDialog()
    End Sub

    ''' <summary>
    ''' Mirrors ADXAfterFormShow by closing every recorded handler. On Error Resume Next keeps one
    ''' failing Close from stopping the rest and still reaches EndCriticalRegion.
    ''' </summary>
    Private Sub SideShowForm_ADXBeforeInspectorSubpaneClose() Handles Me.ADXBeforeInspectorSubpaneClose
        On Error Resume Next

        ' Tells the runtime host that an abort inside this block could affect more than the
        ' current task.
        Thread.BeginCriticalRegion()

        If PanelHandlers.Length > 0 Then

            For Each objPanel As PanelHandle In PanelHandlers
                If Not IsNothing(objPanel) Then
                    objPanel.Close()
                    objPanel = Nothing
                End If
                Application.DoEvents()
            Next
            ' Clearing the slots keeps any later pass over PanelHandlers from touching handlers
            ' that are already closed.
            Array.Clear(PanelHandlers, 0, PanelHandlers.Length)
        End If

        Thread.EndCriticalRegion()
    End Sub

    ''' <summary>
    ''' Only does anything when XpPanels has more than one panel. It flips the stored top-panel name
    ''' between the two panel Tags, then moves the last panel to index 0, which with two panels
    ''' swaps them.
    ''' </summary>
    Private Sub RotateWindow()
        On Error Resume Next
        If XpPanels.Controls.Count > 1 Then
            ' RegTopWindowName is read from the registry on every access, and the new value is
            ' what InitializePanels compares on the next start.
            If RegTopWindowName = XpPanelEmails.Tag Then
                RegTopWindowName = XpPanelContacts.Tag
            Else
                RegTopWindowName = XpPanelEmails.Tag
            End If
            XpPanels.MovePanel(XpPanels.Controls.Count - 1, 0)
        End If
    End Sub

    Private Sub ToolStripMenuItemRotateWnd_Click(ByVal sender As Object, ByVal e As EventArgs)
        RotateWindow()
    End Sub

    Private Sub ToolStripSplitButtonRotateWnd_ButtonClick(ByVal sender As Object, ByVal e As EventArgs)
        RotateWindow()
    End Sub

    Private Sub ControlPanelButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ControlPanelButton.Click
        Using ctrlPanel As New FrmControlPanel(OutlookAppObj)
            ctrlPanel.ShowDialog()
        End Using
    End Sub

    Private Sub HomeButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HomeButton.Click
        ' Anchoring at (0, button height) relative to the button opens the menu just below its
        ' bottom-left corner.
        Dim ptLoc As Point = New Point(0, HomeButton.Size.Height)
        HomeContextMenuStrip.Show(HomeButton, ptLoc)
    End Sub

    Private Sub WindowsButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WindowsButton.Click
        Dim ptLoc As Point = New Point(0, WindowsButton.Size.Height)
        WindowsContextMenuStrip.Show(WindowsButton, ptLoc)
    End Sub

    Private Sub AssociateLinkLabel_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        Process.Start(My.Settings.ProductWebsite)
    End Sub

    Private Sub ShowAssociatedContactToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ShowAssociatedContactToolStripMenuItem.Click
        If Not IsNothing(XpPanelContacts) Then
            ' The menu item's Checked state drives the panel and is saved, and ADXAfterFormShow
            ' reads it back for new inspectors.
            XpPanelContacts.Visible = ShowAssociatedContactToolStripMenuItem.Checked
            My.Settings.ShowAssociatedContact = XpPanelContacts.Visible
            My.Settings.Save()
        End If

    End Sub

    Private Sub ShowAssociatedEmailsToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ShowAssociatedEmailsToolStripMenuItem.Click
        If Not IsNothing(XpPanelEmails) Then
            XpPanelEmails.Visible = ShowAssociatedEmailsToolStripMenuItem.Checked
            My.Settings.ShowAssociatedEmail = XpPanelEmails.Visible
            My.Settings.Save()
        End If
    End Sub

    Private Sub RotateWindowsToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles RotateWindowsToolStripMenuItem.Click
        RotateWindow()
    End Sub

    Private Sub AboutUsToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles AboutUsToolStripMenuItem.Click
        Dim BoxAbout As New AboutAssociate
        BoxAbout.ShowDialog()
    End Sub

    Private Sub SuggestionsToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SuggestionsToolStripMenuItem.Click
        Dim objExpress As AddinModule = DirectCast(AddinModule, AddinModule)
        Dim objSend As Outlook.MailItem

        ' The mail is created through the add-in module's Outlook application, not through this
        ' form's OutlookApp field.
        objSend = objExpress.OutlookApp.CreateItem(Outlook.OlItemType.olMailItem)

        With objSend
            .To = "support@vendor.example"
            .Subject = My.Application.Info.ProductName & " - Suggestion Box"
            ' The body comes from the WND_SSuggestion resource, with the product name as {0} and
            ' the version as {1}.
            .Body = String.Format(My.Resources.WND_SSuggestion, My.Application.Info.ProductName, My.Application.Info.Version)
            ' Display opens the draft for the user without sending it.
            .Display()
        End With
    End Sub

    Private Sub TechSupportToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles TechSupportToolStripMenuItem.Click
        Try
            ' The path is built with "/" after the install path, and a failed launch is only
            ' logged at Verbose level.
            Process.Start(ThisAssembly.inst.regInstallPath + "/" + "TechSupport.exe")
        Catch ex As Exception
            Log(ex.ToString(), TraceLevel.Verbose)
        End Try
    End Sub

    ''' <summary>
    ''' Image sets are detached from the panels before the lists are disposed. On Error Resume Next
    ''' lets the remaining steps run if one fails.
    ''' </summary>
    Private Sub Cleanup()
        On Error Resume Next
        XpPanelContacts.ImageItems.ImageSet = Nothing
        XpPanelContacts.ImageItems = Nothing
        XpPanelEmails.ImageItems.ImageSet = Nothing
        XpPanelEmails.ImageItems = Nothing
        HeaderImageSet.Images.Clear()
        HeaderImageSet.Dispose()
        HeaderImageList.Dispose()
        ToolbarImageList.Dispose()

        'Release the PanelGradients
        XpPanels.PanelGradient = Nothing
        PanelEmailContent.PanelGradient = Nothing
        PanelContactContent.PanelGradient = Nothing

        OutlookApp = Nothing

        GC.Collect()
    End Sub

    Private Sub SideShowForm_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        Call Cleanup()
    End Sub

    ''' <summary>
    ''' With a network present and a serial that validates above 0, the activation result is stored
    ''' as the config value that ADXBeforeFormShow and ActivateToolStripMenuItem_Click read as ios.
    ''' A result of -1 stores "1", 0 stores "0", and any other value stores the form's hash code
    ''' negated.
    ''' </summary>
    Private Sub CheckForUpdatesToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CheckForUpdatesToolStripMenuItem.Click
        On Error Resume Next
        Dim regres As Integer
        Dim objKey As New eSeller()
        Dim vrInfo As Process
        If My.Computer.Network.IsAvailable Then
            If objKey.ValidateSerialNumber(RegName, Reg2, ExtraData, My.Settings.PubKey) > 0 Then
                regres = objKey.ActivateSerialNumber(My.Settings.PubID, My.Settings.PurchaseActId, RegName, 0)
                If regres = -1 Then
                    Call SetConfig(OutlookApp, My.Settings.GUID, My.Settings.SidePanelModName, CStr(regres * -1))
                ElseIf regres <> 0 Then
                    Call SetConfig(OutlookApp, My.Settings.GUID, My.Settings.SidePanelModName, CStr(Me.GetHashCode() * -1))
                Else
                    Call SetConfig(OutlookApp, My.Settings.GUID, My.Settings.SidePanelModName, CStr(regres))
                End If
            End If
            objKey = Nothing
        End If
        ' The version checker is started without a window whether or not a network is available.
        ' Errors here are skipped by On Error Resume Next.
        vrInfo = New Process
        With vrInfo
            .StartInfo.FileName = ThisAssembly.inst.regInstallPath + "/" + "VersionChecker.exe"
            .StartInfo.CreateNoWindow = True
            .Start()
        End With
    End Sub

    Private Sub HelpToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles HelpToolStripMenuItem.Click
        Process.Start(My.Settings.OnlineHelp)
    End Sub

    Private Sub LogoPictureBox_Click(ByVal sender As Object, ByVal e As EventArgs) Handles LogoPictureBox.Click
        Process.Start(My.Settings.ProductWebsite)
    End Sub

    Private Sub ActivateToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ActivateToolStripMenuItem.Click
        Dim ios As Integer
        ' Reads the same config value as ADXBeforeFormShow, and an empty value leaves ios at 0.
        Dim strValue As String = ModRedemption.GetConfig(OutlookAppObj, My.Settings.GUID, My.Settings.SidePanelModName)

        If strValue <> String.Empty Then
            ios = CInt(strValue)
        End If

        'Check if there is a window id with a "-"
        If WinFormState() = FormWindowState.Normal And ios > -1 Then
            ' The resource holds a literal backslash-n sequence, which is turned into real line
            ' breaks before display.
            Dim ErrMsg As String = My.Resources.E_AlreadyActivated.Replace("\n", Environment.NewLine)
            MessageBox.Show(ErrMsg, "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            Using RegForm As New FrmReg()
                RegForm.ShowDialog()
            End Using
        End If

        
    End Sub


    Private Sub BuyNowToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BuyNowToolStripMenuItem.Click
        SetLightGreenColor()
    End Sub


    Private Sub ActivateButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ActivateButton.Click
        Dim ptLoc As Point = New Point(0, ActivateButton.Size.Height)
        LicContextMenuStrip.Show(ActivateButton, ptLoc)
    End Sub

    Private Sub FooterLinkLabel_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles FooterLinkLabel.LinkClicked
        SetLightGreenColor()
    End Sub

#End Region

    ''' <summary>
    ''' Routes a finished search by comparing its Tag with each handler's SearchId, checking
    ''' contacts first. SyncLock on OutlookApp keeps this and the stopped handler from running at
    ''' the same time, and errors from a handler left Nothing in the placeholder case are skipped.
    ''' </summary>
    Private Sub OutlookApp_AdvancedSearchComplete(ByVal SearchObject As Outlook.Search) Handles OutlookApp.AdvancedSearchComplete
        On Error Resume Next
        SyncLock OutlookApp
            Dim SearchId As String = SearchObject.Tag

            If SearchId = ContactHandler.SearchId Then
                Call ContactHandler.SearchComplete(SearchObject)
            ElseIf SearchId = EmailHandler.SearchId Then
                Call EmailHandler.SearchComplete(SearchObject)
            End If

        End SyncLock

    End Sub

    ''' <summary>
    ''' Same routing as AdvancedSearchComplete, but it forwards the stopped search to the owning
    ''' handler instead.
    ''' </summary>
    Private Sub OutlookApp_AdvancedSearchStopped(ByVal SearchObject As Outlook.Search) Handles OutlookApp.AdvancedSearchStopped
        On Error Resume Next

        SyncLock OutlookApp
            Dim SearchId As String = SearchObject.Tag

            If SearchId = ContactHandler.SearchId Then
                Call ContactHandler.SearchStopped(SearchObject)
            ElseIf SearchId = EmailHandler.SearchId Then
                Call EmailHandler.SearchStopped(SearchObject)
            End If

        End SyncLock
    End Sub

End Class
