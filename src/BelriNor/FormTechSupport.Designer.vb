<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormTechSupport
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
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormTechSupport))
    Me.MainTab = New System.Windows.Forms.TabControl
    Me.TabPage1 = New System.Windows.Forms.TabPage
    Me.Label1 = New System.Windows.Forms.Label
    Me.PictureBox1 = New System.Windows.Forms.PictureBox
    Me.ProblemTextBox = New System.Windows.Forms.TextBox
    Me.TabPage2 = New System.Windows.Forms.TabPage
    Me.SystemInfoRichTextBox = New System.Windows.Forms.RichTextBox
    Me.TabPage3 = New System.Windows.Forms.TabPage
    Me.LogTextBox = New System.Windows.Forms.TextBox
    Me.SendButton = New System.Windows.Forms.Button
    Me.MainTab.SuspendLayout()
    Me.TabPage1.SuspendLayout()
    CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.TabPage2.SuspendLayout()
    Me.TabPage3.SuspendLayout()
    Me.SuspendLayout()
    '
    'MainTab
    '
    Me.MainTab.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
    Me.MainTab.Controls.Add(Me.TabPage1)
    Me.MainTab.Controls.Add(Me.TabPage2)
    Me.MainTab.Controls.Add(Me.TabPage3)
    Me.MainTab.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.MainTab.Location = New System.Drawing.Point(0, 1)
    Me.MainTab.Name = "MainTab"
    Me.MainTab.SelectedIndex = 0
    Me.MainTab.Size = New System.Drawing.Size(512, 427)
    Me.MainTab.TabIndex = 0
    '
    'TabPage1
    '
    Me.TabPage1.BackColor = System.Drawing.Color.White
    Me.TabPage1.BackgroundImage = CType(resources.GetObject("TabPage1.BackgroundImage"), System.Drawing.Image)
    Me.TabPage1.Controls.Add(Me.Label1)
    Me.TabPage1.Controls.Add(Me.PictureBox1)
    Me.TabPage1.Controls.Add(Me.ProblemTextBox)
    Me.TabPage1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.TabPage1.Location = New System.Drawing.Point(4, 22)
    Me.TabPage1.Name = "TabPage1"
    Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
    Me.TabPage1.Size = New System.Drawing.Size(504, 401)
    Me.TabPage1.TabIndex = 0
    Me.TabPage1.Text = "Problem Description"
    '
    'Label1
    '
    Me.Label1.AutoSize = True
    Me.Label1.BackColor = System.Drawing.Color.Transparent
    Me.Label1.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label1.Location = New System.Drawing.Point(35, 10)
    Me.Label1.Name = "Label1"
    Me.Label1.Size = New System.Drawing.Size(224, 16)
    Me.Label1.TabIndex = 2
    Me.Label1.Text = "Enter the problem description"
    '
    'PictureBox1
    '
    Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
    Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
    Me.PictureBox1.Location = New System.Drawing.Point(8, 10)
    Me.PictureBox1.Name = "PictureBox1"
    Me.PictureBox1.Size = New System.Drawing.Size(21, 19)
    Me.PictureBox1.TabIndex = 1
    Me.PictureBox1.TabStop = False
    '
    'ProblemTextBox
    '
    Me.ProblemTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
    Me.ProblemTextBox.BorderStyle = System.Windows.Forms.BorderStyle.None
    Me.ProblemTextBox.Location = New System.Drawing.Point(0, 35)
    Me.ProblemTextBox.Multiline = True
    Me.ProblemTextBox.Name = "ProblemTextBox"
    Me.ProblemTextBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
    Me.ProblemTextBox.Size = New System.Drawing.Size(504, 363)
    Me.ProblemTextBox.TabIndex = 0
    Me.ProblemTextBox.Text = ControlChars.CrLf & "I was doing {please explain}" & ControlChars.CrLf & ControlChars.CrLf & "The error message" & _
        " I received was {please include the error message}"
    '
    'TabPage2
    '
    Me.TabPage2.Controls.Add(Me.SystemInfoRichTextBox)
    Me.TabPage2.Location = New System.Drawing.Point(4, 22)
    Me.TabPage2.Name = "TabPage2"
    Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
    Me.TabPage2.Size = New System.Drawing.Size(504, 401)
    Me.TabPage2.TabIndex = 1
    Me.TabPage2.Text = "You will be sending this information"
    Me.TabPage2.UseVisualStyleBackColor = True
    '
    'SystemInfoRichTextBox
    '
    Me.SystemInfoRichTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
    Me.SystemInfoRichTextBox.BorderStyle = System.Windows.Forms.BorderStyle.None
    Me.SystemInfoRichTextBox.Location = New System.Drawing.Point(3, 3)
    Me.SystemInfoRichTextBox.Name = "SystemInfoRichTextBox"
    Me.SystemInfoRichTextBox.ReadOnly = True
    Me.SystemInfoRichTextBox.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.Vertical
    Me.SystemInfoRichTextBox.Size = New System.Drawing.Size(498, 395)
    Me.SystemInfoRichTextBox.TabIndex = 1
    Me.SystemInfoRichTextBox.TabStop = False
    Me.SystemInfoRichTextBox.Text = ""
    '
    'TabPage3
    '
    Me.TabPage3.Controls.Add(Me.LogTextBox)
    Me.TabPage3.Location = New System.Drawing.Point(4, 22)
    Me.TabPage3.Name = "TabPage3"
    Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
    Me.TabPage3.Size = New System.Drawing.Size(504, 401)
    Me.TabPage3.TabIndex = 2
    Me.TabPage3.Text = "Log"
    Me.TabPage3.UseVisualStyleBackColor = True
    '
    'LogTextBox
    '
    Me.LogTextBox.BorderStyle = System.Windows.Forms.BorderStyle.None
    Me.LogTextBox.Dock = System.Windows.Forms.DockStyle.Fill
    Me.LogTextBox.Location = New System.Drawing.Point(3, 3)
    Me.LogTextBox.Multiline = True
    Me.LogTextBox.Name = "LogTextBox"
    Me.LogTextBox.ReadOnly = True
    Me.LogTextBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
    Me.LogTextBox.Size = New System.Drawing.Size(498, 395)
    Me.LogTextBox.TabIndex = 0
    '
    'SendButton
    '
    Me.SendButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.SendButton.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.SendButton.Image = CType(resources.GetObject("SendButton.Image"), System.Drawing.Image)
    Me.SendButton.Location = New System.Drawing.Point(386, 434)
    Me.SendButton.Name = "SendButton"
    Me.SendButton.Size = New System.Drawing.Size(111, 28)
    Me.SendButton.TabIndex = 1
    Me.SendButton.Text = "&Send For Help"
    Me.SendButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
    Me.SendButton.UseVisualStyleBackColor = True
    '
    'FormTechSupport
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(509, 474)
    Me.Controls.Add(Me.SendButton)
    Me.Controls.Add(Me.MainTab)
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.MinimizeBox = False
    Me.Name = "FormTechSupport"
    Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
    Me.Text = "Technical Support"
    Me.MainTab.ResumeLayout(False)
    Me.TabPage1.ResumeLayout(False)
    Me.TabPage1.PerformLayout()
    CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
    Me.TabPage2.ResumeLayout(False)
    Me.TabPage3.ResumeLayout(False)
    Me.TabPage3.PerformLayout()
    Me.ResumeLayout(False)

  End Sub
    Friend WithEvents MainTab As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents SendButton As System.Windows.Forms.Button
    Friend WithEvents SystemInfoRichTextBox As System.Windows.Forms.RichTextBox
    Friend WithEvents ProblemTextBox As System.Windows.Forms.TextBox
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents LogTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox

End Class
