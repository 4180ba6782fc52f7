' Stand-in for Outlook's message store: the mailbox lives in an XML file (not part of Outlook's
' object model). Path: environment variable OUTLOOK_MAILBOX, else <local data>/Outlook/mailbox.xml
' (created with one store "Mailbox" and its default folders when missing). Every Save, Move,
' Delete, Send and hidden-item or property change writes the whole file back, keeping the folders and
' items another process wrote to it since this one last read or wrote it (unless deleted here).
'
' <mailbox named="A000=guid|name;...">            named-property ids given out by GetIDFromName
'   <folder name="Mailbox" id=".." store="..">   a root folder = a store (Session.Folders)
'     <folder name="Inbox" default="Inbox" type="olMailItem">   default = Inbox, SentMail,
'                                     DeletedItems, Drafts, Outbox, Contacts (first store holding it)
'       <item id=".." class="IPM.Note">               a visible item; <hidden ..> a hidden item
'         <Subject>..</Subject>     any item property by its Outlook name (dates ISO 8601)
'         <user name="X" type="olText">v</user>       a user property
'         <attachment name="a.txt">base64</attachment>
'         <prop tag="8001001E" type="String">v</prop> item property bag (MapiProps)
' Ids missing in the file are made up on load and written back.
Imports System.IO
Imports System.Xml.Linq
Imports System.Globalization

Namespace Interop.Outlook
    Public NotInheritable Class MailboxFile
        Friend Shared ReadOnly Lock As New Object
        Private Shared myRoots As List(Of MAPIFolder)
        Private Shared myPath As String
        Private Shared myNamed As New Dictionary(Of String, Integer)(StringComparer.OrdinalIgnoreCase)
        Private Shared myStamp As Date
        Friend Shared ReadOnly Deleted As New HashSet(Of String)
        Friend Shared Session As [NameSpace]

        Private Sub New()
        End Sub

        ''' <summary>The mailbox file in use (loaded on first use).</summary>
        Public Shared ReadOnly Property Path() As String
            Get
                If myPath Is Nothing Then
                    myPath = Environment.GetEnvironmentVariable("OUTLOOK_MAILBOX")
                    If String.IsNullOrEmpty(myPath) Then myPath = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "Outlook", "mailbox.xml")
                End If
                Return myPath
            End Get
        End Property

        Friend Shared ReadOnly Property Roots() As List(Of MAPIFolder)
            Get
                SyncLock Lock
                    If myRoots Is Nothing Then Open(Path)
                    Return myRoots
                End SyncLock
            End Get
        End Property

        ''' <summary>Loads (or reloads) the mailbox from a file; a missing file gets a default mailbox.</summary>
        Public Shared Sub Open(ByVal file As String)
            SyncLock Lock
                myPath = file
                myRoots = New List(Of MAPIFolder)
                myNamed.Clear()
                Deleted.Clear()
                If Session Is Nothing Then Session = New [NameSpace]
                Dim changed As Boolean = True
                If IO.File.Exists(file) Then
                    changed = False
                    Dim doc As XDocument = XDocument.Load(file)
                    myStamp = IO.File.GetLastWriteTimeUtc(file)
                    Dim named As String = CStr(doc.Root.Attribute("named"))
                    If Not String.IsNullOrEmpty(named) Then
                        For Each pair As String In named.Split(";"c)
                            Dim p() As String = pair.Split("="c)
                            If p.Length = 2 Then myNamed(p(1)) = Integer.Parse(p(0), NumberStyles.HexNumber)
                        Next
                    End If
                    For Each x As XElement In doc.Root.Elements("folder")
                        myRoots.Add(ReadFolder(x, Nothing, Nothing, changed))
                    Next
                Else
                    Dim root As New MAPIFolder("Mailbox", Nothing) With {.StoreID = NewId()}
                    For Each d As String In New String() {"Inbox|Inbox|olMailItem", "Sent Mail|SentMail|olMailItem", "Deleted Items|DeletedItems|olMailItem", "Drafts|Drafts|olMailItem", "Outbox|Outbox|olMailItem", "Contacts|Contacts|olContactItem"}
                        Dim p() As String = d.Split("|"c)
                        Dim f As New MAPIFolder(p(0), root) With {.DefaultKind = p(1), .DefaultItemType = CType([Enum].Parse(GetType(OlItemType), p(2)), OlItemType)}
                        root.FolderList.Add(f)
                    Next
                    myRoots.Add(root)
                End If
                If changed Then Save()
            End SyncLock
        End Sub

        Private Shared Function ReadFolder(ByVal x As XElement, ByVal parent As MAPIFolder, ByVal storeId As String, ByRef changed As Boolean) As MAPIFolder
            Dim f As New MAPIFolder(CStr(x.Attribute("name")), parent)
            f.EntryID = CStr(x.Attribute("id"))
            If String.IsNullOrEmpty(f.EntryID) Then f.EntryID = NewId() : changed = True
            f.StoreID = If(storeId, CStr(x.Attribute("store")))
            If String.IsNullOrEmpty(f.StoreID) Then f.StoreID = NewId() : changed = True
            f.DefaultKind = CStr(x.Attribute("default"))
            Dim t As String = CStr(x.Attribute("type"))
            If t Is Nothing And String.Equals(f.DefaultKind, "Contacts", StringComparison.OrdinalIgnoreCase) Then t = "olContactItem"
            If t IsNot Nothing Then f.DefaultItemType = CType([Enum].Parse(GetType(OlItemType), t, True), OlItemType)
            For Each e As XElement In x.Elements
                Select Case e.Name.LocalName
                    Case "folder" : f.FolderList.Add(ReadFolder(e, f, f.StoreID, changed))
                    Case "item" : f.ItemList.Add(ReadItem(e, f, changed))
                    Case "hidden" : f.HiddenItems.Add(ReadItem(e, f, changed))
                End Select
            Next
            Return f
        End Function

        Private Shared Function ReadItem(ByVal x As XElement, ByVal folder As MAPIFolder, ByRef changed As Boolean) As OutlookItem
            Dim cls As String = If(CStr(x.Attribute("class")), "IPM.Note")
            Dim item As OutlookItem = OutlookItem.Create(cls)
            item.MessageClass = cls
            item.EntryID = CStr(x.Attribute("id"))
            If String.IsNullOrEmpty(item.EntryID) Then item.EntryID = NewId() : changed = True
            item.Folder = folder
            For Each e As XElement In x.Elements
                Select Case e.Name.LocalName
                    Case "user"
                        Dim t As OlUserPropertyType = CType([Enum].Parse(GetType(OlUserPropertyType), If(CStr(e.Attribute("type")), "olText"), True), OlUserPropertyType)
                        item.UserProperties.Add(CStr(e.Attribute("name")), t).Value = ToValue(e.Value, UserProperty.ClrType(t))
                    Case "attachment"
                        item.Attachments.List.Add(New Attachment(CStr(e.Attribute("name")), Convert.FromBase64String(e.Value)))
                    Case "prop"
                    Case Else
                        Dim pi As Reflection.PropertyInfo = item.GetType.GetProperty(e.Name.LocalName)
                        If pi IsNot Nothing AndAlso pi.CanWrite Then pi.SetValue(item, ToValue(e.Value, pi.PropertyType), Nothing)
                End Select
            Next
            ReadBag(x, item.MapiProps)
            item.Saved = True
            Return item
        End Function

        Private Shared Sub ReadBag(ByVal x As XElement, ByVal bag As Dictionary(Of String, Object))
            For Each e As XElement In x.Elements("prop")
                bag(CStr(e.Attribute("tag"))) = ToValue(e.Value, Type.GetType("System." & If(CStr(e.Attribute("type")), "String")))
            Next
        End Sub

        Friend Shared Function ToValue(ByVal s As String, ByVal t As Type) As Object
            If t Is GetType(String) Or t Is Nothing Then Return s
            If t.IsEnum Then Return [Enum].Parse(t, s, True)
            If t Is GetType(Byte()) Then Return Convert.FromBase64String(s)
            If t Is GetType(DateTime) Then Return DateTime.Parse(s, CultureInfo.InvariantCulture, DateTimeStyles.RoundtripKind)
            Return Convert.ChangeType(s, t, CultureInfo.InvariantCulture)
        End Function

        Friend Shared Function ToText(ByVal v As Object) As String
            If TypeOf v Is DateTime Then Return CDate(v).ToString("s", CultureInfo.InvariantCulture)
            If TypeOf v Is Byte() Then Return Convert.ToBase64String(CType(v, Byte()))
            Return Convert.ToString(v, CultureInfo.InvariantCulture)
        End Function

        ''' <summary>Writes the whole mailbox back to its file.</summary>
        Public Shared Sub Save()
            SyncLock Lock
                If myRoots Is Nothing Then Return
                If File.Exists(Path) AndAlso File.GetLastWriteTimeUtc(Path) <> myStamp Then Merge(XDocument.Load(Path).Root, Nothing)
                Dim doc As New XElement("mailbox")
                If myNamed.Count > 0 Then doc.SetAttributeValue("named", String.Join(";", myNamed.Select(Function(k) k.Value.ToString("X4") & "=" & k.Key).ToArray))
                For Each f As MAPIFolder In myRoots
                    doc.Add(WriteFolder(f))
                Next
                Dim dir As String = IO.Path.GetDirectoryName(IO.Path.GetFullPath(Path))
                If Not Directory.Exists(dir) Then Directory.CreateDirectory(dir)
                Dim tmp As String = Path & ".tmp"
                doc.Save(tmp)
                If File.Exists(Path) Then File.Delete(Path)
                File.Move(tmp, Path)
                myStamp = File.GetLastWriteTimeUtc(Path)
            End SyncLock
        End Sub

        ' Adds the folders and items of the file (x: the mailbox or a folder) that this process neither holds nor deleted.
        Private Shared Sub Merge(ByVal x As XElement, ByVal parent As MAPIFolder)
            ' Merge only adds. Folders and items another process removed from the file stay in
            ' this process and are written back by Save. This process's copy of an item it already
            ' holds also overwrites the other process's changes to it. Outlook's sessions do not
            ' keep such copies of the store.
            Dim changed As Boolean
            For Each e As XElement In x.Elements
                Dim id As String = CStr(e.Attribute("id"))
                If e.Name = "folder" Then
                    Dim f As MAPIFolder = FindFolder(id)
                    If f IsNot Nothing Then Merge(e, f) : Continue For
                    f = ReadFolder(e, parent, If(parent Is Nothing, Nothing, parent.StoreID), changed)
                    If parent Is Nothing Then myRoots.Add(f) Else parent.FolderList.Add(f)
                ElseIf (e.Name = "item" Or e.Name = "hidden") AndAlso Not Deleted.Contains(id) AndAlso FindItem(id) Is Nothing Then
                    If e.Name = "item" Then parent.ItemList.Add(ReadItem(e, parent, changed)) Else parent.HiddenItems.Add(ReadItem(e, parent, changed))
                End If
            Next
        End Sub

        Private Shared Function WriteFolder(ByVal f As MAPIFolder) As XElement
            Dim x As New XElement("folder", New XAttribute("name", f.Name), New XAttribute("id", f.EntryID))
            If f.Parent Is Session Then x.SetAttributeValue("store", f.StoreID)
            If Not String.IsNullOrEmpty(f.DefaultKind) Then x.SetAttributeValue("default", f.DefaultKind)
            If f.DefaultItemType <> OlItemType.olMailItem Then x.SetAttributeValue("type", f.DefaultItemType.ToString)
            For Each s As MAPIFolder In f.FolderList
                x.Add(WriteFolder(s))
            Next
            For Each i As OutlookItem In f.ItemList
                x.Add(WriteItem("item", i))
            Next
            For Each i As OutlookItem In f.HiddenItems
                x.Add(WriteItem("hidden", i))
            Next
            Return x
        End Function

        Private Shared Function WriteItem(ByVal tag As String, ByVal i As OutlookItem) As XElement
            Dim x As New XElement(tag, New XAttribute("id", i.EntryID), New XAttribute("class", i.MessageClass))
            For Each pi As Reflection.PropertyInfo In OutlookItem.StoredProperties(i.GetType)
                If pi.Name = "MessageClass" Or pi.Name = "EntryID" Then Continue For
                Dim v As Object = pi.GetValue(i, Nothing)
                If v Is Nothing OrElse v.Equals(OutlookItem.DefaultOf(pi.PropertyType)) Then Continue For
                x.Add(New XElement(pi.Name, ToText(v)))
            Next
            For Each u As UserProperty In i.UserProperties
                x.Add(New XElement("user", New XAttribute("name", u.Name), New XAttribute("type", u.Type.ToString), ToText(u.Value)))
            Next
            For Each a As Attachment In i.Attachments.List
                x.Add(New XElement("attachment", New XAttribute("name", a.FileName), Convert.ToBase64String(a.Data)))
            Next
            WriteBag(x, i.MapiProps)
            Return x
        End Function

        Private Shared Sub WriteBag(ByVal x As XElement, ByVal bag As Dictionary(Of String, Object))
            For Each p As KeyValuePair(Of String, Object) In bag
                If p.Value Is Nothing Then Continue For
                x.Add(New XElement("prop", New XAttribute("tag", p.Key), New XAttribute("type", p.Value.GetType.Name), ToText(p.Value)))
            Next
        End Sub

        ''' <summary>
        ''' Entry and store ids made here are bare 32-digit uppercase GUID hex, not the MAPI entry
        ''' ids Outlook hands out.
        ''' </summary>
        Friend Shared Function NewId() As String
            Return Guid.NewGuid.ToString("N").ToUpperInvariant
        End Function

        ''' <summary>
        ''' Named-property id as a tag without type (id in the high 16 bits, as MAPI's
        ''' GetIDsFromNames gives): a numeric name (a LID such as &amp;H8083) is its own id; a string
        ''' name gets a fixed id from &amp;HA000 up, kept in the file.
        ''' </summary>
        Public Shared Function GetIDFromName(ByVal guid As String, ByVal name As Object) As Integer
            ' In MAPI each GUID and LID pair is mapped to an id from &H8000 up. Here a numeric
            ' name is its own id and the GUID is ignored, so &H8083 under any GUID gives
            ' &H80830000.
            If TypeOf name Is Integer OrElse TypeOf name Is Long OrElse TypeOf name Is Short Then Return CInt(CLng(name) And &HFFFF) << 16
            Dim key As String = guid.ToUpperInvariant & "|" & CStr(name)
            SyncLock Lock
                If myRoots Is Nothing Then Open(Path)
                Dim id As Integer
                If Not myNamed.TryGetValue(key, id) Then
                    ' String names get ids counted from &HA000 in the order they are first asked
                    ' for, and the file is saved at once. For example, the second new name gets
                    ' &HA001 and is returned as &HA0010000.
                    id = &HA000 + myNamed.Count
                    myNamed(key) = id
                    Save()
                End If
                Return id << 16
            End SyncLock
        End Function

        Friend Shared Function AllFolders(ByVal f As MAPIFolder) As IEnumerable(Of MAPIFolder)
            Dim list As New List(Of MAPIFolder) From {f}
            For Each s As MAPIFolder In f.FolderList
                list.AddRange(AllFolders(s))
            Next
            Return list
        End Function

        ''' <summary>Every folder of every store, stores in order, each folder before its subfolders.</summary>
        Private Shared Function EveryFolder() As List(Of MAPIFolder)
            SyncLock Lock
                Return Roots.SelectMany(Function(r) AllFolders(r)).ToList
            End SyncLock
        End Function

        Friend Shared Function FindFolder(ByVal id As String) As MAPIFolder
            Return EveryFolder.Find(Function(f) f.EntryID = id)
        End Function

        Friend Shared Function FindItem(ByVal id As String) As OutlookItem
            SyncLock Lock
                Return EveryFolder.SelectMany(Function(f) f.ItemList.Concat(f.HiddenItems)).FirstOrDefault(Function(i) i.EntryID = id)
            End SyncLock
        End Function

        ''' <summary>
        ''' Outlook's GetDefaultFolder answers from the default store. Here only a folder marked
        ''' with that default kind counts. The kind is found by dropping the 8-letter olFolder
        ''' prefix, so olFolderSentMail looks for SentMail. A missing one throws a COMException with
        ''' this stub's own message.
        ''' </summary>
        Friend Shared Function DefaultFolder(ByVal kind As OlDefaultFolders) As MAPIFolder
            Dim name As String = kind.ToString.Substring(8)
            Dim found As MAPIFolder = EveryFolder.Find(Function(f) String.Equals(f.DefaultKind, name, StringComparison.OrdinalIgnoreCase))
            If found IsNot Nothing Then Return found
            Throw New Runtime.InteropServices.COMException("The default folder " & name & " is not in the mailbox.")
        End Function
    End Class
End Namespace
