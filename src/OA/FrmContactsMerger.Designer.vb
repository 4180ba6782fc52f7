<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmContactsMerger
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmContactsMerger))
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.StatusToolStripLabel = New System.Windows.Forms.ToolStripStatusLabel
        Me.SaveToContextMenuStrip = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.Pics = New System.Windows.Forms.ImageList(Me.components)
        Me.EditContextMenuStrip = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.EditToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DeleteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.MainTabControl = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.Label1 = New System.Windows.Forms.Label
        Me.HeadingTabPage1Label = New System.Windows.Forms.Label
        Me.InfoPictureBox = New System.Windows.Forms.PictureBox
        Me.Contact1GroupBox = New System.Windows.Forms.GroupBox
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.AttachmentCountLabel = New System.Windows.Forms.Label
        Me.InfoInFolderLabel = New System.Windows.Forms.Label
        Me.InfoNameLabel = New System.Windows.Forms.Label
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.ContactSelectAllCheckBox = New System.Windows.Forms.CheckBox
        Me.ListViewContact = New System.Windows.Forms.ListView
        Me.CmdNextContact = New System.Windows.Forms.Button
        Me.Contact2GroupBox = New System.Windows.Forms.GroupBox
        Me.CmdNext2TabPage2 = New System.Windows.Forms.Button
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.MergeInfoTextBox = New System.Windows.Forms.TextBox
        Me.MergeResultPictureBox = New System.Windows.Forms.PictureBox
        Me.ListViewContactResult = New ListViewEx
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.Label2 = New System.Windows.Forms.Label
        Me.PickContactGroupBox = New System.Windows.Forms.GroupBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.PictureBox5 = New System.Windows.Forms.PictureBox
        Me.MergeContactCustomPickRadioButton = New System.Windows.Forms.RadioButton
        Me.MergeContactDefaultRadioButton = New System.Windows.Forms.RadioButton
        Me.CmdSave = New System.Windows.Forms.Button
        Me.ContactBinPanel = New System.Windows.Forms.Panel
        Me.StatusStrip2 = New System.Windows.Forms.StatusStrip
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel
        Me.SelectedContactAttachCountToolStripStatusLabel = New System.Windows.Forms.ToolStripStatusLabel
        Me.SaveContactTableLayoutPanel = New System.Windows.Forms.TableLayoutPanel
        Me.SaveContactCustom1Label = New System.Windows.Forms.Label
        Me.SaveContactCustom2Label = New System.Windows.Forms.Label
        Me.SaveContactInFolderLabel = New System.Windows.Forms.Label
        Me.SaveContactCustom3Label = New System.Windows.Forms.Label
        Me.SaveContactCustom1NameLabel = New System.Windows.Forms.Label
        Me.SaveContactCustom2NameLabel = New System.Windows.Forms.Label
        Me.SaveContactCustom3NameLabel = New System.Windows.Forms.Label
        Me.PictureBox7 = New System.Windows.Forms.PictureBox
        Me.InFolderLabel = New System.Windows.Forms.Label
        Me.SaveContactEmailAddressNameLabel = New System.Windows.Forms.Label
        Me.SaveContactEmailAddressLabel = New System.Windows.Forms.Label
        Me.SaveContactNameLabel = New System.Windows.Forms.Label
        Me.PictureBox4 = New System.Windows.Forms.PictureBox
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.CmdNext2TabPage3 = New System.Windows.Forms.Button
        Me.CmdBack2TabPage1 = New System.Windows.Forms.Button
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.Label3 = New System.Windows.Forms.Label
        Me.CopyFileAttachmentGroupBox = New System.Windows.Forms.GroupBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.DontCopyFileAttach2ContactRadioButton = New System.Windows.Forms.RadioButton
        Me.CopyFileAttach2ContactRadioButton = New System.Windows.Forms.RadioButton
        Me.CopyFileAttachmentLabel = New System.Windows.Forms.Label
        Me.CopyFileAttachmentPictureBox = New System.Windows.Forms.PictureBox
        Me.CmdBack2TabPage2 = New System.Windows.Forms.Button
        Me.CmdDoMerge = New System.Windows.Forms.Button
        Me.PictureBox3 = New System.Windows.Forms.PictureBox
        Me.TabPage4 = New System.Windows.Forms.TabPage
        Me.TabPage4FinishedPanel = New System.Windows.Forms.Panel
        Me.OKButton = New System.Windows.Forms.Button
        Me.FinishedPictureBox = New System.Windows.Forms.PictureBox
        Me.MergeFinishedLabel = New System.Windows.Forms.Label
        Me.TabPage4CopyingContactsPanel = New System.Windows.Forms.Panel
        Me.CmdCancelMerge = New System.Windows.Forms.Button
        Me.WaitProgressPictureBox = New System.Windows.Forms.PictureBox
        Me.MergeProgressLabel = New System.Windows.Forms.Label
        Me.MergeWorker = New System.ComponentModel.BackgroundWorker
        Me.CommentToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.StatusStrip1.SuspendLayout()
        Me.EditContextMenuStrip.SuspendLayout()
        Me.MainTabControl.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.InfoPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Contact1GroupBox.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Contact2GroupBox.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.MergeResultPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        Me.PickContactGroupBox.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContactBinPanel.SuspendLayout()
        Me.StatusStrip2.SuspendLayout()
        Me.SaveContactTableLayoutPanel.SuspendLayout()
        CType(Me.PictureBox7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage3.SuspendLayout()
        Me.CopyFileAttachmentGroupBox.SuspendLayout()
        CType(Me.CopyFileAttachmentPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage4.SuspendLayout()
        Me.TabPage4FinishedPanel.SuspendLayout()
        CType(Me.FinishedPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage4CopyingContactsPanel.SuspendLayout()
        CType(Me.WaitProgressPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StatusToolStripLabel})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 536)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.StatusStrip1.Size = New System.Drawing.Size(880, 22)
        Me.StatusStrip1.SizingGrip = False
        Me.StatusStrip1.TabIndex = 6
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'StatusToolStripLabel
        '
        Me.StatusToolStripLabel.BackColor = System.Drawing.Color.Cornsilk
        Me.StatusToolStripLabel.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusToolStripLabel.ForeColor = System.Drawing.Color.Black
        Me.StatusToolStripLabel.Image = CType(resources.GetObject("StatusToolStripLabel.Image"), System.Drawing.Image)
        Me.StatusToolStripLabel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.StatusToolStripLabel.Name = "StatusToolStripLabel"
        Me.StatusToolStripLabel.Size = New System.Drawing.Size(865, 17)
        Me.StatusToolStripLabel.Spring = True
        Me.StatusToolStripLabel.Text = "{0} Duplicate Contacts Found"
        Me.StatusToolStripLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SaveToContextMenuStrip
        '
        Me.SaveToContextMenuStrip.Name = "SaveToContextMenuStrip"
        Me.SaveToContextMenuStrip.Size = New System.Drawing.Size(61, 4)
        '
        'Pics
        '
        Me.Pics.ImageStream = CType(resources.GetObject("Pics.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.Pics.TransparentColor = System.Drawing.Color.Transparent
        Me.Pics.Images.SetKeyName(0, "cross")
        Me.Pics.Images.SetKeyName(1, "edit")
        Me.Pics.Images.SetKeyName(2, "contact")
        Me.Pics.Images.SetKeyName(3, "save")
        Me.Pics.Images.SetKeyName(4, "attach")
        '
        'EditContextMenuStrip
        '
        Me.EditContextMenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EditToolStripMenuItem, Me.DeleteToolStripMenuItem})
        Me.EditContextMenuStrip.Name = "EditContextMenuStrip"
        Me.EditContextMenuStrip.Size = New System.Drawing.Size(106, 48)
        '
        'EditToolStripMenuItem
        '
        Me.EditToolStripMenuItem.Image = CType(resources.GetObject("EditToolStripMenuItem.Image"), System.Drawing.Image)
        Me.EditToolStripMenuItem.Name = "EditToolStripMenuItem"
        Me.EditToolStripMenuItem.Size = New System.Drawing.Size(105, 22)
        Me.EditToolStripMenuItem.Text = "&Edit"
        '
        'DeleteToolStripMenuItem
        '
        Me.DeleteToolStripMenuItem.Image = CType(resources.GetObject("DeleteToolStripMenuItem.Image"), System.Drawing.Image)
        Me.DeleteToolStripMenuItem.Name = "DeleteToolStripMenuItem"
        Me.DeleteToolStripMenuItem.Size = New System.Drawing.Size(105, 22)
        Me.DeleteToolStripMenuItem.Text = "&Delete"
        '
        'MainTabControl
        '
        Me.MainTabControl.Alignment = System.Windows.Forms.TabAlignment.Right
        Me.MainTabControl.Appearance = System.Windows.Forms.TabAppearance.Buttons
        Me.MainTabControl.Controls.Add(Me.TabPage1)
        Me.MainTabControl.Controls.Add(Me.TabPage2)
        Me.MainTabControl.Controls.Add(Me.TabPage3)
        Me.MainTabControl.Controls.Add(Me.TabPage4)
        Me.MainTabControl.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MainTabControl.Location = New System.Drawing.Point(0, -3)
        Me.MainTabControl.Multiline = True
        Me.MainTabControl.Name = "MainTabControl"
        Me.MainTabControl.SelectedIndex = 0
        Me.MainTabControl.Size = New System.Drawing.Size(1091, 540)
        Me.MainTabControl.TabIndex = 14
        Me.MainTabControl.TabStop = False
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.Color.White
        Me.TabPage1.Controls.Add(Me.Label1)
        Me.TabPage1.Controls.Add(Me.HeadingTabPage1Label)
        Me.TabPage1.Controls.Add(Me.InfoPictureBox)
        Me.TabPage1.Controls.Add(Me.Contact1GroupBox)
        Me.TabPage1.Controls.Add(Me.Contact2GroupBox)
        Me.TabPage1.Location = New System.Drawing.Point(4, 4)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(878, 532)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Step 1"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(70, 35)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(707, 13)
        Me.Label1.TabIndex = 28
        Me.Label1.Text = "Tick the checkboxes on the left to select individual contact data for merging. Me" & _
            "rging contact data will appear on the right."
        '
        'HeadingTabPage1Label
        '
        Me.HeadingTabPage1Label.AutoSize = True
        Me.HeadingTabPage1Label.BackColor = System.Drawing.Color.Transparent
        Me.HeadingTabPage1Label.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HeadingTabPage1Label.Location = New System.Drawing.Point(70, 11)
        Me.HeadingTabPage1Label.Name = "HeadingTabPage1Label"
        Me.HeadingTabPage1Label.Size = New System.Drawing.Size(137, 14)
        Me.HeadingTabPage1Label.TabIndex = 27
        Me.HeadingTabPage1Label.Text = "Select Contact Data"
        '
        'InfoPictureBox
        '
        Me.InfoPictureBox.BackColor = System.Drawing.Color.Transparent
        Me.InfoPictureBox.Image = CType(resources.GetObject("InfoPictureBox.Image"), System.Drawing.Image)
        Me.InfoPictureBox.Location = New System.Drawing.Point(17, 6)
        Me.InfoPictureBox.Name = "InfoPictureBox"
        Me.InfoPictureBox.Size = New System.Drawing.Size(47, 45)
        Me.InfoPictureBox.TabIndex = 25
        Me.InfoPictureBox.TabStop = False
        '
        'Contact1GroupBox
        '
        Me.Contact1GroupBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Contact1GroupBox.BackColor = System.Drawing.Color.Transparent
        Me.Contact1GroupBox.Controls.Add(Me.Panel2)
        Me.Contact1GroupBox.Controls.Add(Me.ContactSelectAllCheckBox)
        Me.Contact1GroupBox.Controls.Add(Me.ListViewContact)
        Me.Contact1GroupBox.Controls.Add(Me.CmdNextContact)
        Me.Contact1GroupBox.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Contact1GroupBox.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Contact1GroupBox.Location = New System.Drawing.Point(8, 62)
        Me.Contact1GroupBox.Name = "Contact1GroupBox"
        Me.Contact1GroupBox.Size = New System.Drawing.Size(425, 458)
        Me.Contact1GroupBox.TabIndex = 9
        Me.Contact1GroupBox.TabStop = False
        Me.Contact1GroupBox.Text = "Contact 1 of 1"
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Cornsilk
        Me.Panel2.Controls.Add(Me.AttachmentCountLabel)
        Me.Panel2.Controls.Add(Me.InfoInFolderLabel)
        Me.Panel2.Controls.Add(Me.InfoNameLabel)
        Me.Panel2.Controls.Add(Me.PictureBox1)
        Me.Panel2.Location = New System.Drawing.Point(22, 20)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(376, 50)
        Me.Panel2.TabIndex = 11
        '
        'AttachmentCountLabel
        '
        Me.AttachmentCountLabel.AutoSize = True
        Me.AttachmentCountLabel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.AttachmentCountLabel.ImageKey = "attach"
        Me.AttachmentCountLabel.ImageList = Me.Pics
        Me.AttachmentCountLabel.Location = New System.Drawing.Point(320, 30)
        Me.AttachmentCountLabel.Name = "AttachmentCountLabel"
        Me.AttachmentCountLabel.Size = New System.Drawing.Size(43, 13)
        Me.AttachmentCountLabel.TabIndex = 15
        Me.AttachmentCountLabel.Tag = "     : {0}"
        Me.AttachmentCountLabel.Text = "     : 0"
        Me.AttachmentCountLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CommentToolTip.SetToolTip(Me.AttachmentCountLabel, "File Attachments")
        '
        'InfoInFolderLabel
        '
        Me.InfoInFolderLabel.AutoSize = True
        Me.InfoInFolderLabel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InfoInFolderLabel.Location = New System.Drawing.Point(63, 30)
        Me.InfoInFolderLabel.Name = "InfoInFolderLabel"
        Me.InfoInFolderLabel.Size = New System.Drawing.Size(57, 13)
        Me.InfoInFolderLabel.TabIndex = 13
        Me.InfoInFolderLabel.Text = "In Folder"
        '
        'InfoNameLabel
        '
        Me.InfoNameLabel.AutoSize = True
        Me.InfoNameLabel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InfoNameLabel.Location = New System.Drawing.Point(63, 8)
        Me.InfoNameLabel.Name = "InfoNameLabel"
        Me.InfoNameLabel.Size = New System.Drawing.Size(39, 13)
        Me.InfoNameLabel.TabIndex = 11
        Me.InfoNameLabel.Text = "Name"
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(3, 2)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(54, 48)
        Me.PictureBox1.TabIndex = 10
        Me.PictureBox1.TabStop = False
        '
        'ContactSelectAllCheckBox
        '
        Me.ContactSelectAllCheckBox.AutoSize = True
        Me.ContactSelectAllCheckBox.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ContactSelectAllCheckBox.Location = New System.Drawing.Point(22, 413)
        Me.ContactSelectAllCheckBox.Name = "ContactSelectAllCheckBox"
        Me.ContactSelectAllCheckBox.Size = New System.Drawing.Size(79, 17)
        Me.ContactSelectAllCheckBox.TabIndex = 7
        Me.ContactSelectAllCheckBox.Text = "Select All"
        Me.ContactSelectAllCheckBox.UseVisualStyleBackColor = True
        '
        'ListViewContact
        '
        Me.ListViewContact.AllowColumnReorder = True
        Me.ListViewContact.CheckBoxes = True
        Me.ListViewContact.Location = New System.Drawing.Point(22, 69)
        Me.ListViewContact.Name = "ListViewContact"
        Me.ListViewContact.Size = New System.Drawing.Size(376, 338)
        Me.ListViewContact.TabIndex = 3
        Me.ListViewContact.TabStop = False
        Me.ListViewContact.UseCompatibleStateImageBehavior = False
        '
        'CmdNextContact
        '
        Me.CmdNextContact.BackgroundImage = My.Resources.silver
        Me.CmdNextContact.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdNextContact.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdNextContact.Image = CType(resources.GetObject("CmdNextContact.Image"), System.Drawing.Image)
        Me.CmdNextContact.Location = New System.Drawing.Point(285, 417)
        Me.CmdNextContact.Name = "CmdNextContact"
        Me.CmdNextContact.Size = New System.Drawing.Size(113, 29)
        Me.CmdNextContact.TabIndex = 0
        Me.CmdNextContact.Text = "&Next Contact"
        Me.CmdNextContact.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.CmdNextContact.UseVisualStyleBackColor = True
        '
        'Contact2GroupBox
        '
        Me.Contact2GroupBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Contact2GroupBox.BackColor = System.Drawing.Color.Transparent
        Me.Contact2GroupBox.Controls.Add(Me.CmdNext2TabPage2)
        Me.Contact2GroupBox.Controls.Add(Me.Panel1)
        Me.Contact2GroupBox.Controls.Add(Me.ListViewContactResult)
        Me.Contact2GroupBox.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Contact2GroupBox.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Contact2GroupBox.ForeColor = System.Drawing.Color.Blue
        Me.Contact2GroupBox.Location = New System.Drawing.Point(437, 62)
        Me.Contact2GroupBox.Name = "Contact2GroupBox"
        Me.Contact2GroupBox.Size = New System.Drawing.Size(433, 458)
        Me.Contact2GroupBox.TabIndex = 10
        Me.Contact2GroupBox.TabStop = False
        Me.Contact2GroupBox.Text = "Merge Result"
        '
        'CmdNext2TabPage2
        '
        Me.CmdNext2TabPage2.BackgroundImage = My.Resources.silver
        Me.CmdNext2TabPage2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdNext2TabPage2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdNext2TabPage2.ForeColor = System.Drawing.Color.Black
        Me.CmdNext2TabPage2.Image = CType(resources.GetObject("CmdNext2TabPage2.Image"), System.Drawing.Image)
        Me.CmdNext2TabPage2.Location = New System.Drawing.Point(327, 417)
        Me.CmdNext2TabPage2.Name = "CmdNext2TabPage2"
        Me.CmdNext2TabPage2.Size = New System.Drawing.Size(78, 29)
        Me.CmdNext2TabPage2.TabIndex = 31
        Me.CmdNext2TabPage2.Text = "&Next"
        Me.CmdNext2TabPage2.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.CmdNext2TabPage2.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Cornsilk
        Me.Panel1.Controls.Add(Me.MergeInfoTextBox)
        Me.Panel1.Controls.Add(Me.MergeResultPictureBox)
        Me.Panel1.Location = New System.Drawing.Point(29, 20)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(376, 50)
        Me.Panel1.TabIndex = 10
        '
        'MergeInfoTextBox
        '
        Me.MergeInfoTextBox.BackColor = System.Drawing.Color.Cornsilk
        Me.MergeInfoTextBox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.MergeInfoTextBox.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MergeInfoTextBox.Location = New System.Drawing.Point(55, 19)
        Me.MergeInfoTextBox.Name = "MergeInfoTextBox"
        Me.MergeInfoTextBox.Size = New System.Drawing.Size(317, 14)
        Me.MergeInfoTextBox.TabIndex = 11
        Me.MergeInfoTextBox.Text = "The final copy of contact will contain these information"
        '
        'MergeResultPictureBox
        '
        Me.MergeResultPictureBox.Image = CType(resources.GetObject("MergeResultPictureBox.Image"), System.Drawing.Image)
        Me.MergeResultPictureBox.Location = New System.Drawing.Point(9, 9)
        Me.MergeResultPictureBox.Name = "MergeResultPictureBox"
        Me.MergeResultPictureBox.Size = New System.Drawing.Size(40, 34)
        Me.MergeResultPictureBox.TabIndex = 10
        Me.MergeResultPictureBox.TabStop = False
        '
        'ListViewContactResult
        '
        Me.ListViewContactResult.CanDeleteRow = True
        Me.ListViewContactResult.CanEditRow = True
        Me.ListViewContactResult.ContextMenuStrip = Me.EditContextMenuStrip
        Me.ListViewContactResult.FullRowSelect = True
        Me.ListViewContactResult.Location = New System.Drawing.Point(29, 69)
        Me.ListViewContactResult.MultiSelect = False
        Me.ListViewContactResult.Name = "ListViewContactResult"
        Me.ListViewContactResult.RowNotSelectedColor = System.Drawing.Color.White
        Me.ListViewContactResult.RowSelectedColor = System.Drawing.Color.AliceBlue
        Me.ListViewContactResult.Size = New System.Drawing.Size(376, 338)
        Me.ListViewContactResult.TabIndex = 3
        Me.ListViewContactResult.TabStop = False
        Me.ListViewContactResult.UseCompatibleStateImageBehavior = False
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.Color.White
        Me.TabPage2.Controls.Add(Me.Label2)
        Me.TabPage2.Controls.Add(Me.PickContactGroupBox)
        Me.TabPage2.Controls.Add(Me.PictureBox2)
        Me.TabPage2.Controls.Add(Me.CmdNext2TabPage3)
        Me.TabPage2.Controls.Add(Me.CmdBack2TabPage1)
        Me.TabPage2.Location = New System.Drawing.Point(4, 4)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(878, 532)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Step 2"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(84, 26)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(152, 16)
        Me.Label2.TabIndex = 33
        Me.Label2.Text = "Destination Contact"
        '
        'PickContactGroupBox
        '
        Me.PickContactGroupBox.BackColor = System.Drawing.Color.White
        Me.PickContactGroupBox.Controls.Add(Me.GroupBox2)
        Me.PickContactGroupBox.Controls.Add(Me.ContactBinPanel)
        Me.PickContactGroupBox.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.PickContactGroupBox.Location = New System.Drawing.Point(8, 80)
        Me.PickContactGroupBox.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.PickContactGroupBox.Name = "PickContactGroupBox"
        Me.PickContactGroupBox.Size = New System.Drawing.Size(856, 379)
        Me.PickContactGroupBox.TabIndex = 32
        Me.PickContactGroupBox.TabStop = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.PictureBox5)
        Me.GroupBox2.Controls.Add(Me.MergeContactCustomPickRadioButton)
        Me.GroupBox2.Controls.Add(Me.MergeContactDefaultRadioButton)
        Me.GroupBox2.Controls.Add(Me.CmdSave)
        Me.GroupBox2.Location = New System.Drawing.Point(32, 30)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(372, 319)
        Me.GroupBox2.TabIndex = 13
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Action"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(35, 138)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(141, 14)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "Then discard the rest"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(64, 51)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(270, 16)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "Which contact do you want to keep?"
        '
        'PictureBox5
        '
        Me.PictureBox5.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox5.Image = CType(resources.GetObject("PictureBox5.Image"), System.Drawing.Image)
        Me.PictureBox5.Location = New System.Drawing.Point(7, 28)
        Me.PictureBox5.Name = "PictureBox5"
        Me.PictureBox5.Size = New System.Drawing.Size(51, 58)
        Me.PictureBox5.TabIndex = 10
        Me.PictureBox5.TabStop = False
        '
        'MergeContactCustomPickRadioButton
        '
        Me.MergeContactCustomPickRadioButton.AutoSize = True
        Me.MergeContactCustomPickRadioButton.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MergeContactCustomPickRadioButton.Location = New System.Drawing.Point(19, 179)
        Me.MergeContactCustomPickRadioButton.Name = "MergeContactCustomPickRadioButton"
        Me.MergeContactCustomPickRadioButton.Size = New System.Drawing.Size(255, 18)
        Me.MergeContactCustomPickRadioButton.TabIndex = 1
        Me.MergeContactCustomPickRadioButton.Text = "Let me pick a contact I want to keep"
        Me.MergeContactCustomPickRadioButton.UseVisualStyleBackColor = True
        '
        'MergeContactDefaultRadioButton
        '
        Me.MergeContactDefaultRadioButton.AutoSize = True
        Me.MergeContactDefaultRadioButton.Checked = True
        Me.MergeContactDefaultRadioButton.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MergeContactDefaultRadioButton.Location = New System.Drawing.Point(19, 117)
        Me.MergeContactDefaultRadioButton.Name = "MergeContactDefaultRadioButton"
        Me.MergeContactDefaultRadioButton.Size = New System.Drawing.Size(194, 18)
        Me.MergeContactDefaultRadioButton.TabIndex = 0
        Me.MergeContactDefaultRadioButton.TabStop = True
        Me.MergeContactDefaultRadioButton.Text = "Keep contact in {0} folder "
        Me.MergeContactDefaultRadioButton.UseVisualStyleBackColor = True
        '
        'CmdSave
        '
        Me.CmdSave.BackColor = System.Drawing.Color.Black
        Me.CmdSave.BackgroundImage = CType(resources.GetObject("CmdSave.BackgroundImage"), System.Drawing.Image)
        Me.CmdSave.ContextMenuStrip = Me.SaveToContextMenuStrip
        Me.CmdSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdSave.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdSave.ForeColor = System.Drawing.Color.White
        Me.CmdSave.ImageKey = "(none)"
        Me.CmdSave.Location = New System.Drawing.Point(67, 213)
        Me.CmdSave.Name = "CmdSave"
        Me.CmdSave.Size = New System.Drawing.Size(166, 32)
        Me.CmdSave.TabIndex = 0
        Me.CmdSave.Text = "&Pick one contact"
        Me.CmdSave.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.CmdSave.UseVisualStyleBackColor = False
        Me.CmdSave.Visible = False
        '
        'ContactBinPanel
        '
        Me.ContactBinPanel.BackColor = System.Drawing.Color.Transparent
        Me.ContactBinPanel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ContactBinPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ContactBinPanel.Controls.Add(Me.StatusStrip2)
        Me.ContactBinPanel.Controls.Add(Me.SaveContactTableLayoutPanel)
        Me.ContactBinPanel.Controls.Add(Me.SaveContactNameLabel)
        Me.ContactBinPanel.Controls.Add(Me.PictureBox4)
        Me.ContactBinPanel.ForeColor = System.Drawing.Color.Black
        Me.ContactBinPanel.Location = New System.Drawing.Point(424, 81)
        Me.ContactBinPanel.Name = "ContactBinPanel"
        Me.ContactBinPanel.Size = New System.Drawing.Size(404, 251)
        Me.ContactBinPanel.TabIndex = 8
        '
        'StatusStrip2
        '
        Me.StatusStrip2.BackColor = System.Drawing.Color.Cornsilk
        Me.StatusStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.SelectedContactAttachCountToolStripStatusLabel})
        Me.StatusStrip2.Location = New System.Drawing.Point(0, 227)
        Me.StatusStrip2.Name = "StatusStrip2"
        Me.StatusStrip2.Size = New System.Drawing.Size(402, 22)
        Me.StatusStrip2.SizingGrip = False
        Me.StatusStrip2.TabIndex = 7
        Me.StatusStrip2.Text = "StatusStrip2"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Image = CType(resources.GetObject("ToolStripStatusLabel1.Image"), System.Drawing.Image)
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(224, 17)
        Me.ToolStripStatusLabel1.Text = "Contact data will be copied to this contact"
        '
        'SelectedContactAttachCountToolStripStatusLabel
        '
        Me.SelectedContactAttachCountToolStripStatusLabel.AutoToolTip = True
        Me.SelectedContactAttachCountToolStripStatusLabel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SelectedContactAttachCountToolStripStatusLabel.Image = CType(resources.GetObject("SelectedContactAttachCountToolStripStatusLabel.Image"), System.Drawing.Image)
        Me.SelectedContactAttachCountToolStripStatusLabel.Margin = New System.Windows.Forms.Padding(135, 3, 0, 2)
        Me.SelectedContactAttachCountToolStripStatusLabel.Name = "SelectedContactAttachCountToolStripStatusLabel"
        Me.SelectedContactAttachCountToolStripStatusLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SelectedContactAttachCountToolStripStatusLabel.Size = New System.Drawing.Size(36, 17)
        Me.SelectedContactAttachCountToolStripStatusLabel.Tag = ": {0}"
        Me.SelectedContactAttachCountToolStripStatusLabel.Text = ": 0"
        Me.SelectedContactAttachCountToolStripStatusLabel.ToolTipText = "File Attachments"
        '
        'SaveContactTableLayoutPanel
        '
        Me.SaveContactTableLayoutPanel.BackColor = System.Drawing.Color.Transparent
        Me.SaveContactTableLayoutPanel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.SaveContactTableLayoutPanel.ColumnCount = 3
        Me.SaveContactTableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 29.0!))
        Me.SaveContactTableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 40.32698!))
        Me.SaveContactTableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 59.67302!))
        Me.SaveContactTableLayoutPanel.Controls.Add(Me.SaveContactCustom1Label, 2, 1)
        Me.SaveContactTableLayoutPanel.Controls.Add(Me.SaveContactCustom2Label, 2, 2)
        Me.SaveContactTableLayoutPanel.Controls.Add(Me.SaveContactInFolderLabel, 2, 8)
        Me.SaveContactTableLayoutPanel.Controls.Add(Me.SaveContactCustom3Label, 2, 3)
        Me.SaveContactTableLayoutPanel.Controls.Add(Me.SaveContactCustom1NameLabel, 1, 1)
        Me.SaveContactTableLayoutPanel.Controls.Add(Me.SaveContactCustom2NameLabel, 1, 2)
        Me.SaveContactTableLayoutPanel.Controls.Add(Me.SaveContactCustom3NameLabel, 1, 3)
        Me.SaveContactTableLayoutPanel.Controls.Add(Me.PictureBox7, 0, 8)
        Me.SaveContactTableLayoutPanel.Controls.Add(Me.InFolderLabel, 1, 8)
        Me.SaveContactTableLayoutPanel.Controls.Add(Me.SaveContactEmailAddressNameLabel, 1, 0)
        Me.SaveContactTableLayoutPanel.Controls.Add(Me.SaveContactEmailAddressLabel, 2, 0)
        Me.SaveContactTableLayoutPanel.Location = New System.Drawing.Point(16, 52)
        Me.SaveContactTableLayoutPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.SaveContactTableLayoutPanel.Name = "SaveContactTableLayoutPanel"
        Me.SaveContactTableLayoutPanel.RowCount = 9
        Me.SaveContactTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.SaveContactTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.SaveContactTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.SaveContactTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.SaveContactTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.SaveContactTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.SaveContactTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.SaveContactTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.SaveContactTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.SaveContactTableLayoutPanel.Size = New System.Drawing.Size(367, 155)
        Me.SaveContactTableLayoutPanel.TabIndex = 6
        '
        'SaveContactCustom1Label
        '
        Me.SaveContactCustom1Label.AutoSize = True
        Me.SaveContactCustom1Label.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SaveContactCustom1Label.Location = New System.Drawing.Point(168, 13)
        Me.SaveContactCustom1Label.Name = "SaveContactCustom1Label"
        Me.SaveContactCustom1Label.Size = New System.Drawing.Size(58, 13)
        Me.SaveContactCustom1Label.TabIndex = 3
        Me.SaveContactCustom1Label.Text = "Custom1"
        '
        'SaveContactCustom2Label
        '
        Me.SaveContactCustom2Label.AutoSize = True
        Me.SaveContactCustom2Label.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SaveContactCustom2Label.Location = New System.Drawing.Point(168, 26)
        Me.SaveContactCustom2Label.Name = "SaveContactCustom2Label"
        Me.SaveContactCustom2Label.Size = New System.Drawing.Size(58, 13)
        Me.SaveContactCustom2Label.TabIndex = 2
        Me.SaveContactCustom2Label.Text = "Custom2"
        '
        'SaveContactInFolderLabel
        '
        Me.SaveContactInFolderLabel.AutoSize = True
        Me.SaveContactInFolderLabel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.SaveContactInFolderLabel.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SaveContactInFolderLabel.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.SaveContactInFolderLabel.Location = New System.Drawing.Point(168, 142)
        Me.SaveContactInFolderLabel.Name = "SaveContactInFolderLabel"
        Me.SaveContactInFolderLabel.Size = New System.Drawing.Size(196, 13)
        Me.SaveContactInFolderLabel.TabIndex = 5
        Me.SaveContactInFolderLabel.Text = "In Folder"
        Me.SaveContactInFolderLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SaveContactCustom3Label
        '
        Me.SaveContactCustom3Label.AutoSize = True
        Me.SaveContactCustom3Label.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SaveContactCustom3Label.Location = New System.Drawing.Point(168, 39)
        Me.SaveContactCustom3Label.Name = "SaveContactCustom3Label"
        Me.SaveContactCustom3Label.Size = New System.Drawing.Size(58, 13)
        Me.SaveContactCustom3Label.TabIndex = 5
        Me.SaveContactCustom3Label.Text = "Custom3"
        '
        'SaveContactCustom1NameLabel
        '
        Me.SaveContactCustom1NameLabel.AutoSize = True
        Me.SaveContactCustom1NameLabel.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SaveContactCustom1NameLabel.Location = New System.Drawing.Point(32, 13)
        Me.SaveContactCustom1NameLabel.Name = "SaveContactCustom1NameLabel"
        Me.SaveContactCustom1NameLabel.Size = New System.Drawing.Size(104, 13)
        Me.SaveContactCustom1NameLabel.TabIndex = 8
        Me.SaveContactCustom1NameLabel.Text = "Custom1 Name"
        '
        'SaveContactCustom2NameLabel
        '
        Me.SaveContactCustom2NameLabel.AutoSize = True
        Me.SaveContactCustom2NameLabel.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SaveContactCustom2NameLabel.Location = New System.Drawing.Point(32, 26)
        Me.SaveContactCustom2NameLabel.Name = "SaveContactCustom2NameLabel"
        Me.SaveContactCustom2NameLabel.Size = New System.Drawing.Size(104, 13)
        Me.SaveContactCustom2NameLabel.TabIndex = 6
        Me.SaveContactCustom2NameLabel.Text = "Custom2 Name"
        '
        'SaveContactCustom3NameLabel
        '
        Me.SaveContactCustom3NameLabel.AutoSize = True
        Me.SaveContactCustom3NameLabel.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SaveContactCustom3NameLabel.Location = New System.Drawing.Point(32, 39)
        Me.SaveContactCustom3NameLabel.Name = "SaveContactCustom3NameLabel"
        Me.SaveContactCustom3NameLabel.Size = New System.Drawing.Size(104, 13)
        Me.SaveContactCustom3NameLabel.TabIndex = 7
        Me.SaveContactCustom3NameLabel.Text = "Custom3 Name"
        '
        'PictureBox7
        '
        Me.PictureBox7.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PictureBox7.Image = CType(resources.GetObject("PictureBox7.Image"), System.Drawing.Image)
        Me.PictureBox7.Location = New System.Drawing.Point(0, 139)
        Me.PictureBox7.Margin = New System.Windows.Forms.Padding(0)
        Me.PictureBox7.Name = "PictureBox7"
        Me.PictureBox7.Size = New System.Drawing.Size(29, 16)
        Me.PictureBox7.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PictureBox7.TabIndex = 7
        Me.PictureBox7.TabStop = False
        '
        'InFolderLabel
        '
        Me.InFolderLabel.AutoSize = True
        Me.InFolderLabel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.InFolderLabel.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InFolderLabel.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.InFolderLabel.Location = New System.Drawing.Point(32, 142)
        Me.InFolderLabel.Name = "InFolderLabel"
        Me.InFolderLabel.Size = New System.Drawing.Size(130, 13)
        Me.InFolderLabel.TabIndex = 10
        Me.InFolderLabel.Text = "In Folder"
        Me.InFolderLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SaveContactEmailAddressNameLabel
        '
        Me.SaveContactEmailAddressNameLabel.AutoSize = True
        Me.SaveContactEmailAddressNameLabel.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SaveContactEmailAddressNameLabel.Location = New System.Drawing.Point(32, 0)
        Me.SaveContactEmailAddressNameLabel.Name = "SaveContactEmailAddressNameLabel"
        Me.SaveContactEmailAddressNameLabel.Size = New System.Drawing.Size(100, 13)
        Me.SaveContactEmailAddressNameLabel.TabIndex = 11
        Me.SaveContactEmailAddressNameLabel.Text = "Email Address"
        '
        'SaveContactEmailAddressLabel
        '
        Me.SaveContactEmailAddressLabel.AutoSize = True
        Me.SaveContactEmailAddressLabel.Location = New System.Drawing.Point(168, 0)
        Me.SaveContactEmailAddressLabel.Name = "SaveContactEmailAddressLabel"
        Me.SaveContactEmailAddressLabel.Size = New System.Drawing.Size(38, 13)
        Me.SaveContactEmailAddressLabel.TabIndex = 12
        Me.SaveContactEmailAddressLabel.Text = "Email"
        '
        'SaveContactNameLabel
        '
        Me.SaveContactNameLabel.AutoSize = True
        Me.SaveContactNameLabel.Font = New System.Drawing.Font("Verdana", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SaveContactNameLabel.Location = New System.Drawing.Point(74, 18)
        Me.SaveContactNameLabel.Name = "SaveContactNameLabel"
        Me.SaveContactNameLabel.Size = New System.Drawing.Size(50, 16)
        Me.SaveContactNameLabel.TabIndex = 1
        Me.SaveContactNameLabel.Text = "Name"
        '
        'PictureBox4
        '
        Me.PictureBox4.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox4.Image = CType(resources.GetObject("PictureBox4.Image"), System.Drawing.Image)
        Me.PictureBox4.Location = New System.Drawing.Point(16, 13)
        Me.PictureBox4.Margin = New System.Windows.Forms.Padding(0)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(48, 31)
        Me.PictureBox4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PictureBox4.TabIndex = 0
        Me.PictureBox4.TabStop = False
        '
        'PictureBox2
        '
        Me.PictureBox2.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(28, 11)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(50, 47)
        Me.PictureBox2.TabIndex = 27
        Me.PictureBox2.TabStop = False
        '
        'CmdNext2TabPage3
        '
        Me.CmdNext2TabPage3.BackgroundImage = My.Resources.silver
        Me.CmdNext2TabPage3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdNext2TabPage3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdNext2TabPage3.Image = CType(resources.GetObject("CmdNext2TabPage3.Image"), System.Drawing.Image)
        Me.CmdNext2TabPage3.Location = New System.Drawing.Point(786, 481)
        Me.CmdNext2TabPage3.Name = "CmdNext2TabPage3"
        Me.CmdNext2TabPage3.Size = New System.Drawing.Size(78, 29)
        Me.CmdNext2TabPage3.TabIndex = 2
        Me.CmdNext2TabPage3.Text = "&Next"
        Me.CmdNext2TabPage3.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.CmdNext2TabPage3.UseVisualStyleBackColor = True
        '
        'CmdBack2TabPage1
        '
        Me.CmdBack2TabPage1.BackgroundImage = My.Resources.silver
        Me.CmdBack2TabPage1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdBack2TabPage1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdBack2TabPage1.ImageKey = "(none)"
        Me.CmdBack2TabPage1.Location = New System.Drawing.Point(14, 481)
        Me.CmdBack2TabPage1.Name = "CmdBack2TabPage1"
        Me.CmdBack2TabPage1.Size = New System.Drawing.Size(78, 29)
        Me.CmdBack2TabPage1.TabIndex = 1
        Me.CmdBack2TabPage1.Text = "   &Back"
        Me.CmdBack2TabPage1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CmdBack2TabPage1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.CmdBack2TabPage1.UseVisualStyleBackColor = True
        '
        'TabPage3
        '
        Me.TabPage3.BackColor = System.Drawing.Color.White
        Me.TabPage3.Controls.Add(Me.Label3)
        Me.TabPage3.Controls.Add(Me.CopyFileAttachmentGroupBox)
        Me.TabPage3.Controls.Add(Me.CmdBack2TabPage2)
        Me.TabPage3.Controls.Add(Me.CmdDoMerge)
        Me.TabPage3.Controls.Add(Me.PictureBox3)
        Me.TabPage3.Location = New System.Drawing.Point(4, 4)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(878, 532)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Step 3"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(84, 30)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(164, 16)
        Me.Label3.TabIndex = 33
        Me.Label3.Text = "You are almost done!"
        '
        'CopyFileAttachmentGroupBox
        '
        Me.CopyFileAttachmentGroupBox.BackColor = System.Drawing.Color.Transparent
        Me.CopyFileAttachmentGroupBox.Controls.Add(Me.Label5)
        Me.CopyFileAttachmentGroupBox.Controls.Add(Me.DontCopyFileAttach2ContactRadioButton)
        Me.CopyFileAttachmentGroupBox.Controls.Add(Me.CopyFileAttach2ContactRadioButton)
        Me.CopyFileAttachmentGroupBox.Controls.Add(Me.CopyFileAttachmentLabel)
        Me.CopyFileAttachmentGroupBox.Controls.Add(Me.CopyFileAttachmentPictureBox)
        Me.CopyFileAttachmentGroupBox.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CopyFileAttachmentGroupBox.Location = New System.Drawing.Point(138, 85)
        Me.CopyFileAttachmentGroupBox.Name = "CopyFileAttachmentGroupBox"
        Me.CopyFileAttachmentGroupBox.Size = New System.Drawing.Size(596, 326)
        Me.CopyFileAttachmentGroupBox.TabIndex = 32
        Me.CopyFileAttachmentGroupBox.TabStop = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(31, 130)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(549, 16)
        Me.Label5.TabIndex = 24
        Me.Label5.Text = "Do you want to copy file attachments from duplicate contacts before discarding?"
        '
        'DontCopyFileAttach2ContactRadioButton
        '
        Me.DontCopyFileAttach2ContactRadioButton.AutoSize = True
        Me.DontCopyFileAttach2ContactRadioButton.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DontCopyFileAttach2ContactRadioButton.Location = New System.Drawing.Point(100, 215)
        Me.DontCopyFileAttach2ContactRadioButton.Name = "DontCopyFileAttach2ContactRadioButton"
        Me.DontCopyFileAttach2ContactRadioButton.Size = New System.Drawing.Size(43, 20)
        Me.DontCopyFileAttach2ContactRadioButton.TabIndex = 23
        Me.DontCopyFileAttach2ContactRadioButton.Text = "No"
        Me.DontCopyFileAttach2ContactRadioButton.UseVisualStyleBackColor = True
        '
        'CopyFileAttach2ContactRadioButton
        '
        Me.CopyFileAttach2ContactRadioButton.AutoSize = True
        Me.CopyFileAttach2ContactRadioButton.Checked = True
        Me.CopyFileAttach2ContactRadioButton.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CopyFileAttach2ContactRadioButton.Location = New System.Drawing.Point(100, 189)
        Me.CopyFileAttach2ContactRadioButton.Name = "CopyFileAttach2ContactRadioButton"
        Me.CopyFileAttach2ContactRadioButton.Size = New System.Drawing.Size(314, 20)
        Me.CopyFileAttach2ContactRadioButton.TabIndex = 22
        Me.CopyFileAttach2ContactRadioButton.TabStop = True
        Me.CopyFileAttach2ContactRadioButton.Text = "Yes, copy contact's file attachments if any"
        Me.CopyFileAttach2ContactRadioButton.UseVisualStyleBackColor = True
        '
        'CopyFileAttachmentLabel
        '
        Me.CopyFileAttachmentLabel.AutoSize = True
        Me.CopyFileAttachmentLabel.BackColor = System.Drawing.Color.Transparent
        Me.CopyFileAttachmentLabel.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CopyFileAttachmentLabel.Location = New System.Drawing.Point(91, 58)
        Me.CopyFileAttachmentLabel.Name = "CopyFileAttachmentLabel"
        Me.CopyFileAttachmentLabel.Size = New System.Drawing.Size(205, 16)
        Me.CopyFileAttachmentLabel.TabIndex = 21
        Me.CopyFileAttachmentLabel.Text = "Contact's File Attachments"
        '
        'CopyFileAttachmentPictureBox
        '
        Me.CopyFileAttachmentPictureBox.BackColor = System.Drawing.Color.Transparent
        Me.CopyFileAttachmentPictureBox.Image = CType(resources.GetObject("CopyFileAttachmentPictureBox.Image"), System.Drawing.Image)
        Me.CopyFileAttachmentPictureBox.Location = New System.Drawing.Point(34, 35)
        Me.CopyFileAttachmentPictureBox.Name = "CopyFileAttachmentPictureBox"
        Me.CopyFileAttachmentPictureBox.Size = New System.Drawing.Size(51, 58)
        Me.CopyFileAttachmentPictureBox.TabIndex = 20
        Me.CopyFileAttachmentPictureBox.TabStop = False
        '
        'CmdBack2TabPage2
        '
        Me.CmdBack2TabPage2.BackgroundImage = My.Resources.silver
        Me.CmdBack2TabPage2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdBack2TabPage2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdBack2TabPage2.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.CmdBack2TabPage2.ImageKey = "left"
        Me.CmdBack2TabPage2.Location = New System.Drawing.Point(138, 438)
        Me.CmdBack2TabPage2.Name = "CmdBack2TabPage2"
        Me.CmdBack2TabPage2.Size = New System.Drawing.Size(78, 29)
        Me.CmdBack2TabPage2.TabIndex = 31
        Me.CmdBack2TabPage2.Text = "   &Back"
        Me.CmdBack2TabPage2.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.CmdBack2TabPage2.UseVisualStyleBackColor = True
        '
        'CmdDoMerge
        '
        Me.CmdDoMerge.BackgroundImage = My.Resources.silver
        Me.CmdDoMerge.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdDoMerge.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdDoMerge.ForeColor = System.Drawing.Color.Black
        Me.CmdDoMerge.Image = My.Resources.greentick
        Me.CmdDoMerge.Location = New System.Drawing.Point(656, 438)
        Me.CmdDoMerge.Name = "CmdDoMerge"
        Me.CmdDoMerge.Size = New System.Drawing.Size(78, 29)
        Me.CmdDoMerge.TabIndex = 30
        Me.CmdDoMerge.Text = "&Finish"
        Me.CmdDoMerge.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.CmdDoMerge.UseVisualStyleBackColor = True
        '
        'PictureBox3
        '
        Me.PictureBox3.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox3.Image = CType(resources.GetObject("PictureBox3.Image"), System.Drawing.Image)
        Me.PictureBox3.Location = New System.Drawing.Point(22, 16)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(56, 50)
        Me.PictureBox3.TabIndex = 27
        Me.PictureBox3.TabStop = False
        '
        'TabPage4
        '
        Me.TabPage4.BackColor = System.Drawing.Color.White
        Me.TabPage4.Controls.Add(Me.TabPage4FinishedPanel)
        Me.TabPage4.Controls.Add(Me.TabPage4CopyingContactsPanel)
        Me.TabPage4.Location = New System.Drawing.Point(4, 4)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Size = New System.Drawing.Size(878, 532)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "Step 4"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'TabPage4FinishedPanel
        '
        Me.TabPage4FinishedPanel.Controls.Add(Me.OKButton)
        Me.TabPage4FinishedPanel.Controls.Add(Me.FinishedPictureBox)
        Me.TabPage4FinishedPanel.Controls.Add(Me.MergeFinishedLabel)
        Me.TabPage4FinishedPanel.Location = New System.Drawing.Point(227, 117)
        Me.TabPage4FinishedPanel.Name = "TabPage4FinishedPanel"
        Me.TabPage4FinishedPanel.Size = New System.Drawing.Size(460, 269)
        Me.TabPage4FinishedPanel.TabIndex = 34
        '
        'OKButton
        '
        Me.OKButton.BackgroundImage = My.Resources.silver
        Me.OKButton.DialogResult = System.Windows.Forms.DialogResult.Abort
        Me.OKButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.OKButton.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OKButton.ImageKey = "left"
        Me.OKButton.Location = New System.Drawing.Point(198, 142)
        Me.OKButton.Name = "OKButton"
        Me.OKButton.Size = New System.Drawing.Size(86, 29)
        Me.OKButton.TabIndex = 36
        Me.OKButton.Text = "&OK"
        Me.OKButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.OKButton.UseVisualStyleBackColor = True
        '
        'FinishedPictureBox
        '
        Me.FinishedPictureBox.BackColor = System.Drawing.Color.Transparent
        Me.FinishedPictureBox.Image = CType(resources.GetObject("FinishedPictureBox.Image"), System.Drawing.Image)
        Me.FinishedPictureBox.Location = New System.Drawing.Point(51, 59)
        Me.FinishedPictureBox.Name = "FinishedPictureBox"
        Me.FinishedPictureBox.Size = New System.Drawing.Size(50, 50)
        Me.FinishedPictureBox.TabIndex = 1
        Me.FinishedPictureBox.TabStop = False
        '
        'MergeFinishedLabel
        '
        Me.MergeFinishedLabel.AutoSize = True
        Me.MergeFinishedLabel.BackColor = System.Drawing.Color.Transparent
        Me.MergeFinishedLabel.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MergeFinishedLabel.Location = New System.Drawing.Point(107, 74)
        Me.MergeFinishedLabel.Name = "MergeFinishedLabel"
        Me.MergeFinishedLabel.Size = New System.Drawing.Size(317, 16)
        Me.MergeFinishedLabel.TabIndex = 0
        Me.MergeFinishedLabel.Text = "Contact data has been successfully copied"
        '
        'TabPage4CopyingContactsPanel
        '
        Me.TabPage4CopyingContactsPanel.Controls.Add(Me.CmdCancelMerge)
        Me.TabPage4CopyingContactsPanel.Controls.Add(Me.WaitProgressPictureBox)
        Me.TabPage4CopyingContactsPanel.Controls.Add(Me.MergeProgressLabel)
        Me.TabPage4CopyingContactsPanel.Location = New System.Drawing.Point(227, 117)
        Me.TabPage4CopyingContactsPanel.Name = "TabPage4CopyingContactsPanel"
        Me.TabPage4CopyingContactsPanel.Size = New System.Drawing.Size(459, 269)
        Me.TabPage4CopyingContactsPanel.TabIndex = 33
        '
        'CmdCancelMerge
        '
        Me.CmdCancelMerge.BackgroundImage = My.Resources.silver
        Me.CmdCancelMerge.DialogResult = System.Windows.Forms.DialogResult.Abort
        Me.CmdCancelMerge.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdCancelMerge.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdCancelMerge.ImageKey = "left"
        Me.CmdCancelMerge.Location = New System.Drawing.Point(183, 177)
        Me.CmdCancelMerge.Name = "CmdCancelMerge"
        Me.CmdCancelMerge.Size = New System.Drawing.Size(86, 29)
        Me.CmdCancelMerge.TabIndex = 35
        Me.CmdCancelMerge.Text = "&Cancel"
        Me.CmdCancelMerge.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.CmdCancelMerge.UseVisualStyleBackColor = True
        '
        'WaitProgressPictureBox
        '
        Me.WaitProgressPictureBox.Image = CType(resources.GetObject("WaitProgressPictureBox.Image"), System.Drawing.Image)
        Me.WaitProgressPictureBox.Location = New System.Drawing.Point(93, 36)
        Me.WaitProgressPictureBox.Name = "WaitProgressPictureBox"
        Me.WaitProgressPictureBox.Size = New System.Drawing.Size(275, 83)
        Me.WaitProgressPictureBox.TabIndex = 34
        Me.WaitProgressPictureBox.TabStop = False
        '
        'MergeProgressLabel
        '
        Me.MergeProgressLabel.AutoSize = True
        Me.MergeProgressLabel.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MergeProgressLabel.Location = New System.Drawing.Point(115, 136)
        Me.MergeProgressLabel.Name = "MergeProgressLabel"
        Me.MergeProgressLabel.Size = New System.Drawing.Size(242, 16)
        Me.MergeProgressLabel.TabIndex = 33
        Me.MergeProgressLabel.Text = "Please wait, Copying contact data "
        '
        'MergeWorker
        '
        Me.MergeWorker.WorkerReportsProgress = True
        Me.MergeWorker.WorkerSupportsCancellation = True
        '
        'FrmContactsMerger
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightSteelBlue
        Me.ClientSize = New System.Drawing.Size(880, 558)
        Me.Controls.Add(Me.MainTabControl)
        Me.Controls.Add(Me.StatusStrip1)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmContactsMerger"
        Me.Text = "Associate - Merge Duplicate Contacts"
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.EditContextMenuStrip.ResumeLayout(False)
        Me.MainTabControl.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        CType(Me.InfoPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Contact1GroupBox.ResumeLayout(False)
        Me.Contact1GroupBox.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Contact2GroupBox.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.MergeResultPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.PickContactGroupBox.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContactBinPanel.ResumeLayout(False)
        Me.ContactBinPanel.PerformLayout()
        Me.StatusStrip2.ResumeLayout(False)
        Me.StatusStrip2.PerformLayout()
        Me.SaveContactTableLayoutPanel.ResumeLayout(False)
        Me.SaveContactTableLayoutPanel.PerformLayout()
        CType(Me.PictureBox7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        Me.CopyFileAttachmentGroupBox.ResumeLayout(False)
        Me.CopyFileAttachmentGroupBox.PerformLayout()
        CType(Me.CopyFileAttachmentPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage4FinishedPanel.ResumeLayout(False)
        Me.TabPage4FinishedPanel.PerformLayout()
        CType(Me.FinishedPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage4CopyingContactsPanel.ResumeLayout(False)
        Me.TabPage4CopyingContactsPanel.PerformLayout()
        CType(Me.WaitProgressPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents StatusToolStripLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents EditContextMenuStrip As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents EditToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveToContextMenuStrip As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents Pics As System.Windows.Forms.ImageList
    Friend WithEvents MainTabControl As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents InfoPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents Contact1GroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents InfoInFolderLabel As System.Windows.Forms.Label
    Friend WithEvents InfoNameLabel As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents ContactSelectAllCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents ListViewContact As System.Windows.Forms.ListView
    Friend WithEvents CmdNextContact As System.Windows.Forms.Button
    Friend WithEvents Contact2GroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents MergeInfoTextBox As System.Windows.Forms.TextBox
    Friend WithEvents MergeResultPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents ListViewContactResult As OA.ListViewEx
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents CmdNext2TabPage3 As System.Windows.Forms.Button
    Friend WithEvents CmdBack2TabPage1 As System.Windows.Forms.Button
    Friend WithEvents PickContactGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents CmdSave As System.Windows.Forms.Button
    Friend WithEvents ContactBinPanel As System.Windows.Forms.Panel
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents SaveContactCustom2Label As System.Windows.Forms.Label
    Friend WithEvents SaveContactNameLabel As System.Windows.Forms.Label
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents CmdDoMerge As System.Windows.Forms.Button
    Friend WithEvents SaveContactInFolderLabel As System.Windows.Forms.Label
    Friend WithEvents SaveContactCustom1Label As System.Windows.Forms.Label
    Friend WithEvents PictureBox5 As System.Windows.Forms.PictureBox
    Friend WithEvents CmdNext2TabPage2 As System.Windows.Forms.Button
    Friend WithEvents CmdBack2TabPage2 As System.Windows.Forms.Button
    Friend WithEvents HeadingTabPage1Label As System.Windows.Forms.Label
    Friend WithEvents SaveContactTableLayoutPanel As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents SaveContactCustom3Label As System.Windows.Forms.Label
    Friend WithEvents SaveContactCustom1NameLabel As System.Windows.Forms.Label
    Friend WithEvents SaveContactCustom2NameLabel As System.Windows.Forms.Label
    Friend WithEvents SaveContactCustom3NameLabel As System.Windows.Forms.Label
    Friend WithEvents PictureBox7 As System.Windows.Forms.PictureBox
    Friend WithEvents InFolderLabel As System.Windows.Forms.Label
    Friend WithEvents SaveContactEmailAddressNameLabel As System.Windows.Forms.Label
    Friend WithEvents SaveContactEmailAddressLabel As System.Windows.Forms.Label
    Friend WithEvents StatusStrip2 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents CopyFileAttachmentGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents CopyFileAttachmentLabel As System.Windows.Forms.Label
    Friend WithEvents CopyFileAttachmentPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents MergeWorker As System.ComponentModel.BackgroundWorker
    Friend WithEvents TabPage4CopyingContactsPanel As System.Windows.Forms.Panel
    Friend WithEvents CmdCancelMerge As System.Windows.Forms.Button
    Friend WithEvents WaitProgressPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents MergeProgressLabel As System.Windows.Forms.Label
    Friend WithEvents TabPage4FinishedPanel As System.Windows.Forms.Panel
    Friend WithEvents FinishedPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents MergeFinishedLabel As System.Windows.Forms.Label
    Friend WithEvents AttachmentCountLabel As System.Windows.Forms.Label
    Friend WithEvents SelectedContactAttachCountToolStripStatusLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents OKButton As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents CommentToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents MergeContactCustomPickRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents MergeContactDefaultRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents DontCopyFileAttach2ContactRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents CopyFileAttach2ContactRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents Label6 As System.Windows.Forms.Label

End Class
