<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmControlPanel
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
            If Not IsNothing(OutlookApplication) Then OutlookApplication = Nothing
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it 
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmControlPanel))
        Me.TabControlPanel = New System.Windows.Forms.TabControl
        Me.ContactTabPage = New System.Windows.Forms.TabPage
        Me.AutoDetectLastSeenGroupBox = New System.Windows.Forms.GroupBox
        Me.AutoDetectLastSeenPictureBox = New System.Windows.Forms.PictureBox
        Me.AutoDetectLastSeenCheckBox = New System.Windows.Forms.CheckBox
        Me.ExcludeListGroupBox = New System.Windows.Forms.GroupBox
        Me.ExclusionListButton = New System.Windows.Forms.Button
        Me.ExclusionListPictureBox = New System.Windows.Forms.PictureBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.SaveContactFolderGroupBox = New System.Windows.Forms.GroupBox
        Me.SaveContactFolderButton = New OA.ComboBoxOutlookFolders
        Me.ContactsPictureBox = New System.Windows.Forms.PictureBox
        Me.ContactFolderLabel = New System.Windows.Forms.Label
        Me.AdvancedTabPage = New System.Windows.Forms.TabPage
        Me.TimeoutGroupBox = New System.Windows.Forms.GroupBox
        Me.SearchTimeoutLabel2 = New System.Windows.Forms.Label
        Me.SearchTimeoutLabel = New System.Windows.Forms.Label
        Me.SearchTimeoutTextBox = New System.Windows.Forms.TextBox
        Me.Timeout_PictureBox = New System.Windows.Forms.PictureBox
        Me.LogLevelGroupBox = New System.Windows.Forms.GroupBox
        Me.LogLevelPictureBox = New System.Windows.Forms.PictureBox
        Me.LogLevelLabel = New System.Windows.Forms.Label
        Me.LogLevelComboBox = New System.Windows.Forms.ComboBox
        Me.CmdOK = New System.Windows.Forms.Button
        Me.CmdCancel = New System.Windows.Forms.Button
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ContactFolderErrorProvider = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.TimeoutPictureBox = New System.Windows.Forms.PictureBox
        Me.GroupBox = New System.Windows.Forms.GroupBox
        Me.TabControlPanel.SuspendLayout()
        Me.ContactTabPage.SuspendLayout()
        Me.AutoDetectLastSeenGroupBox.SuspendLayout()
        CType(Me.AutoDetectLastSeenPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ExcludeListGroupBox.SuspendLayout()
        CType(Me.ExclusionListPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SaveContactFolderGroupBox.SuspendLayout()
        CType(Me.ContactsPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.AdvancedTabPage.SuspendLayout()
        Me.TimeoutGroupBox.SuspendLayout()
        CType(Me.Timeout_PictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LogLevelGroupBox.SuspendLayout()
        CType(Me.LogLevelPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ContactFolderErrorProvider, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TimeoutPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControlPanel
        '
        Me.TabControlPanel.Controls.Add(Me.ContactTabPage)
        Me.TabControlPanel.Controls.Add(Me.AdvancedTabPage)
        Me.TabControlPanel.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabControlPanel.Location = New System.Drawing.Point(-2, 0)
        Me.TabControlPanel.Name = "TabControlPanel"
        Me.TabControlPanel.SelectedIndex = 0
        Me.TabControlPanel.Size = New System.Drawing.Size(437, 433)
        Me.TabControlPanel.TabIndex = 0
        '
        'ContactTabPage
        '
        Me.ContactTabPage.Controls.Add(Me.AutoDetectLastSeenGroupBox)
        Me.ContactTabPage.Controls.Add(Me.ExcludeListGroupBox)
        Me.ContactTabPage.Controls.Add(Me.SaveContactFolderGroupBox)
        Me.ContactTabPage.Location = New System.Drawing.Point(4, 22)
        Me.ContactTabPage.Name = "ContactTabPage"
        Me.ContactTabPage.Size = New System.Drawing.Size(429, 407)
        Me.ContactTabPage.TabIndex = 1
        Me.ContactTabPage.Text = "Contact"
        Me.ContactTabPage.UseVisualStyleBackColor = True
        '
        'AutoDetectLastSeenGroupBox
        '
        Me.AutoDetectLastSeenGroupBox.Controls.Add(Me.AutoDetectLastSeenPictureBox)
        Me.AutoDetectLastSeenGroupBox.Controls.Add(Me.AutoDetectLastSeenCheckBox)
        Me.AutoDetectLastSeenGroupBox.Location = New System.Drawing.Point(10, 273)
        Me.AutoDetectLastSeenGroupBox.Name = "AutoDetectLastSeenGroupBox"
        Me.AutoDetectLastSeenGroupBox.Size = New System.Drawing.Size(405, 115)
        Me.AutoDetectLastSeenGroupBox.TabIndex = 4
        Me.AutoDetectLastSeenGroupBox.TabStop = False
        Me.AutoDetectLastSeenGroupBox.Text = "Last Contacted"
        '
        'AutoDetectLastSeenPictureBox
        '
        Me.AutoDetectLastSeenPictureBox.Image = CType(resources.GetObject("AutoDetectLastSeenPictureBox.Image"), System.Drawing.Image)
        Me.AutoDetectLastSeenPictureBox.Location = New System.Drawing.Point(14, 35)
        Me.AutoDetectLastSeenPictureBox.Name = "AutoDetectLastSeenPictureBox"
        Me.AutoDetectLastSeenPictureBox.Size = New System.Drawing.Size(52, 50)
        Me.AutoDetectLastSeenPictureBox.TabIndex = 1
        Me.AutoDetectLastSeenPictureBox.TabStop = False
        '
        'AutoDetectLastSeenCheckBox
        '
        Me.AutoDetectLastSeenCheckBox.AutoSize = True
        Me.AutoDetectLastSeenCheckBox.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AutoDetectLastSeenCheckBox.Location = New System.Drawing.Point(72, 50)
        Me.AutoDetectLastSeenCheckBox.Name = "AutoDetectLastSeenCheckBox"
        Me.AutoDetectLastSeenCheckBox.Size = New System.Drawing.Size(306, 17)
        Me.AutoDetectLastSeenCheckBox.TabIndex = 0
        Me.AutoDetectLastSeenCheckBox.TabStop = False
        Me.AutoDetectLastSeenCheckBox.Text = "Automatically record the last correspondant date"
        Me.ToolTip1.SetToolTip(Me.AutoDetectLastSeenCheckBox, "Save the last time an email was received from a contact")
        Me.AutoDetectLastSeenCheckBox.UseVisualStyleBackColor = True
        '
        'ExcludeListGroupBox
        '
        Me.ExcludeListGroupBox.Controls.Add(Me.ExclusionListButton)
        Me.ExcludeListGroupBox.Controls.Add(Me.ExclusionListPictureBox)
        Me.ExcludeListGroupBox.Controls.Add(Me.Label1)
        Me.ExcludeListGroupBox.Location = New System.Drawing.Point(10, 145)
        Me.ExcludeListGroupBox.Name = "ExcludeListGroupBox"
        Me.ExcludeListGroupBox.Size = New System.Drawing.Size(405, 122)
        Me.ExcludeListGroupBox.TabIndex = 3
        Me.ExcludeListGroupBox.TabStop = False
        Me.ExcludeListGroupBox.Text = "Exclusion List"
        '
        'ExclusionListButton
        '
        Me.ExclusionListButton.BackgroundImage = My.Resources.Resources.silver
        Me.ExclusionListButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ExclusionListButton.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ExclusionListButton.Location = New System.Drawing.Point(291, 45)
        Me.ExclusionListButton.Name = "ExclusionListButton"
        Me.ExclusionListButton.Size = New System.Drawing.Size(87, 28)
        Me.ExclusionListButton.TabIndex = 2
        Me.ExclusionListButton.Text = "Exclusion List"
        Me.ExclusionListButton.UseVisualStyleBackColor = True
        '
        'ExclusionListPictureBox
        '
        Me.ExclusionListPictureBox.Image = CType(resources.GetObject("ExclusionListPictureBox.Image"), System.Drawing.Image)
        Me.ExclusionListPictureBox.Location = New System.Drawing.Point(11, 33)
        Me.ExclusionListPictureBox.Name = "ExclusionListPictureBox"
        Me.ExclusionListPictureBox.Size = New System.Drawing.Size(50, 51)
        Me.ExclusionListPictureBox.TabIndex = 1
        Me.ExclusionListPictureBox.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(71, 53)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(214, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Don't show details on these contacts"
        '
        'SaveContactFolderGroupBox
        '
        Me.SaveContactFolderGroupBox.Controls.Add(Me.SaveContactFolderButton)
        Me.SaveContactFolderGroupBox.Controls.Add(Me.ContactsPictureBox)
        Me.SaveContactFolderGroupBox.Controls.Add(Me.ContactFolderLabel)
        Me.SaveContactFolderGroupBox.Location = New System.Drawing.Point(10, 16)
        Me.SaveContactFolderGroupBox.Name = "SaveContactFolderGroupBox"
        Me.SaveContactFolderGroupBox.Size = New System.Drawing.Size(405, 123)
        Me.SaveContactFolderGroupBox.TabIndex = 2
        Me.SaveContactFolderGroupBox.TabStop = False
        Me.SaveContactFolderGroupBox.Text = "Contacts Folder"
        '
        'SaveContactFolderButton
        '
        Me.SaveContactFolderButton.BackgroundImage = My.Resources.Resources.silver
        Me.SaveContactFolderButton.DropDownHeight = 375
        Me.SaveContactFolderButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.SaveContactFolderButton.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SaveContactFolderButton.Image = CType(resources.GetObject("SaveContactFolderButton.Image"), System.Drawing.Image)
        Me.SaveContactFolderButton.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.SaveContactFolderButton.Location = New System.Drawing.Point(63, 48)
        Me.SaveContactFolderButton.Name = "SaveContactFolderButton"
        Me.SaveContactFolderButton.Size = New System.Drawing.Size(315, 33)
        Me.SaveContactFolderButton.TabIndex = 7
        Me.SaveContactFolderButton.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.SaveContactFolderButton.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.SaveContactFolderButton.Title = ""
        Me.SaveContactFolderButton.UseVisualStyleBackColor = True
        '
        'ContactsPictureBox
        '
        Me.ContactsPictureBox.Image = CType(resources.GetObject("ContactsPictureBox.Image"), System.Drawing.Image)
        Me.ContactsPictureBox.Location = New System.Drawing.Point(11, 32)
        Me.ContactsPictureBox.Name = "ContactsPictureBox"
        Me.ContactsPictureBox.Size = New System.Drawing.Size(46, 37)
        Me.ContactsPictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.ContactsPictureBox.TabIndex = 5
        Me.ContactsPictureBox.TabStop = False
        '
        'ContactFolderLabel
        '
        Me.ContactFolderLabel.AutoSize = True
        Me.ContactFolderLabel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ContactFolderLabel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ContactFolderLabel.Location = New System.Drawing.Point(63, 32)
        Me.ContactFolderLabel.Name = "ContactFolderLabel"
        Me.ContactFolderLabel.Size = New System.Drawing.Size(244, 13)
        Me.ContactFolderLabel.TabIndex = 4
        Me.ContactFolderLabel.Text = "Save a new contact to this contacts folder"
        '
        'AdvancedTabPage
        '
        Me.AdvancedTabPage.Controls.Add(Me.TimeoutGroupBox)
        Me.AdvancedTabPage.Controls.Add(Me.LogLevelGroupBox)
        Me.AdvancedTabPage.Location = New System.Drawing.Point(4, 22)
        Me.AdvancedTabPage.Name = "AdvancedTabPage"
        Me.AdvancedTabPage.Padding = New System.Windows.Forms.Padding(3)
        Me.AdvancedTabPage.Size = New System.Drawing.Size(429, 407)
        Me.AdvancedTabPage.TabIndex = 2
        Me.AdvancedTabPage.Text = "Advanced"
        Me.AdvancedTabPage.UseVisualStyleBackColor = True
        '
        'TimeoutGroupBox
        '
        Me.TimeoutGroupBox.Controls.Add(Me.SearchTimeoutLabel2)
        Me.TimeoutGroupBox.Controls.Add(Me.SearchTimeoutLabel)
        Me.TimeoutGroupBox.Controls.Add(Me.SearchTimeoutTextBox)
        Me.TimeoutGroupBox.Controls.Add(Me.Timeout_PictureBox)
        Me.TimeoutGroupBox.Location = New System.Drawing.Point(13, 130)
        Me.TimeoutGroupBox.Name = "TimeoutGroupBox"
        Me.TimeoutGroupBox.Size = New System.Drawing.Size(401, 98)
        Me.TimeoutGroupBox.TabIndex = 3
        Me.TimeoutGroupBox.TabStop = False
        Me.TimeoutGroupBox.Text = "Search Timeout"
        '
        'SearchTimeoutLabel2
        '
        Me.SearchTimeoutLabel2.AutoSize = True
        Me.SearchTimeoutLabel2.Location = New System.Drawing.Point(268, 52)
        Me.SearchTimeoutLabel2.Name = "SearchTimeoutLabel2"
        Me.SearchTimeoutLabel2.Size = New System.Drawing.Size(53, 13)
        Me.SearchTimeoutLabel2.TabIndex = 3
        Me.SearchTimeoutLabel2.Text = "seconds"
        '
        'SearchTimeoutLabel
        '
        Me.SearchTimeoutLabel.AutoSize = True
        Me.SearchTimeoutLabel.Location = New System.Drawing.Point(75, 52)
        Me.SearchTimeoutLabel.Name = "SearchTimeoutLabel"
        Me.SearchTimeoutLabel.Size = New System.Drawing.Size(123, 13)
        Me.SearchTimeoutLabel.TabIndex = 2
        Me.SearchTimeoutLabel.Text = "Stop searching after"
        '
        'SearchTimeoutTextBox
        '
        Me.SearchTimeoutTextBox.Location = New System.Drawing.Point(204, 49)
        Me.SearchTimeoutTextBox.Name = "SearchTimeoutTextBox"
        Me.SearchTimeoutTextBox.Size = New System.Drawing.Size(58, 21)
        Me.SearchTimeoutTextBox.TabIndex = 1
        '
        'Timeout_PictureBox
        '
        Me.Timeout_PictureBox.Image = CType(resources.GetObject("Timeout_PictureBox.Image"), System.Drawing.Image)
        Me.Timeout_PictureBox.Location = New System.Drawing.Point(12, 31)
        Me.Timeout_PictureBox.Name = "Timeout_PictureBox"
        Me.Timeout_PictureBox.Size = New System.Drawing.Size(48, 49)
        Me.Timeout_PictureBox.TabIndex = 0
        Me.Timeout_PictureBox.TabStop = False
        '
        'LogLevelGroupBox
        '
        Me.LogLevelGroupBox.Controls.Add(Me.LogLevelPictureBox)
        Me.LogLevelGroupBox.Controls.Add(Me.LogLevelLabel)
        Me.LogLevelGroupBox.Controls.Add(Me.LogLevelComboBox)
        Me.LogLevelGroupBox.Location = New System.Drawing.Point(10, 16)
        Me.LogLevelGroupBox.Name = "LogLevelGroupBox"
        Me.LogLevelGroupBox.Size = New System.Drawing.Size(405, 100)
        Me.LogLevelGroupBox.TabIndex = 2
        Me.LogLevelGroupBox.TabStop = False
        Me.LogLevelGroupBox.Text = "Diagnostics"
        '
        'LogLevelPictureBox
        '
        Me.LogLevelPictureBox.Image = CType(resources.GetObject("LogLevelPictureBox.Image"), System.Drawing.Image)
        Me.LogLevelPictureBox.Location = New System.Drawing.Point(15, 32)
        Me.LogLevelPictureBox.Name = "LogLevelPictureBox"
        Me.LogLevelPictureBox.Size = New System.Drawing.Size(34, 33)
        Me.LogLevelPictureBox.TabIndex = 3
        Me.LogLevelPictureBox.TabStop = False
        '
        'LogLevelLabel
        '
        Me.LogLevelLabel.AutoSize = True
        Me.LogLevelLabel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LogLevelLabel.Location = New System.Drawing.Point(48, 49)
        Me.LogLevelLabel.Name = "LogLevelLabel"
        Me.LogLevelLabel.Size = New System.Drawing.Size(264, 13)
        Me.LogLevelLabel.TabIndex = 2
        Me.LogLevelLabel.Text = "Adjust diagnostic level (leave as is if unsure)"
        '
        'LogLevelComboBox
        '
        Me.LogLevelComboBox.FormattingEnabled = True
        Me.LogLevelComboBox.Location = New System.Drawing.Point(318, 44)
        Me.LogLevelComboBox.Name = "LogLevelComboBox"
        Me.LogLevelComboBox.Size = New System.Drawing.Size(81, 21)
        Me.LogLevelComboBox.TabIndex = 1
        '
        'CmdOK
        '
        Me.CmdOK.BackgroundImage = My.Resources.Resources.silver
        Me.CmdOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdOK.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdOK.Image = My.Resources.Resources.greentick
        Me.CmdOK.Location = New System.Drawing.Point(365, 440)
        Me.CmdOK.Name = "CmdOK"
        Me.CmdOK.Size = New System.Drawing.Size(66, 25)
        Me.CmdOK.TabIndex = 1
        Me.CmdOK.Text = "&OK"
        Me.CmdOK.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.CmdOK.UseVisualStyleBackColor = True
        '
        'CmdCancel
        '
        Me.CmdCancel.BackgroundImage = My.Resources.Resources.silver
        Me.CmdCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdCancel.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdCancel.Image = My.Resources.Resources.redcross
        Me.CmdCancel.Location = New System.Drawing.Point(278, 440)
        Me.CmdCancel.Name = "CmdCancel"
        Me.CmdCancel.Size = New System.Drawing.Size(81, 25)
        Me.CmdCancel.TabIndex = 0
        Me.CmdCancel.Text = "&Cancel"
        Me.CmdCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.CmdCancel.UseVisualStyleBackColor = True
        '
        'ContactFolderErrorProvider
        '
        Me.ContactFolderErrorProvider.ContainerControl = Me
        '
        'TimeoutPictureBox
        '
        Me.TimeoutPictureBox.Location = New System.Drawing.Point(12, 30)
        Me.TimeoutPictureBox.Name = "TimeoutPictureBox"
        Me.TimeoutPictureBox.Size = New System.Drawing.Size(42, 46)
        Me.TimeoutPictureBox.TabIndex = 0
        Me.TimeoutPictureBox.TabStop = False
        '
        'GroupBox
        '
        Me.GroupBox.Controls.Add(Me.TimeoutPictureBox)
        Me.GroupBox.Location = New System.Drawing.Point(13, 130)
        Me.GroupBox.Name = "GroupBox"
        Me.GroupBox.Size = New System.Drawing.Size(401, 98)
        Me.GroupBox.TabIndex = 3
        Me.GroupBox.TabStop = False
        Me.GroupBox.Text = "Timeout"
        '
        'FrmControlPanel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(434, 472)
        Me.Controls.Add(Me.CmdCancel)
        Me.Controls.Add(Me.CmdOK)
        Me.Controls.Add(Me.TabControlPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmControlPanel"
        Me.ShowInTaskbar = False
        Me.Text = "Associate Control Panel"
        Me.TabControlPanel.ResumeLayout(False)
        Me.ContactTabPage.ResumeLayout(False)
        Me.AutoDetectLastSeenGroupBox.ResumeLayout(False)
        Me.AutoDetectLastSeenGroupBox.PerformLayout()
        CType(Me.AutoDetectLastSeenPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ExcludeListGroupBox.ResumeLayout(False)
        Me.ExcludeListGroupBox.PerformLayout()
        CType(Me.ExclusionListPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SaveContactFolderGroupBox.ResumeLayout(False)
        Me.SaveContactFolderGroupBox.PerformLayout()
        CType(Me.ContactsPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.AdvancedTabPage.ResumeLayout(False)
        Me.TimeoutGroupBox.ResumeLayout(False)
        Me.TimeoutGroupBox.PerformLayout()
        CType(Me.Timeout_PictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LogLevelGroupBox.ResumeLayout(False)
        Me.LogLevelGroupBox.PerformLayout()
        CType(Me.LogLevelPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ContactFolderErrorProvider, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TimeoutPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabControlPanel As System.Windows.Forms.TabControl
    Friend WithEvents CmdOK As System.Windows.Forms.Button
    Friend WithEvents CmdCancel As System.Windows.Forms.Button
    Friend WithEvents ContactTabPage As System.Windows.Forms.TabPage
    Friend WithEvents SaveContactFolderGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents ContactsPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents ContactFolderLabel As System.Windows.Forms.Label
    Friend WithEvents ExcludeListGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ExclusionListPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents ExclusionListButton As System.Windows.Forms.Button
    Friend WithEvents AutoDetectLastSeenGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents AutoDetectLastSeenCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents AdvancedTabPage As System.Windows.Forms.TabPage
    Friend WithEvents LogLevelGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents LogLevelPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents LogLevelLabel As System.Windows.Forms.Label
    Friend WithEvents LogLevelComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents AutoDetectLastSeenPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents SaveContactFolderButton As OA.ComboBoxOutlookFolders
    Friend WithEvents ContactFolderErrorProvider As System.Windows.Forms.ErrorProvider
    Friend WithEvents TimeoutGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents TimeoutPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents Timeout_PictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents GroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents SearchTimeoutLabel2 As System.Windows.Forms.Label
    Friend WithEvents SearchTimeoutLabel As System.Windows.Forms.Label
    Friend WithEvents SearchTimeoutTextBox As System.Windows.Forms.TextBox
End Class
