''' <summary>
''' Dialog for choosing one Outlook folder to save contacts in, using a tree filled from the given
''' Outlook application. When the tree validates, the selected node is checked. An empty selection
''' or a non-contact folder cancels validation and shows an error beside the tree. A contact
''' folder's tree path is kept for SelectedContactFolder and saved to user settings. OK and Cancel
''' both just close the form, so callers read SelectedContactFolder afterwards, which stays empty
''' unless a contact folder passed validation.
''' </summary>
Friend Class SaveContact

#Region "Declared Variables "
    Private myOutlookApp As Interop.Outlook.Application
    Private selectedFolder As String = String.Empty
#End Region

#Region "Event Methods"
    Private Sub CmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCancel.Click
        Log.WriteVerbose("SaveContact", "CmdCancel_Click", String.Empty)
        Me.Close()
    End Sub
    Private Sub CmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdOK.Click
        Log.WriteVerbose("SaveContact", "CmdOK_Click", String.Empty)
        Me.Close()
    End Sub
#End Region

#Region "Properties"
    Public ReadOnly Property SelectedContactFolder() As String
        Get
            Return selectedFolder
        End Get
    End Property

#End Region

#Region "Constructors"

    ''' <summary>
    ''' Private so the form is only built with an Outlook application, which both the tree and
    ''' validation rely on.
    ''' </summary>
    Private Sub New()
            ' This call is required by the Windows Form Designer.
            InitializeComponent()
            ' Add any initialization after the InitializeComponent() call.
    End Sub
    Public Sub New(ByVal outlookApp As Interop.Outlook.Application)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        myOutlookApp = outlookApp
            OutlookTree.MultipleSelectFolder = False
        OutlookTree.PopulateDefaultTree(outlookApp)
        OutlookTree.OutlookTreeView.Width = OutlookTree.Width - 21
    End Sub

#End Region

#Region "methods"

    Private Sub SaveContact_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        Dim gradientBrush As New Drawing2D.LinearGradientBrush( _
             ClientRectangle, Color.White, Color.CornflowerBlue, _
             Drawing2D.LinearGradientMode.Vertical)
        e.Graphics.FillRectangle(gradientBrush, ClientRectangle)
        ' A new brush is created on every Paint event, so it is released here each time.
        gradientBrush.Dispose()
    End Sub
    Private Function ValidateSelectedNode(ByRef errorMsg As String) As Boolean
        Dim isValid As Boolean = True

        Dim selectedNode As TreeNode = OutlookTree.OutlookTreeView.SelectedNode
        If IsNothing(selectedNode) Then
            errorMsg = My.Resources.CH_ErrPickFolder.Replace("\n", Environment.NewLine)
            isValid = False
            Return isValid
        End If

        ' The node's Tag is passed as the folder entry ID and resolved through the Outlook
        ' session.
        Dim newFolder As Interop.Outlook.MAPIFolder = _
            myOutlookApp.Session.GetFolderFromID(selectedNode.Tag)
        ' If the ID resolves to nothing, the method still returns True without recording a folder.
        If Not IsNothing(newFolder) Then
            If newFolder.DefaultItemType <> Interop.Outlook.OlItemType.olContactItem Then
                errorMsg = My.Resources.CH_ErrPickCorrectFolderType.Replace("\n", Environment.NewLine)
                isValid = False
                Return isValid
            End If
            ' The same path is kept for this dialog and saved as the default for later sessions.
            selectedFolder = selectedNode.FullPath
                My.Settings.ContactSave2Folder = selectedNode.FullPath
            My.Settings.Save()
            newFolder = Nothing
        End If

        Return isValid
    End Function

    ''' <summary>
    ''' Clears any error icon left by an earlier failed validation.
    ''' </summary>
    Private Sub OutlookTree_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles OutlookTree.Validated
        Me.ErrorProv.SetError(OutlookTree, String.Empty)
    End Sub
    Private Sub OutlookTree_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles OutlookTree.Validating
        Dim errorMsg As String = String.Empty
        If Not ValidateSelectedNode(errorMsg) Then
            e.Cancel = True
            Me.ErrorProv.SetError(OutlookTree, errorMsg)
        End If

    End Sub
#End Region



End Class
