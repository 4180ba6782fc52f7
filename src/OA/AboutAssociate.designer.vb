<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AboutAssociate
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AboutAssociate))
        Me.OK_Button = New System.Windows.Forms.Button
        Me.VersionGroupBox = New System.Windows.Forms.GroupBox
        Me.LabelLicStatus = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.LabelLicensedTo = New System.Windows.Forms.Label
        Me.LabelCopyRight = New System.Windows.Forms.Label
        Me.UrlLinkLabel = New System.Windows.Forms.LinkLabel
        Me.LogoPicture = New System.Windows.Forms.PictureBox
        Me.LabelProductVersion = New System.Windows.Forms.Label
        Me.LabelSN = New System.Windows.Forms.Label
        Me.VersionGroupBox.SuspendLayout()
        CType(Me.LogoPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.BackgroundImage = My.Resources.Resources.silver
        Me.OK_Button.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.OK_Button.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.OK_Button.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OK_Button.Image = My.Resources.Resources.greentick
        Me.OK_Button.Location = New System.Drawing.Point(314, 180)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(73, 23)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "OK"
        Me.OK_Button.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        '
        'VersionGroupBox
        '
        Me.VersionGroupBox.BackColor = System.Drawing.Color.Transparent
        Me.VersionGroupBox.Controls.Add(Me.LabelSN)
        Me.VersionGroupBox.Controls.Add(Me.LabelLicStatus)
        Me.VersionGroupBox.Controls.Add(Me.Label1)
        Me.VersionGroupBox.Controls.Add(Me.OK_Button)
        Me.VersionGroupBox.Controls.Add(Me.LabelLicensedTo)
        Me.VersionGroupBox.Controls.Add(Me.LabelCopyRight)
        Me.VersionGroupBox.Controls.Add(Me.UrlLinkLabel)
        Me.VersionGroupBox.Controls.Add(Me.LogoPicture)
        Me.VersionGroupBox.Controls.Add(Me.LabelProductVersion)
        Me.VersionGroupBox.Location = New System.Drawing.Point(12, 12)
        Me.VersionGroupBox.Name = "VersionGroupBox"
        Me.VersionGroupBox.Size = New System.Drawing.Size(405, 224)
        Me.VersionGroupBox.TabIndex = 4
        Me.VersionGroupBox.TabStop = False
        '
        'LabelLicStatus
        '
        Me.LabelLicStatus.AutoSize = True
        Me.LabelLicStatus.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelLicStatus.ForeColor = System.Drawing.Color.Chocolate
        Me.LabelLicStatus.Location = New System.Drawing.Point(20, 100)
        Me.LabelLicStatus.Name = "LabelLicStatus"
        Me.LabelLicStatus.Size = New System.Drawing.Size(106, 14)
        Me.LabelLicStatus.TabIndex = 13
        Me.LabelLicStatus.Text = "Evaluation Copy"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(20, 125)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(80, 13)
        Me.Label1.TabIndex = 11
        Me.Label1.Text = "Serial Number: "
        '
        'LabelLicensedTo
        '
        Me.LabelLicensedTo.AutoSize = True
        Me.LabelLicensedTo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelLicensedTo.Location = New System.Drawing.Point(20, 100)
        Me.LabelLicensedTo.Name = "LabelLicensedTo"
        Me.LabelLicensedTo.Size = New System.Drawing.Size(86, 13)
        Me.LabelLicensedTo.TabIndex = 9
        Me.LabelLicensedTo.Text = "Licensed To: {0}"
        '
        'LabelCopyRight
        '
        Me.LabelCopyRight.AutoSize = True
        Me.LabelCopyRight.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelCopyRight.ForeColor = System.Drawing.Color.DimGray
        Me.LabelCopyRight.Location = New System.Drawing.Point(20, 53)
        Me.LabelCopyRight.Name = "LabelCopyRight"
        Me.LabelCopyRight.Size = New System.Drawing.Size(141, 14)
        Me.LabelCopyRight.TabIndex = 8
        Me.LabelCopyRight.Text = "Copyright © 2006 TelmeVio"
        '
        'UrlLinkLabel
        '
        Me.UrlLinkLabel.ActiveLinkColor = System.Drawing.Color.Blue
        Me.UrlLinkLabel.AutoSize = True
        Me.UrlLinkLabel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.UrlLinkLabel.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UrlLinkLabel.Image = My.Resources.Resources.world
        Me.UrlLinkLabel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.UrlLinkLabel.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.UrlLinkLabel.Location = New System.Drawing.Point(173, 54)
        Me.UrlLinkLabel.Name = "UrlLinkLabel"
        Me.UrlLinkLabel.Size = New System.Drawing.Size(177, 13)
        Me.UrlLinkLabel.TabIndex = 7
        Me.UrlLinkLabel.TabStop = True
        Me.UrlLinkLabel.Text = "    www.addin-site.example"
        Me.UrlLinkLabel.VisitedLinkColor = System.Drawing.Color.Blue
        '
        'LogoPicture
        '
        Me.LogoPicture.Image = CType(resources.GetObject("LogoPicture.Image"), System.Drawing.Image)
        Me.LogoPicture.Location = New System.Drawing.Point(23, 19)
        Me.LogoPicture.Name = "LogoPicture"
        Me.LogoPicture.Size = New System.Drawing.Size(128, 31)
        Me.LogoPicture.TabIndex = 6
        Me.LogoPicture.TabStop = False
        '
        'LabelProductVersion
        '
        Me.LabelProductVersion.AutoSize = True
        Me.LabelProductVersion.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelProductVersion.Location = New System.Drawing.Point(173, 34)
        Me.LabelProductVersion.Name = "LabelProductVersion"
        Me.LabelProductVersion.Size = New System.Drawing.Size(51, 16)
        Me.LabelProductVersion.TabIndex = 5
        Me.LabelProductVersion.Text = "Version"
        '
        'LabelSN
        '
        Me.LabelSN.AutoSize = True
        Me.LabelSN.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSN.Location = New System.Drawing.Point(20, 149)
        Me.LabelSN.Name = "LabelSN"
        Me.LabelSN.Size = New System.Drawing.Size(75, 13)
        Me.LabelSN.TabIndex = 14
        Me.LabelSN.Text = "Not Applicable"
        '
        'AboutAssociate
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(435, 248)
        Me.Controls.Add(Me.VersionGroupBox)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AboutAssociate"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "About Associate"
        Me.VersionGroupBox.ResumeLayout(False)
        Me.VersionGroupBox.PerformLayout()
        CType(Me.LogoPicture, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents VersionGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents LogoPicture As System.Windows.Forms.PictureBox
    Friend WithEvents LabelProductVersion As System.Windows.Forms.Label
    Friend WithEvents UrlLinkLabel As System.Windows.Forms.LinkLabel
    Friend WithEvents LabelCopyRight As System.Windows.Forms.Label
    Friend WithEvents LabelLicensedTo As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents LabelLicStatus As System.Windows.Forms.Label
    Friend WithEvents LabelSN As System.Windows.Forms.Label

End Class
