Partial Class ContactHandle
    Inherits PanelHandle

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ContactHandle))
        Me.Pics = New System.Windows.Forms.ImageList(Me.components)
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.ContactStatus = New System.Windows.Forms.ToolStripStatusLabel
        Me.RightClickMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.PanelContent = New System.Windows.Forms.Panel
        Me.ToolbarPanel = New System.Windows.Forms.Panel
        Me.Button8 = New System.Windows.Forms.Button
        Me.MergeButton = New System.Windows.Forms.Button
        Me.Button7 = New System.Windows.Forms.Button
        Me.SeparatorButton = New System.Windows.Forms.Button
        Me.DeleteButton = New System.Windows.Forms.Button
        Me.SaveButton = New System.Windows.Forms.Button
        Me.ContactButton = New System.Windows.Forms.Button
        Me.NoteButton = New PushButton
        Me.AddressButton = New PushButton
        Me.TableLayoutPanelFields = New System.Windows.Forms.TableLayoutPanel
        Me.Button6 = New System.Windows.Forms.Button
        Me.Button1 = New System.Windows.Forms.Button
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.TextBoxContextMenuStrip = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.TextBoxCutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.TextBoxCopyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.TextBoxPasteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.GoToURLToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.Button2 = New System.Windows.Forms.Button
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.Button3 = New System.Windows.Forms.Button
        Me.TextBox3 = New System.Windows.Forms.TextBox
        Me.TextBox4 = New System.Windows.Forms.TextBox
        Me.Button4 = New System.Windows.Forms.Button
        Me.Button5 = New System.Windows.Forms.Button
        Me.TextBox5 = New System.Windows.Forms.TextBox
        Me.TextBox6 = New System.Windows.Forms.TextBox
        Me.NotesGroupBox = New System.Windows.Forms.GroupBox
        Me.LastSeenLabel = New System.Windows.Forms.Label
        Me.LastSeenDateTimePicker = New System.Windows.Forms.DateTimePicker
        Me.RichTextBoxNotes = New System.Windows.Forms.RichTextBox
        Me.NotesContextMenuStrip = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.CutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CopyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PasteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AddressGroupBox = New System.Windows.Forms.GroupBox
        Me.OtherAddressLinkLabel = New System.Windows.Forms.LinkLabel
        Me.HomeAddressLinkLabel = New System.Windows.Forms.LinkLabel
        Me.BusinessAddressLinkLabel = New System.Windows.Forms.LinkLabel
        Me.AddressTableLayoutPanel = New System.Windows.Forms.TableLayoutPanel
        Me.MailingAddressCheckBox = New System.Windows.Forms.CheckBox
        Me.ZipTextBox = New System.Windows.Forms.TextBox
        Me.ZipLabel = New System.Windows.Forms.Label
        Me.StateTextBox = New System.Windows.Forms.TextBox
        Me.CityTextBox = New System.Windows.Forms.TextBox
        Me.StreetTextBox = New System.Windows.Forms.TextBox
        Me.StreetLabel = New System.Windows.Forms.Label
        Me.CityLabel = New System.Windows.Forms.Label
        Me.StateLabel = New System.Windows.Forms.Label
        Me.CountryComboBox = New System.Windows.Forms.ComboBox
        Me.CountryLabel = New System.Windows.Forms.Label
        Me.QuickToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.StatusStrip1.SuspendLayout()
        Me.PanelContent.SuspendLayout()
        Me.ToolbarPanel.SuspendLayout()
        CType(Me.NoteButton, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AddressButton, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanelFields.SuspendLayout()
        Me.TextBoxContextMenuStrip.SuspendLayout()
        Me.NotesGroupBox.SuspendLayout()
        Me.NotesContextMenuStrip.SuspendLayout()
        Me.AddressGroupBox.SuspendLayout()
        Me.AddressTableLayoutPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'Pics
        '
        Me.Pics.ImageStream = CType(resources.GetObject("Pics.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.Pics.TransparentColor = System.Drawing.Color.Transparent
        Me.Pics.Images.SetKeyName(0, "mail")
        Me.Pics.Images.SetKeyName(1, "contact")
        Me.Pics.Images.SetKeyName(2, "draft")
        Me.Pics.Images.SetKeyName(3, "note")
        Me.Pics.Images.SetKeyName(4, "ie.ico")
        Me.Pics.Images.SetKeyName(5, "world")
        Me.Pics.Images.SetKeyName(6, "home")
        Me.Pics.Images.SetKeyName(7, "star")
        Me.Pics.Images.SetKeyName(8, "plus")
        Me.Pics.Images.SetKeyName(9, "greenundo")
        Me.Pics.Images.SetKeyName(10, "contacts_hug")
        Me.Pics.Images.SetKeyName(11, "save")
        Me.Pics.Images.SetKeyName(12, "cross")
        '
        'StatusStrip1
        '
        Me.StatusStrip1.BackColor = System.Drawing.Color.Cornsilk
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ContactStatus})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 483)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(257, 22)
        Me.StatusStrip1.SizingGrip = False
        Me.StatusStrip1.TabIndex = 58
        '
        'ContactStatus
        '
        Me.ContactStatus.ActiveLinkColor = System.Drawing.Color.RoyalBlue
        Me.ContactStatus.BackColor = System.Drawing.Color.Transparent
        Me.ContactStatus.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ContactStatus.ForeColor = System.Drawing.Color.Black
        Me.ContactStatus.Image = CType(resources.GetObject("ContactStatus.Image"), System.Drawing.Image)
        Me.ContactStatus.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ContactStatus.LinkBehavior = System.Windows.Forms.LinkBehavior.AlwaysUnderline
        Me.ContactStatus.LinkColor = System.Drawing.Color.RoyalBlue
        Me.ContactStatus.Name = "ContactStatus"
        Me.ContactStatus.Size = New System.Drawing.Size(211, 17)
        Me.ContactStatus.Spring = True
        Me.ContactStatus.Text = "Searching ..."
        Me.ContactStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ContactStatus.ToolTipText = "status"
        Me.ContactStatus.VisitedLinkColor = System.Drawing.Color.RoyalBlue
        '
        'RightClickMenu
        '
        Me.RightClickMenu.AllowDrop = True
        Me.RightClickMenu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.RightClickMenu.Name = "RightClickMenu"
        Me.RightClickMenu.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.RightClickMenu.Size = New System.Drawing.Size(61, 4)
        '
        'PanelContent
        '
        Me.PanelContent.Controls.Add(Me.ToolbarPanel)
        Me.PanelContent.Controls.Add(Me.TableLayoutPanelFields)
        Me.PanelContent.Controls.Add(Me.StatusStrip1)
        Me.PanelContent.Controls.Add(Me.NotesGroupBox)
        Me.PanelContent.Controls.Add(Me.AddressGroupBox)
        Me.PanelContent.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelContent.Location = New System.Drawing.Point(0, 0)
        Me.PanelContent.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelContent.Name = "PanelContent"
        Me.PanelContent.Size = New System.Drawing.Size(257, 505)
        Me.PanelContent.TabIndex = 71
        '
        'ToolbarPanel
        '
        Me.ToolbarPanel.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ToolbarPanel.BackgroundImage = My.Resources.Resources.silver
        Me.ToolbarPanel.Controls.Add(Me.Button8)
        Me.ToolbarPanel.Controls.Add(Me.MergeButton)
        Me.ToolbarPanel.Controls.Add(Me.Button7)
        Me.ToolbarPanel.Controls.Add(Me.SeparatorButton)
        Me.ToolbarPanel.Controls.Add(Me.DeleteButton)
        Me.ToolbarPanel.Controls.Add(Me.SaveButton)
        Me.ToolbarPanel.Controls.Add(Me.ContactButton)
        Me.ToolbarPanel.Controls.Add(Me.NoteButton)
        Me.ToolbarPanel.Controls.Add(Me.AddressButton)
        Me.ToolbarPanel.Location = New System.Drawing.Point(0, 167)
        Me.ToolbarPanel.Name = "ToolbarPanel"
        Me.ToolbarPanel.Size = New System.Drawing.Size(257, 25)
        Me.ToolbarPanel.TabIndex = 100
        '
        'Button8
        '
        Me.Button8.Enabled = False
        Me.Button8.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Button8.FlatAppearance.BorderSize = 0
        Me.Button8.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Button8.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button8.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button8.ForeColor = System.Drawing.Color.DimGray
        Me.Button8.ImageKey = "(none)"
        Me.Button8.ImageList = Me.Pics
        Me.Button8.Location = New System.Drawing.Point(83, 1)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(12, 22)
        Me.Button8.TabIndex = 10
        Me.Button8.TabStop = False
        Me.Button8.Text = "|"
        Me.Button8.UseVisualStyleBackColor = True
        '
        'MergeButton
        '
        Me.MergeButton.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.MergeButton.FlatAppearance.BorderSize = 0
        Me.MergeButton.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.MergeButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.MergeButton.ForeColor = System.Drawing.Color.Transparent
        Me.MergeButton.ImageKey = "contacts_hug"
        Me.MergeButton.ImageList = Me.Pics
        Me.MergeButton.Location = New System.Drawing.Point(147, 1)
        Me.MergeButton.Name = "MergeButton"
        Me.MergeButton.Size = New System.Drawing.Size(18, 22)
        Me.MergeButton.TabIndex = 9
        Me.MergeButton.TabStop = False
        Me.MergeButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.QuickToolTip.SetToolTip(Me.MergeButton, "Merge Duplicate Contacts")
        Me.MergeButton.UseVisualStyleBackColor = True
        '
        'Button7
        '
        Me.Button7.Enabled = False
        Me.Button7.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Button7.FlatAppearance.BorderSize = 0
        Me.Button7.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Button7.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button7.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button7.ForeColor = System.Drawing.Color.DimGray
        Me.Button7.ImageKey = "(none)"
        Me.Button7.ImageList = Me.Pics
        Me.Button7.Location = New System.Drawing.Point(170, 1)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(12, 22)
        Me.Button7.TabIndex = 8
        Me.Button7.TabStop = False
        Me.Button7.Text = "|"
        Me.Button7.UseVisualStyleBackColor = True
        Me.Button7.Visible = False
        '
        'SeparatorButton
        '
        Me.SeparatorButton.Enabled = False
        Me.SeparatorButton.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.SeparatorButton.FlatAppearance.BorderSize = 0
        Me.SeparatorButton.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.SeparatorButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.SeparatorButton.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SeparatorButton.ForeColor = System.Drawing.Color.DimGray
        Me.SeparatorButton.ImageKey = "(none)"
        Me.SeparatorButton.ImageList = Me.Pics
        Me.SeparatorButton.Location = New System.Drawing.Point(45, 1)
        Me.SeparatorButton.Name = "SeparatorButton"
        Me.SeparatorButton.Size = New System.Drawing.Size(12, 22)
        Me.SeparatorButton.TabIndex = 7
        Me.SeparatorButton.TabStop = False
        Me.SeparatorButton.Text = "|"
        Me.SeparatorButton.UseVisualStyleBackColor = True
        '
        'DeleteButton
        '
        Me.DeleteButton.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.DeleteButton.FlatAppearance.BorderSize = 0
        Me.DeleteButton.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.DeleteButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.DeleteButton.ForeColor = System.Drawing.Color.Transparent
        Me.DeleteButton.ImageKey = "cross"
        Me.DeleteButton.ImageList = Me.Pics
        Me.DeleteButton.Location = New System.Drawing.Point(123, 1)
        Me.DeleteButton.Name = "DeleteButton"
        Me.DeleteButton.Size = New System.Drawing.Size(18, 22)
        Me.DeleteButton.TabIndex = 4
        Me.DeleteButton.TabStop = False
        Me.DeleteButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.QuickToolTip.SetToolTip(Me.DeleteButton, "Delete Contact")
        Me.DeleteButton.UseVisualStyleBackColor = True
        '
        'SaveButton
        '
        Me.SaveButton.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.SaveButton.FlatAppearance.BorderSize = 0
        Me.SaveButton.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.SaveButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.SaveButton.ForeColor = System.Drawing.Color.Transparent
        Me.SaveButton.ImageKey = "save"
        Me.SaveButton.ImageList = Me.Pics
        Me.SaveButton.Location = New System.Drawing.Point(99, 1)
        Me.SaveButton.Name = "SaveButton"
        Me.SaveButton.Size = New System.Drawing.Size(18, 22)
        Me.SaveButton.TabIndex = 3
        Me.SaveButton.TabStop = False
        Me.SaveButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.QuickToolTip.SetToolTip(Me.SaveButton, "Save Contact")
        Me.SaveButton.UseVisualStyleBackColor = True
        '
        'ContactButton
        '
        Me.ContactButton.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ContactButton.FlatAppearance.BorderSize = 0
        Me.ContactButton.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ContactButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ContactButton.ForeColor = System.Drawing.Color.Transparent
        Me.ContactButton.ImageKey = "contact"
        Me.ContactButton.ImageList = Me.Pics
        Me.ContactButton.Location = New System.Drawing.Point(55, 1)
        Me.ContactButton.Name = "ContactButton"
        Me.ContactButton.Size = New System.Drawing.Size(23, 22)
        Me.ContactButton.TabIndex = 2
        Me.ContactButton.TabStop = False
        Me.ContactButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.QuickToolTip.SetToolTip(Me.ContactButton, "Open Contact")
        Me.ContactButton.UseVisualStyleBackColor = True
        '
        'NoteButton
        '
        Me.NoteButton.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.NoteButton.ForeColor = System.Drawing.Color.Silver
        Me.NoteButton.Image = CType(resources.GetObject("NoteButton.Image"), System.Drawing.Image)
        Me.NoteButton.ImageKey = "note"
        Me.NoteButton.ImageList = Me.Pics
        Me.NoteButton.Location = New System.Drawing.Point(23, 1)
        Me.NoteButton.Name = "NoteButton"
        Me.NoteButton.Pressed = True
        Me.NoteButton.Size = New System.Drawing.Size(23, 22)
        Me.NoteButton.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.NoteButton.TabIndex = 1
        Me.NoteButton.TabStop = False
        Me.QuickToolTip.SetToolTip(Me.NoteButton, "Show Note")
        '
        'AddressButton
        '
        Me.AddressButton.ForeColor = System.Drawing.Color.Transparent
        Me.AddressButton.Image = CType(resources.GetObject("AddressButton.Image"), System.Drawing.Image)
        Me.AddressButton.ImageKey = "home"
        Me.AddressButton.ImageList = Me.Pics
        Me.AddressButton.Location = New System.Drawing.Point(0, 1)
        Me.AddressButton.Margin = New System.Windows.Forms.Padding(0)
        Me.AddressButton.Name = "AddressButton"
        Me.AddressButton.Pressed = False
        Me.AddressButton.Size = New System.Drawing.Size(23, 22)
        Me.AddressButton.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.AddressButton.TabIndex = 0
        Me.AddressButton.TabStop = False
        Me.QuickToolTip.SetToolTip(Me.AddressButton, "Show Address")
        '
        'TableLayoutPanelFields
        '
        Me.TableLayoutPanelFields.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanelFields.ColumnCount = 2
        Me.TableLayoutPanelFields.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 34.76395!))
        Me.TableLayoutPanelFields.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 65.23605!))
        Me.TableLayoutPanelFields.Controls.Add(Me.Button6, 0, 5)
        Me.TableLayoutPanelFields.Controls.Add(Me.Button1, 0, 0)
        Me.TableLayoutPanelFields.Controls.Add(Me.TextBox1, 1, 0)
        Me.TableLayoutPanelFields.Controls.Add(Me.Button2, 0, 1)
        Me.TableLayoutPanelFields.Controls.Add(Me.TextBox2, 1, 1)
        Me.TableLayoutPanelFields.Controls.Add(Me.Button3, 0, 2)
        Me.TableLayoutPanelFields.Controls.Add(Me.TextBox3, 1, 2)
        Me.TableLayoutPanelFields.Controls.Add(Me.TextBox4, 1, 3)
        Me.TableLayoutPanelFields.Controls.Add(Me.Button4, 0, 3)
        Me.TableLayoutPanelFields.Controls.Add(Me.Button5, 0, 4)
        Me.TableLayoutPanelFields.Controls.Add(Me.TextBox5, 1, 4)
        Me.TableLayoutPanelFields.Controls.Add(Me.TextBox6, 1, 5)
        Me.TableLayoutPanelFields.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanelFields.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanelFields.Name = "TableLayoutPanelFields"
        Me.TableLayoutPanelFields.RowCount = 6
        Me.TableLayoutPanelFields.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanelFields.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanelFields.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanelFields.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanelFields.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanelFields.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanelFields.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanelFields.Size = New System.Drawing.Size(257, 165)
        Me.TableLayoutPanelFields.TabIndex = 73
        '
        'Button6
        '
        Me.Button6.BackgroundImage = CType(resources.GetObject("Button6.BackgroundImage"), System.Drawing.Image)
        Me.Button6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Button6.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button6.ForeColor = System.Drawing.Color.Black
        Me.Button6.Image = CType(resources.GetObject("Button6.Image"), System.Drawing.Image)
        Me.Button6.Location = New System.Drawing.Point(3, 141)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(83, 21)
        Me.Button6.TabIndex = 10
        Me.Button6.Text = "Button6"
        Me.Button6.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.Button6.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.BackgroundImage = CType(resources.GetObject("Button1.BackgroundImage"), System.Drawing.Image)
        Me.Button1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.ForeColor = System.Drawing.Color.Black
        Me.Button1.Image = CType(resources.GetObject("Button1.Image"), System.Drawing.Image)
        Me.Button1.Location = New System.Drawing.Point(3, 3)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(83, 22)
        Me.Button1.TabIndex = 0
        Me.Button1.Text = "Button1"
        Me.Button1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.Button1.UseVisualStyleBackColor = True
        '
        'TextBox1
        '
        Me.TextBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox1.ContextMenuStrip = Me.TextBoxContextMenuStrip
        Me.TextBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox1.Location = New System.Drawing.Point(92, 3)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(162, 21)
        Me.TextBox1.TabIndex = 1
        '
        'TextBoxContextMenuStrip
        '
        Me.TextBoxContextMenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TextBoxCutToolStripMenuItem, Me.TextBoxCopyToolStripMenuItem, Me.TextBoxPasteToolStripMenuItem, Me.ToolStripSeparator1, Me.GoToURLToolStripMenuItem})
        Me.TextBoxContextMenuStrip.Name = "NotesContextMenuStrip"
        Me.TextBoxContextMenuStrip.Size = New System.Drawing.Size(140, 98)
        '
        'TextBoxCutToolStripMenuItem
        '
        Me.TextBoxCutToolStripMenuItem.Image = My.Resources.Resources.Cut
        Me.TextBoxCutToolStripMenuItem.Name = "TextBoxCutToolStripMenuItem"
        Me.TextBoxCutToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.TextBoxCutToolStripMenuItem.Size = New System.Drawing.Size(139, 22)
        Me.TextBoxCutToolStripMenuItem.Text = "Cut"
        '
        'TextBoxCopyToolStripMenuItem
        '
        Me.TextBoxCopyToolStripMenuItem.Image = My.Resources.Resources.Copy
        Me.TextBoxCopyToolStripMenuItem.Name = "TextBoxCopyToolStripMenuItem"
        Me.TextBoxCopyToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.TextBoxCopyToolStripMenuItem.Size = New System.Drawing.Size(139, 22)
        Me.TextBoxCopyToolStripMenuItem.Text = "Copy"
        '
        'TextBoxPasteToolStripMenuItem
        '
        Me.TextBoxPasteToolStripMenuItem.Image = My.Resources.Resources.Paste
        Me.TextBoxPasteToolStripMenuItem.Name = "TextBoxPasteToolStripMenuItem"
        Me.TextBoxPasteToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.V), System.Windows.Forms.Keys)
        Me.TextBoxPasteToolStripMenuItem.Size = New System.Drawing.Size(139, 22)
        Me.TextBoxPasteToolStripMenuItem.Text = "Paste"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(136, 6)
        '
        'GoToURLToolStripMenuItem
        '
        Me.GoToURLToolStripMenuItem.Image = CType(resources.GetObject("GoToURLToolStripMenuItem.Image"), System.Drawing.Image)
        Me.GoToURLToolStripMenuItem.Name = "GoToURLToolStripMenuItem"
        Me.GoToURLToolStripMenuItem.Size = New System.Drawing.Size(139, 22)
        Me.GoToURLToolStripMenuItem.Text = "Go to URL"
        '
        'Button2
        '
        Me.Button2.BackgroundImage = CType(resources.GetObject("Button2.BackgroundImage"), System.Drawing.Image)
        Me.Button2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Button2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.ForeColor = System.Drawing.Color.Black
        Me.Button2.Image = CType(resources.GetObject("Button2.Image"), System.Drawing.Image)
        Me.Button2.Location = New System.Drawing.Point(3, 31)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(83, 22)
        Me.Button2.TabIndex = 2
        Me.Button2.Text = "Button2"
        Me.Button2.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.Button2.UseVisualStyleBackColor = True
        '
        'TextBox2
        '
        Me.TextBox2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox2.ContextMenuStrip = Me.TextBoxContextMenuStrip
        Me.TextBox2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox2.Location = New System.Drawing.Point(92, 31)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(162, 21)
        Me.TextBox2.TabIndex = 3
        '
        'Button3
        '
        Me.Button3.BackgroundImage = CType(resources.GetObject("Button3.BackgroundImage"), System.Drawing.Image)
        Me.Button3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Button3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button3.ForeColor = System.Drawing.Color.Black
        Me.Button3.Image = CType(resources.GetObject("Button3.Image"), System.Drawing.Image)
        Me.Button3.Location = New System.Drawing.Point(3, 59)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(83, 21)
        Me.Button3.TabIndex = 4
        Me.Button3.Text = "Button3"
        Me.Button3.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.Button3.UseVisualStyleBackColor = True
        '
        'TextBox3
        '
        Me.TextBox3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox3.ContextMenuStrip = Me.TextBoxContextMenuStrip
        Me.TextBox3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox3.Location = New System.Drawing.Point(92, 59)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(162, 21)
        Me.TextBox3.TabIndex = 5
        '
        'TextBox4
        '
        Me.TextBox4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox4.ContextMenuStrip = Me.TextBoxContextMenuStrip
        Me.TextBox4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox4.Location = New System.Drawing.Point(92, 86)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(162, 21)
        Me.TextBox4.TabIndex = 7
        '
        'Button4
        '
        Me.Button4.BackgroundImage = CType(resources.GetObject("Button4.BackgroundImage"), System.Drawing.Image)
        Me.Button4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Button4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button4.ForeColor = System.Drawing.Color.Black
        Me.Button4.Image = CType(resources.GetObject("Button4.Image"), System.Drawing.Image)
        Me.Button4.Location = New System.Drawing.Point(3, 86)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(83, 21)
        Me.Button4.TabIndex = 6
        Me.Button4.Text = "Button4"
        Me.Button4.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Button5
        '
        Me.Button5.BackgroundImage = CType(resources.GetObject("Button5.BackgroundImage"), System.Drawing.Image)
        Me.Button5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Button5.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button5.ForeColor = System.Drawing.Color.Black
        Me.Button5.Image = CType(resources.GetObject("Button5.Image"), System.Drawing.Image)
        Me.Button5.Location = New System.Drawing.Point(3, 113)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(83, 22)
        Me.Button5.TabIndex = 8
        Me.Button5.Text = "Button5"
        Me.Button5.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.Button5.UseVisualStyleBackColor = True
        '
        'TextBox5
        '
        Me.TextBox5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox5.ContextMenuStrip = Me.TextBoxContextMenuStrip
        Me.TextBox5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox5.Location = New System.Drawing.Point(92, 113)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(162, 21)
        Me.TextBox5.TabIndex = 9
        '
        'TextBox6
        '
        Me.TextBox6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox6.ContextMenuStrip = Me.TextBoxContextMenuStrip
        Me.TextBox6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox6.Location = New System.Drawing.Point(92, 141)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(162, 21)
        Me.TextBox6.TabIndex = 11
        '
        'NotesGroupBox
        '
        Me.NotesGroupBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NotesGroupBox.Controls.Add(Me.LastSeenLabel)
        Me.NotesGroupBox.Controls.Add(Me.LastSeenDateTimePicker)
        Me.NotesGroupBox.Controls.Add(Me.RichTextBoxNotes)
        Me.NotesGroupBox.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NotesGroupBox.ForeColor = System.Drawing.Color.DarkSlateGray
        Me.NotesGroupBox.Location = New System.Drawing.Point(0, 196)
        Me.NotesGroupBox.Margin = New System.Windows.Forms.Padding(0)
        Me.NotesGroupBox.Name = "NotesGroupBox"
        Me.NotesGroupBox.Padding = New System.Windows.Forms.Padding(0)
        Me.NotesGroupBox.Size = New System.Drawing.Size(254, 284)
        Me.NotesGroupBox.TabIndex = 102
        Me.NotesGroupBox.TabStop = False
        Me.NotesGroupBox.Text = "Notes"
        '
        'LastSeenLabel
        '
        Me.LastSeenLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LastSeenLabel.AutoSize = True
        Me.LastSeenLabel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LastSeenLabel.ForeColor = System.Drawing.Color.DarkSlateGray
        Me.LastSeenLabel.Location = New System.Drawing.Point(5, 261)
        Me.LastSeenLabel.Margin = New System.Windows.Forms.Padding(0)
        Me.LastSeenLabel.Name = "LastSeenLabel"
        Me.LastSeenLabel.Size = New System.Drawing.Size(95, 13)
        Me.LastSeenLabel.TabIndex = 102
        Me.LastSeenLabel.Text = "Last Contacted:"
        '
        'LastSeenDateTimePicker
        '
        Me.LastSeenDateTimePicker.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LastSeenDateTimePicker.CalendarFont = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LastSeenDateTimePicker.Checked = False
        Me.LastSeenDateTimePicker.CustomFormat = "ddd, MMM dd yyyy"
        Me.LastSeenDateTimePicker.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LastSeenDateTimePicker.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.LastSeenDateTimePicker.Location = New System.Drawing.Point(100, 257)
        Me.LastSeenDateTimePicker.Margin = New System.Windows.Forms.Padding(0)
        Me.LastSeenDateTimePicker.Name = "LastSeenDateTimePicker"
        Me.LastSeenDateTimePicker.Size = New System.Drawing.Size(149, 20)
        Me.LastSeenDateTimePicker.TabIndex = 101
        '
        'RichTextBoxNotes
        '
        Me.RichTextBoxNotes.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RichTextBoxNotes.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.RichTextBoxNotes.ContextMenuStrip = Me.NotesContextMenuStrip
        Me.RichTextBoxNotes.Location = New System.Drawing.Point(5, 17)
        Me.RichTextBoxNotes.Margin = New System.Windows.Forms.Padding(0)
        Me.RichTextBoxNotes.Name = "RichTextBoxNotes"
        Me.RichTextBoxNotes.Size = New System.Drawing.Size(244, 228)
        Me.RichTextBoxNotes.TabIndex = 100
        Me.RichTextBoxNotes.TabStop = False
        Me.RichTextBoxNotes.Text = ""
        '
        'NotesContextMenuStrip
        '
        Me.NotesContextMenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CutToolStripMenuItem, Me.CopyToolStripMenuItem, Me.PasteToolStripMenuItem})
        Me.NotesContextMenuStrip.Name = "NotesContextMenuStrip"
        Me.NotesContextMenuStrip.Size = New System.Drawing.Size(140, 70)
        '
        'CutToolStripMenuItem
        '
        Me.CutToolStripMenuItem.Image = My.Resources.Resources.Cut
        Me.CutToolStripMenuItem.Name = "CutToolStripMenuItem"
        Me.CutToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.CutToolStripMenuItem.Size = New System.Drawing.Size(139, 22)
        Me.CutToolStripMenuItem.Text = "Cut"
        Me.CutToolStripMenuItem.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CopyToolStripMenuItem
        '
        Me.CopyToolStripMenuItem.Image = My.Resources.Resources.Copy
        Me.CopyToolStripMenuItem.Name = "CopyToolStripMenuItem"
        Me.CopyToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.CopyToolStripMenuItem.Size = New System.Drawing.Size(139, 22)
        Me.CopyToolStripMenuItem.Text = "Copy"
        '
        'PasteToolStripMenuItem
        '
        Me.PasteToolStripMenuItem.Image = My.Resources.Resources.Paste
        Me.PasteToolStripMenuItem.Name = "PasteToolStripMenuItem"
        Me.PasteToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.V), System.Windows.Forms.Keys)
        Me.PasteToolStripMenuItem.Size = New System.Drawing.Size(139, 22)
        Me.PasteToolStripMenuItem.Text = "Paste"
        '
        'AddressGroupBox
        '
        Me.AddressGroupBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.AddressGroupBox.Controls.Add(Me.OtherAddressLinkLabel)
        Me.AddressGroupBox.Controls.Add(Me.HomeAddressLinkLabel)
        Me.AddressGroupBox.Controls.Add(Me.BusinessAddressLinkLabel)
        Me.AddressGroupBox.Controls.Add(Me.AddressTableLayoutPanel)
        Me.AddressGroupBox.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AddressGroupBox.ForeColor = System.Drawing.Color.DarkSlateGray
        Me.AddressGroupBox.Location = New System.Drawing.Point(0, 196)
        Me.AddressGroupBox.Margin = New System.Windows.Forms.Padding(0)
        Me.AddressGroupBox.Name = "AddressGroupBox"
        Me.AddressGroupBox.Padding = New System.Windows.Forms.Padding(0)
        Me.AddressGroupBox.Size = New System.Drawing.Size(254, 284)
        Me.AddressGroupBox.TabIndex = 101
        Me.AddressGroupBox.TabStop = False
        Me.AddressGroupBox.Text = "Address"
        '
        'OtherAddressLinkLabel
        '
        Me.OtherAddressLinkLabel.ActiveLinkColor = System.Drawing.Color.Blue
        Me.OtherAddressLinkLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OtherAddressLinkLabel.AutoSize = True
        Me.OtherAddressLinkLabel.Location = New System.Drawing.Point(170, 27)
        Me.OtherAddressLinkLabel.Name = "OtherAddressLinkLabel"
        Me.OtherAddressLinkLabel.Size = New System.Drawing.Size(39, 13)
        Me.OtherAddressLinkLabel.TabIndex = 3
        Me.OtherAddressLinkLabel.TabStop = True
        Me.OtherAddressLinkLabel.Text = "Other"
        Me.QuickToolTip.SetToolTip(Me.OtherAddressLinkLabel, "Other Address")
        Me.OtherAddressLinkLabel.VisitedLinkColor = System.Drawing.Color.Blue
        '
        'HomeAddressLinkLabel
        '
        Me.HomeAddressLinkLabel.ActiveLinkColor = System.Drawing.Color.Blue
        Me.HomeAddressLinkLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HomeAddressLinkLabel.AutoSize = True
        Me.HomeAddressLinkLabel.Location = New System.Drawing.Point(61, 27)
        Me.HomeAddressLinkLabel.Name = "HomeAddressLinkLabel"
        Me.HomeAddressLinkLabel.Size = New System.Drawing.Size(40, 13)
        Me.HomeAddressLinkLabel.TabIndex = 2
        Me.HomeAddressLinkLabel.TabStop = True
        Me.HomeAddressLinkLabel.Text = "Home"
        Me.QuickToolTip.SetToolTip(Me.HomeAddressLinkLabel, "Home Address")
        Me.HomeAddressLinkLabel.VisitedLinkColor = System.Drawing.Color.Blue
        '
        'BusinessAddressLinkLabel
        '
        Me.BusinessAddressLinkLabel.ActiveLinkColor = System.Drawing.Color.Blue
        Me.BusinessAddressLinkLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BusinessAddressLinkLabel.AutoSize = True
        Me.BusinessAddressLinkLabel.Location = New System.Drawing.Point(107, 27)
        Me.BusinessAddressLinkLabel.Name = "BusinessAddressLinkLabel"
        Me.BusinessAddressLinkLabel.Size = New System.Drawing.Size(57, 13)
        Me.BusinessAddressLinkLabel.TabIndex = 1
        Me.BusinessAddressLinkLabel.TabStop = True
        Me.BusinessAddressLinkLabel.Text = "Business"
        Me.QuickToolTip.SetToolTip(Me.BusinessAddressLinkLabel, "Business Address")
        Me.BusinessAddressLinkLabel.VisitedLinkColor = System.Drawing.Color.Blue
        '
        'AddressTableLayoutPanel
        '
        Me.AddressTableLayoutPanel.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.AddressTableLayoutPanel.ColumnCount = 2
        Me.AddressTableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 24.39024!))
        Me.AddressTableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 75.60976!))
        Me.AddressTableLayoutPanel.Controls.Add(Me.MailingAddressCheckBox, 1, 5)
        Me.AddressTableLayoutPanel.Controls.Add(Me.ZipTextBox, 1, 3)
        Me.AddressTableLayoutPanel.Controls.Add(Me.ZipLabel, 0, 3)
        Me.AddressTableLayoutPanel.Controls.Add(Me.StateTextBox, 1, 2)
        Me.AddressTableLayoutPanel.Controls.Add(Me.CityTextBox, 1, 1)
        Me.AddressTableLayoutPanel.Controls.Add(Me.StreetTextBox, 1, 0)
        Me.AddressTableLayoutPanel.Controls.Add(Me.StreetLabel, 0, 0)
        Me.AddressTableLayoutPanel.Controls.Add(Me.CityLabel, 0, 1)
        Me.AddressTableLayoutPanel.Controls.Add(Me.StateLabel, 0, 2)
        Me.AddressTableLayoutPanel.Controls.Add(Me.CountryComboBox, 1, 4)
        Me.AddressTableLayoutPanel.Controls.Add(Me.CountryLabel, 0, 4)
        Me.AddressTableLayoutPanel.Location = New System.Drawing.Point(3, 63)
        Me.AddressTableLayoutPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.AddressTableLayoutPanel.Name = "AddressTableLayoutPanel"
        Me.AddressTableLayoutPanel.RowCount = 6
        Me.AddressTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 50.0!))
        Me.AddressTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.AddressTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.AddressTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.AddressTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.AddressTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.AddressTableLayoutPanel.Size = New System.Drawing.Size(246, 182)
        Me.AddressTableLayoutPanel.TabIndex = 0
        '
        'MailingAddressCheckBox
        '
        Me.MailingAddressCheckBox.AutoSize = True
        Me.MailingAddressCheckBox.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MailingAddressCheckBox.Location = New System.Drawing.Point(62, 161)
        Me.MailingAddressCheckBox.Name = "MailingAddressCheckBox"
        Me.MailingAddressCheckBox.Size = New System.Drawing.Size(100, 17)
        Me.MailingAddressCheckBox.TabIndex = 3
        Me.MailingAddressCheckBox.Text = "Mailing Address"
        Me.MailingAddressCheckBox.UseVisualStyleBackColor = True
        '
        'ZipTextBox
        '
        Me.ZipTextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ZipTextBox.ContextMenuStrip = Me.TextBoxContextMenuStrip
        Me.ZipTextBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ZipTextBox.Location = New System.Drawing.Point(62, 107)
        Me.ZipTextBox.Name = "ZipTextBox"
        Me.ZipTextBox.Size = New System.Drawing.Size(181, 21)
        Me.ZipTextBox.TabIndex = 7
        '
        'ZipLabel
        '
        Me.ZipLabel.AutoSize = True
        Me.ZipLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ZipLabel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ZipLabel.Location = New System.Drawing.Point(0, 104)
        Me.ZipLabel.Margin = New System.Windows.Forms.Padding(0)
        Me.ZipLabel.Name = "ZipLabel"
        Me.ZipLabel.Size = New System.Drawing.Size(59, 27)
        Me.ZipLabel.TabIndex = 6
        Me.ZipLabel.Text = "Zip"
        Me.ZipLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'StateTextBox
        '
        Me.StateTextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.StateTextBox.ContextMenuStrip = Me.TextBoxContextMenuStrip
        Me.StateTextBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.StateTextBox.Location = New System.Drawing.Point(62, 80)
        Me.StateTextBox.Name = "StateTextBox"
        Me.StateTextBox.Size = New System.Drawing.Size(181, 21)
        Me.StateTextBox.TabIndex = 5
        '
        'CityTextBox
        '
        Me.CityTextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CityTextBox.ContextMenuStrip = Me.TextBoxContextMenuStrip
        Me.CityTextBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CityTextBox.Location = New System.Drawing.Point(62, 53)
        Me.CityTextBox.Name = "CityTextBox"
        Me.CityTextBox.Size = New System.Drawing.Size(181, 21)
        Me.CityTextBox.TabIndex = 3
        '
        'StreetTextBox
        '
        Me.StreetTextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.StreetTextBox.ContextMenuStrip = Me.TextBoxContextMenuStrip
        Me.StreetTextBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.StreetTextBox.Location = New System.Drawing.Point(62, 3)
        Me.StreetTextBox.Multiline = True
        Me.StreetTextBox.Name = "StreetTextBox"
        Me.StreetTextBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.StreetTextBox.Size = New System.Drawing.Size(181, 44)
        Me.StreetTextBox.TabIndex = 1
        '
        'StreetLabel
        '
        Me.StreetLabel.AutoSize = True
        Me.StreetLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.StreetLabel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StreetLabel.Location = New System.Drawing.Point(0, 0)
        Me.StreetLabel.Margin = New System.Windows.Forms.Padding(0)
        Me.StreetLabel.Name = "StreetLabel"
        Me.StreetLabel.Size = New System.Drawing.Size(59, 50)
        Me.StreetLabel.TabIndex = 0
        Me.StreetLabel.Text = "Street"
        Me.StreetLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CityLabel
        '
        Me.CityLabel.AutoSize = True
        Me.CityLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CityLabel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CityLabel.Location = New System.Drawing.Point(0, 50)
        Me.CityLabel.Margin = New System.Windows.Forms.Padding(0)
        Me.CityLabel.Name = "CityLabel"
        Me.CityLabel.Size = New System.Drawing.Size(59, 27)
        Me.CityLabel.TabIndex = 2
        Me.CityLabel.Text = "City"
        Me.CityLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'StateLabel
        '
        Me.StateLabel.AutoSize = True
        Me.StateLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.StateLabel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StateLabel.Location = New System.Drawing.Point(0, 77)
        Me.StateLabel.Margin = New System.Windows.Forms.Padding(0)
        Me.StateLabel.Name = "StateLabel"
        Me.StateLabel.Size = New System.Drawing.Size(59, 27)
        Me.StateLabel.TabIndex = 4
        Me.StateLabel.Text = "State"
        Me.StateLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CountryComboBox
        '
        Me.CountryComboBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CountryComboBox.FormattingEnabled = True
        Me.CountryComboBox.Location = New System.Drawing.Point(62, 134)
        Me.CountryComboBox.Name = "CountryComboBox"
        Me.CountryComboBox.Size = New System.Drawing.Size(181, 21)
        Me.CountryComboBox.TabIndex = 10
        '
        'CountryLabel
        '
        Me.CountryLabel.AutoSize = True
        Me.CountryLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CountryLabel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CountryLabel.Location = New System.Drawing.Point(0, 131)
        Me.CountryLabel.Margin = New System.Windows.Forms.Padding(0)
        Me.CountryLabel.Name = "CountryLabel"
        Me.CountryLabel.Size = New System.Drawing.Size(59, 27)
        Me.CountryLabel.TabIndex = 8
        Me.CountryLabel.Text = "Country"
        Me.CountryLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'QuickToolTip
        '
        Me.QuickToolTip.IsBalloon = True
        '
        'ContactHandle
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.PanelContent)
        Me.DoubleBuffered = True
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Name = "ContactHandle"
        Me.Size = New System.Drawing.Size(257, 505)
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.PanelContent.ResumeLayout(False)
        Me.PanelContent.PerformLayout()
        Me.ToolbarPanel.ResumeLayout(False)
        CType(Me.NoteButton, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AddressButton, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanelFields.ResumeLayout(False)
        Me.TableLayoutPanelFields.PerformLayout()
        Me.TextBoxContextMenuStrip.ResumeLayout(False)
        Me.NotesGroupBox.ResumeLayout(False)
        Me.NotesGroupBox.PerformLayout()
        Me.NotesContextMenuStrip.ResumeLayout(False)
        Me.AddressGroupBox.ResumeLayout(False)
        Me.AddressGroupBox.PerformLayout()
        Me.AddressTableLayoutPanel.ResumeLayout(False)
        Me.AddressTableLayoutPanel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
