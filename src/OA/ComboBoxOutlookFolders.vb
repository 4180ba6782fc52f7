' Builds a drop-down button whose pop-up shows the Outlook folder tree and reports the folder
' chosen. Initialize must be called with the Outlook application before use: it fills the tree and
' hands it to the base class as the pop-up content. Double-clicking a node hides the pop-up. The
' visibility override then copies the selected node's path and Tag onto the button and raises
' CloseDropDown with that Tag, or with Nothing when no node is selected.
Imports OutlookHandle
Imports System.Windows.Forms
Imports Interop
Class ComboBoxOutlookFolders
    Inherits ComboBoxReadOnlyEx

    Private WithEvents outlookFolders As OutlookFolderTree
    Private WithEvents oFolderTreeView As TreeView
    Public Event CloseDropDown(ByVal folderEntryId As String)

    Public Sub New()
        outlookFolders = New OutlookFolderTree
        oFolderTreeView = outlookFolders.OutlookTreeView
    End Sub

    Public Sub Initialize(ByVal outlookApp As Outlook.Application)
        outlookFolders.PopulateDefaultTree(outlookApp)

        outlookFolders.SuspendLayout()
        outlookFolders.OutlookTreeView.Scrollable = True
        outlookFolders.MultipleSelectFolder = False
        outlookFolders.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Bottom Or AnchorStyles.Right
        outlookFolders.OutlookTreeView.Location = New System.Drawing.Point(0, 0)
        outlookFolders.ResumeLayout()

        DropDownUserControl = outlookFolders
        ' Assigning DropDownUserControl above builds a new pop-up form, so every call to
        ' Initialize replaces the previous pop-up.
        DropDownHeight = 375
    End Sub
    Private Sub oFolderTreeView_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles oFolderTreeView.MouseDoubleClick
        Me.myForm.Hide()
    End Sub
    Protected Overrides Sub DropDownVisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not Me.myForm.Visible Then
            Dim selectedNode As TreeNode = Me.oFolderTreeView.SelectedNode

            If Not IsNothing(selectedNode) Then
                Me.Text = selectedNode.FullPath
                Me.Tag = selectedNode.Tag
                RaiseEvent CloseDropDown(CStr(selectedNode.Tag))
            Else
                RaiseEvent CloseDropDown(Nothing)
            End If
        Else
            ' On showing, the tree is set 21 pixels narrower than its container.
            Me.outlookFolders.OutlookTreeView.Width = Me.outlookFolders.Width - 21
        End If
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
        If Not IsNothing(outlookFolders) Then
            outlookFolders.Dispose()
            outlookFolders = Nothing
        End If
    End Sub
End Class
