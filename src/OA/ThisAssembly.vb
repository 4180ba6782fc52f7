' Exposes assembly metadata and per-user folders through one shared instance, inst, created when
' the class is first used. The constructor records the type whose assembly is read, and Init then
' builds a folder path from the local application data folder plus the company and product
' attributes, creating that folder if missing. Most metadata properties read the first matching
' assembly attribute on every call. The path properties come from the executing assembly's
' location or the registry.
Imports System.IO
Imports System.Reflection
Friend Class ThisAssembly
    Private Sub New()
        MyBase.New()
        ' myType has to be set before Init, because company and product read attributes from
        ' myType's assembly.
        myType = GetType(ThisAssembly)
        Init()
    End Sub

    Private Sub New(ByVal mainType As Type, Optional ByVal logFileName As String = "")
        MyBase.New()
        myType = mainType
        Init()
    End Sub

    Public Sub Init()
        ' With company "C" and product "P", the path is the local application data folder followed
        ' by \C\P.
        myPath = System.Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\" & company & "\" & product
        If Not System.IO.Directory.Exists(myPath) Then
            System.IO.Directory.CreateDirectory(myPath)
        End If
    End Sub

    ''' <summary>
    ''' Built by the private parameterless constructor, so metadata comes from the assembly that
    ''' contains ThisAssembly.
    ''' </summary>
    Public Shared inst As New ThisAssembly
    Private myPath As String
    Private myType As Type

    Public ReadOnly Property userPath() As String
        Get
            Return myPath
        End Get
    End Property
    Public ReadOnly Property asmName() As String
        Get
            Return myType.Assembly.GetName.Name.ToString
        End Get
    End Property

    Public ReadOnly Property asmFQName() As String
        Get
            Return myType.Assembly.GetName.FullName.ToString
        End Get
    End Property

    Public ReadOnly Property codeBase() As String
        Get
            Return myType.Assembly.CodeBase
        End Get
    End Property
    Public ReadOnly Property copyright() As String
        Get
            Dim asmCr As AssemblyCopyrightAttribute
            Dim attrType As Type = GetType(AssemblyCopyrightAttribute)
            ' The assembly must declare this attribute, because the first array element is read
            ' without a length check.
            Dim r As Object() = myType.Assembly.GetCustomAttributes(attrType, False)
            asmCr = CType(r(0), AssemblyCopyrightAttribute)
            Return asmCr.Copyright
        End Get
    End Property

    Public ReadOnly Property company() As String
        Get
            Dim asmCo As AssemblyCompanyAttribute
            Dim attrType As Type = GetType(AssemblyCompanyAttribute)
            Dim r As Object() = myType.Assembly.GetCustomAttributes(attrType, False)
            asmCo = CType(r(0), AssemblyCompanyAttribute)
            Return asmCo.Company
        End Get
    End Property

    Public ReadOnly Property description() As String
        Get
            Dim asmDesc As AssemblyDescriptionAttribute
            Dim attrType As Type = GetType(AssemblyDescriptionAttribute)
            Dim r As Object() = myType.Assembly.GetCustomAttributes(attrType, False)
            asmDesc = CType(r(0), AssemblyDescriptionAttribute)
            Return asmDesc.Description
        End Get
    End Property

    Public ReadOnly Property product() As String
        Get
            Dim asmPr As AssemblyProductAttribute
            Dim attrType As Type = GetType(AssemblyProductAttribute)
            Dim r As Object() = myType.Assembly.GetCustomAttributes(attrType, False)
            asmPr = CType(r(0), AssemblyProductAttribute)
            Return asmPr.Product
        End Get
    End Property

    Public ReadOnly Property title() As String
        Get
            Dim asmTi As AssemblyTitleAttribute
            Dim attrType As Type = GetType(AssemblyTitleAttribute)
            Dim r As Object() = myType.Assembly.GetCustomAttributes(attrType, False)
            asmTi = CType(r(0), AssemblyTitleAttribute)
            Return asmTi.Title
        End Get
    End Property

    Public ReadOnly Property version() As String
        Get
            Return myType.Assembly.GetName.Version.ToString
        End Get
    End Property
    ''' <summary>
    ''' Uses the executing assembly, not myType's assembly.
    ''' </summary>
    Public ReadOnly Property path() As String
        Get
            Return System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location)
        End Get
    End Property
    Public ReadOnly Property exePath() As String
        Get
            Dim exe As String = _
                System.Reflection.Assembly.GetExecutingAssembly().Location
            ' The parent of the assembly file is its folder, the same value that path returns.
            Return System.IO.Directory.GetParent(exe).FullName
        End Get
    End Property
    Public ReadOnly Property regInstallPath() As String
        Get
            Dim regSubKey As String
            Dim s As String
            ' Reads the Path value under HKEY_CURRENT_USER\Software\<company>\<product>; a missing
            ' value gives the empty default.
            regSubKey = String.Format("HKEY_CURRENT_USER\Software\{0}\{1}", Me.company, _
                                      Me.product)
            s = _
                CStr(My.Computer.Registry.GetValue(regSubKey, "Path", String.Empty))
            ' Backslashes become forward slashes to match the "/" joins used elsewhere, so
            ' "C:\X\Y" gives "C:/X/Y". A missing key reads as Nothing, not the default.
            Return If(s, String.Empty).Replace("\", "/")
        End Get
    End Property
    Public ReadOnly Property tempDir() As String
        Get
            ' Uses the shared instance's folder rather than Me's, joined with "/". The Temp folder
            ' is created on first read.
            Dim s As String = inst.userPath & "/Temp"
            If Not System.IO.Directory.Exists(s) Then
                System.IO.Directory.CreateDirectory(s)
            End If
            Return s
        End Get
    End Property
End Class
