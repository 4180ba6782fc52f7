Partial Class Frm3StateButton
    ''' <summary>
    ''' closeButtonBitmap is a horizontal strip of three frames, each the size of closeButtonRect:
    ''' normal at x 0, hover at x = width, pressed at x = 2 × width. A 16-pixel button needs a strip
    ''' at least 48 wide.
    ''' </summary>
    Dim closeButtonBitmap As Bitmap
    Dim closeButtonRect As Rectangle
    Dim closeButtonMouseOver As Boolean
    Dim closeButtonMouseClick As Boolean
    Dim gradientBackground As System.Drawing.Drawing2D.LinearGradientBrush
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
    Public Sub New(ByVal bmp As Bitmap, ByVal transparencyColor As Color)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.SetCloseButton(bmp, transparencyColor)
    End Sub

    ''' <summary>
    ''' Takes the strip of three frames (each a third of its width) with transparencyColor made
    ''' transparent; the button sits in the top right corner.
    ''' </summary>
    Public Sub SetCloseButton(ByVal bmp As Bitmap, ByVal transparencyColor As Color)
        closeButtonBitmap = New Bitmap(bmp)
        closeButtonBitmap.MakeTransparent(transparencyColor)
        closeButtonRect = New Rectangle(ClientSize.Width - bmp.Width \ 3 - 4, 4, bmp.Width \ 3, bmp.Height)
    End Sub

    Protected Overrides Sub OnResize(ByVal e As System.EventArgs)
        MyBase.OnResize(e)
        closeButtonRect.X = ClientSize.Width - closeButtonRect.Width - 4
    End Sub

    Protected Sub DrawCloseButton(ByVal g As Graphics)
        If IsNothing(closeButtonBitmap) Then Return
        Dim location As Point
        If closeButtonMouseClick Then
            location = New Point(closeButtonRect.Size.Width * 2, 0)
        ElseIf closeButtonMouseOver Then
            location = New Point(closeButtonRect.Size.Width, 0)
        Else
            location = New Point(0, 0)
        End If
        Dim normalImageArea As Rectangle = New Rectangle( _
            location, closeButtonRect.Size)
        g.DrawImage(closeButtonBitmap, closeButtonRect, _
            normalImageArea, GraphicsUnit.Pixel)
    End Sub


    ' Draws the close button straight to the window, outside a paint.
    Private Sub RedrawCloseButton()
        Using g As Graphics = System.Drawing.Graphics.FromHwnd(Me.Handle)
            Me.DrawCloseButton(g)
        End Using
    End Sub

    ''' <summary>
    ''' Draws straight to the window instead of invalidating, so the pressed frame shows at once.
    ''' </summary>
    Protected Overrides Sub OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseDown(e)
        If Me.closeButtonRect.Contains(e.X, e.Y) Then
            Me.closeButtonMouseClick = True
            Me.RedrawCloseButton()
        Else
            Me.closeButtonMouseClick = False
        End If

    End Sub


    ''' <summary>
    ''' Outside the button, redraws only on the move that leaves it.
    ''' </summary>
    Protected Overrides Sub OnMouseMove(ByVal e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseMove(e)
        If Me.closeButtonRect.Contains(e.X, e.Y) Then
            Me.closeButtonMouseOver = True
            Me.RedrawCloseButton()
        Else
            Dim oldMouseOver As Boolean = Me.closeButtonMouseOver
            Me.closeButtonMouseOver = False
            If oldMouseOver Then
                Me.RedrawCloseButton()
            End If
        End If

    End Sub

    ''' <summary>
    ''' A press that started on the button hides the form on release, wherever the pointer is. Hide
    ''' keeps the form for reuse.
    ''' </summary>
    Protected Overrides Sub OnMouseUp(ByVal e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseUp(e)
        If Me.closeButtonMouseClick Then
            Me.Hide()
            Me.closeButtonMouseClick = False
        End If

    End Sub

    ''' <summary>
    ''' The brush is built once for the current client size, in client coordinates as the painting
    ''' uses; later resizing does not rebuild it. A brush set before is disposed.
    ''' </summary>
    Public Sub SetBackgroundGradient(ByVal color1 As Color, _
        ByVal color2 As Color, ByVal angle As Integer)
        Dim drawRect As New Rectangle(Point.Empty, Me.ClientSize)
        If Not IsNothing(gradientBackground) Then gradientBackground.Dispose()
        gradientBackground = New System.Drawing.Drawing2D.LinearGradientBrush(drawRect, _
            color1, color2, angle)
    End Sub
    Private Sub Frm3StateButton_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        If Not IsNothing(gradientBackground) Then gradientBackground.Dispose()
    End Sub
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim g As System.Drawing.Graphics = e.Graphics
        If Not IsNothing(gradientBackground) Then
            g.FillRectangle(gradientBackground, e.ClipRectangle)
        End If
        Me.DrawCloseButton(g)
        MyBase.OnPaint(e)
    End Sub


End Class
