' Stands in for the UIComponents XP panel library: ItemLayoutPanel, the content area inside an XPPanel.
Namespace UIComponents

    Public Class ItemLayoutPanel
        Inherits Panel
        Implements ISupportInitialize

        Private _borderMargin As Size
        Private _gradient As GradientColor = New GradientColor()
        Private _style As BackgroundStyle = BackgroundStyle.Normal

        Public Sub New()
            SetStyle(ControlStyles.SupportsTransparentBackColor Or ControlStyles.ResizeRedraw Or ControlStyles.OptimizedDoubleBuffer, True)
        End Sub

        ''' <summary>Gradient drawn behind the items when BackgroundStyle is Gradient; Nothing draws none.</summary>
        Public Property PanelGradient As GradientColor
            Get
                Return _gradient
            End Get
            Set(ByVal value As GradientColor)
                _gradient = value
                Invalidate()
            End Set
        End Property

        Public Property BackgroundStyle As BackgroundStyle
            Get
                Return _style
            End Get
            Set(ByVal value As BackgroundStyle)
                _style = value
                Invalidate()
            End Set
        End Property

        ''' <summary>Space kept free on the left/right (Width) and top/bottom (Height) of the items.</summary>
        Public Property BorderMargin As Size
            Get
                Return _borderMargin
            End Get
            Set(ByVal value As Size)
                _borderMargin = value
                Padding = New Padding(value.Width, value.Height, value.Width, value.Height)
            End Set
        End Property

        Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
            MyBase.OnPaintBackground(e)
            If _style = BackgroundStyle.Gradient AndAlso _gradient IsNot Nothing Then
                Using b As Brush = _gradient.CreateBrush(ClientRectangle, LinearGradientMode.Vertical)
                    e.Graphics.FillRectangle(b, ClientRectangle)
                End Using
            End If
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            SuspendLayout()
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            ResumeLayout(False)
        End Sub

    End Class

End Namespace
