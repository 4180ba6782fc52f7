' Stands in for the UIComponents XP panel library: XPPanelGroup, which stacks its XPPanels top to bottom (the last
' control index on top, as docked controls stack), PanelSpacing apart, and scrolls when they do not fit.
Imports System.Windows.Forms.Layout

Namespace UIComponents

    Public Class XPPanelGroup
        Inherits Panel
        Implements ISupportInitialize

        Private _borderMargin As Size
        Private _spacing As Integer = 8
        Private _gradient As GradientColor = New GradientColor(Color.FromArgb(123, 162, 231), Color.FromArgb(99, 117, 214))
        Private ReadOnly _engine As New StackLayout()

        Public Sub New()
            SetStyle(ControlStyles.SupportsTransparentBackColor Or ControlStyles.ResizeRedraw Or ControlStyles.OptimizedDoubleBuffer, True)
        End Sub

        Public Property PanelSpacing As Integer
            Get
                Return _spacing
            End Get
            Set(ByVal value As Integer)
                _spacing = Math.Max(0, value)
                PerformLayout()
            End Set
        End Property

        ''' <summary>Space between the group's edges and its panels: Width left and right, Height at the top.</summary>
        Public Property BorderMargin As Size
            Get
                Return _borderMargin
            End Get
            Set(ByVal value As Size)
                _borderMargin = value
                PerformLayout()
            End Set
        End Property

        ''' <summary>The background gradient (top to bottom); Nothing leaves the plain background.</summary>
        Public Property PanelGradient As GradientColor
            Get
                Return _gradient
            End Get
            Set(ByVal value As GradientColor)
                _gradient = value
                Invalidate()
            End Set
        End Property

        ''' <summary>Moves the panel at control index fromIndex to toIndex and stacks the panels again.</summary>
        Public Sub MovePanel(ByVal fromIndex As Integer, ByVal toIndex As Integer)
            Controls.SetChildIndex(Controls(fromIndex), toIndex)
            PerformLayout()
            Invalidate(True)
        End Sub

        Public Overrides ReadOnly Property LayoutEngine As LayoutEngine
            Get
                Return _engine
            End Get
        End Property

        Protected Overrides Sub OnControlAdded(ByVal e As ControlEventArgs)
            MyBase.OnControlAdded(e)
            AddHandler e.Control.VisibleChanged, AddressOf ChildChanged
            AddHandler e.Control.SizeChanged, AddressOf ChildChanged
        End Sub

        Protected Overrides Sub OnControlRemoved(ByVal e As ControlEventArgs)
            RemoveHandler e.Control.VisibleChanged, AddressOf ChildChanged
            RemoveHandler e.Control.SizeChanged, AddressOf ChildChanged
            MyBase.OnControlRemoved(e)
        End Sub

        Private Sub ChildChanged(ByVal sender As Object, ByVal e As EventArgs)
            If Not _engine.Busy Then PerformLayout()
        End Sub

        Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
            MyBase.OnPaintBackground(e)
            If _gradient IsNot Nothing Then
                Using b As Brush = _gradient.CreateBrush(ClientRectangle, LinearGradientMode.Vertical)
                    e.Graphics.FillRectangle(b, ClientRectangle)
                End Using
            End If
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            SuspendLayout()
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            ResumeLayout(True)
        End Sub

        Private Class StackLayout
            Inherits LayoutEngine

            Public Busy As Boolean

            Public Overrides Function Layout(ByVal container As Object, ByVal layoutEventArgs As LayoutEventArgs) As Boolean
                Dim group As XPPanelGroup = DirectCast(container, XPPanelGroup)
                If Busy Then Return False
                Busy = True
                Try
                    Dim x As Integer = group._borderMargin.Width
                    Dim y As Integer = group._borderMargin.Height
                    Dim shown As New List(Of Control)
                    Dim total As Integer = y
                    For i As Integer = group.Controls.Count - 1 To 0 Step -1
                        Dim c As Control = group.Controls(i)
                        If group.Visible AndAlso Not c.Visible Then Continue For ' hidden panels take no room
                        shown.Add(c)
                        total += c.Height + group._spacing
                    Next
                    ' Leave room for the vertical scroll bar where the client area does not already exclude it.
                    Dim client As Integer = group.ClientSize.Width
                    If group.AutoScroll AndAlso total - group._spacing > group.ClientSize.Height AndAlso client = group.Width Then client -= SystemInformation.VerticalScrollBarWidth
                    Dim width As Integer = Math.Max(0, client - 2 * x)
                    For Each c As Control In shown
                        c.SetBounds(x + group.AutoScrollPosition.X, y + group.AutoScrollPosition.Y, width, c.Height)
                        y += c.Height + group._spacing
                    Next
                    group.AutoScrollMinSize = New Size(0, Math.Max(0, y - group._spacing))
                Finally
                    Busy = False
                End Try
                Return False
            End Function
        End Class

    End Class

End Namespace
