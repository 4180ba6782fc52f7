''' <summary>
''' The registration form: the serial number and the licensee's name are stored (RegName, Reg2)
''' and activated by hand through SetHotColor; the status is reported to the user.
''' </summary>
Friend Class FrmReg
    Inherits System.Windows.Forms.Form

    Friend WithEvents SerialLabel As System.Windows.Forms.Label
    Friend WithEvents SerialTextBox As System.Windows.Forms.TextBox
    Friend WithEvents NameLabel As System.Windows.Forms.Label
    Friend WithEvents NameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ActivateButton As System.Windows.Forms.Button
    Friend WithEvents CancelButton1 As System.Windows.Forms.Button

    ''' <summary>
    ''' Builds the dialog in code; each text box opens holding the current value of RegName or Reg2,
    ''' so a reopened form shows what was last stored.
    ''' </summary>
    Public Sub New()
        Me.SerialLabel = New System.Windows.Forms.Label
        Me.SerialTextBox = New System.Windows.Forms.TextBox
        Me.NameLabel = New System.Windows.Forms.Label
        Me.NameTextBox = New System.Windows.Forms.TextBox
        Me.ActivateButton = New System.Windows.Forms.Button
        Me.CancelButton1 = New System.Windows.Forms.Button
        Me.SuspendLayout()
        Me.SerialLabel.AutoSize = True
        Me.SerialLabel.Location = New System.Drawing.Point(12, 18)
        Me.SerialLabel.Text = "Serial number:"
        Me.SerialTextBox.Location = New System.Drawing.Point(110, 15)
        Me.SerialTextBox.Size = New System.Drawing.Size(230, 21)
        Me.SerialTextBox.Text = RegName
        Me.NameLabel.AutoSize = True
        Me.NameLabel.Location = New System.Drawing.Point(12, 48)
        Me.NameLabel.Text = "Licensed to:"
        Me.NameTextBox.Location = New System.Drawing.Point(110, 45)
        Me.NameTextBox.Size = New System.Drawing.Size(230, 21)
        Me.NameTextBox.Text = Reg2
        Me.ActivateButton.Location = New System.Drawing.Point(184, 82)
        Me.ActivateButton.Size = New System.Drawing.Size(75, 23)
        Me.ActivateButton.Text = "Activate"
        ' With this DialogResult set, a click closes the form shown with ShowDialog and returns
        ' Cancel without any handler; Activate has none, so it closes only when its handler sets
        ' DialogResult itself.
        Me.CancelButton1.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelButton1.Location = New System.Drawing.Point(265, 82)
        Me.CancelButton1.Size = New System.Drawing.Size(75, 23)
        Me.CancelButton1.Text = "Cancel"
        ' Enter now clicks Activate and Escape clicks CancelButton1; the button's name keeps it
        ' apart from the form's own CancelButton property.
        Me.AcceptButton = Me.ActivateButton
        Me.CancelButton = Me.CancelButton1
        Me.ClientSize = New System.Drawing.Size(354, 117)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.SerialLabel, Me.SerialTextBox, Me.NameLabel, Me.NameTextBox, Me.ActivateButton, Me.CancelButton1})
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Activate " & My.Application.Info.ProductName
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Private Sub ActivateButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ActivateButton.Click
        ' Both values are trimmed and stored before SetHotColor is called, so they stay stored
        ' even when activation fails and reappear when the form is opened again.
        RegName = SerialTextBox.Text.Trim()
        Reg2 = NameTextBox.Text.Trim()
        ' A status of 0 is the only success; any other value is reported and the form stays open
        ' for another attempt.
        Dim status As Integer = SetHotColor()
        If status = 0 Then
            MessageBox.Show("Thank you, " & My.Application.Info.ProductName & " is activated.", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
            ' Setting DialogResult closes a modal form and hands OK back to the ShowDialog caller.
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Else
            ' SetHotColor logs the same text; the resource's literal "\n" become line breaks.
            MessageBox.Show(String.Format(My.Resources.E_ActivateError, ModCosmestics.Resize(status)).Replace("\n", Environment.NewLine), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub
End Class
