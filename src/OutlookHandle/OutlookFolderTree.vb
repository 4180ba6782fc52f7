Option Explicit On
Option Strict On

Imports Outlook = Interop.Outlook
Imports System.Runtime.InteropServices
Imports System.IO
Imports System.Xml.Serialization

Public Class OutlookFolderTree


    ''' <summary>
    ''' Identifies possible default folder icons
    ''' </summary>
    Public Enum icons
        ''' <summary>
        ''' Each value is an index into the OutlookIcons image list, which holds 19 images (0 to
        ''' 18). Reordering either one changes which picture each folder shows.
        ''' </summary>
        outlook = 0
        homePersonalFolder = 1
        personalFolder = 2
        mailFolderWithSubFolders = 3
        mailFolderWithoutSubFolders = 4
        drafts = 5
        posts = 6
        notes = 7
        tasks = 8
        calendar = 9
        contacts = 10
        distList = 11
        searchFolder = 12
        junkFolder = 13
        recycleBin = 14
        mail = 15
        sentItems = 16
        outbox = 17
        journal = 18
    End Enum


#Region "Properties"

    ''' <summary>
    ''' The code used to determine an outlook task type.
    ''' </summary>
    Private itemType As Integer

    ''' <summary>
    ''' The outlook application
    ''' </summary>
    Private oApp As Outlook.Application

    ''' <summary>
    ''' The root folder entryId of the DeletedItems folder of the current user of the outlook application
    ''' </summary>
    Private deletedItemsId As String

    ''' <summary>
    ''' The root folder entryId of the Drafts folder of the current user of the outlook application
    ''' </summary>
    Private draftsId As String

    ''' <summary>
    ''' The root folder entryId of the Outbox folder of the current user of the outlook application
    ''' </summary>
    Private outboxId As String

    ''' <summary>
    ''' The root folder entryId of the SentItems folder of the current user of the outlook application
    ''' </summary>
    Private sentItemsId As String

    ''' <summary>
    ''' The root folder entryId of the HomePersonalFolder folder of the current user of the outlook application
    ''' </summary>
    Private homeFolderId As String

#End Region


#Region "Public Functions"

    ''' <summary>
    ''' Clears the tree and adds only the default mailbox and its subfolders. PopulateTree adds
    ''' every store in the session.
    ''' </summary>
    Public Sub PopulateDefaultTree(ByVal outlookApp As Outlook.Application)
        oApp = outlookApp
        Me.OutlookTreeView.Nodes.Clear()

        ' These IDs must be set before AddFolders runs, because getDefaultFolderIcon and
        ' isDefaultPersonalFolder compare against them.
        Dim oFolder As Outlook.MAPIFolder = oApp.Session.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderDeletedItems)
        Me.deletedItemsId = oFolder.EntryID
        oFolder = Nothing
        oFolder = oApp.Session.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderDrafts)
        Me.draftsId = oFolder.EntryID
        oFolder = Nothing
        oFolder = oApp.Session.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderOutbox)
        Me.outboxId = oFolder.EntryID
        oFolder = Nothing
        oFolder = oApp.Session.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderSentMail)
        Me.sentItemsId = oFolder.EntryID
        oFolder = Nothing
        ' The parent of the Inbox is the mailbox root. Its EntryID marks the home folder that gets
        ' icon 1.
        oFolder = CType(oApp.Session.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderInbox).Parent, Outlook.MAPIFolder)
        Me.homeFolderId = oFolder.EntryID
        AddFolders(Nothing, oFolder)
        oFolder = Nothing
    End Sub
    ''' <summary>
    ''' Used to fill the treeview for populating the outlook application and user defined folders.
    ''' </summary>
    Public Sub PopulateTree(ByVal outlookApp As Outlook.Application)
        'copy pointer
        oApp = outlookApp

        'clear all nodes
        Me.OutlookTreeView.Nodes.Clear()

        'populate the fixed items
        'get the entryIDs for the Outlook Folders contained in the HomePersonal Folder
        Dim oFolder As Outlook.MAPIFolder = oApp.Session.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderDeletedItems)
        ' Same ID capture as in PopulateDefaultTree. It must come before the loop below that adds
        ' the folders.
        Me.deletedItemsId = oFolder.EntryID
        oFolder = Nothing
        oFolder = oApp.Session.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderDrafts)
        Me.draftsId = oFolder.EntryID
        oFolder = Nothing
        oFolder = oApp.Session.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderOutbox)
        Me.outboxId = oFolder.EntryID
        oFolder = Nothing
        oFolder = oApp.Session.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderSentMail)
        Me.sentItemsId = oFolder.EntryID
        oFolder = Nothing
        oFolder = CType(oApp.Session.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderInbox).Parent, Outlook.MAPIFolder)
        Me.homeFolderId = oFolder.EntryID
        oFolder = Nothing

        'populate the tree with the remaining personal folders
        For Each oFolder In oApp.Session.Folders
            'Populate the treeview with all available folders
            If Not IsNothing(oFolder) Then
                'Add any children of the mailbox
                Call AddFolders(Nothing, oFolder)
            End If
            oFolder = Nothing
        Next
    End Sub

    ''' <summary>
    ''' Set to true to capture multiple folder selection
    ''' </summary>
    Public Property MultipleSelectFolder() As Boolean
        Get
            Return CbxSelectSubFolders.Visible
        End Get
        Set(ByVal Value As Boolean)
            If Value = True Then
                CbxSelectSubFolders.Show()
                OutlookTreeView.CheckBoxes = True
            Else
                CbxSelectSubFolders.Hide()
                OutlookTreeView.CheckBoxes = False
            End If
        End Set
    End Property


#End Region

#Region "Private Functions"
    ''' <summary>
    ''' Used to add folders to the treeview. We are explicitly casting the objects as Outlook objects there is no need
    ''' to test for the object type
    ''' </summary>
    ''' <param name="node">The node that is to be replaced with a new set of children</param>
    ''' <param name="folder">The parent folder that we are expanding.</param>
    ''' <remarks>
    ''' If a parentFolder is passed then all children of that Outlook folder are added to the parent node.
    ''' </remarks>
    Private Sub AddFolders(ByVal node As TreeNode, ByVal folder As Outlook.MAPIFolder)
        Dim folderCount As Integer
        Dim nextNode As TreeNode
        Dim nodeKey As Integer

        ' A COMException while reading a folder ends that branch silently. Nodes added before the
        ' error stay in the tree.
        Try
            ' An EntryID that parses as the integer 0 adds no node. IDs that do not parse fall
            ' through and are added.
            If Int32.TryParse(folder.EntryID, nodeKey) Then
                If nodeKey = 0 Then
                    Exit Sub
                End If
            End If

            'initialize the new node
            If IsNothing(node) Then
                nextNode = Me.OutlookTreeView.Nodes.Add(folder.Name)
                If isDefaultPersonalFolder(folder.EntryID) Then
                    nextNode.ImageIndex = icons.homePersonalFolder
                Else
                    nextNode.ImageIndex = icons.personalFolder
                End If
            Else
                nextNode = node.Nodes.Add(folder.Name)
                nextNode.ImageIndex = getDefaultFolderIcon(folder)
            End If
            ' Without this, the designer's SelectedImageIndex of 0 would swap the icon whenever
            ' the node is selected.
            nextNode.SelectedImageIndex = nextNode.ImageIndex
            ' The Tag holds the EntryID. OutlookFolderTreeData reads it back through
            ' GetFolderFromID when saving, so every node must carry one.
            nextNode.Tag = folder.EntryID
            nextNode.Name = folder.Name

            'populate the treeview with the remainder of the personal folders
            For folderCount = 1 To folder.Folders.Count
                'Repeat this function again with the next subfolder
                Call AddFolders(nextNode, folder.Folders(folderCount))
            Next
        Catch ex As COMException

        End Try
    End Sub

#Region "Helper Functions"

    ''' <summary>
    ''' Retrieve a match folementrykey with the passed in 
    ''' </summary>
    ''' <returns>True if will match an outlook PST folder or HomePersonalFolder folder</returns>
    Private Function isDefaultPersonalFolder(ByVal folderEntryId As String) As Boolean
        ' homeFolderId is set only by the two Populate methods, so one of them must run first.
        Return homeFolderId.Equals(folderEntryId)
    End Function

    ''' <summary>
    ''' Returns the treeview icon key for the passed in item
    ''' </summary>
    ''' <param name="oFolder">An outlook folder object</param>
    Private Function getDefaultFolderIcon(ByVal oFolder As Outlook.MAPIFolder) As Integer
        ' Item types not listed here leave the Select without a Return, so the function returns 0,
        ' which is icons.outlook.
        Select Case oFolder.DefaultItemType
            Case Outlook.OlItemType.olAppointmentItem
                Return icons.calendar
            Case Outlook.OlItemType.olContactItem
                Return icons.contacts
            Case Outlook.OlItemType.olDistributionListItem
                Return icons.distList
            Case Outlook.OlItemType.olJournalItem
                Return icons.journal
            Case Outlook.OlItemType.olMailItem
                ' The default mail folders are recognised by EntryID. Any other mail folder's icon
                ' depends on whether it has subfolders.
                Select Case oFolder.EntryID
                    Case deletedItemsId
                        Return icons.recycleBin
                    Case draftsId
                        Return icons.drafts
                    Case sentItemsId
                        Return icons.sentItems
                    Case outboxId
                        Return icons.outbox
                    Case Else
                        If oFolder.Folders.Count > 0 Then
                            Return icons.mailFolderWithSubFolders
                        Else
                            Return icons.mailFolderWithoutSubFolders
                        End If
                End Select
            Case Outlook.OlItemType.olNoteItem
                Return icons.notes
            Case Outlook.OlItemType.olPostItem
                Return icons.posts
            Case Outlook.OlItemType.olTaskItem
                Return icons.tasks
        End Select

    End Function
    ''' <summary>
    ''' Unlisted item types return 0, which is icons.outlook.
    ''' </summary>
    Private Function getDefaultItemIcon(ByVal oType As Outlook.OlItemType) As Integer

        Select Case oType
            Case Outlook.OlItemType.olAppointmentItem
                Return icons.calendar
            Case Outlook.OlItemType.olContactItem
                Return icons.contacts
            Case Outlook.OlItemType.olDistributionListItem
                Return icons.distList
            Case Outlook.OlItemType.olJournalItem
                Return icons.journal
            Case Outlook.OlItemType.olMailItem
                Return icons.mail
            Case Outlook.OlItemType.olNoteItem
                Return icons.notes
            Case Outlook.OlItemType.olPostItem
                Return icons.posts
            Case Outlook.OlItemType.olTaskItem
                Return icons.tasks
        End Select

    End Function

#End Region

#Region "Event Handlers"
    ''' <summary>
    ''' Checks the status of all subnodes of the current tree branch.
    ''' </summary>
    ''' <param name="node">The parent node to check all child nodes for.</param>
    ''' <param name="nodeChecked">The state to change the node to.</param>
    Private Sub CheckSubFolders(ByVal node As TreeNode, ByVal nodeChecked As Boolean)
        Dim subNode As TreeNode
        For Each subNode In node.Nodes
            ' Setting Checked raises AfterCheck for each child, so while Include subfolders stays
            ' ticked the state spreads through the whole subtree, not just the direct children.
            subNode.Checked = nodeChecked
        Next
    End Sub

    Private Sub OutlookTreeView_AfterCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles OutlookTreeView.AfterCheck
        'Check to see if the SELECT SUBFOLDERS checkbox was ticked
        If CbxSelectSubFolders.Checked And Not IsNothing(e.Node) Then
            'Mark the subnodes
            Call CheckSubFolders(e.Node, e.Node.Checked)
        End If
    End Sub

#End Region

#End Region

#Region "Load Sub"

    ''' <summary>
    ''' Saves the current treeview to a serial xml file using the passed filename
    ''' </summary>
    ''' <param name="filename">A string value containing the full filename of the file to be saved to.</param>
    ''' <remarks>UI should handle any open file dialogs required.</remarks>
    Public Sub SaveTree(ByVal filename As String)
        OutlookFolderTreeArray.SaveAs(Me.OutlookTreeView, filename)
    End Sub

    ''' <summary>
    ''' Load a saved treeview configuration from an indicated file.
    ''' </summary>
    ''' <param name="filename">A string value containing the full filename of the file to be loaded.</param>
    ''' <remarks>UI should handle any open file dialogs required.</remarks>
    Public Sub LoadTree(ByVal filename As String)
        'Exit if there are no nodes - use populate first to add all folders and then check for the saved folders with load

        If Me.OutlookTreeView.Nodes.Count = 0 Then
            ' LoadTree only ticks nodes that already exist, so the tree must be populated first.
            Exit Sub
        End If

        'propose the load
        Dim savedTree As OutlookFolderTreeArray = OutlookFolderTreeArray.Load(filename)
        Dim checkedFolders As OutlookFolderTreeData() = Nothing
        'exit if there is an issue with the data

        If Not IsNothing(savedTree) Then
            If IsNothing(savedTree.folders) OrElse savedTree.folders.Length = 0 Then
                Exit Sub
            End If
        End If

        ' Flattens every checked entry, at any depth of the saved tree, into checkedFolders.
        GetCheckedItems(savedTree.folders, checkedFolders)

        'exit if there are no checked items 
        If Not IsNothing(checkedFolders) Then
            If checkedFolders.Length = 0 Then
                Exit Sub
            End If
            Dim counter As Integer
            For counter = 0 To checkedFolders.Length - 1
                For Each node As TreeNode In Me.OutlookTreeView.Nodes
                    ' Saved folders are matched by FullPath, the chain of node texts. A folder
                    ' that was renamed or moved since saving is not matched.
                    If node.FullPath = checkedFolders(counter).fullpath Then
                        If checkedFolders(counter).checked Then
                            ' This also raises AfterCheck, so with Include subfolders ticked a
                            ' restored folder ticks all its subfolders too. Loading only ever
                            ' ticks nodes and never clears a tick already set.
                            node.Checked = True
                        End If
                    End If
                    'load all checked items
                    LoadTreeNode(node, checkedFolders)
                Next
            Next
        End If
    End Sub

    Private Sub LoadTreeNode(ByVal node As TreeNode, ByVal checkedFolders As OutlookFolderTreeData())
        If Not IsNothing(node) Then
            If node.Nodes.Count = 0 Then Exit Sub

            Dim nextNode As TreeNode
            Dim counter As Integer
            For Each nextNode In node.Nodes
                For counter = 0 To checkedFolders.Length - 1
                    If nextNode.FullPath = checkedFolders(counter).fullpath Then
                        If checkedFolders(counter).checked Then
                            nextNode.Checked = True
                            ' Stops at the first matching checked entry. The recursion below still
                            ' visits this node's children.
                            Exit For
                        End If
                    End If
                Next
                LoadTreeNode(nextNode, checkedFolders)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Appends checked entries in pre-order. For a saved tree of A (checked) containing B (checked)
    ''' and C, the result is [A, B].
    ''' </summary>
    Private Sub GetCheckedItems(ByVal treeSet As OutlookFolderTreeData(), ByRef checkedSet As OutlookFolderTreeData())
        If Not IsNothing(treeSet) Then
            If treeSet.Length = 0 Then Exit Sub
            Dim counter, checkedCount As Integer
            If Not IsNothing(checkedSet) Then
                checkedCount = checkedSet.Length
            End If
            For counter = 0 To treeSet.Length - 1
                If treeSet(counter).checked Then
                    ' ReDim Preserve to index checkedCount gives length checkedCount + 1, and the
                    ' new entry goes in that last slot.
                    ReDim Preserve checkedSet(checkedCount)
                    checkedSet(checkedSet.Length - 1) = treeSet(counter)
                End If
                If Not IsNothing(treeSet(counter).nextFolder) AndAlso treeSet(counter).nextFolder.Length > 0 Then
                    GetCheckedItems(treeSet(counter).nextFolder, checkedSet)
                End If
                ' The recursive call may have grown checkedSet, so the count is read again before
                ' the next append.
                If Not IsNothing(checkedSet) Then
                    checkedCount = checkedSet.Length
                End If
            Next
        End If
    End Sub

#End Region

End Class

#Region "Custom Objects Defined for the treeview"
<Serializable()> _
Public Class OutlookFolderTreeArray
    Public folders() As OutlookFolderTreeData

    Public Sub New()

    End Sub

    Public Sub New(ByVal tree As TreeView)
        ' For an empty tree, folders stays Nothing and the saved file has no folder entries.
        If tree.Nodes.Count = 0 Then Exit Sub

        ReDim Me.folders(tree.Nodes.Count - 1)
        For counter As Integer = 0 To tree.Nodes.Count - 1
            Me.folders(counter) = New OutlookFolderTreeData(tree.Nodes.Item(counter))
        Next
    End Sub

    Public Shared Function Load(ByVal filename As String) As OutlookFolderTreeArray
        Dim sr As New System.IO.StreamReader(filename)
        Dim serializer As New System.Xml.Serialization.XmlSerializer(GetType(OutlookFolderTreeArray))
        Dim settings As New System.Xml.XmlReaderSettings()
        ' A DOCTYPE in the file is rejected, and with no resolver no external resource is fetched
        ' while reading.
        settings.DtdProcessing = System.Xml.DtdProcessing.Prohibit
        settings.XmlResolver = Nothing
        Dim ofta As OutlookFolderTreeArray = Nothing
        Try
            ofta = CType(serializer.Deserialize(System.Xml.XmlReader.Create(sr, settings)), OutlookFolderTreeArray)
        Finally
            sr.Close()
        End Try
        sr = Nothing
        Return ofta
    End Function

    ''' <summary>
    ''' Appends the rebuilt nodes after any nodes already in the tree. It does not clear them first.
    ''' </summary>
    Public Shared Sub LoadTree(ByVal tree As TreeView, ByVal filename As String)
        Dim sr As New System.IO.StreamReader(filename)
        Dim serializer As New System.Xml.Serialization.XmlSerializer(GetType(OutlookFolderTreeArray))
        Dim settings As New System.Xml.XmlReaderSettings()
        settings.DtdProcessing = System.Xml.DtdProcessing.Prohibit
        settings.XmlResolver = Nothing
        Try
            CType(serializer.Deserialize(System.Xml.XmlReader.Create(sr, settings)), OutlookFolderTreeArray).LoadTreeView(tree)
        Finally
            sr.Close()
        End Try
        sr = Nothing
    End Sub

    Public Shared Sub SaveAs(ByVal tree As TreeView, ByVal filename As String)
        Dim sw As New System.IO.StreamWriter(filename)
        Dim serializer As New System.Xml.Serialization.XmlSerializer(GetType(OutlookFolderTreeArray))
        ' The constructor resolves every node through Outlook. The StreamWriter has already
        ' created or truncated the file, so an exception here leaves it empty or partial.
        Try
            serializer.Serialize(sw, New OutlookFolderTreeArray(tree))
        Finally
            sw.Close()
        End Try
        sw = Nothing
    End Sub

    Private Sub LoadTreeView(ByVal tree As TreeView)
        ' A file saved from an empty tree holds no folders and adds no nodes.
        If IsNothing(Me.folders) Then Exit Sub
        ' Suppresses repainting while the nodes are added.
        tree.BeginUpdate()
        For counter As Integer = 0 To Me.folders.Length - 1
            tree.Nodes.Add(Me.folders(counter).GetTreeNode)
        Next
        tree.EndUpdate()
    End Sub

End Class

Public Class OutlookFolderTreeData

    ''' <summary>
    ''' The type initializer creates this Outlook.Application the first time the class is used,
    ''' including when XmlSerializer builds instances during Load.
    ''' </summary>
    Private Shared oApp As New Outlook.Application

    ''' <summary>
    ''' These element names form the saved file format. Renaming them stops older files from
    ''' loading.
    ''' </summary>
    <Xml.Serialization.XmlElement("id")> _
    Public entryId As String
    <Xml.Serialization.XmlElement("sid")> _
    Public storeId As String
    <Xml.Serialization.XmlElement("name")> _
    Public name As String
    <Xml.Serialization.XmlElement("path")> _
    Public fullpath As String
    <Xml.Serialization.XmlElement("checked")> _
    Public checked As Boolean
    <Xml.Serialization.XmlElement("next")> _
    Public nextFolder() As OutlookFolderTreeData


    Public Sub New()

    End Sub

    Public Sub New(ByVal node As TreeNode)

        With Me
            Dim folder As Outlook.MAPIFolder
            Try
                If IsNothing(oApp) Then
                    oApp = New Outlook.Application
                End If
                folder = oApp.Session.GetFolderFromID(CType(node.Tag, String))
                If IsNothing(folder) Then
                    folder = oApp.Session.GetFolderFromID(CType(node.Tag, String))
                End If
                ' The IDs come from the folder Outlook resolved, not from the Tag string.
                .entryId = folder.EntryID
                .storeId = folder.StoreID
                ' FullPath is the key that LoadTree matches on.
                .fullpath = node.FullPath
                .name = node.Name
                .checked = node.Checked

                If node.Nodes.Count > 0 Then
                    ReDim Me.nextFolder(node.Nodes.Count - 1)
                    For counter As Integer = 0 To node.Nodes.Count - 1
                        Me.nextFolder(counter) = New OutlookFolderTreeData(node.Nodes.Item(counter))
                    Next
                End If
            Catch ex As Exception

                ' Rethrows as a plain Exception with the original message and inner exception. The
                ' original exception type and stack trace are not passed on, and one failing node
                ' aborts the whole save.
                Throw New Exception(ex.Message, ex.InnerException)
            Finally
                folder = Nothing
            End Try
        End With

    End Sub

    Public Function GetTreeNode() As TreeNode
        Dim node As New TreeNode
        node.Tag = Me.entryId
        node.Text = Me.name
        node.Name = Me.name
        node.Checked = Me.checked
        node.Expand()
        If Not IsNothing(Me.nextFolder) Then
            ' An empty array gives a leaf node, the same as a missing one.
            If Me.nextFolder.Length = 0 Then Return node
            For counter As Integer = 0 To Me.nextFolder.Length - 1
                node.Nodes.Add(Me.nextFolder(counter).GetTreeNode)
            Next
        End If
        Return node
    End Function
End Class
#End Region
