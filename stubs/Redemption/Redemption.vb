' Stand-in for Redemption (Outlook Redemption, registered here under the ProgIds gm.GMMapiFolder,
' gm.GMMAPIUtils, gm.GMContactItem and gm.GMMailItem): MAPI-level access to the Outlook stand-in's
' items and folders. A property by tag is the item's mapped Outlook property or its MapiProps bag;
' named-property ids come from the mailbox file; changes are written back when the item is saved.
Imports System.Runtime.InteropServices
Imports Outlook = Interop.Outlook

Namespace Redemption
    ''' <summary>What the safe items share: the wrapped Outlook item, Fields by tag, named ids, RTFBody.</summary>
    Public Class SafeItem
        Protected myItem As Outlook.OutlookItem
        Private Const PR_RTF_COMPRESSED As Integer = &H10090102

        ''' <summary>The Outlook item this object reads and writes.</summary>
        Public Property Item() As Object
            Get
                Return myItem
            End Get
            Set(ByVal value As Object)
                myItem = CType(value, Outlook.OutlookItem)
            End Set
        End Property
        ''' <summary>A MAPI property by tag (Nothing when the item does not have it).</summary>
        Public Overridable Property Fields(ByVal tag As Integer) As Object
            Get
                Return myItem.GetProperty(tag)
            End Get
            Set(ByVal value As Object)
                myItem.SetProperty(tag, value)
            End Set
        End Property
        ''' <summary>The id (type bits clear) of a named property: a string name or a numeric LID.</summary>
        Public Function GetIDsFromNames(ByVal propertySet As String, ByVal name As Object) As Integer
            Return Outlook.MailboxFile.GetIDFromName(propertySet, name)
        End Function
        ''' <summary>The body as RTF: the stored RTF, else RTF made from the plain body. Setting it also sets Body.</summary>
        Public Property RTFBody() As String
            Get
                Dim rtf As Object = myItem.GetProperty(PR_RTF_COMPRESSED)
                If rtf IsNot Nothing Then Return CStr(rtf)
                Using box As New Windows.Forms.RichTextBox
                    box.Text = If(myItem.Body, "")
                    Return box.Rtf
                End Using
            End Get
            Set(ByVal value As String)
                Using box As New Windows.Forms.RichTextBox
                    box.Rtf = value
                    myItem.Body = box.Text
                End Using
                myItem.SetProperty(PR_RTF_COMPRESSED, value)
            End Set
        End Property
        Public Property Subject() As String
            Get
                Return myItem.Subject
            End Get
            Set(ByVal value As String)
                myItem.Subject = value
            End Set
        End Property
        Public Sub Save()
            myItem.Save()
        End Sub
    End Class

    ''' <summary>A message opened by Redemption (hidden items, GetItemFromID). Delete is for good.</summary>
    Public Class MessageItem
        Inherits SafeItem
        Friend Sub New(ByVal item As Outlook.OutlookItem)
            myItem = item
        End Sub
        Public Sub Delete()
            myItem.DeletePermanently()
        End Sub
    End Class

    <ProgId("gm.GMContactItem")> _
    Public Class SafeContactItem
        Inherits SafeItem
        Private ReadOnly Property Contact() As Outlook.ContactItem
            Get
                Return CType(myItem, Outlook.ContactItem)
            End Get
        End Property
        Public ReadOnly Property Email1Address() As String
            Get
                Return Contact.Email1Address
            End Get
        End Property
        Public ReadOnly Property Email2Address() As String
            Get
                Return Contact.Email2Address
            End Get
        End Property
        Public ReadOnly Property Email3Address() As String
            Get
                Return Contact.Email3Address
            End Get
        End Property
        Public ReadOnly Property Email1AddressType() As String
            Get
                Return Contact.Email1AddressType
            End Get
        End Property
        Public ReadOnly Property Email2AddressType() As String
            Get
                Return Contact.Email2AddressType
            End Get
        End Property
        Public ReadOnly Property Email3AddressType() As String
            Get
                Return Contact.Email3AddressType
            End Get
        End Property
    End Class

    <ProgId("gm.GMMailItem")> _
    Public Class SafeMailItem
        Inherits SafeItem
        Private Const PR_SENDER_ADDRTYPE As Integer = &HC1E001E
        Private Const PR_SENDER_SMTP_ADDRESS As Integer = &H5D01001E
        Private ReadOnly Property Mail() As Outlook.MailItem
            Get
                Return CType(myItem, Outlook.MailItem)
            End Get
        End Property
        ''' <summary>As SafeItem; a sender without a stored address type gets SMTP or EX by its address.</summary>
        Public Overrides Property Fields(ByVal tag As Integer) As Object
            Get
                Dim v As Object = MyBase.Fields(tag)
                If tag = PR_SENDER_ADDRTYPE AndAlso String.IsNullOrEmpty(CStr(v)) AndAlso Not String.IsNullOrEmpty(Mail.SenderEmailAddress) Then
                    v = If(Mail.SenderEmailAddress.Contains("@"), "SMTP", "EX")
                End If
                Return v
            End Get
            Set(ByVal value As Object)
                MyBase.Fields(tag) = value
            End Set
        End Property
        Public ReadOnly Property SenderName() As String
            Get
                Return Mail.SenderName
            End Get
        End Property
        Public ReadOnly Property SenderEmailAddress() As String
            Get
                Return Mail.SenderEmailAddress
            End Get
        End Property
        ''' <summary>The sender; its SMTP address is the mail's PR_SENDER_SMTP_ADDRESS, else an address with "@".</summary>
        Public ReadOnly Property Sender() As AddressEntry
            Get
                If String.IsNullOrEmpty(Mail.SenderEmailAddress) Then Return Nothing
                Return New AddressEntry(Mail.SenderName, Mail.SenderEmailAddress, CStr(Fields(PR_SENDER_ADDRTYPE)), CStr(myItem.GetProperty(PR_SENDER_SMTP_ADDRESS)))
            End Get
        End Property
        Public ReadOnly Property Recipients() As SafeRecipients
            Get
                Return New SafeRecipients(Mail.Recipients)
            End Get
        End Property
    End Class

    Public Class SafeRecipients
        Private ReadOnly myList As New List(Of SafeRecipient)
        Friend Sub New(ByVal recipients As Outlook.Recipients)
            For Each r As Outlook.Recipient In recipients
                myList.Add(New SafeRecipient(r))
            Next
        End Sub
        Public ReadOnly Property Count() As Integer
            Get
                Return myList.Count
            End Get
        End Property
        ''' <summary>1-based index.</summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As SafeRecipient
            Get
                Return myList(index - 1)
            End Get
        End Property
    End Class

    Public Class SafeRecipient
        Private ReadOnly myRecipient As Outlook.Recipient
        Friend Sub New(ByVal r As Outlook.Recipient)
            myRecipient = r
        End Sub
        Public ReadOnly Property Address() As String
            Get
                Return myRecipient.Address
            End Get
        End Property
        ''' <summary>The entry: type SMTP for an address with "@", else EX (no SMTP address known).</summary>
        Public ReadOnly Property AddressEntry() As AddressEntry
            Get
                Dim smtp As Boolean = myRecipient.Address.Contains("@")
                Return New AddressEntry(myRecipient.Name, Address, If(smtp, "SMTP", "EX"), If(smtp, Address, Nothing))
            End Get
        End Property
    End Class

    ''' <summary>An address book entry; PR_SMTP_ADDRESS (&amp;H39FE001E) is its SMTP address.</summary>
    Public Class AddressEntry
        Private Const PR_SMTP_ADDRESS As Integer = &H39FE001E
        Private ReadOnly myProps As New Dictionary(Of Integer, Object)
        Friend Sub New(ByVal name As String, ByVal address As String, ByVal type As String, ByVal smtpAddress As String)
            Me.Name = name
            Me.Type = type
            If String.IsNullOrEmpty(smtpAddress) And address.Contains("@") Then smtpAddress = address
            myProps(&H3001001E) = name
            myProps(&H3003001E) = address
            myProps(&H3002001E) = type
            If Not String.IsNullOrEmpty(smtpAddress) Then myProps(PR_SMTP_ADDRESS) = smtpAddress
        End Sub
        Public ReadOnly Property Name() As String
        Public ReadOnly Property Type() As String
        Public ReadOnly Property MAPIOBJECT() As Object
            Get
                Return Me
            End Get
        End Property
        Public ReadOnly Property Fields(ByVal tag As Integer) As Object
            Get
                Dim v As Object = Nothing
                myProps.TryGetValue(tag, v)
                Return v
            End Get
        End Property
    End Class

    <ProgId("gm.GMMapiFolder")> _
    Public Class MAPIFolder
        Private myFolder As Outlook.MAPIFolder
        Public Property Item() As Object
            Get
                Return myFolder
            End Get
            Set(ByVal value As Object)
                myFolder = CType(value, Outlook.MAPIFolder)
            End Set
        End Property
        ''' <summary>The folder's hidden (associated) items.</summary>
        Public ReadOnly Property HiddenItems() As HiddenItems
            Get
                Return New HiddenItems(myFolder)
            End Get
        End Property
    End Class

    Public Class HiddenItems
        Private ReadOnly myFolder As Outlook.MAPIFolder
        Friend Sub New(ByVal folder As Outlook.MAPIFolder)
            myFolder = folder
        End Sub
        ''' <summary>By subject (Nothing when none has it).</summary>
        Default Public ReadOnly Property Item(ByVal subject As String) As MessageItem
            Get
                Dim found As Outlook.OutlookItem = myFolder.HiddenItems.Find(Function(i) i.Subject = subject)
                Return If(found Is Nothing, Nothing, New MessageItem(found))
            End Get
        End Property
        ''' <summary>A new hidden item of a message class, written to the mailbox file when saved.</summary>
        Public Function Add(ByVal messageClass As String) As MessageItem
            Return New MessageItem(myFolder.AddHiddenItem(messageClass))
        End Function
    End Class

    ''' <summary>Property access on an Outlook item's (or address entry's) MAPIOBJECT, and items by entry id.</summary>
    <ProgId("gm.GMMAPIUtils")> _
    Public Class MAPIUtils
        Public Function GetIDsFromNames(ByVal mapiObject As Object, ByVal propertySet As String, ByVal name As Object, Optional ByVal create As Boolean = False) As Integer
            Return Outlook.MailboxFile.GetIDFromName(propertySet, name)
        End Function
        Public Function HrGetOneProp(ByVal mapiObject As Object, ByVal tag As Integer) As Object
            If TypeOf mapiObject Is AddressEntry Then Return CType(mapiObject, AddressEntry).Fields(tag)
            Return CType(mapiObject, Outlook.OutlookItem).GetProperty(tag)
        End Function
        ''' <summary>Sets a property; with save, the item is written to the mailbox file.</summary>
        Public Sub HrSetOneProp(ByVal mapiObject As Object, ByVal tag As Integer, ByVal value As Object, Optional ByVal save As Boolean = False)
            Dim i As Outlook.OutlookItem = CType(mapiObject, Outlook.OutlookItem)
            i.SetProperty(tag, value)
            If save Then i.Save()
        End Sub
        ''' <summary>An item (visible or hidden) of the mailbox by its entry id.</summary>
        Public Function GetItemFromID(ByVal entryId As String, Optional ByVal storeId As Object = Nothing) As MessageItem
            Return New MessageItem(CType(New Outlook.Application().Session.GetItemFromID(entryId, storeId), Outlook.OutlookItem))
        End Function
        ''' <summary>Releases what this object holds (it keeps nothing between calls).</summary>
        Public Sub Cleanup()
        End Sub
    End Class
End Namespace
