' Wraps Redemption COM objects, created late-bound from "gm." ProgIDs, to read and write MAPI
' properties on Outlook items. GetConfig and SetConfig keep string settings on a hidden item in
' the default Inbox whose subject is appGuid & name, so a value that SetConfig writes is found
' again by GetConfig under the same pair. The other routines wrap a passed Outlook item in a
' Redemption object, resolve a named or fixed property tag, and read or write that property. Most
' routines use On Error Resume Next, so a failure gives an empty or Nothing result instead of an
' exception; SetCustomProperty and GetCustomProperty let errors reach the caller.
Option Strict Off
Option Explicit On
Imports Interop
Imports Redemption
Imports System.Runtime.InteropServices
Module ModRedemption

    ''' <summary>
    ''' Late-bound COM creation by ProgID. It has no error handling, so an unregistered ProgID
    ''' raises in the caller, where On Error Resume Next may swallow it.
    ''' </summary>
    Friend Function CreateRedemptionInst(ByVal progId As String) As Object
        Return CreateObject(progId)
    End Function

    Friend Function GetConfig(ByVal outlookApp As Outlook.Application, ByVal appGuid As String, ByVal name As String) As String
        On Error Resume Next

        Dim value As String = String.Empty
        Dim outlookFolder = outlookApp.Session.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderInbox)
        Dim folder As Redemption.MAPIFolder = CreateRedemptionInst("gm.GMMapiFolder")
        folder.Item = outlookFolder
        ' The lookup key is the subject that SetConfig gives the hidden item. If no item has that
        ' subject, the later steps fail silently and String.Empty is returned.
        Dim drfitItem = folder.HiddenItems.Item(appGuid & name)
        Dim tag As Integer = drfitItem.GetIDsFromNames(appGuid, name)
        ' MAPI tags keep the type in the low 16 bits. Adding &H1E (30, the same as PT_STRING8)
        ' assumes those bits are zero and makes a string tag, so &H80010000 becomes &H8001001E.
        tag = tag + &H1E
        value = drfitItem.Fields(tag)

        drfitItem = Nothing
        folder = Nothing
        outlookFolder = Nothing

        Return value
    End Function


    ''' <summary>
    ''' Creates the hidden item on first use and overwrites the value on later calls with the same
    ''' appGuid and name.
    ''' </summary>
    Friend Sub SetConfig(ByVal outlookApp As Outlook.Application, ByVal appGuid As String, ByVal name As String, ByVal value As String)
        On Error Resume Next

        Dim outlookFolder = outlookApp.Session.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderInbox)
        Dim folder As Redemption.MAPIFolder = CreateRedemptionInst("gm.GMMapiFolder")
        folder.Item = outlookFolder
        Dim drfitItem = folder.HiddenItems.Item(appGuid & name)

        If IsNothing(drfitItem) Then
            ' The new item gets a message class built from the product name. Its subject is set
            ' below so that later lookups find it.
            drfitItem = folder.HiddenItems.Add("IPM.Note." & My.Application.Info.ProductName)
        End If
        Dim tag As Integer = drfitItem.GetIDsFromNames(appGuid, name)
        tag = tag + &H1E

        ' Without this subject, the next call would not find the item and would add a duplicate.
        drfitItem.Subject = appGuid & name
        drfitItem.Fields(tag) = value
        drfitItem.Save()


        drfitItem = Nothing
        folder = Nothing
        outlookFolder = Nothing
    End Sub

    Public Sub SetCustomProperty(ByVal appGuid As String, ByVal item As Object, ByVal name As String, ByVal value As String)
        Dim utils As Redemption.MAPIUtils = CreateRedemptionInst("gm.GMMAPIUtils")
        ' The name is resolved against the item's own MAPI object, with appGuid as the property
        ' set.
        Dim tag As Integer = utils.GetIDsFromNames(item.MAPIOBJECT, appGuid, name, True)
        ' Same type arithmetic as in GetConfig, written with the enum instead of &H1E.
        tag = tag + PropType.PT_STRING8

        utils.HrSetOneProp(item.MAPIOBJECT, tag, value, True)
        ' Cleanup runs only on success. An exception earlier skips it because this routine has no
        ' error handler.
        utils.Cleanup()

        utils = Nothing

    End Sub

    Public Function GetCustomProperty(ByVal appGuid As String, ByVal item As Object, ByVal name As String) As String
        Dim value As String

        Dim utils As Redemption.MAPIUtils = CreateRedemptionInst("gm.GMMAPIUtils")
        Dim tag As Integer = utils.GetIDsFromNames(item.MAPIOBJECT, appGuid, name, True)
        tag = tag + PropType.PT_STRING8

        value = utils.HrGetOneProp(item.MAPIOBJECT, tag)
        utils.Cleanup()

        utils = Nothing
        Return value
    End Function

    Public Function GetDisplayName(ByVal contact As Outlook.ContactItem, ByVal propertyName As String) As String
        On Error Resume Next

        Dim displayName As String
        Dim contactSafe As Redemption.SafeContactItem = CreateRedemptionInst("gm.GMContactItem")
        contactSafe.Item = contact

        Dim tag As Integer
        Dim propertyId As Integer
        ' With Option Strict Off, the hex string converts to an Integer, so "&H8084" becomes
        ' 32900. Any other propertyName leaves tag at 0.
        Select Case propertyName
            Case "Email1DisplayName"
                propertyId = "&H8084"
                tag = contactSafe.GetIDsFromNames(OutlookHandle.MapiId.IPM_CONTACT_GUID, propertyId)
            Case "Email2DisplayName"
                propertyId = "&H8094"
                tag = contactSafe.GetIDsFromNames(OutlookHandle.MapiId.IPM_CONTACT_GUID, propertyId)
            Case "Email3DisplayName"
                propertyId = "&H80A4"
                tag = contactSafe.GetIDsFromNames(OutlookHandle.MapiId.IPM_CONTACT_GUID, propertyId)
        End Select

        ' If tag is still 0 or the read fails, the error is skipped and displayName stays Nothing.
        displayName = contactSafe.Fields(tag)

        contactSafe = Nothing
        Return displayName
    End Function

    ''' <summary>
    ''' Reads the contact's RTF body through the Redemption wrapper. Any failure returns Nothing.
    ''' </summary>
    Public Function GetRTFBodyProperty(ByVal contact As Outlook.ContactItem) As String
        On Error Resume Next

        Dim content As String
        Dim contactSafe As Redemption.SafeContactItem = CreateRedemptionInst("gm.GMContactItem")
        contactSafe.Item = contact

        content = contactSafe.RTFBody

        contactSafe = Nothing
        Return content
    End Function

    Public Sub SetRTFBodyProperty(ByVal contact As Outlook.ContactItem, ByVal content As String)
        On Error Resume Next

        Dim contactSafe As Redemption.SafeContactItem = CreateRedemptionInst("gm.GMContactItem")
        contactSafe.Item = contact
        contactSafe.RTFBody = content

        contactSafe = Nothing
    End Sub

    ''' <summary>
    ''' When storeId is omitted, the item is resolved from its entry ID alone; otherwise the store
    ''' is given too.
    ''' </summary>
    Public Sub PermanentlyDelete(ByVal entryId As String, Optional ByVal storeId As String = Nothing)
        On Error Resume Next

        Dim utils As Redemption.MAPIUtils = CreateRedemptionInst("gm.GMMAPIUtils")
        Dim itemSafe As Redemption.MessageItem
        If IsNothing(storeId) Then
            itemSafe = utils.GetItemFromID(entryId)
        Else
            itemSafe = utils.GetItemFromID(entryId, storeId)
        End If

        ' If the lookup failed, itemSafe is Nothing and this call's error is skipped, so a bad ID
        ' deletes nothing and reports nothing.
        itemSafe.Delete()

        itemSafe = Nothing
        utils.Cleanup()
        utils = Nothing
    End Sub

    ''' <summary>
    ''' Only the first recipient is read; collections here are 1-based. With no recipients, the
    ''' result is an empty string and type and senderName keep the caller's values.
    ''' </summary>
    Public Function GetReceipientSmtpEmailAddress(ByVal mail As Outlook.MailItem, ByRef type As String, ByRef senderName As String) As String
        On Error Resume Next

        Dim emailAddress As String = String.Empty
        Dim mailItem As Redemption.SafeMailItem = CreateRedemptionInst("gm.GMMailItem")
        Dim rec As Redemption.SafeRecipient
        mailItem.Item = mail
        If mailItem.Recipients.Count > 0 Then
            rec = mailItem.Recipients(1)
            type = rec.AddressEntry.Type
            ' senderName receives the recipient's display name, not the mail's sender.
            senderName = rec.AddressEntry.Name
            ' For "EX" entries, Address is not a plain internet address, so the string property
            ' PR_EMAIL (&H39FE001E) is read instead.
            If type = "EX" Then 'exchange bug workaround
                ' Unlike the rest of the module, this calls CreateObject directly rather than
                ' CreateRedemptionInst.
                Dim utils As Redemption.MAPIUtils = CreateObject("gm.GMMAPIUtils")
                emailAddress = utils.HrGetOneProp(rec.AddressEntry.MAPIOBJECT, OutlookHandle.MapiId.MAPIProp.PR_EMAIL)
                utils.Cleanup()
                utils = Nothing
            Else
                emailAddress = rec.Address
            End If
        End If

        mailItem = Nothing
        rec = Nothing
        Return emailAddress
    End Function

    Public Function GetSmtpEmailAddress(ByVal mail As Outlook.MailItem, ByRef type As String, ByRef senderName As String) As String
        On Error Resume Next

        Dim sender As Redemption.AddressEntry
        Dim emailAddress As String = String.Empty
        Dim mailItem As Redemption.SafeMailItem = CreateRedemptionInst("gm.GMMailItem")
        mailItem.Item = mail
        ' The sender's address type selects the branch. Types other than "SMTP" and "EX" fall
        ' through and return an empty string.
        type = mailItem.Fields(OutlookHandle.MapiId.MAPIProp.PR_SENDER_ADDRTYPE)
        senderName = mailItem.SenderName
        Select Case type
            Case "SMTP"
                emailAddress = mailItem.SenderEmailAddress
            Case "EX"
                sender = mailItem.Sender
                ' For "EX" senders, PR_EMAIL is read from the sender's address entry, as in the
                ' recipient case.
                emailAddress = sender.Fields(OutlookHandle.MapiId.MAPIProp.PR_EMAIL)
        End Select

        sender = Nothing
        mailItem = Nothing

        Return emailAddress
    End Function

    ''' <summary>
    ''' This overload reads a contact's email slot. For "EX" entries it reads a named property by
    ''' ID; otherwise it reads the plain address field. An unknown propertyName returns an empty
    ''' string.
    ''' </summary>
    Public Function GetSmtpEmailAddress(ByVal contact As Outlook.ContactItem, ByVal propertyName As String) As String
        On Error Resume Next

        Dim emailAddress As String = String.Empty
        Dim contactSafe As Redemption.SafeContactItem = CreateRedemptionInst("gm.GMContactItem")
        contactSafe.Item = contact

        Select Case propertyName
            Case "Email1Address"
                If contactSafe.Email1AddressType = "EX" Then
                    Dim tag As Integer
                    ' CInt parses the hex string, giving 32900, which then widens to Long.
                    Dim propertyId As Long = CInt("&H8084")
                    tag = contactSafe.GetIDsFromNames(OutlookHandle.MapiId.IPM_CONTACT_GUID, propertyId)

                    emailAddress = contactSafe.Fields(tag)
                Else
                    emailAddress = contactSafe.Email1Address
                End If
            Case "Email2Address"
                If contactSafe.Email2AddressType = "EX" Then
                    Dim tag As Integer
                    Dim propertyId As Long = CInt("&H8094")
                    tag = contactSafe.GetIDsFromNames(OutlookHandle.MapiId.IPM_CONTACT_GUID, propertyId)

                    emailAddress = contactSafe.Fields(tag)
                Else
                    emailAddress = contactSafe.Email2Address
                End If
            Case "Email3Address"
                If contactSafe.Email3AddressType = "EX" Then
                    Dim tag As Integer
                    Dim propertyId As Long = CInt("&H80A4")
                    tag = contactSafe.GetIDsFromNames(OutlookHandle.MapiId.IPM_CONTACT_GUID, propertyId)

                    emailAddress = contactSafe.Fields(tag)
                Else
                    emailAddress = contactSafe.Email3Address
                End If
        End Select

        contactSafe = Nothing
        Return emailAddress
    End Function


    ''' <summary>
    ''' MAPI property type codes. They are added to a tag's ID part to form full property tags, as
    ''' SetCustomProperty and GetCustomProperty do with PT_STRING8.
    ''' </summary>
    Friend Enum PropType
        PT_UNSPECIFIED = 0
        PT_NULL = 1
        PT_SHORT = 2
        PT_LONG = 3
        PT_FLOAT = 4
        PT_DOUBLE = 5
        PT_CURRENCY = 6
        PT_APPTIME = 7
        PT_ERROR = 10
        PT_BOOLEAN = 11
        PT_OBJECT = 13
        PT_LONGLONG = 20
        PT_STRING8 = 30
        PT_UNICODE = 31
        PT_SYSTIME = 64
        PT_CLSID = 72
        PT_BINARY = 258
    End Enum

End Module
