' Stands in for the UIComponents XP panel library: XPPanel, a caption (gradient, image from an ImageSet, text, an
' arrow) over a content area, always expanded (no animation).
Namespace UIComponents

    Public Class XPPanel
        Inherits Panel

        Private _caption As String = String.Empty
        Private _captionHeight As Integer = 33
        Private _panelHeight As Integer
        Private _hot As Boolean
        Private _pressed As Boolean

        Public Sub New(ByVal expandedHeight As Integer)
            SetStyle(ControlStyles.SupportsTransparentBackColor Or ControlStyles.ResizeRedraw Or ControlStyles.OptimizedDoubleBuffer Or
                     ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint, True)
            _panelHeight = Math.Max(0, expandedHeight - _captionHeight)
            Height = expandedHeight
        End Sub

        Public Property Caption As String
            Get
                Return _caption
            End Get
            Set(ByVal value As String)
                _caption = value
                Invalidate()
            End Set
        End Property

        ''' <summary>Height of the content area (the panel is the caption's height taller).</summary>
        Public Property PanelHeight As Integer
            Get
                Return _panelHeight
            End Get
            Set(ByVal value As Integer)
                _panelHeight = Math.Max(0, value)
                Height = _captionHeight + _panelHeight
            End Set
        End Property

        ''' <summary>
        ''' AnimationRate is stored but never read here, because this panel never collapses or
        ''' expands; in the library's XPPanel it sets the speed of that animation.
        ''' </summary>
        Public Property AnimationRate As Integer
        Public Property CaptionCornerType As CornerType = CornerType.TopCurved
        Public ReadOnly Property CaptionGradient As New GradientColor(Color.White, Color.FromArgb(199, 211, 247))
        Public Property CaptionGradientMode As LinearGradientMode = LinearGradientMode.Horizontal
        Public Property CaptionUnderline As Color = Color.White
        Public ReadOnly Property PanelGradient As New GradientColor(Color.FromArgb(214, 223, 247), Color.FromArgb(214, 223, 247))
        Public Property PanelGradientMode As LinearGradientMode = LinearGradientMode.Vertical
        Public Property HorzAlignment As StringAlignment = StringAlignment.Near
        Public Property VertAlignment As StringAlignment = StringAlignment.Center
        Public Property ImageItems As New PanelImageItems()
        Public ReadOnly Property TextColors As New PanelTextColors(Color.FromArgb(33, 93, 198))
        Public ReadOnly Property TextHighlightColors As New PanelTextColors(Color.FromArgb(66, 142, 255))
        Public Property XPPanelStyle As XPPanelStyle = XPPanelStyle.WindowsXP

        ''' <summary>The content area: below the caption, inside a 2-pixel border.</summary>
        Public Overrides ReadOnly Property DisplayRectangle As Rectangle
            Get
                Return New Rectangle(2, _captionHeight + 2, Math.Max(0, Width - 4), Math.Max(0, Height - _captionHeight - 4))
            End Get
        End Property

        Private ReadOnly Property CaptionRect As Rectangle
            Get
                Return New Rectangle(0, 0, Width, _captionHeight)
            End Get
        End Property

        Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            SetHot(CaptionRect.Contains(e.Location))
        End Sub

        Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
            MyBase.OnMouseLeave(e)
            SetHot(False)
        End Sub

        ''' <summary>
        ''' A left press on the caption only marks it pressed, which selects the Pressed image and
        ''' repaints the caption; a caption click never collapses the panel here, unlike the
        ''' library's XPPanel, where it toggles the panel.
        ''' </summary>
        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            _pressed = e.Button = MouseButtons.Left AndAlso CaptionRect.Contains(e.Location)
            Invalidate(CaptionRect)
        End Sub

        Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            _pressed = False
            Invalidate(CaptionRect)
        End Sub

        Private Sub SetHot(ByVal hot As Boolean)
            If hot = _hot Then Return
            _hot = hot
            Cursor = If(hot, Cursors.Hand, Cursors.Default)
            Invalidate(CaptionRect)
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Dim g As Graphics = e.Graphics
            g.SmoothingMode = SmoothingMode.AntiAlias
            Dim cap As Rectangle = CaptionRect
            If Height > _captionHeight Then
                Dim body As New Rectangle(0, _captionHeight, Width - 1, Height - _captionHeight - 1)
                Using b As Brush = PanelGradient.CreateBrush(body, PanelGradientMode), p As New Pen(CaptionGradient.End)
                    g.FillRectangle(b, body)
                    g.DrawRectangle(p, body)
                End Using
            End If
            Using path As GraphicsPath = CaptionPath(cap), b As Brush = CaptionGradient.CreateBrush(cap, CaptionGradientMode)
                g.FillPath(b, path)
            End Using
            Using p As New Pen(CaptionUnderline)
                g.DrawLine(p, 0, _captionHeight - 1, Width, _captionHeight - 1)
            End Using
            Dim textLeft As Integer = 6
            Dim img As Image = CaptionImage()
            If img IsNot Nothing Then
                Dim side As Integer = Math.Min(_captionHeight - 4, Math.Max(ImageItems.ImageSet.Size.Width, ImageItems.ImageSet.Size.Height))
                g.DrawImage(img, New Rectangle(4, 2, side, side))
                textLeft = side + 10
            End If
            Dim fore As Color = If(Not Enabled, SystemColors.GrayText, If(_hot, TextHighlightColors.Foreground, TextColors.Foreground))
            Dim textRect As New RectangleF(textLeft, 0, Math.Max(0, Width - textLeft - _captionHeight), _captionHeight)
            Using sf As New StringFormat() With {.Alignment = HorzAlignment, .LineAlignment = VertAlignment, .Trimming = StringTrimming.EllipsisCharacter},
                  tb As New SolidBrush(fore)
                sf.FormatFlags = StringFormatFlags.NoWrap
                g.DrawString(_caption, Font, tb, textRect, sf)
            End Using
            DrawArrow(g, fore)
            MyBase.OnPaint(e)
        End Sub

        ''' <summary>The ImageSet image for the caption's state (disabled, pressed, highlight or normal).</summary>
        Private Function CaptionImage() As Image
            If ImageItems Is Nothing OrElse ImageItems.ImageSet Is Nothing Then Return Nothing
            Dim index As Integer = ImageItems.Normal
            If Not Enabled Then
                index = ImageItems.Disabled
            ElseIf _pressed Then
                index = ImageItems.Pressed
            ElseIf _hot Then
                index = ImageItems.Highlight
            End If
            Return ImageItems.ImageSet.GetImage(index)
        End Function

        Private Function CaptionPath(ByVal r As Rectangle) As GraphicsPath
            Dim path As New GraphicsPath()
            Dim d As Integer = Math.Min(12, r.Height)
            If CaptionCornerType = CornerType.TopCurved Then path.AddArc(r.X, r.Y, d, d, 180, 90) Else path.AddLine(r.X, r.Y, r.X, r.Y)
            path.AddArc(r.Right - d - 1, r.Y, d, d, 270, 90) ' both corner types round the top right corner
            path.AddLine(r.Right, r.Bottom, r.X, r.Bottom)
            path.CloseFigure()
            Return path
        End Function

        ''' <summary>A chevron (up) at the caption's right end, in a circle for the XP style.</summary>
        Private Sub DrawArrow(ByVal g As Graphics, ByVal color As Color)
            Dim size As Integer = 16
            Dim cx As Integer = Width - size \ 2 - 8
            Dim cy As Integer = _captionHeight \ 2
            Using p As New Pen(color, 2)
                If XPPanelStyle = XPPanelStyle.WindowsXP Then g.DrawEllipse(Pens.White, cx - size \ 2, cy - size \ 2, size, size)
                Dim dy As Integer = -2
                g.DrawLines(p, {New Point(cx - 4, cy - dy), New Point(cx, cy + dy), New Point(cx + 4, cy - dy)})
            End Using
        End Sub

    End Class

End Namespace
