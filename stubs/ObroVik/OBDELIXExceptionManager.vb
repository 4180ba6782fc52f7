' Stands in for the ObroVik add-in framework's error dialog (ObroVik.OL.OBDELIXExceptionManager).
Namespace ObroVik.OL

    Public Class OBDELIXExceptionManager

        Public Enum UserErrorDefaultButton
            Button3 = 2
        End Enum

        ' Shows the title, the detail and the exception's message with OK and Cancel (else OK alone) and
        ' the error icon when asked for; returns the button pressed. A default button beyond the buttons
        ' shown falls back to the first.
        Public Shared Function ShowDialog(ByVal title As String, ByVal detail As String, ByVal exception As Exception,
                                          ByVal buttons As MessageBoxButtons, ByVal icon As MessageBoxIcon,
                                          ByVal defaultButton As UserErrorDefaultButton) As DialogResult
            ' Only OKCancel gets two buttons; YesNo, YesNoCancel and every other MessageBoxButtons
            ' value show OK alone. Only MessageBoxIcon.Error draws an icon. MessageBox.Show would
            ' show the buttons and icon asked for.
            Dim results As DialogResult() = If(buttons = MessageBoxButtons.OKCancel, {DialogResult.OK, DialogResult.Cancel}, {DialogResult.OK})

            Using form As New Form()
                form.Text = "Error"
                form.FormBorderStyle = FormBorderStyle.FixedDialog
                form.MinimizeBox = False : form.MaximizeBox = False
                form.StartPosition = FormStartPosition.CenterScreen
                form.ClientSize = New Size(460, 260)

                If icon = MessageBoxIcon.Error Then
                    form.Controls.Add(New PictureBox() With {.Image = SystemIcons.Error.ToBitmap(), .Bounds = New Rectangle(12, 12, 32, 32)})
                End If
                form.Controls.Add(New Label() With {.Text = title, .Font = New Font(form.Font, FontStyle.Bold), .Bounds = New Rectangle(54, 12, 394, 34)})
                form.Controls.Add(New Label() With {.Text = detail, .Bounds = New Rectangle(54, 50, 394, 34)})
                form.Controls.Add(New Label() With {.Text = "Details:", .Bounds = New Rectangle(12, 90, 100, 16)})
                Dim message As String = If(exception Is Nothing, "", exception.GetType().FullName & ": " & exception.Message)
                form.Controls.Add(New TextBox() With {.Text = message, .Multiline = True, .ReadOnly = True,
                                                      .ScrollBars = ScrollBars.Vertical, .Bounds = New Rectangle(12, 108, 436, 100)})

                Dim x As Integer = form.ClientSize.Width - 12 - results.Length * 81
                For i As Integer = 0 To results.Length - 1
                    Dim button As New Button() With {.Text = results(i).ToString(), .DialogResult = results(i),
                                                     .Bounds = New Rectangle(x + i * 81, 222, 75, 25)}
                    form.Controls.Add(button)
                    If i = CInt(defaultButton) OrElse (i = 0 AndAlso CInt(defaultButton) >= results.Length) Then form.AcceptButton = button : form.ActiveControl = button
                    If results(i) = DialogResult.Cancel Then form.CancelButton = button
                Next
                Return form.ShowDialog()
            End Using
        End Function

    End Class

End Namespace
