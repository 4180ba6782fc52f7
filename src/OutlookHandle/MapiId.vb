''' <summary>
''' Collects MAPI property identifiers as hexadecimal strings and an Integer enum of property tags,
''' and turns them into the schema URIs used to address properties. The string constants and the
''' shared GUID fields are fed together into E2K or E2K_Custom, which join a property-set GUID and
''' an id into a mapi/id or mapi/string URI. The enum overload of E2K instead maps a small fixed set
''' of tags to httpmail names or mapi/proptag URIs. ContactAttr is a plain serializable holder of
''' contact strings whose field names mirror the constants. The class keeps no instance state, but
''' the GUID strings are shared and assignable, so changing one affects every URI built from it
''' afterwards.
''' </summary>
Public Class MapiId
    ''' <summary>
    ''' The eight-digit constants already carry a four-digit suffix after the id. Parsed as hex,
    ''' each of them is above &amp;H8FFF, so E2K passes them through unchanged.
    ''' </summary>
    Public Const CreationTime As String = "30070040"
    Public Const Size As String = "0E080003"

    Public Const Sensitivity As String = "00360003"
    Public Const MessageClass As String = "001A001F"
    Public Const Importance As String = "00170003"
    Public Const EntryId As String = "0FFF0102"
    Public Const Body As String = "1000001F"
    Public Const FullName As String = "3001001F"
    Public Const JobTitle As String = "3A17001F"
    Public Const CompanyName As String = "3A16001F"
    Public Const Title As String = "3A45001E"
    Public Const LastName As String = "3A11001E"
    Public Const MiddleName As String = "3A44001F"
    Public Const FirstName As String = "3A06001F"
    Public Const Suffix As String = "3A05001E"
    Public Const BusinessHomePage As String = "3A51001F"
    Public Const PersonalHomePage As String = "3A50001F"
    Public Const FTPSite As String = "3A4C001E"
    Public Const Initials As String = "3A0A001E"
    Public Const AssistantTelephoneNumber As String = "3A2E001F"
    Public Const BusinessTelephoneNumber As String = "3A08001F"
    Public Const Business2TelephoneNumber As String = "3A1B001F"
    Public Const BusinessFaxNumber As String = "3A24001F"
    Public Const CallbackTelephoneNumber As String = "3A02001F"
    Public Const CarTelephoneNumber As String = "3A1E001F"
    Public Const CompanyMainTelephoneNumber As String = "3A57001F"
    Public Const HomeTelephoneNumber As String = "3A09001F"
    Public Const Home2TelephoneNumber As String = "3A2F001F"
    Public Const HomeFaxNumber As String = "3A25001F"
    Public Const ISDNNumber As String = "3A2D001F"
    Public Const MobileTelephoneNumber As String = "3A1C001F"
    Public Const OtherTelephoneNumber As String = "3A1F001F"
    Public Const OtherFaxNumber As String = "3A23001F"
    Public Const PagerNumber As String = "3A21001F"
    Public Const PrimaryTelephoneNumber As String = "3A1A001F"
    Public Const RadioTelephoneNumber As String = "3A1D001F"
    Public Const TelexNumber As String = "3A2C001F"
    Public Const TTYTDDTelephoneNumber As String = "3A4B001F"
    Public Const MailingAddress As String = "3A15001F"
    Public Const MailingAddressCity As String = "3A27001F"
    Public Const MailingAddressCountry As String = "3A26001E"
    Public Const MailingAddressPostalCode As String = "3A2A001E"
    Public Const MailingAddressPostOfficeBox As String = "3A2B001E"
    Public Const MailingAddressState As String = "3A28001E"
    Public Const MailingAddressStreet As String = "3A29001F"
    Public Const HomeAddressCity As String = "3A59001E"
    Public Const HomeAddressStreet As String = "3A5D001E"
    Public Const HomeAddressState As String = "3A5C001E"
    Public Const HomeAddressCountry As String = "3A5A001E"
    Public Const HomeAddressPostOfficeBox As String = "3A5E001E"
    Public Const HomeAddressPostalCode As String = "3A5B001E"
    Public Const OtherAddressCity As String = "3A5F001E"
    Public Const OtherAddressStreet As String = "3A63001E"
    Public Const OtherAddressState As String = "3A62001E"
    Public Const OtherAddressCountry As String = "3A60001E"
    Public Const OtherAddressPostalCode As String = "3A61001E"
    Public Const OtherAddressPostOfficeBox As String = "3A64001E"
    Public Const Department As String = "3A18001F"
    Public Const ManagerName As String = "3A4E001F"
    Public Const Location As String = "3A0D001F"
    Public Const AssistantName As String = "3A30001F"
    Public Const Profession As String = "3A46001F"
    Public Const NickName As String = "3A4F001F"
    Public Const Birthday As String = "3A420040"
    Public Const SpouseName As String = "3A48001F"
    Public Const Anniversary As String = "3A410040"
    Public Const Account As String = "3A00001E"
    Public Const ComputerNetworkName As String = "3A49001E"
    ''' <summary>
    ''' Children and Gender end in suffixes not used by the other constants. E2K never inspects the
    ''' suffix, so both are emitted exactly as written.
    ''' </summary>
    Public Const Children As String = "3A58101E"
    Public Const CustomerID As String = "3A4A001E"
    Public Const Gender As String = "3A4D0002"
    Public Const GovernmentIDNumber As String = "3A07001E"
    Public Const Hobby As String = "3A43001E"
    Public Const Language As String = "3A0C001E"
    Public Const OfficeLocation As String = "3A19001E"
    Public Const OrganizationalIDNumber As String = "3A10001E"
    Public Const ReferredBy As String = "3A47001E"
    ''' <summary>
    ''' Webpage and the block from FileAs onward are bare four-digit ids. Each one parses below
    ''' &amp;H8FFF, so E2K appends "001F" to it before building the URI.
    ''' </summary>
    Public Const Webpage As String = "802B"

    Public Const FileAs As String = "8005"
    Public Const CompanyAndFullName As String = "8018"
    Public Const CompanyLastFirstNoSpace As String = "8032"
    Public Const CompanyLastFirstSpaceOnly As String = "8033"
    Public Const FullNameAndCompany As String = "8019"
    Public Const LastFirstAndSuffix As String = "8036"
    Public Const LastFirstNoSpace As String = "8030"
    Public Const LastFirstNoSpaceCompany As String = "8034"
    Public Const LastFirstSpaceOnly As String = "8031"
    Public Const LastFirstSpaceOnlyCompany As String = "8035"
    Public Const LastNameandFirstName As String = "8017"
    Public Const EMail1DisplayName As String = "8084"
    Public Const EMail1Address As String = "8083"
    Public Const EMail1AddressType As String = "8082"
    Public Const EMail1EntryID As String = "8085"
    Public Const EMail2DisplayName As String = "8094"
    Public Const EMail2Address As String = "8093"
    Public Const EMail2AddressType As String = "8092"
    Public Const EMail2EntryID As String = "8095"
    Public Const EMail3DisplayName As String = "80A4"
    Public Const EMail3Address As String = "80A3"
    Public Const EMail3AddressType As String = "80A2"
    Public Const EMail3EntryID As String = "80A5"
    Public Const IMAddress As String = "8062"
    Public Const SelectedMailingAddress As String = "8022"
    Public Const HomeAddress As String = "801A"
    Public Const BusinessAddress As String = "801B"
    Public Const OtherAddress As String = "801C"
    Public Const BusinessAddressCity As String = "8046"
    Public Const BusinessAddressStreet As String = "8045"
    Public Const BusinessAddressState As String = "8047"
    Public Const BusinessAddressCountry As String = "8049"
    Public Const BusinessAddressPostalCode As String = "8048"
    Public Const BusinessAddressPostOfficeBox As String = "804A"
    Public Const BillingInformation As String = "8535"
    Public Const N_A As String = "8502"
    Public Const InternetFreeBusyAddress As String = "80D8"
    Public Const Mileage As String = "8534"
    Public Const UserField1 As String = "804F"
    Public Const UserField2 As String = "8050"
    Public Const UserField3 As String = "8051"
    Public Const UserField4 As String = "8052"
    Public Const YomiCompanyName As String = "802E"
    Public Const YomiFirstName As String = "802C"
    Public Const YomiLastName As String = "802D"


    ''' <summary>
    ''' Each GUID string includes its braces and is inserted verbatim as the middle segment of the
    ''' URI. Because these are Shared fields rather than Const, they can be reassigned at run time,
    ''' and passing one ByRef to E2K passes the field itself.
    ''' </summary>
    Public Shared IPM_CONTACT_GUID As String = "{00062004-0000-0000-C000-000000000046}"
    Public Shared IPM_JOURNAL_GUID As String = "{0006200A-0000-0000-C000-000000000046}"
    Public Shared IPM_STICKYNOTE_GUID As String = "{0006200E-0000-0000-C000-000000000046}"
    Public Shared IPM_APPOINTMENT_GUID As String = "{00062002-0000-0000-C000-000000000046}"
    Public Shared IPM_TASK_GUID As String = "{00062003-0000-0000-C000-000000000046}"
    Public Shared IPM_COMMON_GUID As String = "{00062008-0000-0000-C000-000000000046}"

    ''' <summary>
    ''' Builds a mapi/id URI from a property-set GUID and a hex id. The id is parsed with CInt on
    ''' "&amp;H" plus the text, so a field that is not valid hex throws instead of returning. An id
    ''' below &amp;H8FFF counts as bare and gets "001F" appended. For example, "8005" parses to
    ''' 32773, which is below 36863, so it becomes "8005001F". By contrast, "3001001F" parses to
    ''' 805371935 and is left alone. Because field is ByRef, a variable passed in is itself
    ''' rewritten to the suffixed text, while a constant argument stays unchanged.
    ''' </summary>
    Public Shared Function E2K(ByRef guid As String, ByRef field As String) As String
        Dim num As Integer
        num = CInt("&H" & field)
        ' The comparison is strict, so a value of exactly &H8FFF would get no suffix. No constant
        ' in this class has that value.
        If num < &H8FFF Then
            field = field & "001F"
        End If
        ' The three segments are joined with slashes and no escaping, so guid and field must
        ' already be usable inside a URI.
        Return String.Format("{0}/{1}/{2}", "http://schemas.microsoft.com/mapi/id", guid, field)
    End Function


    ''' <summary>
    ''' Builds the mapi/string URI form. Unlike E2K, the field is used verbatim with no hex parsing
    ''' or suffix, so any name text is accepted and neither ByRef argument is modified.
    ''' </summary>
    Public Shared Function E2K_Custom(ByRef guid As String, ByRef field As String) As String
        Return String.Format("{0}/{1}/{2}", "http://schemas.microsoft.com/mapi/string", guid, field)
    End Function

    ''' <summary>
    ''' Maps a MAPIProp tag to the name used to address it. Sender, recipient-display and
    ''' display-list tags go to fixed urn:schemas:httpmail names. PR_MESSAGE_RECIP_ME,
    ''' PR_DISPLAY_NAME and PR_MESSAGE_CLASS go to a mapi/proptag URI built from their numeric
    ''' value. Every other tag yields an empty string, which callers have to check for before using
    ''' the result.
    ''' </summary>
    Public Shared Function E2K(proptag As MAPIProp) As String
        Dim result As String
        Select Case proptag
            Case MAPIProp.PR_SENT_REPRESENTING_NAME
                result = String.Format("urn:schemas:httpmail:{0}", "sendername")
            Case MAPIProp.PR_SENT_REPRESENTING_EMAIL_ADDRESS
                result = String.Format("urn:schemas:httpmail:{0}", "senderemail")
            Case MAPIProp.PR_SENDER_NAME
                result = String.Format("urn:schemas:httpmail:{0}", "fromname")
            Case MAPIProp.PR_SENDER_EMAIL_ADDRESS
                result = String.Format("urn:schemas:httpmail:{0}", "fromemail")
            Case MAPIProp.PR_MESSAGE_RECIP_ME
                ' The "X" format on an enum prints its underlying Integer in hex, padded to eight
                ' digits. This tag's value &H59000B therefore appears after "0x" as 0x0059000B.
                result = String.Format("http://schemas.microsoft.com/mapi/proptag/0x{0:X}", MAPIProp.PR_MESSAGE_RECIP_ME)
            Case MAPIProp.PR_DISPLAY_CC
                result = String.Format("urn:schemas:httpmail:{0}", "displaycc")
            Case MAPIProp.PR_DISPLAY_BCC
                result = String.Format("urn:schemas:httpmail:{0}", "displaybcc")
            Case MAPIProp.PR_DISPLAY_TO
                result = String.Format("urn:schemas:httpmail:{0}", "displayto")
            Case MAPIProp.PR_DISPLAY_NAME
                ' PR_DISPLAY_NAME (&H3001001E) needs no padding and produces a proptag URI ending
                ' in 0x3001001E.
                result = String.Format("http://schemas.microsoft.com/mapi/proptag/0x{0:X}", MAPIProp.PR_DISPLAY_NAME)
            Case MAPIProp.PR_MESSAGE_CLASS
                result = String.Format("http://schemas.microsoft.com/mapi/proptag/0x{0:X}", MAPIProp.PR_MESSAGE_CLASS)
            ' This branch covers PR_SUBJECT, PR_ENTRYID and the other enum members without a
            ' mapping here. The empty string is the only signal that no mapping exists.
            Case Else
                result = ""
        End Select
        Return result
    End Function

    ''' <summary>
    ''' A flat record of contact values, all held as strings, including dates such as Birthday and
    ''' Anniversary, so no type conversion happens in this class. Serializable lets .NET serializers
    ''' copy whole instances. The field names match the constants above, but nothing in the code
    ''' links a field to its constant.
    ''' </summary>
    <Serializable()> _
    Public Class ContactAttr
        Public Anniversary As String
        Public AssistantName As String
        Public AssistantTelephoneNumber As String
        Public Birthday As String
        Public Business2TelephoneNumber As String
        Public BusinessAddress As String
        Public BusinessAddressCity As String
        Public BusinessAddressCountry As String
        Public BusinessAddressPostalCode As String
        Public BusinessAddressPostOfficeBox As String
        Public BusinessAddressState As String
        Public BusinessAddressStreet As String
        Public BusinessFaxNumber As String
        Public BusinessHomePage As String
        Public BusinessTelephoneNumber As String
        Public CompanyAndFullName As String
        Public CompanyMainTelephoneNumber As String
        Public CompanyName As String
        Public ComputerNetworkName As String
        Public Department As String
        Public Email1Address As String
        Public Email1AddressType As String
        Public Email1DisplayName As String
        Public Email2Address As String
        Public Email2AddressType As String
        Public Email2DisplayName As String
        Public Email3Address As String
        Public Email3AddressType As String
        Public Email3DisplayName As String
        Public FirstName As String
        Public FileAs As String
        Public FTPSite As String
        Public FullName As String
        Public FullNameAndCompany As String
        Public GovernmentIDNumber As String
        Public Hobby As String
        Public Home2TelephoneNumber As String
        Public HomeAddress As String
        Public HomeAddressCity As String
        Public HomeAddressCountry As String
        Public HomeAddressPostalCode As String
        Public HomeAddressPostOfficeBox As String
        Public HomeAddressState As String
        Public HomeAddressStreet As String
        Public HomeFaxNumber As String
        Public HomeTelephoneNumber As String
        Public Initials As String
        Public ISDNNumber As String
        Public JobTitle As String
        Public Language As String
        Public LastName As String
        Public LastNameAndFirstName As String
        Public MailingAddress As String
        Public MailingAddressCity As String
        Public MailingAddressCountry As String
        Public MailingAddressPostalCode As String
        Public MailingAddressPostOfficeBox As String
        Public MailingAddressState As String
        Public MailingAddressStreet As String
        Public MiddleName As String
        Public NickName As String
        Public OfficeLocation As String
        Public OrganizationalIDNumber As String
        Public PersonalHomePage As String
        Public PrimaryTelephoneNumber As String
        Public Profession As String
        Public Suffix As String
        Public Title As String
        Public WebPage As String
    End Class

    ''' <summary>
    ''' Property tags stored as Integer values. Only the ten members named in E2K's Select Case
    ''' produce a non-empty string; the remaining members have no mapping in this class.
    ''' </summary>
    Public Enum MAPIProp
        PR_ADDRTYPE = &H3002001E
        PR_AUTO_FORWARDED = &H5000B
        PR_ATTACH_FLAGS = &H37140003
        PR_ATTACH_METHOD = &H37050003
        PR_DISPLAY_CC = &HE03001E
        PR_DISPLAY_BCC = &HE02001F
        PR_DISPLAY_NAME = &H3001001E
        PR_DISPLAY_TO = &HE04001E
        PR_EMAIL = &H39FE001E
        PR_EMAIL_ADDRESS = &H3003001E
        PR_ENTRYID = &HFFF0102
        PR_FOLDER_TYPE = &H36010003
        PR_HASATTACH = &HE1B000B
        PR_LONGTERM_ENTRYID_FROM_TABLE = &H66750102
        ''' <summary>
        ''' PR_MESSAGE_CLASS has a higher-order word of zero, so its hex literal looks short. The
        ''' "X" formatting in E2K restores the leading zeros, giving 0x001A001E.
        ''' </summary>
        PR_MESSAGE_CLASS = &H1A001E
        PR_MESSAGE_RECIP_ME = &H59000B
        PR_MESSAGE_DELIVERY_TIME = &HE060040
        PR_MESSAGE_SIZE = &HE080003
        PR_MESSAGE_TO_ME = &H57000B
        PR_MESSAGE_CC_ME = &H58000B
        PR_NORMALIZED_SUBJECT = &HE1D001E
        PR_OBJECT_TYPE = &HFFE0003
        PR_ORIG_MESSAGE_CLASS = &H4B001E
        PR_ORIGINAL_AUTHOR_NAME = &H4D001E
        PR_ORIGINAL_AUTHOR_SEARCH_KEY = &H560102
        PR_ORIGINAL_SUBJECT = &H49001E
        PR_RECEIVED_BY_EMAIL_ADDRESS = &H76001F
        PR_RECEIVED_BY_NAME = &H40001F
        PR_SENDER_EMAIL_ADDRESS = &HC1F001E
        PR_SENDER_NAME = &HC1A001E
        PR_SENDER_ADDRTYPE = &HC1E001E
        PR_SENT_REPRESENTING_NAME = &H42001F
        PR_SENT_REPRESENTING_EMAIL_ADDRESS = &H65001F
        PR_STORE_ENTRYID = &HFFB0102
        PR_SUBFOLDERS = &H360A000B
        PR_SUBJECT = &H37001E
        PR_SUBJECT_PREFIX = &H3D001E
        PR_TRANSPORT_MESSAGE_HEADERS = &H7D001E
    End Enum
End Class
