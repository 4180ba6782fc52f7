' Copies Outlook mail items into plain records and keeps them in a list that can be saved to and
' loaded from XML. EmailMsg reads selected fields from a MailItem, truncates the body, and sets a
' flag when its From text contains a given name or address. EmailCollection holds these records,
' writes and reads them with XmlSerializer, and runs XPath queries over a saved file, returning
' the matching Id attributes as an EmailIds set keyed by id. EmailSender works out one mail's
' address, display name and address type, using a different lookup for mail in the Sent Mail
' folder, and splits the address into user and domain.
Imports System.Text.RegularExpressions
Imports Outlook = Interop.Outlook
Imports System.IO

<System.Serializable()> _
Public Class EmailMsg
    <System.Xml.Serialization.XmlIgnore()> _
    Private Const MaxMailTextLen As Integer = 100
    ''' <summary>
    ''' Serialized as the Id attribute, which is the value Query reads back from a saved file.
    ''' </summary>
    <System.Xml.Serialization.XmlAttribute("Id")> _
        Public entryId As String = String.Empty
    <System.Xml.Serialization.XmlElement("To")> _
        Public toStr As String = String.Empty
    <System.Xml.Serialization.XmlElement("From")> _
        Public fromStr As String = String.Empty
    <System.Xml.Serialization.XmlElement("Subject")> _
        Public subjectStr As String = String.Empty
    <System.Xml.Serialization.XmlElement("Sent")> _
        Public sentOnDate As Date
    <System.Xml.Serialization.XmlElement("Received")> _
        Public receivedOnDate As Date
    <System.Xml.Serialization.XmlElement("Created")> _
        Public createdOndate As Date
    <System.Xml.Serialization.XmlElement("InFolder")> _
        Public inFolderStr As String = String.Empty
    <System.Xml.Serialization.XmlElement("ShortBody")> _
        Public bodyStr As String = String.Empty
    <System.Xml.Serialization.XmlElement("Status")> _
        Public isSentToMe As Boolean
    <System.Xml.Serialization.XmlElement("Read")> _
        Public mailOpened As Boolean

    ''' <summary>
    ''' In VB "\n" is a literal backslash and n, not a line break. Each one is turned into
    ''' Environment.NewLine at the end. The dates are converted to text with the current culture.
    ''' </summary>
    Public Overrides Function ToString() As String
        Dim mailDetails As String
        mailDetails = "thread id: " + Threading.Thread.CurrentThread.ManagedThreadId.ToString
        mailDetails &= "\nTo: " & toStr
        mailDetails &= "\nFrom: " & fromStr
        mailDetails &= "\nSubject: " & subjectStr
        mailDetails &= "\nSent: " & CType(sentOnDate, String)
        mailDetails &= "\nReceived: " & CType(receivedOnDate, String)
        mailDetails &= "\nIn Folder: " & inFolderStr
        mailDetails = mailDetails.Replace("\n", Environment.NewLine)
        Return mailDetails
    End Function

    Private Sub New()

    End Sub
    ''' <summary>
    ''' With On Error Resume Next, a property read that throws leaves its field at the default and
    ''' the remaining steps still run.
    ''' </summary>
    Public Sub New(ByVal mail As Outlook.MailItem, ByVal senderName As String, ByVal senderEmail As String)
        On Error Resume Next
        Dim fromType As String = String.Empty, fromName As String = String.Empty
        fromStr = GetSmtpEmailAddress(mail, fromType, fromName)
        ' The helper fills fromName through its ByRef argument, so the display name is kept when
        ' no SMTP address comes back.
        If fromStr = "" Then fromStr = fromName
        toStr = mail.To
        subjectStr = mail.Subject
        isSentToMe = False
        mailOpened = Not mail.UnRead
        ' Must run after fromStr is set, because Compare2Sender searches fromStr.
        Compare2Sender(senderName, senderEmail)
        sentOnDate = mail.SentOn
        receivedOnDate = mail.ReceivedTime
        createdOndate = mail.CreationTime
        ' For a 250-character body only the first 100 characters are stored. A body of 100
        ' characters or fewer is kept whole.
        If mail.Body.Length <= MaxMailTextLen Then
            bodyStr = mail.Body
        Else
            bodyStr = mail.Body.Substring(0, MaxMailTextLen)
        End If
        inFolderStr = mail.Parent.Name
        entryId = mail.EntryID
        mail = Nothing
        GC.Collect()
    End Sub

    Public Function Compare2Sender(ByVal senderName As String, _
        ByVal SenderEmailAddress As String) As Boolean

        If senderName <> String.Empty Then
            If fromStr.IndexOf(senderName, StringComparison.CurrentCultureIgnoreCase) >= 0 Then
                isSentToMe = True
                Return isSentToMe
            End If
        End If
        If SenderEmailAddress <> String.Empty Then
            If fromStr.IndexOf(SenderEmailAddress, StringComparison.CurrentCultureIgnoreCase) >= 0 Then
                isSentToMe = True
                Return isSentToMe
            End If
        End If
        isSentToMe = False
        Return isSentToMe
    End Function
End Class

''' <summary>
''' XmlSerializer handles ICollection types through the public Add and the Integer-indexed Item, so
''' both must keep those signatures for saving and loading to work.
''' </summary>
Public Class EmailCollection
    Implements ICollection

    Private iArray As New ArrayList()

    Public ReadOnly Property SyncRoot() As Object Implements System.Collections.ICollection.SyncRoot
        Get
            ' Returns the collection itself. Nothing here locks on it, and IsSynchronized reports
            ' False.
            Return Me
        End Get
    End Property
    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.ICollection.GetEnumerator
        Return iArray.GetEnumerator()
    End Function
    Public Sub Clear()
        iArray.Clear()
    End Sub
    Public Sub CopyTo(ByVal a As Array, ByVal index As Integer) Implements System.Collections.ICollection.CopyTo
        iArray.CopyTo(a, index)
    End Sub
    Public ReadOnly Property Count() As Integer Implements System.Collections.ICollection.Count
        Get
            Return iArray.Count
        End Get
    End Property

    Public ReadOnly Property IsSynchronized() As Boolean Implements System.Collections.ICollection.IsSynchronized
        Get
            Return False
        End Get
    End Property


    Public Default ReadOnly Property Item(ByVal index As Integer) As EmailMsg
        Get
            Return CType(iArray.Item(index), EmailMsg)
        End Get
    End Property

    ''' <summary>
    ''' Returns the count after adding, which is one more than the new item's index. The first Add
    ''' returns 1.
    ''' </summary>
    Public Function Add(ByVal item As EmailMsg) As Integer
        iArray.Add(item)
        Return iArray.Count
    End Function

    ''' <summary>
    ''' StreamWriter overwrites an existing file. Only SerializationException is rewrapped; any
    ''' other exception passes through unchanged after the writer is closed.
    ''' </summary>
    Public Sub SaveToFile(ByVal filename As String)
        Dim serializer As System.Xml.Serialization.XmlSerializer

        serializer = New System.Xml.Serialization.XmlSerializer(GetType(EmailCollection))
        Dim s As StreamWriter = New StreamWriter(filename)

        Try
            serializer.Serialize(s, Me)
        Catch ex As System.Runtime.Serialization.SerializationException
            Throw New System.Runtime.Serialization.SerializationException(ex.ToString())
        Finally
            s.Close()
        End Try
    End Sub

    Public Sub LoadFromFile(ByVal filename As String)
        Dim serializer As System.Xml.Serialization.XmlSerializer
        serializer = New System.Xml.Serialization.XmlSerializer(GetType(EmailCollection))
        ' A missing file throws here, before the Try, so that error is not rewrapped.
        Dim s As FileStream = New FileStream(filename, FileMode.Open)

        ' A failure while reading reaches the caller, and the current list is left as it was.
        Try
            ' The list from the deserialized instance replaces iArray only after Deserialize
            ' succeeds.
            Me.iArray = CType(serializer.Deserialize(s), EmailCollection).iArray
        Catch ex As Exception
            Throw New System.Runtime.Serialization.SerializationException(ex.ToString())
        Finally
            s.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Loads the file as an XPathDocument, selects nodes with xpathQuery, and collects each node's
    ''' Id attribute as an EmailId. Duplicate ids collapse into one entry.
    ''' </summary>
    Public Function Query(ByVal filename As String, _
        ByVal xpathQuery As String) As EmailIds

        Dim eids As New EmailIds

        Dim readerSettings As New Xml.XmlReaderSettings
        ' Prohibiting DTDs and removing the resolver stops the reader from processing document
        ' type definitions or fetching external resources.
        readerSettings.DtdProcessing = Xml.DtdProcessing.Prohibit
        readerSettings.XmlResolver = Nothing
        Dim xmlDoc As Xml.XPath.XPathDocument
        Using docReader As Xml.XmlReader = Xml.XmlReader.Create(filename, readerSettings)
            xmlDoc = New Xml.XPath.XPathDocument(docReader)
        End Using
        Dim nav As Xml.XPath.XPathNavigator
        Dim nodes As Xml.XPath.XPathNodeIterator
        Dim node As Xml.XPath.XPathNavigator

        nav = xmlDoc.CreateNavigator
        ' Any error, including an invalid XPath expression, is swallowed, and the ids gathered so
        ' far are returned.
        Try
            nodes = nav.Select(xpathQuery)
            While nodes.MoveNext
                node = nodes.Current
                ' A node without an Id attribute yields an empty string, which is added once as an
                ' id.
                eids.Add(New EmailId(node.GetAttribute("Id", "")))
                node.MoveToFirstAttribute()
            End While
        Catch ex As Exception
        End Try
        Return eids
    End Function
End Class

Public Class EmailId

    Public id As String
    Public Sub New()

    End Sub
    Public Sub New(ByVal id As String)
        ' A Nothing id stays Nothing. Otherwise surrounding spaces are trimmed, so " abc " and
        ' "abc" become the same key.
        If Not IsNothing(id) Then
            Me.id = Trim(id)
        End If
    End Sub
End Class

Public Class EmailIds
    Implements ICollection

    Private ids As Specialized.HybridDictionary

    Public Sub New()
        ids = New Specialized.HybridDictionary
    End Sub
    ''' <summary>
    ''' Returns Nothing when the key is absent.
    ''' </summary>
    Public ReadOnly Default Property Item(ByVal key As String) As EmailId
        Get
            Return CType(ids.Item(key), EmailId)
        End Get
    End Property

    ''' <summary>
    ''' A second item with an id already present is ignored, and the count is returned either way.
    ''' Adding "a", "b", "a" returns 1, 2, 2.
    ''' </summary>
    Public Function Add(ByVal item As EmailId) As Integer
        If Not (ids.Contains(item.id)) Then
            ids.Add(item.id, item)
        End If
        Return ids.Count
    End Function
    Public Sub Remove(ByVal item As EmailId)
        ids.Remove(item.id)
    End Sub
    Public Function Contains(ByVal item As EmailId) As Boolean
        Return ids.Contains(item.id)
    End Function
    Public Sub CopyTo(ByVal array As System.Array, _
        ByVal index As Integer) Implements System.Collections.ICollection.CopyTo
        ' HybridDictionary copies DictionaryEntry values, not EmailId objects; the enumerator
        ' likewise yields DictionaryEntry items.
        ids.CopyTo(array, index)
    End Sub
    Public ReadOnly Property Count() As Integer Implements System.Collections.ICollection.Count
        Get
            Return ids.Count
        End Get
    End Property

    Public ReadOnly Property IsSynchronized() As Boolean Implements System.Collections.ICollection.IsSynchronized
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property SyncRoot() As Object Implements System.Collections.ICollection.SyncRoot
        Get
            Return Me
        End Get
    End Property

    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.ICollection.GetEnumerator
        Return ids.GetEnumerator
    End Function
End Class

''' <summary>
''' Derives the address, display name and address type of one mail's counterpart, and splits the
''' address into user and domain.
''' </summary>
Class EmailSender
    Private domainName, username As String
    Private emailAddress As String = String.Empty
    Private name As String = String.Empty
    Private emailAddressType As String = String.Empty

    Private Sub New()

    End Sub
    Public Sub New(ByVal mail As Outlook.MailItem)
        On Error Resume Next
        Dim sentMailFolder, parentFolder As Outlook.MAPIFolder
        Dim app As Outlook.Application
        Dim match As System.Text.RegularExpressions.Match

        app = mail.Application
        parentFolder = CType(mail.Parent, Outlook.MAPIFolder)
        sentMailFolder = app.Session.GetDefaultFolder _
            (Outlook.OlDefaultFolders.olFolderSentMail)
        ' Folders are compared by EntryID. Mail stored in the default Sent Mail folder takes its
        ' address from the recipient lookup instead of the sender lookup.
        If sentMailFolder.EntryID = parentFolder.EntryID Then
            emailAddress = GetReceipientSmtpEmailAddress(mail, emailAddressType, name)
        Else
            emailAddress = GetSmtpEmailAddress(mail, emailAddressType, name)
            ' For an SMTP sender whose address fails Validated, the name is used instead. EX is
            ' left as is. For any other type, a non-empty name changes the type to "EX".
            Select Case mail.SenderEmailType
                Case "SMTP"
                    If Validated = False Then
                        emailAddress = name
                    End If
                Case "EX"
                Case Else
                    If name <> String.Empty Then
                        emailAddressType = "EX"
                    End If
            End Select
        End If
        match = System.Text.RegularExpressions.Regex.Match(emailAddress, _
            "(?<user>[^@]+)@(?<domain>.+)", _
                    System.Text.RegularExpressions.RegexOptions.IgnoreCase)
        username = match.Groups("user").Value
        domainName = match.Groups("domain").Value
        app = Nothing
        parentFolder = Nothing
        sentMailFolder = Nothing
    End Sub

    Public Overrides Function ToString() As String
        Dim senderDetails As New System.Text.StringBuilder
        With senderDetails
            ' AppendFormat keeps "\n" as two literal characters. The final Replace turns them into
            ' line breaks.
            .AppendFormat("Address: {0}\n", Me.Address)
            .AppendFormat("Name: {0}\n", Me.name)
            .AppendFormat("Domain: {0}\n", Me.domainName)
            .AppendFormat("Username: {0}\n", Me.username)
            .AppendFormat("Email Type: {0}\n", Me.emailAddressType)
        End With
        Return senderDetails.Replace("\n", Environment.NewLine).ToString()
    End Function

    Public Function GetCDOExchangeAddress( _
    ByVal entryId As String, ByVal storeId As String) As String
        On Error Resume Next
        Dim strExchangeAdd As String = String.Empty
        Return strExchangeAdd
    End Function

    ' Create the instance in late bound mode so that we do not need
    ' to add a reference to GMLoader
    Private Function CreateRedemptionInst(ByVal progId As String) As Object
        ' An unregistered ProgID gives Nothing here, and CreateInstance then throws.
        Dim type As Type = Type.GetTypeFromProgID(progId)
        Return Activator.CreateInstance(type)
    End Function


    ' Get the Exchange alias name
    Public Function GetExchangeAddress(ByVal mail As Outlook.MailItem) As String
        Dim safeMail As Redemption.SafeMailItem
        Dim sender As Redemption.AddressEntry
        ' Calls the module's CreateRedemptionInst, not this class's private one. No error handler
        ' is set, so a failure reaches the caller.
        safeMail = ModRedemption.CreateRedemptionInst("gm.GMMailItem")
        safeMail.Item = mail
        sender = safeMail.Sender
        Dim address As String = sender.Fields(OutlookHandle.MapiId.MAPIProp.PR_EMAIL)
        sender = Nothing
        safeMail = Nothing
        Return address
    End Function

    Public ReadOnly Property HasName() As Boolean
        Get
            Return Not (name = String.Empty)
        End Get
    End Property

    Public ReadOnly Property HasSmtpAddress() As Boolean
        Get
            ' The "@" must come after at least one character, so "@example.org" does not count.
            If Not IsNothing(emailAddress) AndAlso emailAddress.IndexOf("@") > 0 Then
                Return True
            End If
            Return False
        End Get
    End Property

    Public ReadOnly Property Validated() As Boolean
        Get
            ' Any type other than SMTP or EX, including an empty one, reaches no Return, and the
            ' property yields False.
            Select Case emailAddressType
                Case "SMTP"
                    Return (Not IsNothing(emailAddress) AndAlso _
                        emailAddress.IndexOf("@") > 0)
                Case "EX"
                    Return (name <> String.Empty)
            End Select
        End Get
    End Property

    Public ReadOnly Property Address() As String
        Get
            Return emailAddress
        End Get
    End Property

    Public ReadOnly Property SenderName() As String
        Get
            Return name
        End Get
    End Property

    Public ReadOnly Property EmailType() As String
        Get
            Return emailAddressType
        End Get
    End Property

    Public ReadOnly Property Domain() As String
        Get
            Return domainName
        End Get
    End Property

    Public ReadOnly Property User() As String
        Get
            Return username
        End Get
    End Property

    ''' <summary>
    ''' Returns False when the file is absent. Otherwise it reads one pattern per line and stops at
    ''' the first line that matches either the address or the name.
    ''' </summary>
    Public Function IsInExclusionList(ByVal filename As String) As Boolean
        On Error Resume Next
        Dim excludeStr As String = String.Empty
        IsInExclusionList = False
        If Not File.Exists(filename) Then
            Exit Function
        End If
        Dim reader As System.IO.StreamReader
        reader = New StreamReader(filename)
        Do
            excludeStr = reader.ReadLine
            If Not IsNothing(excludeStr) AndAlso excludeStr <> String.Empty Then
                excludeStr = Trim(excludeStr)
                ' Only "*" is rewritten. Other regex characters keep their meaning, so "." matches
                ' any character. The pattern is not anchored, so it can match anywhere in the
                ' text.
                excludeStr = excludeStr.Replace("*", ".*")
                Dim isEmailMatch As Boolean = _
                    Regex.IsMatch(emailAddress, excludeStr, _
                        RegexOptions.IgnoreCase)
                Dim isNameMatch As Boolean = _
                    Regex.IsMatch(name, excludeStr, _
                        RegexOptions.IgnoreCase)
                If isEmailMatch Or isNameMatch Then
                    IsInExclusionList = True
                    Exit Do
                End If
            End If
            ' Processes pending UI messages after each line, so the interface keeps responding
            ' while a long file is read.
            System.Windows.Forms.Application.DoEvents()
        Loop Until IsNothing(excludeStr)
        reader.Close()
        reader = Nothing
        Return IsInExclusionList
    End Function
End Class
