' Stand-in for Outlook's [NameSpace], MAPIFolder, Folders and Items (Interop.Outlook).
Namespace Interop.Outlook
    Public Class [NameSpace]
        ''' <summary>The root folder of every store.</summary>
        Public ReadOnly Property Folders() As Folders
            Get
                Return New Folders(MailboxFile.Roots)
            End Get
        End Property
        Public Function GetDefaultFolder(ByVal folderType As OlDefaultFolders) As MAPIFolder
            Return MailboxFile.DefaultFolder(folderType)
        End Function
        ''' <summary>
        ''' This stub ignores the store ID and looks for the folder by its entry ID across every
        ''' store of the mailbox, whereas Outlook uses a given store ID to open the store that holds
        ''' the folder.
        ''' </summary>
        Public Function GetFolderFromID(ByVal entryIDFolder As String, Optional ByVal entryIDStore As Object = Nothing) As MAPIFolder
            Dim f As MAPIFolder = MailboxFile.FindFolder(entryIDFolder)
            If f Is Nothing Then Throw New Runtime.InteropServices.COMException("The folder " & entryIDFolder & " is not in the mailbox.")
            Return f
        End Function
        ''' <summary>
        ''' This stub also ignores the store ID here and looks for the item by its entry ID alone,
        ''' whereas Outlook uses a given store ID to find the store that holds the item.
        ''' </summary>
        Public Function GetItemFromID(ByVal entryIDItem As String, Optional ByVal entryIDStore As Object = Nothing) As Object
            Dim i As OutlookItem = MailboxFile.FindItem(entryIDItem)
            If i Is Nothing Then Throw New Runtime.InteropServices.COMException("The item " & entryIDItem & " is not in the mailbox.")
            Return i
        End Function
    End Class

    ''' <summary>A folder. HiddenItems are its hidden (associated) items, kept in the mailbox file.</summary>
    Public Class MAPIFolder
        Private myParent As MAPIFolder
        Friend ReadOnly FolderList As New List(Of MAPIFolder)
        Friend ReadOnly ItemList As New List(Of OutlookItem)
        Public ReadOnly HiddenItems As New List(Of OutlookItem)
        Friend DefaultKind As String

        Friend Sub New(ByVal name As String, ByVal parent As MAPIFolder)
            Me.Name = name
            myParent = parent
            EntryID = MailboxFile.NewId()
            If parent IsNot Nothing Then StoreID = parent.StoreID : DefaultItemType = parent.DefaultItemType
        End Sub

        Public Property Name() As String
        Public Property EntryID() As String
        Public Property StoreID() As String
        Public Property DefaultItemType() As OlItemType
        ''' <summary>The parent folder; for a store's root folder, the session ([NameSpace]).</summary>
        Public ReadOnly Property Parent() As Object
            Get
                If myParent Is Nothing Then Return MailboxFile.Session
                Return myParent
            End Get
        End Property
        Public ReadOnly Property Folders() As Folders
            Get
                Return New Folders(FolderList)
            End Get
        End Property
        Public ReadOnly Property Items() As Items
            Get
                Return New Items(Me)
            End Get
        End Property
        Friend ReadOnly Property Root() As MAPIFolder
            Get
                Return If(myParent Is Nothing, Me, myParent.Root)
            End Get
        End Property
        ''' <summary>A new hidden item of this folder (written to the file when saved).</summary>
        Public Function AddHiddenItem(ByVal messageClass As String) As OutlookItem
            Dim i As OutlookItem = OutlookItem.Create(messageClass)
            i.Folder = Me
            SyncLock MailboxFile.Lock
                HiddenItems.Add(i)
            End SyncLock
            Return i
        End Function
    End Class

    Public Class Folders
        Implements IEnumerable
        Private ReadOnly myList As List(Of MAPIFolder)
        Friend Sub New(ByVal list As List(Of MAPIFolder))
            myList = list
        End Sub
        Public ReadOnly Property Count() As Integer
            Get
                Return myList.Count
            End Get
        End Property
        ''' <summary>1-based index, or a folder name.</summary>
        Default Public ReadOnly Property Item(ByVal index As Object) As MAPIFolder
            Get
                If TypeOf index Is String Then
                    Dim f As MAPIFolder = myList.Find(Function(x) String.Equals(x.Name, CStr(index), StringComparison.OrdinalIgnoreCase))
                    If f Is Nothing Then Throw New Runtime.InteropServices.COMException("No folder " & CStr(index))
                    Return f
                End If
                Return myList(CInt(index) - 1)
            End Get
        End Property
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            SyncLock MailboxFile.Lock
                Return myList.ToArray.GetEnumerator
            End SyncLock
        End Function
    End Class

    Public Class Items
        Implements IEnumerable
        Private ReadOnly myFolder As MAPIFolder
        Friend Sub New(ByVal folder As MAPIFolder)
            myFolder = folder
        End Sub
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            SyncLock MailboxFile.Lock
                Return myFolder.ItemList.ToArray.GetEnumerator
            End SyncLock
        End Function
    End Class
End Namespace
