' Stand-in for Outlook's items (MailItem, ContactItem), ItemProperties, UserProperties,
' Attachments and Recipients (Interop.Outlook). Item properties are plain properties kept in the
' mailbox file by name; MapiProps is a generic property bag (keyed by tag as 8 hex digits, e.g.
' "A000001E", or any name) for MAPI properties set by tag, also kept in the file.
Imports System.Reflection

Namespace Interop.Outlook
    Public MustInherit Class OutlookItem
        Friend Folder As MAPIFolder
        Public ReadOnly MapiProps As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
        Private myUser As UserProperties
        Private myAttachments As Attachments

        ''' <summary>An unsaved item of a message class ("IPM.Contact..." gives a ContactItem).</summary>
        Public Shared Function Create(ByVal messageClass As String) As OutlookItem
            ' Only message classes beginning with "IPM.Contact" give a ContactItem; any other
            ' class, such as "IPM.Appointment", gives a MailItem here, whereas Outlook's
            ' CreateItem and Items.Add return the item type that belongs to the class.
            Dim i As OutlookItem
            If messageClass.StartsWith("IPM.Contact", StringComparison.OrdinalIgnoreCase) Then i = New ContactItem Else i = New MailItem
            i.MessageClass = messageClass
            Return i
        End Function

        Protected Sub New()
            ' An EntryID is given as soon as the object is built; in Outlook an item has no
            ' EntryID until it is first saved or sent.
            EntryID = MailboxFile.NewId()
            CreationTime = Now
            LastModificationTime = Now
        End Sub

        Public Property EntryID() As String
        Public Property MessageClass() As String
        Public Property Subject() As String
        Public Property Body() As String
        Public Property Categories() As String
        ''' <summary>
        ''' CreationTime and LastModificationTime can be set here, while Outlook has both read-only.
        ''' </summary>
        Public Property CreationTime() As Date
        Public Property LastModificationTime() As Date
        Public Property Importance() As OlImportance = OlImportance.olImportanceNormal
        Public Property Sensitivity() As OlSensitivity
        ''' <summary>
        ''' Saved can be set here, and plain property setters never clear it (only Attachments.Add
        ''' does); Outlook's Saved is read-only and turns False after any change to the item.
        ''' </summary>
        Public Property Saved() As Boolean
        Public ReadOnly Property Size() As Integer
            Get
                ' The size here is the character count of Body and Subject plus the attachment
                ' bytes, not the size in bytes of the stored item that Outlook reports.
                Return If(Body, "").Length + If(Subject, "").Length + Attachments.List.Sum(Function(a) a.Size)
            End Get
        End Property
        ''' <summary>The folder holding the item (Nothing while unsaved and unfiled).</summary>
        Public ReadOnly Property Parent() As Object
            Get
                Return Folder
            End Get
        End Property
        Public ReadOnly Property Application() As Application
            Get
                Return Outlook.Application.Primary
            End Get
        End Property
        Public ReadOnly Property MAPIOBJECT() As Object
            Get
                ' This returns the item object itself, not the underlying MAPI IUnknown that
                ' Outlook gives.
                Return Me
            End Get
        End Property
        Public ReadOnly Property Attachments() As Attachments
            Get
                If myAttachments Is Nothing Then myAttachments = New Attachments(Me)
                Return myAttachments
            End Get
        End Property
        Public ReadOnly Property UserProperties() As UserProperties
            Get
                If myUser Is Nothing Then myUser = New UserProperties
                Return myUser
            End Get
        End Property
        Public ReadOnly Property ItemProperties() As ItemProperties
            Get
                Return New ItemProperties(Me)
            End Get
        End Property

        ''' <summary>Files the item (new items go to their default folder) and writes the mailbox file.</summary>
        Public Overridable Sub Save()
            SyncLock MailboxFile.Lock
                If Folder Is Nothing Then Folder = MailboxFile.DefaultFolder(DefaultFolderKind)
                If Not Folder.ItemList.Contains(Me) AndAlso Not Folder.HiddenItems.Contains(Me) Then Folder.ItemList.Add(Me)
                LastModificationTime = Now
                Saved = True
            End SyncLock
            MailboxFile.Save()
        End Sub
        Protected MustOverride ReadOnly Property DefaultFolderKind() As OlDefaultFolders

        ''' <summary>Moves to Deleted Items; an item already there (or hidden) is removed for good.</summary>
        Public Sub Delete()
            Dim deleted As MAPIFolder = MailboxFile.DefaultFolder(OlDefaultFolders.olFolderDeletedItems)
            If Folder Is Nothing OrElse Folder Is deleted OrElse Folder.HiddenItems.Contains(Me) Then DeletePermanently() Else Move(deleted)
        End Sub
        ''' <summary>Removes the item for good (not through Deleted Items).</summary>
        Public Sub DeletePermanently()
            SyncLock MailboxFile.Lock
                If Folder IsNot Nothing Then Folder.ItemList.Remove(Me) : Folder.HiddenItems.Remove(Me)
                MailboxFile.Deleted.Add(EntryID)
                Folder = Nothing
            End SyncLock
            MailboxFile.Save()
        End Sub
        Public Function Move(ByVal destFldr As MAPIFolder) As Object
            SyncLock MailboxFile.Lock
                If Folder IsNot Nothing Then Folder.ItemList.Remove(Me)
                Folder = destFldr
                destFldr.ItemList.Add(Me)
                Saved = True
            End SyncLock
            MailboxFile.Save()
            Return Me
        End Function
        ''' <summary>Opens an inspector window on the item and raises NewInspector.</summary>
        Public Sub Display(Optional ByVal modal As Object = False)
            Dim insp As New Inspector(Me)
            insp.Show(CBool(modal))
        End Sub
        Public Sub Close(ByVal saveMode As OlInspectorClose)
            ' Only olSave saves; olPromptForSave closes without asking here, whereas Outlook
            ' prompts the user to save.
            If saveMode = OlInspectorClose.olSave Then Save()
            For Each i As Inspector In Inspectors.Open.ToArray
                If i.CurrentItem Is Me Then i.Close(OlInspectorClose.olDiscard)
            Next
        End Sub

        ''' <summary>A MAPI property by tag: a mapped Outlook property, else the MapiProps bag.</summary>
        Public Function GetProperty(ByVal tag As Integer) As Object
            ' Outlook items have no GetProperty or SetProperty taking an integer tag; Outlook
            ' reads MAPI properties through PropertyAccessor with schema name strings.
            Dim pi As PropertyInfo = PropertyOfTag(tag)
            If pi IsNot Nothing Then Return pi.GetValue(Me, Nothing)
            Dim v As Object = Nothing
            If MapiProps.TryGetValue(tag.ToString("X8"), v) Then Return v
            ' When the exact 8-digit key is missing, any 8-character key with the same first four
            ' digits matches, so the property type part of the tag is ignored here.
            Dim key As String = MapiProps.Keys.FirstOrDefault(Function(k) k.Length = 8 AndAlso k.StartsWith(tag.ToString("X8").Substring(0, 4)))
            Return If(key Is Nothing, Nothing, MapiProps(key))
        End Function
        Public Sub SetProperty(ByVal tag As Integer, ByVal value As Object)
            Dim pi As PropertyInfo = PropertyOfTag(tag)
            If pi IsNot Nothing AndAlso pi.CanWrite Then
                pi.SetValue(Me, MailboxFile.ToValue(MailboxFile.ToText(value), pi.PropertyType), Nothing)
            Else
                MapiProps(tag.ToString("X8")) = value
            End If
        End Sub

        ' MAPI property ids (high 16 bits of a tag, or a named-property LID) of Outlook properties.
        Private Shared ReadOnly TagNames As Dictionary(Of Integer, String) = MakeTagNames( _
            "001A=MessageClass,0037=Subject,0E1D=Subject,1000=Body,0E06=ReceivedTime,3007=CreationTime,3008=LastModificationTime,0039=SentOn," & _
            "0017=Importance,0036=Sensitivity,0C1A=SenderName,0042=SenderName,0C1F=SenderEmailAddress,0065=SenderEmailAddress,0C1E=SenderEmailType," & _
            "0064=SenderEmailType,0E04=To,0E03=CC,0E02=BCC,3001=FullName,3A06=FirstName,3A11=LastName,3A44=MiddleName," & _
            "3A45=Title,3A05=Suffix,3A0A=Initials,3A17=JobTitle,3A16=CompanyName,3A18=Department,3A19=OfficeLocation,3A4E=ManagerName," & _
            "3A30=AssistantName,3A46=Profession,3A4F=NickName,3A48=Spouse,3A42=Birthday,3A41=Anniversary,3A00=Account,3A49=ComputerNetworkName," & _
            "3A58=Children,3A4A=CustomerID,3A4D=Gender,3A07=GovernmentIDNumber,3A43=Hobby,3A0C=Language,3A0D=OfficeLocation,3A10=OrganizationalIDNumber," & _
            "3A47=ReferredBy,3A51=BusinessHomePage,3A50=PersonalHomePage,3A4C=FTPSite,3A2E=AssistantTelephoneNumber,3A08=BusinessTelephoneNumber," & _
            "3A1B=Business2TelephoneNumber,3A24=BusinessFaxNumber,3A02=CallbackTelephoneNumber,3A1E=CarTelephoneNumber,3A57=CompanyMainTelephoneNumber," & _
            "3A09=HomeTelephoneNumber,3A2F=Home2TelephoneNumber,3A25=HomeFaxNumber,3A2D=ISDNNumber,3A1C=MobileTelephoneNumber,3A1F=OtherTelephoneNumber," & _
            "3A23=OtherFaxNumber,3A21=PagerNumber,3A1A=PrimaryTelephoneNumber,3A1D=RadioTelephoneNumber,3A2C=TelexNumber,3A4B=TTYTDDTelephoneNumber," & _
            "3A15=MailingAddress,3A27=MailingAddressCity,3A26=MailingAddressCountry,3A2A=MailingAddressPostalCode,3A2B=MailingAddressPostOfficeBox," & _
            "3A28=MailingAddressState,3A29=MailingAddressStreet,3A59=HomeAddressCity,3A5D=HomeAddressStreet,3A5C=HomeAddressState,3A5A=HomeAddressCountry," & _
            "3A5E=HomeAddressPostOfficeBox,3A5B=HomeAddressPostalCode,3A5F=OtherAddressCity,3A63=OtherAddressStreet,3A62=OtherAddressState," & _
            "3A60=OtherAddressCountry,3A61=OtherAddressPostalCode,3A64=OtherAddressPostOfficeBox," & _
            "802B=WebPage,8005=FileAs,8018=CompanyAndFullName,8019=FullNameAndCompany,8017=LastNameAndFirstName,8084=Email1DisplayName,8083=Email1Address," & _
            "8082=Email1AddressType,8094=Email2DisplayName,8093=Email2Address,8092=Email2AddressType,80A4=Email3DisplayName,80A3=Email3Address," & _
            "80A2=Email3AddressType,8062=IMAddress,8022=SelectedMailingAddress,801A=HomeAddress,801B=BusinessAddress,801C=OtherAddress," & _
            "8046=BusinessAddressCity,8045=BusinessAddressStreet,8047=BusinessAddressState,8049=BusinessAddressCountry,8048=BusinessAddressPostalCode," & _
            "804A=BusinessAddressPostOfficeBox,8535=BillingInformation,80D8=InternetFreeBusyAddress,8534=Mileage," & _
            "802E=YomiCompanyName,802C=YomiFirstName,802D=YomiLastName")

        Private Shared Function MakeTagNames(ByVal s As String) As Dictionary(Of Integer, String)
            Dim d As New Dictionary(Of Integer, String)
            For Each p As String In s.Split(","c)
                d(Integer.Parse(p.Substring(0, 4), Globalization.NumberStyles.HexNumber)) = p.Substring(5)
            Next
            Return d
        End Function
        Friend Function PropertyOfTag(ByVal tag As Integer) As PropertyInfo
            Dim name As String = Nothing
            If Not TagNames.TryGetValue((tag >> 16) And &HFFFF, name) Then Return Nothing
            Return Me.GetType.GetProperty(name)
        End Function

        ' The plain-typed properties kept in the file and listed by ItemProperties.
        Friend Shared Function StoredProperties(ByVal t As Type) As PropertyInfo()
            Return t.GetProperties.Where(Function(p) p.CanRead AndAlso p.CanWrite AndAlso p.GetIndexParameters.Length = 0 AndAlso _
                (p.PropertyType Is GetType(String) OrElse p.PropertyType Is GetType(Date) OrElse p.PropertyType Is GetType(Integer) OrElse _
                 p.PropertyType Is GetType(Boolean) OrElse p.PropertyType.IsEnum) AndAlso p.Name <> "Saved").ToArray
        End Function
        Friend Shared Function DefaultOf(ByVal t As Type) As Object
            If t Is GetType(Date) Then Return NoDate
            If t Is GetType(String) Then Return ""
            Return Activator.CreateInstance(t)
        End Function
        ''' <summary>Outlook's "no date" value.</summary>
        Friend Shared ReadOnly NoDate As New Date(4501, 1, 1)
    End Class

    Public Class MailItem
        Inherits OutlookItem
        Public Property [To]() As String
        Public Property CC() As String
        Public Property BCC() As String
        ''' <summary>
        ''' SenderName, SenderEmailAddress, SenderEmailType, ReceivedTime, SentOn and Sent can all
        ''' be set here, while Outlook has them read-only on a MailItem.
        ''' </summary>
        Public Property SenderName() As String
        Public Property SenderEmailAddress() As String
        Public Property SenderEmailType() As String
        Public Property ReceivedTime() As Date = NoDate
        Public Property SentOn() As Date = NoDate
        Public Property Sent() As Boolean
        Public Property UnRead() As Boolean
        Public ReadOnly Property Recipients() As Recipients
            Get
                Return New Recipients(Me)
            End Get
        End Property
        Protected Overrides ReadOnly Property DefaultFolderKind() As OlDefaultFolders
            Get
                Return OlDefaultFolders.olFolderDrafts
            End Get
        End Property
        ''' <summary>Raises ItemSend; unless cancelled, the mail is sent (filed in Sent Mail).</summary>
        Public Sub Send()
            If Sent Then Throw New Runtime.InteropServices.COMException("The item has been sent already.")
            If Recipients.Count = 0 Then Throw New Runtime.InteropServices.COMException("There must be at least one name in the To, Cc, or Bcc box.")
            ' Nothing is transmitted here: unless an ItemSend handler cancels, the mail is filed
            ' in Sent Mail at once with SentOn set to now, whereas Outlook passes it to the Outbox
            ' for delivery.
            If Outlook.Application.RaiseItemSend(Me) Then Return
            Sent = True
            SentOn = Now
            ReceivedTime = SentOn
            If String.IsNullOrEmpty(SenderName) Then SenderName = Environment.UserName
            If String.IsNullOrEmpty(SenderEmailType) Then SenderEmailType = "SMTP"
            Move(MailboxFile.DefaultFolder(OlDefaultFolders.olFolderSentMail))
        End Sub
    End Class

    Public Class ContactItem
        Inherits OutlookItem
        Public Sub New()
            MessageClass = "IPM.Contact"
        End Sub
        Protected Overrides ReadOnly Property DefaultFolderKind() As OlDefaultFolders
            Get
                Return OlDefaultFolders.olFolderContacts
            End Get
        End Property
        Public Overrides Sub Save()
            If String.IsNullOrEmpty(FullName) Then
                FullName = String.Join(" ", New String() {FirstName, MiddleName, LastName}.Where(Function(s) Not String.IsNullOrEmpty(s)).ToArray)
            ElseIf String.IsNullOrEmpty(FirstName) And String.IsNullOrEmpty(LastName) Then
                Dim n() As String = FullName.Split(" "c)
                FirstName = If(n.Length > 1, String.Join(" ", n, 0, n.Length - 1), "")
                LastName = n(n.Length - 1)
            End If
            If String.IsNullOrEmpty(FileAs) Then FileAs = If(String.IsNullOrEmpty(LastName) Or String.IsNullOrEmpty(FirstName), FullName, LastName & ", " & FirstName)
            If Not String.IsNullOrEmpty(Email1Address) And String.IsNullOrEmpty(Email1DisplayName) Then Email1DisplayName = String.Format("{0} ({1})", FullName, Email1Address)
            If Not String.IsNullOrEmpty(Email1Address) And String.IsNullOrEmpty(Email1AddressType) Then Email1AddressType = "SMTP"
            If String.IsNullOrEmpty(Subject) Then Subject = FullName
            MyBase.Save()
        End Sub
        Public Property FullName() As String
        Public Property FirstName() As String
        Public Property MiddleName() As String
        Public Property LastName() As String
        Public Property Title() As String
        Public Property Suffix() As String
        Public Property Initials() As String
        Public Property NickName() As String
        Public Property FileAs() As String
        Public Property CompanyName() As String
        Public Property JobTitle() As String
        Public Property Department() As String
        Public Property OfficeLocation() As String
        Public Property ManagerName() As String
        Public Property AssistantName() As String
        Public Property Profession() As String
        Public Property Spouse() As String
        Public Property Children() As String
        Public Property Birthday() As Date = NoDate
        Public Property Anniversary() As Date = NoDate
        Public Property Gender() As OlGender
        Public Property Email1Address() As String
        Public Property Email1AddressType() As String
        Public Property Email1DisplayName() As String
        Public Property Email2Address() As String
        Public Property Email2AddressType() As String
        Public Property Email2DisplayName() As String
        Public Property Email3Address() As String
        Public Property Email3AddressType() As String
        Public Property Email3DisplayName() As String
        Public Property IMAddress() As String
        Public Property WebPage() As String
        Public Property BusinessHomePage() As String
        Public Property PersonalHomePage() As String
        Public Property FTPSite() As String
        Public Property AssistantTelephoneNumber() As String
        Public Property BusinessTelephoneNumber() As String
        Public Property Business2TelephoneNumber() As String
        Public Property BusinessFaxNumber() As String
        Public Property CallbackTelephoneNumber() As String
        Public Property CarTelephoneNumber() As String
        Public Property CompanyMainTelephoneNumber() As String
        Public Property HomeTelephoneNumber() As String
        Public Property Home2TelephoneNumber() As String
        Public Property HomeFaxNumber() As String
        Public Property ISDNNumber() As String
        Public Property MobileTelephoneNumber() As String
        Public Property OtherTelephoneNumber() As String
        Public Property OtherFaxNumber() As String
        Public Property PagerNumber() As String
        Public Property PrimaryTelephoneNumber() As String
        Public Property RadioTelephoneNumber() As String
        Public Property TelexNumber() As String
        Public Property TTYTDDTelephoneNumber() As String
        Public Property SelectedMailingAddress() As OlMailingAddress
        Public Property BusinessAddressStreet() As String
        Public Property BusinessAddressCity() As String
        Public Property BusinessAddressState() As String
        Public Property BusinessAddressPostalCode() As String
        Public Property BusinessAddressCountry() As String
        Public Property BusinessAddressPostOfficeBox() As String
        Public Property HomeAddressStreet() As String
        Public Property HomeAddressCity() As String
        Public Property HomeAddressState() As String
        Public Property HomeAddressPostalCode() As String
        Public Property HomeAddressCountry() As String
        Public Property HomeAddressPostOfficeBox() As String
        Public Property OtherAddressStreet() As String
        Public Property OtherAddressCity() As String
        Public Property OtherAddressState() As String
        Public Property OtherAddressPostalCode() As String
        Public Property OtherAddressCountry() As String
        Public Property OtherAddressPostOfficeBox() As String
        Public Property Account() As String
        Public Property BillingInformation() As String
        Public Property ComputerNetworkName() As String
        Public Property CustomerID() As String
        Public Property GovernmentIDNumber() As String
        Public Property Hobby() As String
        Public Property Language() As String
        Public Property Mileage() As String
        Public Property OrganizationalIDNumber() As String
        Public Property ReferredBy() As String
        Public Property InternetFreeBusyAddress() As String
        Public Property YomiCompanyName() As String
        Public Property YomiFirstName() As String
        Public Property YomiLastName() As String

        ' The Mailing* parts are those of the selected mailing address (own ones when none is selected).
        Private myMailing As New Dictionary(Of String, String)
        Private Function Part(ByVal name As String) As String
            If SelectedMailingAddress = OlMailingAddress.olNone Then
                Dim v As String = Nothing
                myMailing.TryGetValue(name, v)
                Return v
            End If
            Return CStr(Me.GetType.GetProperty(SelectedMailingAddress.ToString.Substring(2) & "Address" & name).GetValue(Me, Nothing))
        End Function
        Private Sub SetPart(ByVal name As String, ByVal value As String)
            If SelectedMailingAddress = OlMailingAddress.olNone Then
                myMailing = New Dictionary(Of String, String)(myMailing)
                myMailing(name) = value
            Else
                Me.GetType.GetProperty(SelectedMailingAddress.ToString.Substring(2) & "Address" & name).SetValue(Me, value, Nothing)
            End If
        End Sub
        Public Property MailingAddressStreet() As String
            Get
                Return Part("Street")
            End Get
            Set(ByVal value As String)
                SetPart("Street", value)
            End Set
        End Property
        Public Property MailingAddressCity() As String
            Get
                Return Part("City")
            End Get
            Set(ByVal value As String)
                SetPart("City", value)
            End Set
        End Property
        Public Property MailingAddressState() As String
            Get
                Return Part("State")
            End Get
            Set(ByVal value As String)
                SetPart("State", value)
            End Set
        End Property
        Public Property MailingAddressPostalCode() As String
            Get
                Return Part("PostalCode")
            End Get
            Set(ByVal value As String)
                SetPart("PostalCode", value)
            End Set
        End Property
        Public Property MailingAddressCountry() As String
            Get
                Return Part("Country")
            End Get
            Set(ByVal value As String)
                SetPart("Country", value)
            End Set
        End Property
        Public Property MailingAddressPostOfficeBox() As String
            Get
                Return Part("PostOfficeBox")
            End Get
            Set(ByVal value As String)
                SetPart("PostOfficeBox", value)
            End Set
        End Property
        ' A whole address: street, "City, State PostalCode", country, one a line.
        Private Shared Function Compose(ByVal street As String, ByVal city As String, ByVal state As String, ByVal zip As String, ByVal country As String) As String
            Dim line2 As String = String.Join(" ", New String() {If(String.IsNullOrEmpty(city) Or String.IsNullOrEmpty(state), city, city & ","), state, zip}.Where(Function(s) Not String.IsNullOrEmpty(s)).ToArray)
            Return String.Join(vbCrLf, New String() {street, line2, country}.Where(Function(s) Not String.IsNullOrEmpty(s)).ToArray)
        End Function
        ''' <summary>
        ''' BusinessAddress, HomeAddress, OtherAddress and MailingAddress are read-only here; in
        ''' Outlook these can also be set as whole addresses.
        ''' </summary>
        Public ReadOnly Property BusinessAddress() As String
            Get
                Return Compose(BusinessAddressStreet, BusinessAddressCity, BusinessAddressState, BusinessAddressPostalCode, BusinessAddressCountry)
            End Get
        End Property
        Public ReadOnly Property HomeAddress() As String
            Get
                Return Compose(HomeAddressStreet, HomeAddressCity, HomeAddressState, HomeAddressPostalCode, HomeAddressCountry)
            End Get
        End Property
        Public ReadOnly Property OtherAddress() As String
            Get
                Return Compose(OtherAddressStreet, OtherAddressCity, OtherAddressState, OtherAddressPostalCode, OtherAddressCountry)
            End Get
        End Property
        Public ReadOnly Property MailingAddress() As String
            Get
                Return Compose(MailingAddressStreet, MailingAddressCity, MailingAddressState, MailingAddressPostalCode, MailingAddressCountry)
            End Get
        End Property
    End Class

    ''' <summary>All properties of an item: 0-based index or name (any letter case); user properties last.</summary>
    Public Class ItemProperties
        Implements IEnumerable
        Private ReadOnly myList As New List(Of ItemProperty)
        Friend Sub New(ByVal item As OutlookItem)
            For Each pi As PropertyInfo In item.GetType.GetProperties.Where(Function(p) p.GetIndexParameters.Length = 0 AndAlso (p.PropertyType.IsValueType OrElse p.PropertyType Is GetType(String)))
                myList.Add(New ItemProperty(item, pi, Nothing))
            Next
            For Each u As UserProperty In item.UserProperties
                myList.Add(New ItemProperty(item, Nothing, u))
            Next
        End Sub
        Public ReadOnly Property Count() As Integer
            Get
                Return myList.Count
            End Get
        End Property
        Default Public ReadOnly Property Item(ByVal index As Object) As ItemProperty
            Get
                If TypeOf index Is String Then Return myList.Find(Function(p) String.Equals(p.Name, CStr(index), StringComparison.OrdinalIgnoreCase))
                Return myList(CInt(index))
            End Get
        End Property
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return myList.GetEnumerator
        End Function
    End Class

    Public Class ItemProperty
        Private ReadOnly myItem As OutlookItem
        Private ReadOnly myInfo As PropertyInfo
        Private ReadOnly myUser As UserProperty
        Friend Sub New(ByVal item As OutlookItem, ByVal info As PropertyInfo, ByVal user As UserProperty)
            myItem = item
            myInfo = info
            myUser = user
        End Sub
        Public ReadOnly Property Name() As String
            Get
                Return If(myUser Is Nothing, myInfo.Name, myUser.Name)
            End Get
        End Property
        Public ReadOnly Property IsUserProperty() As Boolean
            Get
                Return myUser IsNot Nothing
            End Get
        End Property
        Public ReadOnly Property Type() As OlUserPropertyType
            Get
                If myUser IsNot Nothing Then Return myUser.Type
                Dim t As Type = myInfo.PropertyType
                If t Is GetType(String) Then Return OlUserPropertyType.olText
                If t Is GetType(Date) Then Return OlUserPropertyType.olDateTime
                If t Is GetType(Boolean) Then Return OlUserPropertyType.olYesNo
                If t.IsEnum Or t Is GetType(Integer) Then Return OlUserPropertyType.olNumber
                Return OlUserPropertyType.olOutlookInternal
            End Get
        End Property
        Public Property Value() As Object
            Get
                If myUser IsNot Nothing Then Return myUser.Value
                Return myInfo.GetValue(myItem, Nothing)
            End Get
            Set(ByVal v As Object)
                If myUser IsNot Nothing Then
                    myUser.Value = v
                ElseIf Not myInfo.CanWrite Then
                    Throw New Runtime.InteropServices.COMException("The property " & Name & " is read-only.")
                Else
                    myInfo.SetValue(myItem, If(v Is Nothing, Nothing, MailboxFile.ToValue(MailboxFile.ToText(v), myInfo.PropertyType)), Nothing)
                End If
            End Set
        End Property
    End Class

    Public Class UserProperties
        Implements IEnumerable
        Private ReadOnly myList As New List(Of UserProperty)
        Public Function Find(ByVal name As String, Optional ByVal custom As Object = Nothing) As UserProperty
            Return myList.Find(Function(p) String.Equals(p.Name, name, StringComparison.OrdinalIgnoreCase))
        End Function
        ''' <summary>
        ''' The addToFolderFields and displayFormat arguments are ignored here; in Outlook,
        ''' AddToFolderFields also adds the property to the fields of the folder.
        ''' </summary>
        Public Function Add(ByVal name As String, ByVal type As OlUserPropertyType, Optional ByVal addToFolderFields As Object = Nothing, Optional ByVal displayFormat As Object = Nothing) As UserProperty
            Dim p As UserProperty = Find(name)
            If p Is Nothing Then p = New UserProperty(name, type) : myList.Add(p)
            Return p
        End Function
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return myList.GetEnumerator
        End Function
    End Class

    Public Class UserProperty
        Private myValue As Object
        Friend Sub New(ByVal name As String, ByVal type As OlUserPropertyType)
            Me.Name = name
            Me.Type = type
            myValue = OutlookItem.DefaultOf(ClrType(type))
        End Sub
        Public ReadOnly Property Name() As String
        Public ReadOnly Property Type() As OlUserPropertyType
        Public Property Value() As Object
            Get
                Return myValue
            End Get
            Set(ByVal v As Object)
                myValue = MailboxFile.ToValue(MailboxFile.ToText(v), ClrType(Type))
            End Set
        End Property
        Friend Shared Function ClrType(ByVal t As OlUserPropertyType) As Type
            Select Case t
                Case OlUserPropertyType.olDateTime : Return GetType(Date)
                Case OlUserPropertyType.olNumber : Return GetType(Double)
                Case OlUserPropertyType.olInteger : Return GetType(Integer)
                Case OlUserPropertyType.olYesNo : Return GetType(Boolean)
                ' olCurrency, olPercent and olDuration fall through to text here, unlike Outlook,
                ' which keeps them as numbers.
                Case Else : Return GetType(String)
            End Select
        End Function
    End Class

    Public Class Attachments
        Implements IEnumerable
        Private ReadOnly myItem As OutlookItem
        Friend ReadOnly List As New List(Of Attachment)
        Friend Sub New(ByVal item As OutlookItem)
            myItem = item
        End Sub
        Public ReadOnly Property Count() As Integer
            Get
                Return List.Count
            End Get
        End Property
        ''' <summary>1-based index.</summary>
        Default Public ReadOnly Property Item(ByVal index As Object) As Attachment
            Get
                Return List(CInt(index) - 1)
            End Get
        End Property
        ''' <summary>Attaches a copy of a file (Source is its path).</summary>
        Public Function Add(ByVal source As Object, Optional ByVal type As Object = Nothing, Optional ByVal position As Object = Nothing, Optional ByVal displayName As Object = Nothing) As Attachment
            ' Only a file path is accepted as source here, and type, position and displayName are
            ' ignored; Outlook can also attach Outlook items and uses DisplayName for the shown
            ' name.
            Dim a As New Attachment(IO.Path.GetFileName(CStr(source)), IO.File.ReadAllBytes(CStr(source)))
            List.Add(a)
            myItem.Saved = False
            Return a
        End Function
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return List.GetEnumerator
        End Function
    End Class

    Public Class Attachment
        Friend ReadOnly Data As Byte()
        Friend Sub New(ByVal name As String, ByVal data As Byte())
            FileName = name
            Me.Data = data
        End Sub
        Public ReadOnly Property FileName() As String
        Public ReadOnly Property Size() As Integer
            Get
                Return Data.Length
            End Get
        End Property
        Public Sub SaveAsFile(ByVal path As String)
            IO.File.WriteAllBytes(path, Data)
        End Sub
    End Class

    ''' <summary>The recipients of a mail, read from its To, CC and BCC lines ("Name &lt;address&gt;" or an address).</summary>
    Public Class Recipients
        Implements IEnumerable
        Private ReadOnly myList As New List(Of Recipient)
        Friend Sub New(ByVal mail As MailItem)
            ' The collection is built anew on each access from the To, CC and BCC text, so it has
            ' no Add or ResolveAll and changes made to it are not kept, unlike Outlook's stored
            ' Recipients collection.
            For Each line As String In New String() {mail.To, mail.CC, mail.BCC}
                For Each r As String In If(line, "").Split(New Char() {";"c, ","c}, StringSplitOptions.RemoveEmptyEntries)
                    If r.Trim.Length > 0 Then myList.Add(New Recipient(r.Trim))
                Next
            Next
        End Sub
        Public ReadOnly Property Count() As Integer
            Get
                Return myList.Count
            End Get
        End Property
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return myList.GetEnumerator
        End Function
    End Class

    Public Class Recipient
        Friend Sub New(ByVal text As String)
            Dim lt As Integer = text.IndexOf("<"c)
            If lt >= 0 AndAlso text.EndsWith(">") Then
                Address = text.Substring(lt + 1, text.Length - lt - 2).Trim
                Name = text.Substring(0, lt).Trim.Trim(""""c)
                If Name = "" Then Name = Address
            Else
                Name = text
                Address = text
            End If
        End Sub
        Public ReadOnly Property Name() As String
        Public ReadOnly Property Address() As String
    End Class
End Namespace
