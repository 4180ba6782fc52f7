Option Explicit On
Imports System.Collections.Generic
Imports Interop

<Serializable()> _
Public Class OutlookField
    ''' <summary>
    ''' The XML element names "name" and "id" are the stored file format. Renaming them stops files
    ''' saved earlier from loading.
    ''' </summary>
    <System.Xml.Serialization.XmlElement("name")> _
    Public FriendlyName As String
    <System.Xml.Serialization.XmlElement("id")> _
    Public MapiId As String

    ''' <summary>
    ''' XmlSerializer needs a public parameterless constructor to rebuild items when loading.
    ''' </summary>
    Public Sub New()

    End Sub

    Public Sub New(ByVal name As String, ByVal id As String)
        FriendlyName = name
        MapiId = id
    End Sub


    Public Overrides Function Equals(ByVal obj As System.Object) As Boolean

        ' Two fields count as equal when their MapiId strings match; FriendlyName is ignored.
        ' MapiId is looked up at run time, so obj must be an object that exposes MapiId.
        Return Me.MapiId = obj.MapiId

    End Function

End Class

Public Class OutlookFields
    Implements System.Collections.ICollection

    Private items As New ArrayList

    ''' <summary>
    ''' Returns the count after adding, not the new index. The first item added returns 1, while its
    ''' index is 0.
    ''' </summary>
    Public Function Add(ByVal item As OutlookField) As Integer
        items.Add(item)
        Return items.Count
    End Function

    ''' <summary>
    ''' XmlSerializer uses this Integer indexer and the typed Add to read and write the class as a
    ''' list of OutlookField.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal index As Integer) As OutlookField
        Get
            Return CType(items.Item(index), OutlookField)
        End Get
    End Property

    Public Sub Clear()
        items.Clear()
    End Sub

    Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements System.Collections.ICollection.CopyTo
        items.CopyTo(array, index)
    End Sub

    Public ReadOnly Property Count() As Integer Implements System.Collections.ICollection.Count
        Get
            Return items.Count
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

    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        Return items.GetEnumerator
    End Function

    Public Shared Function Load(ByVal filename As String) As OutlookFields
        Dim objs As New OutlookFields()

        ' A missing file gives an empty collection, not Nothing. Malformed XML makes Deserialize
        ' throw, and the file is closed all the same.
        If System.IO.File.Exists(filename) Then
            Using reader As New System.IO.StreamReader(filename)
                Dim deserializer As New System.Xml.Serialization.XmlSerializer(GetType(OutlookFields))
                objs = CType(deserializer.Deserialize(reader),  _
                    OutlookFields)
            End Using
        End If

        Return objs
    End Function


    Public Sub Save(ByVal filename As String)
        ' An I/O or serialization error reaches the caller, and the file is closed all the same.
        Using writer As New System.IO.StreamWriter(filename)
            Dim serializer As New System.Xml.Serialization.XmlSerializer(GetType(OutlookFields))
            serializer.Serialize(writer, Me)
        End Using
    End Sub

End Class

''' -----------------------------------------------------------------
''' <summary>
'''   Management of Outlook Contact Access
''' </summary>
''' -----------------------------------------------------------------
Friend Class OutlookContactAccess
    Const MyProp_LastContacted As String = "LastContacted"
    Private Const MyProp_SearchKey As String = "SearchKey"
    ''' <summary>
    ''' Every custom property this class reads or writes is stored under this GUID. Changing it
    ''' means values already stored on contacts can no longer be found.
    ''' </summary>
    Private Const MyProp_GUID As String = "{DA57AB90-A331-4551-9CA1-D073235FF433}"


    'Outlook and Redemption Object Model
    Private contact As Outlook.ContactItem = Nothing

    Private errStr As String = String.Empty

    ''' -----------------------------------------------------------------
    ''' <summary>
    '''   Constructor Access
    ''' </summary>
    ''' -----------------------------------------------------------------
    Public Sub New()
        MyBase.New()
    End Sub

    ''' -----------------------------------------------------------------
    ''' <summary>
    '''   Constructor if email card is provied allocates resources.
    ''' </summary>
    ''' <param name="vcard">Outlook contact.</param>
    ''' -----------------------------------------------------------------
    Public Sub New(ByVal vcard As Outlook.ContactItem)
        MyBase.new()
        On Error Resume Next
        contact = vcard
    End Sub

    Property LastError() As String
        Get
            Return errStr
        End Get
        Set(ByVal Value As String)
            errStr = Value
        End Set
    End Property

    ReadOnly Property Valid() As Boolean
        Get
            Return Not IsNothing(contact)
        End Get
    End Property

    ''' -----------------------------------------------------------------
    ''' <summary>
    '''   Permanently delete the contact item
    ''' </summary>
    ''' -----------------------------------------------------------------
    Public Sub Delete()
        ' Deletion goes by the item's EntryID and the StoreID of its parent folder. Afterwards,
        ' contact still refers to the deleted item.
        Dim folder As Outlook.MAPIFolder = CType(contact.Parent, Outlook.MAPIFolder)
        ModRedemption.PermanentlyDelete(contact.EntryID, folder.StoreID)
        folder = Nothing
    End Sub

    ''' -----------------------------------------------------------------
    ''' <summary>
    '''   Save the contact Item Public Sub use slower but stable COM 
    ''' interface
    ''' </summary>
    ''' <param name="folder"></param>
    ''' -----------------------------------------------------------------
    Public Function Save2(ByVal folder As String) As Boolean
        ' result stays True until the save or an error. Each early exit returns Not result, which
        ' is False.
        Dim result As Boolean = True

        Dim app As Outlook.Application = Nothing
        Dim entryId As String = String.Empty
        Dim storeId As String = String.Empty
        Dim fld As Outlook.MAPIFolder = Nothing
        '
        Try
            'ParameterCheck
            If (IsNothing(folder) OrElse folder.Length = 0) Then
                LastError = "Folder reference not set"
                Return Not result
            End If
            If (IsNothing(contact)) Then
                LastError = "Contact reference not set"
                Return Not result
            End If

            'Retrieve the Application
            app = contact.Application
            ' Then we obtain the folder using the MAPIFolder ids.
            OutlookHandle.OutlookCommon.GetFolderEntryId(folder, entryId, storeId)

            'If the folder is not found on the store then exit
            If (IsNothing(entryId) = True OrElse entryId.Length = 0) Then
                LastError = "Folder not found" & Environment.NewLine & _
                            "Folder Location: " & folder
                Return Not result
            End If

            fld = app.Session.GetFolderFromID(entryId)
            'Save the contact Item
            If Not (IsNothing(fld)) Then
                result = Save2(fld)
                fld = Nothing
            End If
        Catch ex As Exception
            ' Messages are appended to any earlier LastError text, which is not cleared between
            ' calls.
            LastError &= Environment.NewLine & ex.ToString
            result = False
        Finally
            If Not IsNothing(app) Then
                app = Nothing
            End If
            If Not IsNothing(fld) Then
                fld = Nothing
            End If
        End Try


        Return result
    End Function


    ''' -----------------------------------------------------------------
    ''' <summary>
    '''   Save the contact Item Public Sub use slower but stable COM 
    ''' interface
    ''' </summary>
    ''' <param name="folder"></param>
    ''' -----------------------------------------------------------------
    Public Function Save2(ByVal folder As Outlook.MAPIFolder) As Boolean
        Dim result As Boolean = True

        Dim clone As Outlook.ContactItem = Nothing

        Try
            'ParameterCheck
            If (IsNothing(contact)) Then
                LastError = "contact reference not set"
                Return Not result
            End If


            ' Closing with olSave writes pending edits before the move, so the moved item carries
            ' them.
            contact.Close(Outlook.OlInspectorClose.olSave)
            'Save the contact Item

            ' Move the item into the new folder.
            clone = CType(contact.Move(folder), Outlook.ContactItem)
            ' From here on, contact is the moved item in the target folder. Later calls act on
            ' that item, not the original.
            contact = Nothing
            contact = clone
            Return result

        Catch ex As Exception
            ' After an exception there is no Return, so the function ends with the Boolean
            ' default, False.
            LastError &= Environment.NewLine & ex.ToString
        Finally
            If Not IsNothing(clone) Then
                clone = Nothing
            End If
            If Not IsNothing(folder) Then
                folder = Nothing
            End If
        End Try

    End Function


    ''' -----------------------------------------------------------------
    ''' <summary>
    '''   Save the contact Item to the store, it assumes that the user
    '''   is already logon to Outlook.
    ''' </summary>
    ''' <returns>True if the save procedure was successful.</returns>
    ''' -----------------------------------------------------------------
    Public Function Save() As Boolean
        ' A missing contact or a failing contact.Save returns False; the error goes to LastError.
        Dim result As Boolean = True
        If IsNothing(contact) Then
            Return Not result
        End If
        Try
            contact.Save()
        Catch ex As Exception
            LastError &= Environment.NewLine & ex.ToString
            Return Not result
        End Try
        Return result
    End Function

    ''' -----------------------------------------------------------------
    ''' <summary>
    '''   Check that the email a SMTP email.
    ''' </summary>
    ''' <param name="emailAddress">Email address key</param>
    ''' <returns>True email is a SMTP email</returns>
    ''' -----------------------------------------------------------------
    Private Function IsSMTPEmail(ByVal emailAddress As String) As Boolean
        ' A Nothing string also equals String.Empty here, so it returns False. "@" must come after
        ' at least one character: "@host" fails and "a@host" passes.
        If emailAddress = String.Empty Then
            Return False
        ElseIf emailAddress.IndexOf("@") <= 0 Then
            Return False
        End If
        Return True
    End Function

    Private Sub Log(ByVal text As String, ByVal level As TraceLevel)
        ' The thread id is appended to the log name, so each thread writes under its own name.
        OA.Log.WriteLog(String.Empty, text, My.Settings.ContactAccessHandlerModName & Threading.Thread.CurrentThread.ManagedThreadId.ToString, level)
    End Sub

    Public Function CopyAttachments(ByVal contacts() As Outlook.ContactItem) As Integer
        ' The folder name is built from the current time. The folder and everything in it are
        ' removed in Finally.
        Dim temppath As String = ThisAssembly.inst.userPath & "/Temp/" & Format(Date.Now, "AddmmyyyyHHmmssF")
        Dim contactitem As Outlook.ContactItem = Nothing
        Dim att As Outlook.Attachment = Nothing
        Dim sTempFileName As String = String.Empty
        Dim count As Integer = 0
        Try
            If Not System.IO.Directory.Exists(temppath) Then
                System.IO.Directory.CreateDirectory(temppath)
            End If


            For Each contactitem In contacts
                ' Skipping the current contact stops it copying its own attachments onto itself.
                If Not IsNothing(contactitem) AndAlso contactitem IsNot contact Then
                    If contactitem.Attachments.Count > 0 Then
                        'Look through each attachment in the source message
                        For i As Integer = 1 To contactitem.Attachments.Count
                            ' Outlook attachment indexes start at 1, which is why the loop runs 1
                            ' To Count.
                            att = contactitem.Attachments(i)

                            If Not IsNothing(att) Then
                                'Copy attachments from the original message
                                'to the new message
                                sTempFileName = temppath & "/" & att.FileName

                                'Save each attachment from the message
                                'to a temp location
                                att.SaveAsFile(sTempFileName)

                                'If the attachment was saved OK,
                                'then add it to the new message
                                If System.IO.File.Exists(sTempFileName) Then
                                    ' Add reads the file from the temp path, so the folder is
                                    ' deleted only after all adds. The new attachments are kept
                                    ' only once contact is saved.
                                    contact.Attachments.Add(sTempFileName)
                                    count += 1
                                End If
                                att = Nothing
                            End If
                        Next
                    End If
                    contactitem = Nothing
                End If
                ' DoEvents lets the UI process messages between contacts during a long copy.
                System.Windows.Forms.Application.DoEvents()
            Next

        Catch ex As Exception
            ' An exception stops the remaining copies. Attachments added before it stay on
            ' contact.
            Log(ex.ToString, TraceLevel.Error)
        Finally
            If System.IO.Directory.Exists(temppath) Then
                System.IO.Directory.Delete(temppath, True)
            End If
        End Try
        Return count
    End Function
    ''' -----------------------------------------------------------------
    ''' <summary>
    '''   GUID of the custom contact properties
    ''' </summary>
    ''' -----------------------------------------------------------------
    ReadOnly Property GUID() As String

        Get
            Return OutlookContactAccess.MyProp_GUID
        End Get
    End Property

    ReadOnly Property SearchKeyName() As String

        Get
            Return MyProp_SearchKey
        End Get
    End Property

    Property SearchKey() As String
        Get
            ' Read through Redemption from the custom property set identified by MyProp_GUID.
            Return ModRedemption.GetCustomProperty(OutlookContactAccess.MyProp_GUID, contact, MyProp_SearchKey)
        End Get
        Set(ByVal Value As String)
            ModRedemption.SetCustomProperty(OutlookContactAccess.MyProp_GUID, contact, MyProp_SearchKey, Value)
        End Set
    End Property
    ''' -----------------------------------------------------------------
    ''' <summary>
    '''   Indicate the Last Contacted date
    ''' </summary>
    ''' -----------------------------------------------------------------
    Property LastContacted() As Date
        Get
            Dim value As String = ModRedemption.GetCustomProperty(OutlookContactAccess.MyProp_GUID, contact, MyProp_LastContacted)
            Dim parseval As Date
            ' If the stored text is missing or does not parse, the getter returns Date.MinValue.
            Date.TryParse(value, parseval)
            Return parseval
        End Get
        Set(ByVal Value As Date)
            ' Stored as text with day, abbreviated month name and four-digit year. The month name
            ' follows the current culture, so it must be read back under the same culture.
            ModRedemption.SetCustomProperty(OutlookContactAccess.MyProp_GUID, contact, MyProp_LastContacted, Format(Value, "dd/MMM/yyyy"))
        End Set
    End Property

    ''' -----------------------------------------------------------------
    ''' <summary>
    '''   Property to manage Accessing to Contact data
    ''' </summary>
    ''' -----------------------------------------------------------------
    Property OutlookContact() As Outlook.ContactItem
        Get
            'Return contact object
            Return contact
        End Get
        Set(ByVal Value As Outlook.ContactItem)
            ' ReleaseComObject is called on the previous item before the new one is kept. Any
            ' other reference to that same item in this process can no longer be used afterwards.
            ' Only a COM item can be released; a managed item (no COM here) is just dropped.
            ' The same item assigned again is kept as it is.
            If Not IsNothing(contact) AndAlso contact IsNot Value AndAlso Runtime.InteropServices.Marshal.IsComObject(contact) Then
                'Release Contact Item
                Runtime.InteropServices.Marshal.ReleaseComObject(contact)
            End If
            'Si se ha obtenido una referencia del elemento
            'contacto la copiamos en la variable local
            contact = Value
        End Set
    End Property

    Public Function IsUrl(ByVal name As String) As Boolean

        Dim ret As Boolean = False
        Dim prpItm As Outlook.ItemProperty = Nothing
        Try
            prpItm = contact.ItemProperties.Item(name)

            ' Only text properties are tested against the RegExUrlPattern setting. Every other
            ' type, and any exception, gives False.
            If Not IsNothing(prpItm) AndAlso prpItm.Type = Outlook.OlUserPropertyType.olText Then
                ret = System.Text.RegularExpressions.Regex.IsMatch(CStr(prpItm.Value), My.Settings.RegExUrlPattern)
            End If
            Return ret
        Catch ex As Exception


        Finally
            If Not IsNothing(prpItm) Then prpItm = Nothing
        End Try

    End Function


    Public Function IsDateType(ByVal name As String) As Boolean
        Dim ret As Boolean = False
        Dim prpItm As Outlook.ItemProperty = Nothing
        Try
            prpItm = contact.ItemProperties.Item(name)
            If Not IsNothing(prpItm) Then
                ' An exception is stored in LastError and the function returns False.
                ret = IsDate(prpItm.Value)
            End If
            prpItm = Nothing
            Return ret
        Catch ex As Exception
            LastError = ex.ToString
        End Try
    End Function

    Public Function Type(ByVal name As String) As Outlook.OlUserPropertyType
        ' 0 is returned when the property is not found or an exception occurs. In the exception
        ' case the error is also stored in LastError.
        Dim res As Outlook.OlUserPropertyType = Outlook.OlUserPropertyType.olOutlookInternal
        Dim prpItm As Outlook.ItemProperty = Nothing
        Try
            prpItm = contact.ItemProperties.Item(name)
            If Not IsNothing(prpItm) Then
                res = prpItm.Type
            End If
            Return res
        Catch ex As Exception
            LastError = ex.ToString
        End Try
    End Function
    ''' -----------------------------------------------------------------
    ''' <summary>
    '''   OutlookContact properties are accessed here.
    ''' </summary>
    ''' <param name="id">Code of the property that will be exposed</param>
    ''' <value>The value of the property to set.</value>
    ''' ----------------------------------------------------------------
    Default Property Item(ByVal id As String) As Object
        Get

            Dim res As Object
            If Not IsNothing(contact) Then
                ' The three e-mail fields are read as SMTP addresses through Redemption. The
                ' setter has no such case and writes them through ItemProperties.
                If (id = "Email1Address" Or id = "Email2Address" Or id = "Email3Address") Then
                    res = ModRedemption.GetSmtpEmailAddress(contact, id)
                ElseIf (id = "RTFBody") Then
                    res = ModRedemption.GetRTFBodyProperty(contact)
                Else
                    Dim prpItm As Outlook.ItemProperty = contact.ItemProperties.Item(id)
                    If Not IsNothing(prpItm) Then
                        res = prpItm.Value
                    Else
                        res = prpItm
                    End If
                    prpItm = Nothing
                End If

            Else
                res = Nothing
            End If
            Return res
        End Get
        Set(ByVal Value As Object)
            If Not IsNothing(contact) Then
                If (id = "RTFBody") Then
                    ModRedemption.SetRTFBodyProperty(contact, CStr(Value))
                Else
                    Dim prpItm As Outlook.ItemProperty = contact.ItemProperties.Item(id)
                    ' Setting a property name that returns no ItemProperty does nothing.
                    If Not IsNothing(prpItm) Then
                        prpItm.Value = Value
                        prpItm = Nothing
                    End If
                End If
            End If
        End Set
    End Property

    Public Sub Convert2SupportedValue(ByVal key As String, ByVal value As Object)

        If Not IsNothing(contact) Then

            Dim prpitem As Outlook.ItemProperty = contact.ItemProperties.Item(key)
            Try
                ' The value is converted to match the property's current type. Types other than
                ' the four listed are left unchanged.
                Select Case prpitem.Type
                    Case Outlook.OlUserPropertyType.olText
                        prpitem.Value = value
                    ' For type 0, the value is written only when IsDate accepts it.
                    Case Outlook.OlUserPropertyType.olOutlookInternal
                        If (IsDate(value)) Then
                            prpitem.Value = DateTime.Parse(CStr(value))
                        End If
                    Case Outlook.OlUserPropertyType.olDateTime
                        Dim outDateValue As DateTime
                        If (DateTime.TryParse(CStr(value), outDateValue)) Then
                            prpitem.Value = outDateValue
                        End If
                    Case Outlook.OlUserPropertyType.olNumber
                        Dim outnumber As Int32
                        ' Only whole numbers in Int32 range are written. "12.5" or "3000000000"
                        ' fail to parse and leave the property unchanged.
                        If (Int32.TryParse(CStr(value), outnumber)) Then
                            prpitem.Value = outnumber
                        End If
                    Case Else
                        'unsupported
                End Select
            Catch ex As Exception
                Log("Convert2SupportedValue: " & ex.ToString, TraceLevel.Error)
                Log("Key = " & key & ", Value = " & Convert.ToString(value), TraceLevel.Error)
                If Not IsNothing(prpitem) Then
                    Log("Item Name = " & prpitem.Name, TraceLevel.Error)
                    Log("Item Value = " & CStr(prpitem.Value), TraceLevel.Error)
                    Log("Item Type = " & CInt(prpitem.Type), TraceLevel.Error)
                    Log("Item UserProperty = " & prpitem.IsUserProperty, TraceLevel.Error)
                End If
            Finally
                prpitem = Nothing
            End Try

        End If
    End Sub

    ''' -----------------------------------------------------------------
    ''' <summary>
    '''   Get the OlImportance codification.
    ''' </summary>
    ''' <param name="flag">Importance flag</param>
    ''' <returns>OlImportance value</returns>
    ''' -----------------------------------------------------------------
    Public Shared Function GetImportance(ByVal flag As String) As Outlook.OlImportance
        Dim res As Outlook.OlImportance = Outlook.OlImportance.olImportanceNormal
        ' Matching is exact and case-sensitive. "high" or any other text gives Normal. This is the
        ' reverse of the overload below.
        Select Case flag
            Case "High"
                res = Outlook.OlImportance.olImportanceHigh
            Case "Low"
                res = Outlook.OlImportance.olImportanceLow
        End Select

        Return res
    End Function

    ''' -----------------------------------------------------------------
    ''' <summary>
    '''   Get the OlImportance in text.
    ''' </summary>
    ''' <param name="flag">OlImportance value</param>
    ''' <returns>Text value of Importance </returns>
    ''' -----------------------------------------------------------------
    Public Shared Function GetImportance(ByVal flag As Outlook.OlImportance) As String
        Dim res As String = "Normal"

        Select Case flag
            Case Outlook.OlImportance.olImportanceHigh
                res = "High"
            Case Outlook.OlImportance.olImportanceLow
                res = "Low"
        End Select

        Return res

    End Function


    ''' -----------------------------------------------------------------
    ''' <summary>
    '''   Get the OlSensitivity codification
    ''' </summary>
    ''' <param name="sense">OlSensitivity flag</param>
    ''' <returns>OlSensitivity value</returns>
    ''' -----------------------------------------------------------------
    Public Shared Function GetSensitivity(ByVal sense As String) As Outlook.OlSensitivity
        Dim res As Outlook.OlSensitivity = Outlook.OlSensitivity.olNormal
        Select Case sense
            Case "Confidential"
                res = Outlook.OlSensitivity.olConfidential
            Case "Personal"
                res = Outlook.OlSensitivity.olPersonal
            Case "Private"
                res = Outlook.OlSensitivity.olPrivate
            Case "Normal"
                '
        End Select
        Return res
    End Function

    ''' -----------------------------------------------------------------
    ''' <summary>
    '''   Get the OlSensitivity in text.
    ''' </summary>
    ''' <param name="vcard">Contact Item to retrieve the Sensitivity value</param>
    ''' <returns>Text value of the Sensitivity value</returns>
    ''' -----------------------------------------------------------------
    Public Shared Function GetSensitivity(ByVal vcard As Outlook.ContactItem) As String
        Dim res As String = String.Empty

        ' A sensitivity value not listed here returns an empty string.
        Select Case vcard.Sensitivity
            Case Outlook.OlSensitivity.olConfidential
                res = "Confidential"
            Case Outlook.OlSensitivity.olNormal
                res = "Normal"
            Case Outlook.OlSensitivity.olPersonal
                res = "Personal"
            Case Outlook.OlSensitivity.olPrivate
                res = "Private"
        End Select
        vcard = Nothing
        Return res
    End Function

    ''' -----------------------------------------------------------------
    ''' <summary>
    '''   Get the gender codification
    ''' </summary>
    ''' <param name="sex">Flag that is going to be translated</param>
    ''' <returns>OlGender Codification</returns>
    ''' -----------------------------------------------------------------
    Public Shared Function GetGender(ByVal sex As String) As Outlook.OlGender
        Dim res As Outlook.OlGender = Outlook.OlGender.olUnspecified
        Select Case sex
            Case "F"
                res = Outlook.OlGender.olFemale
            Case "M"
                res = Outlook.OlGender.olMale
        End Select
        Return res
    End Function

    ''' -----------------------------------------------------------------
    ''' <summary>
    '''   Get the OlGender in text.
    ''' </summary>
    ''' <param name="vcard">Cleaning Input Public Sub contact Information</param>
    ''' <returns>Text value of gender value.</returns>
    ''' -----------------------------------------------------------------
    Public Shared Function GetGender(ByVal vcard As Outlook.ContactItem) As String
        ' Nothing and olUnspecified both give "N/A".
        Dim res As String = "N/A"
        If (IsNothing(vcard)) Then
            Return res
        End If
        Select Case vcard.Gender
            Case Outlook.OlGender.olFemale
                res = "F"
            Case Outlook.OlGender.olMale
                res = "M"
            Case Outlook.OlGender.olUnspecified
                '
        End Select
        vcard = Nothing
        Return res
    End Function

    ''' -----------------------------------------------------------------
    ''' <summary>
    '''   Obtain the address of the 
    ''' </summary>
    ''' <param name="vcard">Contact Input Public Sub contact Information</param>
    ''' <param name="type"></param>
    ''' <returns>The contact that is selected by the user to be 
    '''   delivered...
    ''' </returns>
    ''' <remarks>If type is set to Not passed then the selected mailing
    '''   address is used, if value is provided then that selected address
    '''   is going to be retrieved...
    ''' </remarks>
    ''' -----------------------------------------------------------------
    Public Shared Function GetContactAddress(ByVal vcard As Outlook.ContactItem, _
                                    ByVal type As Outlook.OlMailingAddress) As String
        'Initialize
        Dim addresse As String = String.Empty


        'Check type to be returned
        If type = Outlook.OlMailingAddress.olNone AndAlso Not IsNothing(vcard) Then
            ' olNone means the contact's selected mailing address is used. If that is also olNone,
            ' an empty string is returned.
            type = vcard.SelectedMailingAddress
        End If


        If Not IsNothing(vcard) Then
            Select Case type
                Case Outlook.OlMailingAddress.olNone
                Case Outlook.OlMailingAddress.olBusiness
                    addresse = vcard.BusinessAddress
                Case Outlook.OlMailingAddress.olHome
                    addresse = vcard.HomeAddress
                Case Outlook.OlMailingAddress.olOther
                    addresse = vcard.OtherAddress
            End Select
        End If
        ' vcard is passed ByVal, so clearing it leaves the caller's reference unchanged.
        vcard = Nothing

        Return addresse
    End Function

    ''' -----------------------------------------------------------------
    ''' <summary>
    '''   Obtain the address of the
    ''' </summary>
    ''' <returns>The contact that is selected by the user to be 
    ''' delivered...
    ''' </returns>
    ''' <remarks>If type is set to Not passed then the selected mailing
    ''' address is used, if value is provided then that selected address
    ''' is going to be retrieved...
    ''' </remarks>
    ''' -----------------------------------------------------------------
    Public Function GetContactAddress() As String

        If (IsNothing(contact)) Then
            Return String.Empty
        End If

        'Initialize
        Dim addresse As String = String.Empty


        'Check type to be returned
        Dim type As Outlook.OlMailingAddress = contact.SelectedMailingAddress


        If Not IsNothing(contact) Then
            Select Case type
                Case Outlook.OlMailingAddress.olNone
                    ' Unlike the Shared overload, olNone here falls back to MailingAddress instead
                    ' of returning empty.
                    addresse = contact.MailingAddress
                Case Outlook.OlMailingAddress.olBusiness
                    addresse = contact.BusinessAddress
                Case Outlook.OlMailingAddress.olHome
                    addresse = contact.HomeAddress
                Case Outlook.OlMailingAddress.olOther
                    addresse = contact.OtherAddress
            End Select
        End If


        Return addresse
    End Function

    ''' <summary>
    ''' Checks if a contact HasValid Email Address
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ValidateEmailAddressField() As Boolean
        Dim result As Boolean = True
        Dim tmpEmail As String = String.Empty
        ' Get the recipient's email address.
        Dim validEmail As String = String.Empty
        Dim address As New System.Collections.ArrayList

        ' A saved item is read through Redemption to get SMTP addresses. An unsaved item is read
        ' from the Outlook properties, so edits not yet saved are checked too.
        If contact.Saved Then
            address.Add(ModRedemption.GetSmtpEmailAddress(contact, "Email1Address"))
            address.Add(ModRedemption.GetSmtpEmailAddress(contact, "Email2Address"))
            address.Add(ModRedemption.GetSmtpEmailAddress(contact, "Email3Address"))
        Else
            address.Add(contact.Email1Address)
            address.Add(contact.Email2Address)
            address.Add(contact.Email3Address)
        End If

        ' An entry counts only if "@" appears after the first character. For example, "a@b" passes
        ' and "@b" does not. One valid entry out of three is enough to return True.
        For Each tmpEmail In address
            ' If the email address is valid
            ' add it to the list of addresses
            If tmpEmail IsNot Nothing AndAlso tmpEmail.IndexOf("@") > 0 Then
                If validEmail = String.Empty Then
                    validEmail = tmpEmail
                Else
                    validEmail &= "," + tmpEmail
                End If
            End If
        Next

        If String.IsNullOrEmpty(validEmail) Then
            Return Not result
        End If

        Return result
    End Function
End Class
