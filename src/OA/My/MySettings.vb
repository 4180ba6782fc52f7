' Holds the program's configuration values and exposes each one as a typed property over the
' ApplicationSettingsBase store. Each getter looks its value up through the base indexer by key
' name and casts it to the declared type. User-scoped properties also have setters, which change
' only the in-memory value until a save writes it. Application-scoped properties are read-only
' here and take their value from the configuration file or, failing that, from the text in their
' DefaultSettingValue attribute. One shared instance is reached through Default or through
' My.Settings, so every caller reads and writes the same values. Before each save, the
' SettingsSaving handler reassigns every value in PropertyValues so the provider writes all of
' them.
Namespace My
<Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(), _
 Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "8.0.0.0"), _
 Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
Partial Friend NotInheritable Class MySettings
    Inherits Global.System.Configuration.ApplicationSettingsBase

    ''' <summary>
    ''' Built by the type initializer, before any shared member is first used. Synchronized makes
    ''' the base indexer lock on each read and write and hands back the same object, which is why
    ''' the cast to MySettings succeeds.
    ''' </summary>
    Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings), MySettings)

    ''' <summary>
    ''' Returns the one shared instance, so a value set anywhere in the program is seen everywhere,
    ''' and a single Save writes every user-scoped change together.
    ''' </summary>
    Public Shared ReadOnly Property [Default]() As MySettings
        Get
            Return defaultInstance
        End Get
    End Property

    ''' <summary>
    ''' Mono's settings provider writes every user-scoped value on Save and writes one that was never
    ''' read, or only holds its default, as empty text. Assigning each value to itself makes it write
    ''' the real value, so the next start reads defaults and saved values alike.
    ''' </summary>
    Private Sub MySettings_SettingsSaving(ByVal sender As Object, ByVal e As Global.System.ComponentModel.CancelEventArgs) Handles Me.SettingsSaving
        ' The base class raises SettingsSaving before the provider writes anything. This handler
        ' leaves e.Cancel untouched, so it never stops the save.
        For Each value As Global.System.Configuration.SettingsPropertyValue In Me.PropertyValues
            ' Reading PropertyValue loads the value from stored text or from its default if it is
            ' not loaded yet. Writing it back sets IsDirty, so the provider treats the setting as
            ' changed.
            value.PropertyValue = value.PropertyValue
        Next
    End Sub

    ''' <summary>
    ''' Application-scoped and read-only, so code cannot change it at run time; the configuration
    ''' file supplies the value, or else the default text is converted to Integer.
    ''' </summary>
    <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("10")> _
    Public ReadOnly Property MaxIemsInc() As Integer
        Get
            ' The key must equal the property name exactly, because the base class registers each
            ' setting under its property's name. Renaming the property without this string makes
            ' the lookup throw SettingsPropertyNotFoundException.
            Return CType(Me("MaxIemsInc"), Integer)
        End Get
    End Property

    ''' <summary>
    ''' User-scoped, so a value assigned here is kept per user only after Save runs; until then it
    ''' lives in memory and is gone when the program exits.
    ''' </summary>
    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("20")> _
    Public Property NumItemsShowOnSidePanel() As Integer
        Get
            ' The setter accepts any Integer; no bound such as MaxItemsShowOnSidePanel is applied
            ' in this class.
            Return CType(Me("NumItemsShowOnSidePanel"), Integer)
        End Get
        Set(ByVal value As Integer)
            ' Assigning through the indexer raises SettingChanging, which a handler may cancel,
            ' and then PropertyChanged for this name.
            Me("NumItemsShowOnSidePanel") = value
        End Set
    End Property

    <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("20")> _
    Public ReadOnly Property MaxItemsShowOnSidePanel() As Integer
        Get
            Return CType(Me("MaxItemsShowOnSidePanel"), Integer)
        End Get
    End Property

    ''' <summary>
    ''' A bare relative name with no directory part; nothing in this class turns it into a full
    ''' path.
    ''' </summary>
    <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("Extensions")> _
    Public ReadOnly Property AddOnDirectory() As String
        Get
            Return CType(Me("AddOnDirectory"), String)
        End Get
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("Right")> _
   Public Property DockStyle() As String
        Get
            ' Kept as text rather than as a dock value, so any string can be saved; converting it,
            ' and handling text that names no valid value, is left to the caller.
            Return CType(Me("DockStyle"), String)
        End Get
        Set(ByVal value As String)
            Me("DockStyle") = value
        End Set
    End Property

    ''' <summary>
    ''' Holds only a file name. Like ContactConfigFile, ContactMostRecentlyUsedConfig and the
    ''' exclusion-list names, it is resolved against a folder outside this class.
    ''' </summary>
    <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("folders.xml")> _
    Public ReadOnly Property FolderConfigFile() As String
        Get
            Return CType(Me("FolderConfigFile"), String)
        End Get
    End Property

    ''' <summary>
    ''' User-scoped, so each user can keep a different value; the default text is converted to
    ''' Integer when the value is first read.
    ''' </summary>
    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("30")> _
    Public Property MaxEmailsSearch() As Integer
        Get
            Return CType(Me("MaxEmailsSearch"), Integer)
        End Get
        Set(ByVal value As Integer)
            Me("MaxEmailsSearch") = value
        End Set
    End Property

    ''' <summary>
    ''' Declared Long, so the default text is parsed as a 64-bit value and a configured value may
    ''' exceed Integer's range.
    ''' </summary>
    <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("50000")> _
    Public ReadOnly Property MaxLogFileSize() As Long
        Get
            Return CType(Me("MaxLogFileSize"), Long)
        End Get
    End Property

    <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("http://www.vendor.example")> _
    Public ReadOnly Property ProductWebsite() As String
        Get
            Return CType(Me("ProductWebsite"), String)
        End Get
    End Property

    <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("ch.config")> _
    Public ReadOnly Property ContactConfigFile() As String
        Get
            Return CType(Me("ContactConfigFile"), String)
        End Get
    End Property

    <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("EH")> _
    Public ReadOnly Property EmailHandlerModName() As String
        Get
            Return CType(Me("EmailHandlerModName"), String)
        End Get
    End Property

    <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("CH")> _
    Public ReadOnly Property ContactHandlerModName() As String
        Get
            Return CType(Me("ContactHandlerModName"), String)
        End Get
    End Property

    ''' <summary>
    ''' The default text "1" is converted to Integer; the setter checks no range.
    ''' </summary>
    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("1")> _
    Public Property LogLevel() As Integer
        Get
            Return CType(Me("LogLevel"), Integer)
        End Get
        Set(ByVal value As Integer)
            Me("LogLevel") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("")> _
    Public Property ContactSave2Folder() As String
        Get
            Return CType(Me("ContactSave2Folder"), String)
        End Get
        Set(ByVal value As String)
            Me("ContactSave2Folder") = value
        End Set
    End Property

    <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("WND")> _
    Public ReadOnly Property SidePanelModName() As String
        Get
            Return CType(Me("SidePanelModName"), String)
        End Get
    End Property

    ''' <summary>
    ''' Read-only and application-scoped, unlike SearchTimeout, which each user may change and save.
    ''' </summary>
    <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("150")> _
    Public ReadOnly Property MaxSearchCancelInterval() As Integer
        Get
            Return CType(Me("MaxSearchCancelInterval"), Integer)
        End Get
    End Property

    ''' <summary>
    ''' Nothing in this class trims ContactMostRecentlyUsedList to this count; any trimming happens
    ''' where the queue is changed.
    ''' </summary>
    <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("10")> _
    Public ReadOnly Property ContactMaxMostRecentlyUsedList() As Integer
        Get
            Return CType(Me("ContactMaxMostRecentlyUsedList"), Integer)
        End Get
    End Property

    ''' <summary>
    ''' Has no default attribute, so on a first run, with nothing stored, the getter returns Nothing
    ''' and callers must allow for it. Binary serialization means every item put in the queue must
    ''' be serializable, or the save fails.
    ''' </summary>
    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Configuration.SettingsSerializeAs(Global.System.Configuration.SettingsSerializeAs.Binary), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public Property ContactMostRecentlyUsedList() As Global.System.Collections.Queue
        Get
            ' CType of Nothing to Queue gives Nothing rather than throwing. Changing the queue's
            ' contents in place bypasses the setter, but the reassignment in
            ' MySettings_SettingsSaving still marks it for writing.
            Return CType(Me("ContactMostRecentlyUsedList"), Global.System.Collections.Queue)
        End Get
        Set(ByVal value As Global.System.Collections.Queue)
            Me("ContactMostRecentlyUsedList") = value
        End Set
    End Property

    <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("fav.config")> _
    Public ReadOnly Property ContactMostRecentlyUsedConfig() As String
        Get
            Return CType(Me("ContactMostRecentlyUsedConfig"), String)
        End Get
    End Property

    ''' <summary>
    ''' The default text is converted to Boolean, so a stored value must read True or False (case is
    ''' ignored) to load.
    ''' </summary>
    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("True")> _
    Public Property ShowAssociatedContact() As Boolean
        Get
            Return CType(Me("ShowAssociatedContact"), Boolean)
        End Get
        Set(ByVal value As Boolean)
            Me("ShowAssociatedContact") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("True")> _
    Public Property ShowAssociatedEmail() As Boolean
        Get
            Return CType(Me("ShowAssociatedEmail"), Boolean)
        End Get
        Set(ByVal value As Boolean)
            Me("ShowAssociatedEmail") = value
        End Set
    End Property

    ''' <summary>
    ''' Its default text is the same as the default of ContactHandlerModName.
    ''' </summary>
    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("CH")> _
    Public Property SidePanelTopWindow() As String
        Get
            Return CType(Me("SidePanelTopWindow"), String)
        End Get
        Set(ByVal value As String)
            Me("SidePanelTopWindow") = value
        End Set
    End Property

    <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("{DA57AB90-A331-4551-9CA1-D073235FF433}")> _
    Public ReadOnly Property GUID() As String
        Get
            Return CType(Me("GUID"), String)
        End Get
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("Notes")> _
    Public Property PreferView() As String
        Get
            Return CType(Me("PreferView"), String)
        End Get
        Set(ByVal value As String)
            Me("PreferView") = value
        End Set
    End Property

    ''' <summary>
    ''' User-scoped Boolean with default True; like the other user-scoped settings, a change
    ''' survives a restart only after Save.
    ''' </summary>
    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("True")> _
    Public Property ContactAutoDetectLastSeen() As Boolean
        Get
            Return CType(Me("ContactAutoDetectLastSeen"), Boolean)
        End Get
        Set(ByVal value As Boolean)
            Me("ContactAutoDetectLastSeen") = value
        End Set
    End Property

    <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("chprops.config")> _
    Public ReadOnly Property ContactExclusionListFile() As String
        Get
            Return CType(Me("ContactExclusionListFile"), String)
        End Get
    End Property

    ''' <summary>
    ''' The default is a .NET custom format: abbreviated day name, a comma, abbreviated month name,
    ''' two-digit day and four-digit year. The setter does not validate the text, so an invalid
    ''' pattern fails only when it is used to format a date.
    ''' </summary>
    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("ddd, MMM dd yyyy")> _
    Public Property ContactPropertyDateFormat() As String
        Get
            Return CType(Me("ContactPropertyDateFormat"), String)
        End Get
        Set(ByVal value As String)
            Me("ContactPropertyDateFormat") = value
        End Set
    End Property

    <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("chexemail.config")> _
    Public ReadOnly Property ContactExclusionNamesOrEmailAddress() As String
        Get
            Return CType(Me("ContactExclusionNamesOrEmailAddress"), String)
        End Get
    End Property

    <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("CH_INT")> _
    Public ReadOnly Property ContactAccessHandlerModName() As String
        Get
            Return CType(Me("ContactAccessHandlerModName"), String)
        End Get
    End Property

    ''' <summary>
    ''' User-scoped, so unlike MaxSearchExitInterval and MaxSearchCancelInterval it can be changed
    ''' and saved at run time.
    ''' </summary>
    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("5000")> _
    Public Property SearchTimeout() As Integer
        Get
            Return CType(Me("SearchTimeout"), Integer)
        End Get
        Set(ByVal value As Integer)
            Me("SearchTimeout") = value
        End Set
    End Property

    ''' <summary>
    ''' The default joins scheme prefixes with the regular-expression bar, so it matches any one of
    ''' them. It has no anchors, so it matches a prefix anywhere in the text, and the slashes and
    ''' colons match literally.
    ''' </summary>
    <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("http://|ftp://|https://|file://|gopher://|mailto://|news://|telnet://|wais://")> _
    Public ReadOnly Property RegExUrlPattern() As String
        Get
            ' Returned as raw pattern text; a caller builds the Regex itself, and each use that
            ' does so compiles the pattern again.
            Return CType(Me("RegExUrlPattern"), String)
        End Get
    End Property

    <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("support@vendor.example")> _
    Public ReadOnly Property SupportEmailAddress() As String
        Get
            Return CType(Me("SupportEmailAddress"), String)
        End Get
    End Property

    <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("5000")> _
    Public ReadOnly Property MaxSearchExitInterval() As Integer
        Get
            Return CType(Me("MaxSearchExitInterval"), Integer)
        End Get
    End Property

    ''' <summary>
    ''' Typed String, so the default digits are kept as text and are never parsed as a number.
    ''' </summary>
    <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("1000")> _
    Public ReadOnly Property PubID() As String
        Get
            Return CType(Me("PubID"), String)
        End Get
    End Property

    <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("http://www.vendor.example/help")> _
    Public ReadOnly Property OnlineHelp() As String
        Get
            Return CType(Me("OnlineHelp"), String)
        End Get
    End Property

    ''' <summary>
    ''' User-scoped String; the setter accepts any text without checking its form.
    ''' </summary>
    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("")> _
    Public Property ContactsGUID() As String
        Get
            Return CType(Me("ContactsGUID"), String)
        End Get
        Set(ByVal value As String)
            Me("ContactsGUID") = value
        End Set
    End Property

    ''' <summary>
    ''' The default holds a composite-format slot {0}. String.Format(Mode, 12) gives "Trial expires
    ''' in 12 days. Click here to buy", and formatting it with no argument throws FormatException.
    ''' </summary>
    <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("Trial expires in {0} days. Click here to buy")> _
    Public ReadOnly Property Mode() As String
        Get
            Return CType(Me("Mode"), String)
        End Get
    End Property

    <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("http://www.vendor.example/buy.html")> _
    Public ReadOnly Property PurchaseErrorURL() As String
        Get
            Return CType(Me("PurchaseErrorURL"), String)
        End Get
    End Property

    <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("ACTIVATION_ID_PLACEHOLDER")> _
    Public ReadOnly Property PurchaseActId() As String
        Get
            Return CType(Me("PurchaseActId"), String)
        End Get
    End Property

    <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("ESELLER_ID_PLACEHOLDER")> _
    Public ReadOnly Property PurchaseESellerId() As String
        Get
            Return CType(Me("PurchaseESellerId"), String)
        End Get
    End Property

    <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("PUBLISHER_KEY_PLACEHOLDER")> _
    Public ReadOnly Property PubKey() As String
        Get
            Return CType(Me("PubKey"), String)
        End Get
    End Property

    <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("http://www.vendor.example/update.html")> _
    Public ReadOnly Property AppUpdateURL() As String
        Get
            Return CType(Me("AppUpdateURL"), String)
        End Get
    End Property

    ''' <summary>
    ''' The default text is made of .NET custom date and time specifiers, in which zz is the signed
    ''' hour offset from UTC with a leading zero.
    ''' </summary>
    <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("dd MMM yyyy zz")> _
    Public ReadOnly Property AppInfo() As String
        Get
            Return CType(Me("AppInfo"), String)
        End Get
    End Property

    <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("")> _
Public ReadOnly Property E_Preview() As String
        Get
            Return CType(Me("E_Preview"), String)
        End Get
    End Property
End Class
End Namespace

Namespace My
''' <summary>
''' HideModuleName lets code write My.Settings instead of naming this module.
''' </summary>
<Global.Microsoft.VisualBasic.HideModuleNameAttribute(), _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
 Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()> _
Friend Module MySettingsProperty

    ''' <summary>
    ''' Exposes the same shared instance as MySettings.Default, so values read or changed through
    ''' either path are the same values.
    ''' </summary>
    <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")> _
    Friend ReadOnly Property Settings() As Global.OA.My.MySettings
        Get
            Return Global.OA.My.MySettings.Default
        End Get
    End Property
End Module
End Namespace
