' Shared helpers over the Outlook object model: finding the root folder above the Inbox, building
' a backslash path by climbing Parent links, mapping message class strings to OlItemType values
' and back, and resolving a path to a folder's EntryID and StoreID by walking down from the
' session's top-level folders. The methods share no state, and GetFolderEntryId creates its own
' Outlook.Application on each call. A leading separator, as in the paths GetFullPath builds, is
' dropped when GetFolderEntryId splits a path.
Imports Interop

Public Class OutlookCommon

#Region "Outlook Method"
    Public Shared Function GetPersonalFolder(ByVal oApp As Outlook.Application) As Outlook.MAPIFolder
        Dim oInbox As Outlook.MAPIFolder = oApp.Session.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderInbox)
        ' The root is taken to be the default Inbox's parent, so the result depends on where that
        ' Inbox sits in its store.
        GetPersonalFolder = CType(oInbox.Parent, Outlook.MAPIFolder)
        oInbox = Nothing
    End Function

    Public Shared Function GetFullPath(ByVal oFolder As Outlook.MAPIFolder) As String
        ' Resume Next turns the first failing Parent access into the loop's exit condition, so the
        ' walk stops at the top of the hierarchy instead of throwing.
        On Error Resume Next
        Dim sFullPath As String = "\" & oFolder.Name
        Dim oFrom As Outlook.MAPIFolder = oFolder

        Dim oTo As Outlook.MAPIFolder
        Do While Err.Number = 0
            oTo = oFrom.Parent
            If Err.Number <> 0 Then Exit Do
            ' Each level is prepended: a folder "Inbox" under "Mailbox" whose next Parent access
            ' fails gives "\Mailbox\Inbox".
            sFullPath = "\" & oTo.Name & sFullPath
            oFrom = oTo
        Loop
        GetFullPath = sFullPath
        oFrom = Nothing
        oTo = Nothing
    End Function

    Public Shared Function GetMessageType(ByVal oMessageClass As String) As Outlook.OlItemType
        ' The class must equal one of the listed strings exactly, so a derived class such as
        ' "IPM.Note.X" gives -1, which is not an OlItemType member.
        Select Case oMessageClass
            Case "IPM.Appointment"
                GetMessageType = Outlook.OlItemType.olAppointmentItem
            Case "IPM.Contact"
                GetMessageType = Outlook.OlItemType.olContactItem
            Case "IPM.DistList"
                GetMessageType = Outlook.OlItemType.olDistributionListItem
            Case "IPM.Activity"
                GetMessageType = Outlook.OlItemType.olJournalItem
            Case "IPM.Note"
                GetMessageType = Outlook.OlItemType.olMailItem
            Case "IPM.StickyNote"
                GetMessageType = Outlook.OlItemType.olNoteItem
            Case "IPM.Post"
                GetMessageType = Outlook.OlItemType.olPostItem
            Case "IPM.Task"
                GetMessageType = Outlook.OlItemType.olTaskItem
            Case Else
                GetMessageType = -1
        End Select
    End Function

    ''' <summary>
    ''' Inverse of GetMessageType for the same eight types; any other value gives "Unknown".
    ''' </summary>
    Public Shared Function GetMessageClass(ByVal oType As Outlook.OlItemType) As String

        Select Case oType
            Case Outlook.OlItemType.olAppointmentItem
                GetMessageClass = "IPM.Appointment"
            Case Outlook.OlItemType.olContactItem
                GetMessageClass = "IPM.Contact"
            Case Outlook.OlItemType.olDistributionListItem
                GetMessageClass = "IPM.DistList"
            Case Outlook.OlItemType.olJournalItem
                GetMessageClass = "IPM.Activity"
            Case Outlook.OlItemType.olMailItem
                GetMessageClass = "IPM.Note"
            Case Outlook.OlItemType.olNoteItem
                GetMessageClass = "IPM.StickyNote"
            Case Outlook.OlItemType.olPostItem
                GetMessageClass = "IPM.Post"
            Case Outlook.OlItemType.olTaskItem
                GetMessageClass = "IPM.Task"
            Case Else
                GetMessageClass = "Unknown"
        End Select

    End Function
    Public Shared Sub GetFolderEntryId(ByVal fullpath As String, ByRef folderEntryId As String, ByRef folderStoreId As String)
        ' Counts matched path segments and indexes the segment sought at the current level.
        Dim i As Integer
        Dim oApp As New Outlook.Application
        Dim oFolderName As String
        Dim coll As Outlook.Folders = oApp.Session.Folders
        Dim oFolder As Outlook.MAPIFolder
        Dim separator As String = "/\"
        ' Both "/" and "\" split segments, so "Mailbox\Inbox" and "Mailbox/Inbox" give the same
        ' result; a leading separator, as GetFullPath gives, makes no empty segment.
        Dim thePath As String() = fullpath.Split(separator.ToCharArray, StringSplitOptions.RemoveEmptyEntries)
        oFolderName = String.Empty

        ' Continue While restarts the For Each over the matched folder's children. Example:
        ' "\Mailbox\Inbox" splits to ["Mailbox","Inbox"]; "Mailbox" matches at the top level, i
        ' becomes 1, the search descends, "Inbox" matches, and i becomes 2, which equals the
        ' length.
        While (True)
            For Each oFolder In coll
                If i < thePath.Length Then
                    oFolderName = thePath(i)
                End If

                If oFolder.Name = oFolderName Then

                    i = i + 1

                    ' A match on the last segment ends the search; that folder's EntryID and
                    ' StoreID go to the ByRef outputs.
                    If i = thePath.Length Then
                        folderEntryId = oFolder.EntryID
                        folderStoreId = oFolder.StoreID
                        Exit While
                    ElseIf oFolder.Folders.Count > 0 Then
                        coll = Nothing
                        coll = oFolder.Folders
                        Continue While
                    Else
                        ' Reached when a folder matches but has no subfolders while segments
                        ' remain; both ByRef outputs are then left as passed in.
                        Exit While ' Not Found, no level left for the next segment
                    End If
                End If

                oFolder = Nothing
            Next
            Exit While ' Not Found, no more to do
        End While
        coll = Nothing
        oApp = Nothing
    End Sub
#End Region

End Class
