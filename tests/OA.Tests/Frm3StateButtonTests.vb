''' <summary>The drop-down form of the control panel's folder chooser: its gradient background.</summary>
Public Class Frm3StateButtonTests
    <Fact>
    Public Sub GradientStartsAtTheClientEdgeWhereverTheFormIs()
        Using f As New OA.Frm3StateButton, bmp As New Drawing.Bitmap(238, 221)
            ' The form is moved away from the screen origin, so a gradient laid out in screen
            ' rather than client coordinates would show the wrong colours at the sampled edge
            ' pixels.
            f.Location = New Drawing.Point(300, 200)
            f.SetBackgroundGradient(Drawing.Color.Red, Drawing.Color.Blue, 0)
            Using g As Drawing.Graphics = Drawing.Graphics.FromImage(bmp)
                ' OnPaint is protected, so it is reached through reflection and paints straight
                ' into the bitmap, with no window shown.
                GetType(Control).GetMethod("OnPaint", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(f, {New PaintEventArgs(g, New Drawing.Rectangle(0, 0, 238, 221))})
            End Using
            Dim left As Drawing.Color = bmp.GetPixel(1, 100), right As Drawing.Color = bmp.GetPixel(236, 100)
            ' Mostly red near the left edge and mostly blue near the right edge means the angle-0
            ' gradient spans exactly the client width.
            Assert.True(left.R > 200 And left.B < 55 And right.B > 200 And right.R < 55, left.ToString & " " & right.ToString)
        End Using
    End Sub
End Class
