Imports Outlook = Interop.Outlook

''' <summary>
''' Base of the tests that start the add-in as the Outlook host does: each start runs in a new AppDomain without
''' an entry assembly (as build/OUTLOOK.exe does), with local data (settings, user folder, log), HKLM
''' (MONO_REGISTRY_PATH) and the mailbox in a temp folder.
''' </summary>
Public MustInherit Class AddinDomainTests
    Implements IDisposable

    Protected ReadOnly dir As String = Path.Combine(Path.GetTempPath(), "oa-" & Guid.NewGuid.ToString("N"))
    Private Shared ReadOnly Names() As String = {"XDG_DATA_HOME", "OUTLOOK_MAILBOX", "MONO_REGISTRY_PATH"}
    Private ReadOnly saved() As String = Names.Select(AddressOf Environment.GetEnvironmentVariable).ToArray

    Protected Sub New(ByVal mailbox As String)
        Directory.CreateDirectory(dir)
        File.WriteAllText(Path.Combine(dir, "mailbox.xml"), mailbox)
        Dim values() As String = {dir, Path.Combine(dir, "mailbox.xml"), Path.Combine(dir, "registry")}
        For i As Integer = 0 To Names.Length - 1
            Environment.SetEnvironmentVariable(Names(i), values(i))
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For i As Integer = 0 To Names.Length - 1
            Environment.SetEnvironmentVariable(Names(i), saved(i))
        Next
        Directory.Delete(dir, True)
    End Sub

    ''' <summary>Runs one Outlook start (body) in its own AppDomain and returns what body reported.</summary>
    Protected Shared Function Start(ByVal body As CrossAppDomainDelegate, ByVal ParamArray args() As String) As String()
        Dim domain As AppDomain = AppDomain.CreateDomain("Outlook", Nothing, AppDomain.CurrentDomain.SetupInformation)
        Try
            domain.SetData("args", args)
            domain.DoCallBack(body)
            Return CStr(domain.GetData("seen")).Split("|"c)
        Finally
            AppDomain.Unload(domain)
        End Try
    End Function

    ''' <summary>Hands what a start saw to the test and closes the log and the windows, as the end of the process would.</summary>
    Protected Shared Sub Report(ByVal ParamArray seen() As Object)
        AppDomain.CurrentDomain.SetData("seen", String.Join("|", seen))
        Trace.Close()
        Application.OpenForms.Cast(Of Form)().ToList().ForEach(Sub(f) f.Dispose())
    End Sub

    ''' <summary>Joins the add-in as the Outlook host does: OA.AddinModule created by its ProgId and connected to app.</summary>
    Protected Shared Function Connect(ByVal app As Outlook.Application) As ObroVik.MSO.ADXAddinModule
        Dim addin As ObroVik.MSO.ADXAddinModule = CType(CreateObject("OA.AddinModule"), ObroVik.MSO.ADXAddinModule)
        addin.OnConnection(app)
        Return addin
    End Function

    ''' <summary>Opens the item's inspector and returns the panel docked beside it (Nothing when there is none).</summary>
    Friend Shared Function Display(ByVal app As Outlook.Application, ByVal item As Object) As OA.SideShowForm
        item.Display()
        Return app.ActiveInspector.Window.Controls.OfType(Of OA.SideShowForm)().FirstOrDefault
    End Function

    ''' <summary>Runs the message loop until done() or 20 seconds have passed.</summary>
    Protected Shared Sub Pump(ByVal done As Func(Of Boolean))
        Dim until As Date = Now.AddSeconds(20)
        While Not done() AndAlso Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
    End Sub
End Class
