' Stands in for the ObroVik add-in framework's Outlook forms (ObroVik.OL): the forms manager that
' docks the add-in's forms into each new inspector window, its items, and the form base class.
Imports System.ComponentModel
Imports Outlook = Interop.Outlook

Namespace ObroVik.OL

    Public Enum ADXOlInspectorLayout
        olRight = 3
        olLeft = 4
    End Enum

    <Flags()> Public Enum ADXOlInspectorItemTypes
        olMail = 512
    End Enum

    ''' <summary>
    ''' For each new inspector it raises ADXNewInspector, then for every enabled item whose item types fit
    ''' the inspector's item it makes the form named by FormClassName (from the owner's assembly), docks it
    ''' into the inspector window on the item's side and shows it. LockUpdates/UnlockUpdates group layout
    ''' changes; on the last unlock every live form is docked again on its item's side.
    ''' </summary>
    Public Class ADXOlFormsManager
        Inherits Component

        Public Event ADXNewInspector(ByVal inspectorObj As Object)

        Private ReadOnly myItems As New ADXOlFormsCollection(Me)
        Private myOwner As ObroVik.MSO.ADXAddinModule
        Private myInspectors As Outlook.Inspectors
        Private myLocks As Integer
        Private ReadOnly myForms As New List(Of KeyValuePair(Of ADXOlFormsCollectionItem, ADXOlForm))

        Public Sub New(ByVal container As IContainer)
            container.Add(Me)
        End Sub

        Public ReadOnly Property Items() As ADXOlFormsCollection
            Get
                Return myItems
            End Get
        End Property

        Public Sub SetOwner(ByVal owner As ObroVik.MSO.ADXAddinModule)
            myOwner = owner
        End Sub

        Public Sub LockUpdates()
            myLocks += 1
        End Sub

        Public Sub UnlockUpdates()
            If myLocks > 0 Then myLocks -= 1
            If myLocks = 0 Then ApplyLayout()
        End Sub

        Friend Sub ApplyLayout()
            If myLocks > 0 Then Return
            For Each p As KeyValuePair(Of ADXOlFormsCollectionItem, ADXOlForm) In myForms.ToArray
                p.Value.Dock = DockOf(p.Key.InspectorLayout)
            Next
        End Sub

        Friend Sub Connect(ByVal application As Object)
            Disconnect()
            myInspectors = CType(application, Outlook._Application).Inspectors
            AddHandler myInspectors.NewInspector, AddressOf OnNewInspector
        End Sub

        Friend Sub Disconnect()
            If myInspectors IsNot Nothing Then RemoveHandler myInspectors.NewInspector, AddressOf OnNewInspector
            myInspectors = Nothing
        End Sub

        Private Sub OnNewInspector(ByVal inspector As Outlook.Inspector)
            RaiseEvent ADXNewInspector(inspector)
            For Each item As ADXOlFormsCollectionItem In myItems
                If item.Enabled AndAlso Fits(item.InspectorItemTypes, inspector.CurrentItem) Then ShowForm(item, inspector)
            Next
        End Sub

        Private Shared Function Fits(ByVal types As ADXOlInspectorItemTypes, ByVal item As Object) As Boolean
            Return (types And ADXOlInspectorItemTypes.olMail) <> 0 AndAlso TypeOf item Is Outlook.MailItem
        End Function

        Private Shared Function DockOf(ByVal layout As ADXOlInspectorLayout) As DockStyle
            Return If(layout = ADXOlInspectorLayout.olLeft, DockStyle.Left, DockStyle.Right)
        End Function

        Private Sub ShowForm(ByVal item As ADXOlFormsCollectionItem, ByVal inspector As Outlook.Inspector)
            Dim t As Type = myOwner.GetType().Assembly.GetType(item.FormClassName, True)
            Dim form As ADXOlForm = CType(Activator.CreateInstance(t, True), ADXOlForm)
            form.InspectorObj = inspector
            form.OutlookAppObj = myOwner.HostApplication
            form.AddinModule = myOwner
            form.RaiseBeforeFormShow()

            Dim window As Form = inspector.Window
            form.TopLevel = False
            form.FormBorderStyle = FormBorderStyle.None
            form.Dock = DockOf(item.InspectorLayout)
            window.Controls.Add(form)
            Dim pair As New KeyValuePair(Of ADXOlFormsCollectionItem, ADXOlForm)(item, form)
            myForms.Add(pair)
            form.Show()
            AddHandler window.FormClosing, Sub()
                                               myForms.Remove(pair)
                                               form.RaiseBeforeSubpaneClose()
                                               form.Close()
                                           End Sub
            If window.Visible Then
                form.RaiseAfterFormShow()
            Else
                AddHandler window.Shown, Sub() form.RaiseAfterFormShow()
            End If
        End Sub
    End Class

    Public Class ADXOlFormsCollection
        Implements IEnumerable

        Private ReadOnly myManager As ADXOlFormsManager
        Private ReadOnly myList As New List(Of ADXOlFormsCollectionItem)

        Friend Sub New(ByVal manager As ADXOlFormsManager)
            myManager = manager
        End Sub

        Public Function Add(ByVal item As ADXOlFormsCollectionItem) As ADXOlFormsCollectionItem
            item.Manager = myManager
            myList.Add(item)
            Return item
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return myList.ToArray.GetEnumerator
        End Function
    End Class

    ''' <summary>One kind of form the manager shows: its class, the inspector item types, the side, Enabled.</summary>
    Public Class ADXOlFormsCollectionItem
        Inherits Component

        Friend Manager As ADXOlFormsManager
        Private myLayout As ADXOlInspectorLayout = ADXOlInspectorLayout.olRight

        Public Property FormClassName As String = ""
        Public Property InspectorItemTypes As ADXOlInspectorItemTypes
        Public Property Enabled As Boolean = True

        Public Sub New(ByVal container As IContainer)
            container.Add(Me)
        End Sub

        Public Property InspectorLayout() As ADXOlInspectorLayout
            Get
                Return myLayout
            End Get
            Set(ByVal value As ADXOlInspectorLayout)
                myLayout = value
                If Manager IsNot Nothing Then Manager.ApplyLayout()
            End Set
        End Property
    End Class

    ''' <summary>A form the manager docks into an inspector window.</summary>
    Public Class ADXOlForm
        Inherits Form

        Public Event ADXBeforeFormShow()
        Public Event ADXAfterFormShow()
        Public Event ADXBeforeInspectorSubpaneClose()

        <Browsable(False)> Public Property InspectorObj As Object
        <Browsable(False)> Public Property OutlookAppObj As Object
        <Browsable(False)> Public Property AddinModule As Object

        Friend Sub RaiseBeforeFormShow()
            RaiseEvent ADXBeforeFormShow()
        End Sub
        Friend Sub RaiseAfterFormShow()
            RaiseEvent ADXAfterFormShow()
        End Sub
        Friend Sub RaiseBeforeSubpaneClose()
            RaiseEvent ADXBeforeInspectorSubpaneClose()
        End Sub
    End Class

End Namespace
