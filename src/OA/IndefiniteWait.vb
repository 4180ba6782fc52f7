''' <summary>
''' The "please wait" cover a panel shows over its content while a search runs: a label and a
''' marquee progress bar, centred.
''' </summary>
Friend Class IndefiniteWait
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents WaitLabel As System.Windows.Forms.Label
    Friend WithEvents WaitProgressBar As System.Windows.Forms.ProgressBar

    Public Sub New()
        Me.WaitLabel = New System.Windows.Forms.Label
        Me.WaitProgressBar = New System.Windows.Forms.ProgressBar
        Me.SuspendLayout()
        ' AutoSize is off so the label keeps its fixed 200 px width, which OnLayout relies on to
        ' centre it.
        Me.WaitLabel.AutoSize = False
        Me.WaitLabel.BackColor = System.Drawing.Color.Transparent
        Me.WaitLabel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WaitLabel.Size = New System.Drawing.Size(200, 20)
        Me.WaitLabel.Text = "Searching, please wait ..."
        Me.WaitLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.WaitProgressBar.Size = New System.Drawing.Size(160, 14)
        ' Marquee style animates continuously without a Value, fitting a wait of unknown length;
        ' the speed is the milliseconds between animation steps.
        Me.WaitProgressBar.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        Me.WaitProgressBar.MarqueeAnimationSpeed = 50
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.WaitLabel)
        Me.Controls.Add(Me.WaitProgressBar)
        Me.Name = "IndefiniteWait"
        Me.Size = New System.Drawing.Size(233, 217)
        Me.ResumeLayout(False)
    End Sub

    Protected Overrides Sub OnLayout(ByVal e As System.Windows.Forms.LayoutEventArgs)
        MyBase.OnLayout(e)
        ' Integer division centres both controls horizontally; at the default 233 x 217 size the
        ' label lands at (16, 88), ending at the midline 108, and the bar at (36, 112), 4 px below
        ' it.
        WaitLabel.Location = New Point((Width - WaitLabel.Width) \ 2, Height \ 2 - WaitLabel.Height)
        WaitProgressBar.Location = New Point((Width - WaitProgressBar.Width) \ 2, Height \ 2 + 4)
    End Sub
End Class
