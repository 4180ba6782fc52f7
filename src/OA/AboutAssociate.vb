Friend Class AboutAssociate

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Public Sub New()
      
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.LabelProductVersion.Text = "Version " + My.Application.Info.Version.ToString
        Me.LabelCopyRight.Text = My.Application.Info.Copyright

        ' In the Normal state the serial label shows RegName and the licensed-to label is shown;
        ' in any other state only the license status is shown and the serial is blanked.
        If WinFormState = FormWindowState.Normal Then
            Me.LabelSN.Text = RegName
            Me.LabelLicStatus.Visible = False
            ' The label's designer text is the format string, so Reg2 fills its placeholder.
            Me.LabelLicensedTo.Text = String.Format(Me.LabelLicensedTo.Text, Reg2)
            Me.LabelLicensedTo.Visible = True
        Else
            Me.LabelLicensedTo.Visible = False
            Me.LabelLicStatus.Visible = True
            Me.LabelSN.Text = String.Empty
        End If

    End Sub

    Private Sub UrlLinkLabel_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles UrlLinkLabel.LinkClicked
        System.Diagnostics.Process.Start(My.Settings.ProductWebsite)
    End Sub

    Protected Overloads Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaint(e)
        ' Vertical white-to-cornflower-blue gradient over the clip rectangle only; the brush is
        ' disposed after use.
        Dim br As New System.Drawing.Drawing2D.LinearGradientBrush(e.ClipRectangle, Color.White, Color.CornflowerBlue, Drawing2D.LinearGradientMode.Vertical)
        e.Graphics.FillRectangle(br, e.ClipRectangle)
        br.Dispose()
    End Sub

End Class
