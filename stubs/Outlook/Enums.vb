' Stand-in for the Outlook object model's enumerations (Interop.Outlook), values as in Outlook.
Namespace Interop.Outlook
    ''' <summary>
    ''' These enums hold only some of Outlook's members; Outlook also has olPromptForSave and
    ''' olFolderCalendar, for instance. The values given are Outlook's own.
    ''' </summary>
    Public Enum OlDefaultFolders
        olFolderDeletedItems = 3
        olFolderOutbox = 4
        olFolderSentMail = 5
        olFolderInbox = 6
        olFolderContacts = 10
        olFolderDrafts = 16
    End Enum
    Public Enum OlItemType
        olMailItem = 0
        olAppointmentItem = 1
        olContactItem = 2
        olTaskItem = 3
        olJournalItem = 4
        olNoteItem = 5
        olPostItem = 6
        olDistributionListItem = 7
    End Enum
    Public Enum OlMailingAddress
        olNone = 0
        olHome = 1
        olBusiness = 2
        olOther = 3
    End Enum
    Public Enum OlUserPropertyType
        olOutlookInternal = 0
        olText = 1
        olNumber = 3
        olDateTime = 5
        olYesNo = 6
        olInteger = 20
    End Enum
    Public Enum OlImportance
        olImportanceLow = 0
        olImportanceNormal = 1
        olImportanceHigh = 2
    End Enum
    Public Enum OlSensitivity
        olNormal = 0
        olPersonal = 1
        olPrivate = 2
        olConfidential = 3
    End Enum
    Public Enum OlGender
        olUnspecified = 0
        olFemale = 1
        olMale = 2
    End Enum
    Public Enum OlInspectorClose
        olSave = 0
        olDiscard = 1
    End Enum
End Namespace
