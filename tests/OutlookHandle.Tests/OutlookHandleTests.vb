Imports System.IO
Imports System.Windows.Forms
Imports OutlookHandle
Imports Xunit
Imports Outlook = Interop.Outlook

''' <summary>
''' Every test opens a new mailbox file in a folder of its own, so no tick or folder carries over.
''' </summary>
Public Class OutlookHandleTests
    ' A mailbox of two stores: Mailbox (default folders, Inbox\Sub, Contacts\Contacts) and Archive.
    Private Shared Function OpenMailbox() As String
        ' The "N" format gives 32 hex digits with no hyphens, a unique folder name per call.
        Dim dir As String = Path.Combine(Path.GetTempPath(), "oh-tests-" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(dir)
        Dim file As String = Path.Combine(dir, "mailbox.xml")
        IO.File.WriteAllText(file, "<mailbox><folder name=""Mailbox""><folder name=""Inbox"" default=""Inbox""><folder name=""Sub""/></folder>" &
            "<folder name=""Sent Mail"" default=""SentMail""/><folder name=""Deleted Items"" default=""DeletedItems""/><folder name=""Drafts"" default=""Drafts""/>" &
            "<folder name=""Outbox"" default=""Outbox""/><folder name=""Contacts"" default=""Contacts""><folder name=""Contacts""/></folder></folder>" &
            "<folder name=""Archive""><folder name=""2023""/></folder></mailbox>")
        ' The Outlook.Application objects created afterwards read this file as their mailbox.
        Outlook.MailboxFile.Open(file)
        Return dir
    End Function

    Private Shared Function NewTree() As OutlookFolderTree
        ' With multiple selection and the sub-folder box checked, ticking a node ticks its whole
        ' branch, as the test at the store level shows.
        Dim tree As New OutlookFolderTree With {.MultipleSelectFolder = True}
        tree.PopulateTree(New Outlook.Application)
        CType(tree.Controls("CbxSelectSubFolders"), CheckBox).Checked = True
        Return tree
    End Function

    ''' <summary>
    ''' Looks up each part by node key, so it relies on the tree keying nodes by folder name; a
    ''' missing last part returns Nothing, and a missing earlier part fails on the next step.
    ''' </summary>
    Private Shared Function Node(ByVal tree As OutlookFolderTree, ByVal path As String) As TreeNode
        Dim nodes As TreeNodeCollection = tree.OutlookTreeView.Nodes
        Dim n As TreeNode = Nothing
        For Each part As String In path.Split("\"c)
            n = nodes(part)
            nodes = n.Nodes
        Next
        Return n
    End Function

    <Fact>
    Public Sub TreeOfAllStoresWithIconsAndBranchTicking()
        OpenMailbox()
        Dim tree As OutlookFolderTree = NewTree()
        ' Archive comes first although the file lists Mailbox first, so stores are sorted by name.
        Assert.Equal({"Archive", "Mailbox"}, tree.OutlookTreeView.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text).ToArray)
        Assert.Equal(OutlookFolderTree.icons.homePersonalFolder, CType(Node(tree, "Mailbox").ImageIndex, OutlookFolderTree.icons))
        Assert.Equal(OutlookFolderTree.icons.personalFolder, CType(Node(tree, "Archive").ImageIndex, OutlookFolderTree.icons))
        ' Inbox gets the icon with sub-folders because it holds Sub, and Contacts keeps the
        ' contacts icon although it also holds a folder.
        Dim expected As New Dictionary(Of String, OutlookFolderTree.icons) From {
            {"Inbox", OutlookFolderTree.icons.mailFolderWithSubFolders}, {"Inbox\Sub", OutlookFolderTree.icons.mailFolderWithoutSubFolders},
            {"Sent Mail", OutlookFolderTree.icons.sentItems}, {"Deleted Items", OutlookFolderTree.icons.recycleBin},
            {"Drafts", OutlookFolderTree.icons.drafts}, {"Outbox", OutlookFolderTree.icons.outbox}, {"Contacts", OutlookFolderTree.icons.contacts}}
        For Each e As KeyValuePair(Of String, OutlookFolderTree.icons) In expected
            Assert.Equal(e.Value, CType(Node(tree, "Mailbox\" & e.Key).ImageIndex, OutlookFolderTree.icons))
        Next
        Node(tree, "Mailbox").Checked = True
        Assert.True(Node(tree, "Mailbox\Inbox\Sub").Checked)
        ' Ticking a store ticks only its own descendants, not the other store's.
        Assert.False(Node(tree, "Archive\2023").Checked)
    End Sub

    <Fact>
    Public Sub SaveThenLoadRestoresTheTicks()
        Dim file As String = Path.Combine(OpenMailbox(), "ticks.xml")
        Dim tree As OutlookFolderTree = NewTree()
        Node(tree, "Mailbox\Inbox").Checked = True
        Node(tree, "Archive").Checked = True
        tree.SaveTree(file)

        Dim again As OutlookFolderTree = NewTree()
        ' Branch ticking is turned off before loading, so the child ticks seen afterwards come
        ' only from the file.
        CType(again.Controls("CbxSelectSubFolders"), CheckBox).Checked = False
        again.LoadTree(file)
        Dim ticked As New List(Of String)
        ' Collects the full path of every ticked node, depth first; the order is sorted before
        ' comparing.
        Dim walk As Action(Of TreeNodeCollection) = Sub(nodes)
                                                        For Each n As TreeNode In nodes
                                                            If n.Checked Then ticked.Add(n.FullPath)
                                                            walk(n.Nodes)
                                                        Next
                                                    End Sub
        walk(again.OutlookTreeView.Nodes)
        ' Archive\2023 and Inbox\Sub were ticked by branch ticking in the first tree and come back
        ' from the file.
        Assert.Equal({"Archive", "Archive\2023", "Mailbox\Inbox", "Mailbox\Inbox\Sub"}, ticked.OrderBy(Function(s) s).ToArray)
    End Sub

    <Fact>
    Public Sub EmptyTreeFileLoadsAndSharedLoadTreeLabelsTheNodes()
        Dim dir As String = OpenMailbox()
        Dim emptyFile As String = Path.Combine(dir, "empty.xml"), file As String = Path.Combine(dir, "ticks.xml")
        Dim empty As New OutlookFolderTree
        ' A tree that was never populated saves a file with no nodes, and loading it into a
        ' populated tree must not throw.
        empty.SaveTree(emptyFile)
        NewTree().LoadTree(emptyFile)
        Dim view As New TreeView
        OutlookFolderTreeArray.LoadTree(view, emptyFile)
        Assert.Equal(0, view.Nodes.Count)

        NewTree().SaveTree(file)
        ' The shared LoadTree keys and labels each node by folder name, so FullPath with the
        ' default separator gives Mailbox\Inbox\Sub.
        OutlookFolderTreeArray.LoadTree(view, file)
        Assert.Equal({"Archive", "Mailbox"}, view.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text).ToArray)
        Assert.Equal("Mailbox\Inbox\Sub", view.Nodes("Mailbox").Nodes("Inbox").Nodes("Sub").FullPath)
    End Sub

    <Fact>
    Public Sub FullPathEntryIdsAndSchemaNames()
        OpenMailbox()
        Dim app As New Outlook.Application
        Dim inbox As Outlook.MAPIFolder = app.Session.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderInbox)
        Dim subFolder As Outlook.MAPIFolder = inbox.Folders("Sub")
        ' GetFullPath begins with a backslash and separates folders with backslashes.
        Assert.Equal("\Mailbox\Inbox\Sub", OutlookCommon.GetFullPath(subFolder))
        Assert.Equal("Mailbox", OutlookCommon.GetPersonalFolder(app).Name)

        Dim id As String = "none", store As String = "none"
        ' The path here uses slashes and no leading separator; the entry and store IDs come back
        ' through the two ByRef arguments.
        OutlookCommon.GetFolderEntryId("Mailbox/Inbox/Sub", id, store)
        Assert.Equal(subFolder.EntryID, id)
        Assert.Equal(subFolder.StoreID, store)
        id = "none" : store = "none"
        ' An unknown path leaves both arguments untouched, which is why they are preset to "none".
        OutlookCommon.GetFolderEntryId("Mailbox/Nowhere", id, store)
        Assert.Equal("none", id)
        Assert.Equal("none", store)

        Assert.Equal("IPM.Contact", OutlookCommon.GetMessageClass(Outlook.OlItemType.olContactItem))
        Assert.Equal(Outlook.OlItemType.olMailItem, OutlookCommon.GetMessageType("IPM.Note"))
        ' With a property set and an id, the result is the named-property form with the id
        ' followed by type 001F; with a tag alone, it is the property-tag form.
        Assert.Equal("http://schemas.microsoft.com/mapi/id/{00062004-0000-0000-C000-000000000046}/8083001F", MapiId.E2K(MapiId.IPM_CONTACT_GUID, "8083"))
        Assert.Equal("http://schemas.microsoft.com/mapi/proptag/0x001A001E", MapiId.E2K(MapiId.MAPIProp.PR_MESSAGE_CLASS))
    End Sub

    <Fact>
    Public Sub EntryIdOfFullPathsAndRepeatedNames()
        OpenMailbox()
        Dim app As New Outlook.Application
        Dim contacts As Outlook.MAPIFolder = app.Session.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderContacts)
        Dim inner As Outlook.MAPIFolder = contacts.Folders("Contacts")
        Dim id As String = "none", store As String = "none"
        ' The backslash form from GetFullPath is also accepted and finds the inner folder named
        ' Contacts.
        OutlookCommon.GetFolderEntryId(OutlookCommon.GetFullPath(inner), id, store)
        Assert.Equal(inner.EntryID, id)
        Assert.Equal(inner.StoreID, store)
        ' The shorter path stops at the outer folder, not at its child of the same name.
        OutlookCommon.GetFolderEntryId("Mailbox/Contacts", id, store)
        Assert.Equal(contacts.EntryID, id)
        id = "none" : store = "none"
        ' Both names exist, but Outbox is not under Drafts, so each part is looked up only among
        ' the children of the one before.
        OutlookCommon.GetFolderEntryId("Mailbox/Drafts/Outbox", id, store)
        Assert.Equal("none", id)
    End Sub

    <Fact>
    Public Sub TagsOfCreationTimeAndDisplayName()
        OpenMailbox()
        Dim mail As Outlook.OutlookItem = Outlook.OutlookItem.Create("IPM.Note")
        CType(mail, Outlook.MailItem).ReceivedTime = #1/2/2020#
        ' CreationTime is a hex tag string and is parsed into the integer that GetProperty takes.
        Assert.Equal(mail.CreationTime, mail.GetProperty(Integer.Parse(MapiId.CreationTime, Globalization.NumberStyles.HexNumber)))
        Assert.Equal("http://schemas.microsoft.com/mapi/proptag/0x3001001E", MapiId.E2K(MapiId.MAPIProp.PR_DISPLAY_NAME))
    End Sub
End Class
