<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FatalError
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Info = New System.Windows.Forms.Label
        Me.InfoLinkLabel = New System.Windows.Forms.LinkLabel
        Me.SuspendLayout()
        '
        'Info
        '
        Me.Info.AutoSize = True
        Me.Info.BackColor = System.Drawing.Color.Transparent
        Me.Info.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Info.Image = Global.OA.My.Resources.Resources.redcross
        Me.Info.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Info.Location = New System.Drawing.Point(18, 29)
        Me.Info.Name = "Info"
        Me.Info.Size = New System.Drawing.Size(38, 13)
        Me.Info.TabIndex = 0
        Me.Info.Tag = "     {0}"
        Me.Info.Text = "     {0}"
        Me.Info.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'InfoLinkLabel
        '
        Me.InfoLinkLabel.AutoSize = True
        Me.InfoLinkLabel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InfoLinkLabel.Location = New System.Drawing.Point(21, 63)
        Me.InfoLinkLabel.Name = "InfoLinkLabel"
        Me.InfoLinkLabel.Size = New System.Drawing.Size(56, 13)
        Me.InfoLinkLabel.TabIndex = 1
        Me.InfoLinkLabel.TabStop = True
        Me.InfoLinkLabel.Text = "LinkLabel1"
        '
        'FatalError
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.InfoLinkLabel)
        Me.Controls.Add(Me.Info)
        Me.Name = "FatalError"
        Me.Size = New System.Drawing.Size(233, 217)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Info As System.Windows.Forms.Label
    Friend WithEvents InfoLinkLabel As System.Windows.Forms.LinkLabel

End Class
