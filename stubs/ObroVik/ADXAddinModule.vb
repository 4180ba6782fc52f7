' Stands in for the ObroVik add-in framework's module side (ObroVik.MSO): the add-in module base that
' Office loads (host application, connect/shutdown, register/unregister) and the Outlook application events.
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports Microsoft.Win32
Imports Outlook = Interop.Outlook

Namespace ObroVik.MSO

    <Flags()> Public Enum ADXOfficeHostApp
        ohaOutlook = 4
    End Enum

    ''' <summary>
    ''' The base of an add-in module. A host creates the module by its ProgId and calls OnConnection with
    ''' its Application, OnBeginShutdown when it starts closing and OnDisconnection at the end; the
    ''' components of GetContainer (Outlook events, forms managers) are connected and disconnected with it.
    ''' </summary>
    Public Class ADXAddinModule
        Inherits Component

        Private Const AddinsKey As String = "Software\Microsoft\Office\Outlook\Addins\"

        Public Event AddinBeginShutdown As EventHandler

        Private myHost As Object
        Public Property AddinName As String = ""
        Public Property RegisterForAllUsers As Boolean
        Public Property ShimProgID As String = ""
        Public Property SupportedApps As ADXOfficeHostApp = ADXOfficeHostApp.ohaOutlook

        ''' <summary>The host's Application object, Nothing while not connected.</summary>
        Public ReadOnly Property HostApplication() As Object
            Get
                Return myHost
            End Get
        End Property

        Public Overridable Function GetContainer() As IContainer
            Return Nothing
        End Function

        ''' <summary>Removes the add-in's command bar controls; the stand-in adds none.</summary>
        Public Overridable Sub UninstallControls()
        End Sub

        Public Sub OnConnection(ByVal application As Object)
            myHost = application
            For Each c As IComponent In Components()
                If TypeOf c Is ADXOutlookAppEvents Then DirectCast(c, ADXOutlookAppEvents).Connect(application)
                If TypeOf c Is ObroVik.OL.ADXOlFormsManager Then DirectCast(c, ObroVik.OL.ADXOlFormsManager).Connect(application)
            Next
        End Sub

        Public Sub OnBeginShutdown()
            RaiseEvent AddinBeginShutdown(Me, EventArgs.Empty)
        End Sub

        Public Sub OnDisconnection()
            For Each c As IComponent In Components()
                If TypeOf c Is ADXOutlookAppEvents Then DirectCast(c, ADXOutlookAppEvents).Disconnect()
                If TypeOf c Is ObroVik.OL.ADXOlFormsManager Then DirectCast(c, ObroVik.OL.ADXOlFormsManager).Disconnect()
            Next
            myHost = Nothing
        End Sub

        Private Function Components() As IComponent()
            Dim c As IContainer = GetContainer()
            If c Is Nothing Then Return New IComponent() {}
            Dim list(c.Components.Count - 1) As IComponent
            c.Components.CopyTo(list, 0)
            Return list
        End Function

        ''' <summary>Writes the add-in's entry under Office's Outlook Addins key (machine-wide when RegisterForAllUsers).</summary>
        Public Shared Sub ADXRegister(ByVal t As Type)
            Dim m As ADXAddinModule = CType(Activator.CreateInstance(t, True), ADXAddinModule)
            Using key As RegistryKey = RootOf(m).CreateSubKey(AddinsKey & ProgIdOf(t))
                key.SetValue("FriendlyName", m.AddinName)
                key.SetValue("Description", m.AddinName)
                key.SetValue("LoadBehavior", 3)
                key.SetValue("CommandLineSafe", 0)
            End Using
        End Sub

        ''' <summary>Removes the add-in's controls and its entry again.</summary>
        Public Shared Sub ADXUnregister(ByVal t As Type)
            Dim m As ADXAddinModule = CType(Activator.CreateInstance(t, True), ADXAddinModule)
            m.UninstallControls()
            RootOf(m).DeleteSubKeyTree(AddinsKey & ProgIdOf(t), False)
        End Sub

        Private Shared Function RootOf(ByVal m As ADXAddinModule) As RegistryKey
            Return If(m.RegisterForAllUsers, Registry.LocalMachine, Registry.CurrentUser)
        End Function

        Private Shared Function ProgIdOf(ByVal t As Type) As String
            Dim a As ProgIdAttribute = CType(Attribute.GetCustomAttribute(t, GetType(ProgIdAttribute)), ProgIdAttribute)
            Return If(a Is Nothing, t.FullName, a.Value)
        End Function
    End Class

    Public Class ADXOlItemSendEventArgs
        Inherits EventArgs
    End Class

    ''' <summary>Outlook's application events for the connected host; ItemSend is raised when it sends a mail.</summary>
    Public Class ADXOutlookAppEvents
        Inherits Component

        Public Event ItemSend(ByVal sender As Object, ByVal e As ADXOlItemSendEventArgs)

        Private myApp As Outlook._Application

        Public Sub New(ByVal container As IContainer)
            container.Add(Me)
        End Sub

        Friend Sub Connect(ByVal application As Object)
            Disconnect()
            myApp = TryCast(application, Outlook._Application)
            If myApp IsNot Nothing Then AddHandler myApp.ItemSend, AddressOf OnItemSend
        End Sub

        Friend Sub Disconnect()
            If myApp IsNot Nothing Then RemoveHandler myApp.ItemSend, AddressOf OnItemSend
            myApp = Nothing
        End Sub

        Private Sub OnItemSend(ByVal item As Object, ByRef cancel As Boolean)
            RaiseEvent ItemSend(Me, New ADXOlItemSendEventArgs)
        End Sub
    End Class

End Namespace
