' Stand-in for Outlook's Application (_Application, Application, ApplicationClass), Inspectors and
' Inspector (Interop.Outlook). Every Application object in a process stands for the one running
' Outlook: they share the mailbox, the open inspectors and the events.
Imports System.Windows.Forms

Namespace Interop.Outlook
    Public Class _Application
        Private Shared ReadOnly Live As New List(Of WeakReference)
        Private Shared myPrimary As Application

        Public Event AdvancedSearchComplete(ByVal SearchObject As Search)
        Public Event AdvancedSearchStopped(ByVal SearchObject As Search)
        Public Event ItemSend(ByVal Item As Object, ByRef Cancel As Boolean)

        Public Sub New()
            SyncLock Live
                Live.Add(New WeakReference(Me))
                If myPrimary Is Nothing AndAlso TypeOf Me Is Application Then myPrimary = CType(Me, Application)
            End SyncLock
        End Sub

        Friend Shared ReadOnly Property Primary() As Application
            Get
                If myPrimary Is Nothing Then Return New Application
                Return myPrimary
            End Get
        End Property

        ''' <summary>
        ''' This stub always returns the same version string, whatever is installed, unlike Outlook,
        ''' which reports the version of the running application.
        ''' </summary>
        Public ReadOnly Property Version() As String
            Get
                Return "12.0.0.6000"
            End Get
        End Property
        Public ReadOnly Property Session() As [NameSpace]
            Get
                Dim r As List(Of MAPIFolder) = MailboxFile.Roots ' loads the mailbox, which makes the session
                Return MailboxFile.Session
            End Get
        End Property
        Public ReadOnly Property Inspectors() As Inspectors
            Get
                Return Outlook.Inspectors.Instance
            End Get
        End Property
        ''' <summary>The inspector last shown or activated, or Nothing.</summary>
        Public Function ActiveInspector() As Inspector
            SyncLock Outlook.Inspectors.Open
                Return Outlook.Inspectors.Open.LastOrDefault
            End SyncLock
        End Function
        ''' <summary>A new unsaved item: olMailItem gives a MailItem, olContactItem a ContactItem.</summary>
        Public Function CreateItem(ByVal itemType As OlItemType) As Object
            If itemType = OlItemType.olContactItem Then Return New ContactItem
            If itemType = OlItemType.olMailItem Then Return OutlookItem.Create("IPM.Note")
            ' This stub makes only mail and contact items and throws NotSupportedException for any
            ' other type, unlike Outlook's CreateItem, which also makes appointments, tasks, notes
            ' and the other item types.
            Throw New NotSupportedException("The Outlook stand-in makes mail and contact items only.")
        End Function
        ''' <summary>
        ''' Searches the scope folders ('\Store\Folder' paths, comma separated, or names of default
        ''' store folders) with a DASL filter on another thread, then raises AdvancedSearchComplete.
        ''' </summary>
        Public Function AdvancedSearch(ByVal scope As String, Optional ByVal filter As Object = Nothing, Optional ByVal searchSubFolders As Object = Nothing, Optional ByVal tag As Object = Nothing) As Search
            Dim s As New Search(scope, CStr(filter), CBool(If(searchSubFolders, False)), CStr(tag))
            s.Start()
            Return s
        End Function

        Private Shared Function AllLive() As _Application()
            SyncLock Live
                Live.RemoveAll(Function(w) Not w.IsAlive)
                Return Live.Select(Function(w) CType(w.Target, _Application)).Where(Function(a) a IsNot Nothing).ToArray
            End SyncLock
        End Function
        Friend Shared Sub RaiseSearchDone(ByVal s As Search, ByVal stopped As Boolean)
            For Each a As _Application In AllLive()
                a.OnSearchDone(s, stopped)
            Next
        End Sub
        Private Sub OnSearchDone(ByVal s As Search, ByVal stopped As Boolean)
            If stopped Then RaiseEvent AdvancedSearchStopped(s) Else RaiseEvent AdvancedSearchComplete(s)
        End Sub
        Private Sub OnItemSend(ByVal item As Object, ByRef cancel As Boolean)
            RaiseEvent ItemSend(item, cancel)
        End Sub
        ''' <summary>Raises ItemSend on every Application; True when a handler cancelled.</summary>
        Friend Shared Function RaiseItemSend(ByVal item As Object) As Boolean
            Dim cancel As Boolean = False
            For Each a As _Application In AllLive()
                a.OnItemSend(item, cancel)
            Next
            Return cancel
        End Function
    End Class

    Public Class Application
        Inherits _Application
    End Class

    Public Class ApplicationClass
        Inherits Application
    End Class

    Public Class Inspectors
        Friend Shared ReadOnly Instance As New Inspectors
        Friend Shared ReadOnly Open As New List(Of Inspector)
        Public Event NewInspector(ByVal Inspector As Inspector)
        Friend Sub RaiseNew(ByVal i As Inspector)
            RaiseEvent NewInspector(i)
        End Sub
        Public ReadOnly Property Count() As Integer
            Get
                Return Open.Count
            End Get
        End Property
    End Class

    ''' <summary>An item's window. Window is the plain form showing it (the add-in docks into it).</summary>
    Public Class Inspector
        Private ReadOnly myItem As OutlookItem
        Private myForm As InspectorForm

        Friend Sub New(ByVal item As OutlookItem)
            myItem = item
        End Sub
        Public ReadOnly Property CurrentItem() As Object
            Get
                Return myItem
            End Get
        End Property
        Public ReadOnly Property Application() As Application
            Get
                Return Outlook.Application.Primary
            End Get
        End Property
        Public ReadOnly Property Window() As Form
            Get
                If myForm Is Nothing Then myForm = New InspectorForm(Me, myItem)
                Return myForm
            End Get
        End Property
        Friend Sub Show(ByVal modal As Boolean)
            Dim f As Form = Window
            SyncLock Inspectors.Open
                Inspectors.Open.Remove(Me)
                Inspectors.Open.Add(Me)
            End SyncLock
            AddHandler f.Activated, Sub()
                                        SyncLock Inspectors.Open
                                            If Inspectors.Open.Remove(Me) Then Inspectors.Open.Add(Me)
                                        End SyncLock
                                    End Sub
            AddHandler f.FormClosed, Sub()
                                         SyncLock Inspectors.Open
                                             Inspectors.Open.Remove(Me)
                                         End SyncLock
                                     End Sub
            Inspectors.Instance.RaiseNew(Me)
            If modal Then f.ShowDialog() Else f.Show()
        End Sub
        Public Sub Close(ByVal saveMode As OlInspectorClose)
            If saveMode = OlInspectorClose.olSave Then myItem.Save()
            If myForm IsNot Nothing Then myForm.Close()
        End Sub
    End Class
End Namespace
