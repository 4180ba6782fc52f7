' Makes a button act like a read-only combo box. A click places a Frm3StateButton pop-up directly
' below the button, at the button's width and DropDownHeight tall, holding the assigned user
' control. Assigning the control wires the form's VisibleChanged event to DropDownVisibleChanged,
' which subclasses override to react to opening and closing. The pop-up hides when it loses focus
' and is closed on Dispose.
Imports System.Windows.Forms
Class ComboBoxReadOnlyEx
    Inherits System.Windows.Forms.Button

    ''' <summary>
    ''' Pop-up height in pixels, applied on each click; it starts at 375.
    ''' </summary>
    Protected myFormHeight As Integer = 375
    Protected WithEvents myForm As Frm3StateButton

    Public Sub New()
        MyBase.New()
    End Sub
    Public Sub New(ByVal control As System.Windows.Forms.UserControl)
        MyBase.New()
        Me.DropDownUserControl = control
    End Sub

    Public Property Title() As String
        Get
            Title = ""

            If Not IsNothing(Me.myForm) Then
                Title = Me.myForm.InfoLabel.Text
            End If
        End Get
        Set(ByVal value As String)
            If Not IsNothing(Me.myForm) Then
                Me.myForm.InfoLabel.Text = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Needs the pop-up to exist. Setting it to True also performs a click, which moves the pop-up
    ''' back below the button.
    ''' </summary>
    Public Property DropDownVisible() As Boolean
        Get
            Return Me.myForm.Visible
        End Get
        Set(ByVal value As Boolean)
            Me.myForm.Visible = value
            If Me.myForm.Visible Then
                Me.PerformClick()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Every assignment creates a new pop-up. Its width is the button's width at that moment, and
    ''' it stays hidden until the button is clicked.
    ''' </summary>
    Public WriteOnly Property DropDownUserControl() As System.Windows.Forms.UserControl
        Set(ByVal value As System.Windows.Forms.UserControl)
            Me.myForm = New Frm3StateButton

            If Not IsNothing(Me.myForm) Then
                Me.myForm.Width = Me.Width
                Me.myForm.SetCloseButton(My.Resources.ThreeCloseButtons, Drawing.Color.Magenta)
                Me.myForm.ContentPanel.Controls.Add(value)
                Me.myForm.Hide()

                AddHandler Me.myForm.VisibleChanged, AddressOf DropDownVisibleChanged
            End If
        End Set
    End Property

    Public Property DropDownHeight() As Integer
        Get
            Return myFormHeight
        End Get
        Set(ByVal value As Integer)
            myFormHeight = value
        End Set
    End Property

    Public Sub Close()
        If Not IsNothing(Me.myForm) Then
            Me.myForm.Close()
        End If
    End Sub

    Private Sub ComboBoxReadOnlyEx_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Click
        If IsNothing(Me.myForm) Then Exit Sub

        With myForm
            ' Starts from the button's screen rectangle and moves down by the button's height. A
            ' button at screen (100, 200) that is 25 high gets a pop-up top of 225.
            .Bounds = Me.RectangleToScreen(Me.ClientRectangle)
            .Top = .Top + Me.Height
            .Height = myFormHeight
            .Show()
            .BringToFront()
        End With
    End Sub

    ''' <summary>
    ''' Empty hook, called each time the pop-up is shown or hidden.
    ''' </summary>
    Protected Overridable Sub DropDownVisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
        If Not IsNothing(Me.myForm) Then
            Me.myForm.Close()
            Me.myForm = Nothing
        End If
    End Sub
    Private Sub myForm_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles myForm.Leave
        Me.myForm.Hide()
    End Sub
End Class
