' A user control that offers buy and activate actions, each reachable from both a link label and a
' picture box. The picture box click handlers forward to the matching link handlers and pass
' Nothing as the event arguments. Buying calls ModCosmestics.SetLightGreenColor, and activating
' shows a FrmReg dialog modally.
Partial Class LibHandle
    Inherits System.Windows.Forms.UserControl

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub BuyLinkLabel_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles BuyLinkLabel.LinkClicked
        ModCosmestics.SetLightGreenColor()
    End Sub

    Private Sub ActivateLinkLabel_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles ActivateLinkLabel.LinkClicked
        ' ShowDialog blocks until the FrmReg dialog is closed.
        With New FrmReg
            .ShowDialog()
        End With
    End Sub

    Private Sub BuyNowPictureBox_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BuyNowPictureBox.Click
        ' Nothing is passed as the event arguments; the link handler does not read them.
        BuyLinkLabel_LinkClicked(sender, Nothing)
    End Sub

    Private Sub ActivatePictureBox_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ActivatePictureBox.Click
        ActivateLinkLabel_LinkClicked(sender, Nothing)
    End Sub
End Class
