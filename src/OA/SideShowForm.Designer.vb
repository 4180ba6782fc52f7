Partial Class SideShowForm
    Inherits ObroVik.OL.ADXOlForm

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
    Friend WithEvents ToolbarImageList As System.Windows.Forms.ImageList

    Friend WithEvents HomeContextMenuStrip As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents CheckForUpdatesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SuggestionsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AboutUsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WindowsContextMenuStrip As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ShowAssociatedContactToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowAssociatedEmailsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents RotateWindowsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolBarToolTip As System.Windows.Forms.ToolTip
    Friend XpPanels As UIComponents.XPPanelGroup
    Friend XpPanelEmails As UIComponents.XPPanel
    Friend XpPanelContacts As UIComponents.XPPanel
    Friend ContentTableLayoutPanel As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents QuickAccessToolbarPanel As System.Windows.Forms.Panel
    Friend WithEvents WindowsButton As System.Windows.Forms.Button
    Friend WithEvents ActivateButton As System.Windows.Forms.Button
    Friend WithEvents HomeButton As System.Windows.Forms.Button
    Friend WithEvents ControlPanelButton As System.Windows.Forms.Button
    Friend PanelEmailContent As UIComponents.ItemLayoutPanel
    Friend PanelContactContent As UIComponents.ItemLayoutPanel
    Friend WithEvents TechSupportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LogoPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents FooterLinkLabel As System.Windows.Forms.LinkLabel
    Friend WithEvents LicContextMenuStrip As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ActivateToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BuyNowToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents HeaderImageSet As UIComponents.ImageSet
    Friend WithEvents HeaderImageList As System.Windows.Forms.ImageList

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SideShowForm))
        Me.HeaderImageSet = New UIComponents.ImageSet()
        Me.HeaderImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.XpPanels = New UIComponents.XPPanelGroup()
        Me.XpPanelEmails = New UIComponents.XPPanel(543)
        Me.PanelEmailContent = New UIComponents.ItemLayoutPanel()
        Me.XpPanelContacts = New UIComponents.XPPanel(543)
        Me.PanelContactContent = New UIComponents.ItemLayoutPanel()
        Me.ToolbarImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.HomeContextMenuStrip = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.TechSupportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.SuggestionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CheckForUpdatesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AboutUsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.WindowsContextMenuStrip = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ShowAssociatedContactToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShowAssociatedEmailsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.RotateWindowsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolBarToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.ControlPanelButton = New System.Windows.Forms.Button()
        Me.HomeButton = New System.Windows.Forms.Button()
        Me.ActivateButton = New System.Windows.Forms.Button()
        Me.LicContextMenuStrip = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ActivateToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BuyNowToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.WindowsButton = New System.Windows.Forms.Button()
        Me.ContentTableLayoutPanel = New System.Windows.Forms.TableLayoutPanel()
        Me.QuickAccessToolbarPanel = New System.Windows.Forms.Panel()
        Me.LogoPictureBox = New System.Windows.Forms.PictureBox()
        Me.FooterLinkLabel = New System.Windows.Forms.LinkLabel()
        CType(Me.XpPanels, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.XpPanels.SuspendLayout()
        Me.XpPanelEmails.SuspendLayout()
        CType(Me.PanelEmailContent, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.XpPanelContacts.SuspendLayout()
        CType(Me.PanelContactContent, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.HomeContextMenuStrip.SuspendLayout()
        Me.WindowsContextMenuStrip.SuspendLayout()
        Me.LicContextMenuStrip.SuspendLayout()
        Me.ContentTableLayoutPanel.SuspendLayout()
        Me.QuickAccessToolbarPanel.SuspendLayout()
        CType(Me.LogoPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'HeaderImageSet
        '
        Me.HeaderImageSet.Size = New System.Drawing.Size(48, 48)
        Me.HeaderImageSet.TransparentColor = System.Drawing.Color.Empty
        '
        'HeaderImageList
        '
        Me.HeaderImageList.ImageStream = CType(resources.GetObject("HeaderImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.HeaderImageList.TransparentColor = System.Drawing.Color.Transparent
        Me.HeaderImageList.Images.SetKeyName(0, "red_contact_48x48.ico")
        Me.HeaderImageList.Images.SetKeyName(1, "cal_mail.ico")
        '
        'XpPanels
        '
        Me.XpPanels.AutoScroll = True
        Me.XpPanels.BackColor = System.Drawing.Color.Transparent
        Me.XpPanels.BorderMargin = New System.Drawing.Size(0, 0)
        Me.XpPanels.Controls.Add(Me.XpPanelEmails)
        Me.XpPanels.Controls.Add(Me.XpPanelContacts)
        Me.XpPanels.Dock = System.Windows.Forms.DockStyle.Fill
        Me.XpPanels.Location = New System.Drawing.Point(3, 37)
        Me.XpPanels.Name = "XpPanels"
        Me.XpPanels.PanelGradient = CType(resources.GetObject("XpPanels.PanelGradient"), UIComponents.GradientColor)
        Me.XpPanels.Size = New System.Drawing.Size(260, 470)
        Me.XpPanels.TabIndex = 3
        '
        'XpPanelEmails
        '
        Me.XpPanelEmails.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.XpPanelEmails.AnimationRate = 0
        Me.XpPanelEmails.BackColor = System.Drawing.Color.Transparent
        Me.XpPanelEmails.Caption = "Emails"
        Me.XpPanelEmails.CaptionCornerType = UIComponents.CornerType.TopRightCurved
        Me.XpPanelEmails.CaptionGradient.End = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.XpPanelEmails.CaptionGradient.Start = System.Drawing.Color.White
        Me.XpPanelEmails.CaptionGradientMode = System.Drawing.Drawing2D.LinearGradientMode.Horizontal
        Me.XpPanelEmails.CaptionUnderline = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.XpPanelEmails.Controls.Add(Me.PanelEmailContent)
        Me.XpPanelEmails.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.XpPanelEmails.ForeColor = System.Drawing.SystemColors.WindowText
        Me.XpPanelEmails.HorzAlignment = System.Drawing.StringAlignment.Near
        Me.XpPanelEmails.ImageItems.ImageSet = Nothing
        Me.XpPanelEmails.Location = New System.Drawing.Point(0, 551)
        Me.XpPanelEmails.Name = "XpPanelEmails"
        Me.XpPanelEmails.PanelGradient.End = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.XpPanelEmails.PanelGradient.Start = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.XpPanelEmails.PanelGradientMode = System.Drawing.Drawing2D.LinearGradientMode.Horizontal
        Me.XpPanelEmails.PanelHeight = 510
        Me.XpPanelEmails.Size = New System.Drawing.Size(244, 543)
        Me.XpPanelEmails.TabIndex = 1
        Me.XpPanelEmails.Tag = "EH"
        Me.XpPanelEmails.TextColors.Foreground = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.XpPanelEmails.TextHighlightColors.Foreground = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.XpPanelEmails.VertAlignment = System.Drawing.StringAlignment.Center
        Me.XpPanelEmails.XPPanelStyle = UIComponents.XPPanelStyle.Vista
        '
        'PanelEmailContent
        '
        Me.PanelEmailContent.BackColor = System.Drawing.Color.Transparent
        Me.PanelEmailContent.BackgroundStyle = UIComponents.BackgroundStyle.Normal
        Me.PanelEmailContent.BorderMargin = New System.Drawing.Size(0, 0)
        Me.PanelEmailContent.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelEmailContent.Location = New System.Drawing.Point(2, SectionHeaderHeight)
        Me.PanelEmailContent.Name = "PanelEmailContent"
        Me.PanelEmailContent.PanelGradient = CType(resources.GetObject("PanelEmailContent.PanelGradient"), UIComponents.GradientColor)
        Me.PanelEmailContent.Size = New System.Drawing.Size(240, 505)
        Me.PanelEmailContent.TabIndex = 0
        '
        'XpPanelContacts
        '
        Me.XpPanelContacts.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.XpPanelContacts.AnimationRate = 0
        Me.XpPanelContacts.BackColor = System.Drawing.Color.Transparent
        Me.XpPanelContacts.Caption = "Contacts"
        Me.XpPanelContacts.CaptionCornerType = UIComponents.CornerType.TopRightCurved
        Me.XpPanelContacts.CaptionGradient.End = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.XpPanelContacts.CaptionGradient.Start = System.Drawing.Color.White
        Me.XpPanelContacts.CaptionGradientMode = System.Drawing.Drawing2D.LinearGradientMode.Horizontal
        Me.XpPanelContacts.CaptionUnderline = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.XpPanelContacts.Controls.Add(Me.PanelContactContent)
        Me.XpPanelContacts.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.XpPanelContacts.ForeColor = System.Drawing.SystemColors.WindowText
        Me.XpPanelContacts.HorzAlignment = System.Drawing.StringAlignment.Near
        Me.XpPanelContacts.ImageItems.ImageSet = Nothing
        Me.XpPanelContacts.Location = New System.Drawing.Point(0, 0)
        Me.XpPanelContacts.Name = "XpPanelContacts"
        Me.XpPanelContacts.PanelGradient.End = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.XpPanelContacts.PanelGradient.Start = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.XpPanelContacts.PanelGradientMode = System.Drawing.Drawing2D.LinearGradientMode.Horizontal
        Me.XpPanelContacts.PanelHeight = 510
        Me.XpPanelContacts.Size = New System.Drawing.Size(244, 543)
        Me.XpPanelContacts.TabIndex = 0
        Me.XpPanelContacts.Tag = "CH"
        Me.XpPanelContacts.TextColors.Foreground = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.XpPanelContacts.TextHighlightColors.Foreground = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.XpPanelContacts.VertAlignment = System.Drawing.StringAlignment.Center
        Me.XpPanelContacts.XPPanelStyle = UIComponents.XPPanelStyle.Vista
        '
        'PanelContactContent
        '
        Me.PanelContactContent.BackColor = System.Drawing.Color.Transparent
        Me.PanelContactContent.BackgroundStyle = UIComponents.BackgroundStyle.Normal
        Me.PanelContactContent.BorderMargin = New System.Drawing.Size(0, 0)
        Me.PanelContactContent.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelContactContent.Location = New System.Drawing.Point(2, SectionHeaderHeight)
        Me.PanelContactContent.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelContactContent.Name = "PanelContactContent"
        Me.PanelContactContent.PanelGradient = CType(resources.GetObject("PanelContactContent.PanelGradient"), UIComponents.GradientColor)
        Me.PanelContactContent.Size = New System.Drawing.Size(240, 505)
        Me.PanelContactContent.TabIndex = 0
        '
        'ToolbarImageList
        '
        Me.ToolbarImageList.ImageStream = CType(resources.GetObject("ToolbarImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ToolbarImageList.TransparentColor = System.Drawing.Color.Transparent
        Me.ToolbarImageList.Images.SetKeyName(0, "properties")
        Me.ToolbarImageList.Images.SetKeyName(1, "windowStyle")
        Me.ToolbarImageList.Images.SetKeyName(2, "bluehome")
        Me.ToolbarImageList.Images.SetKeyName(3, "account")
        '
        'HomeContextMenuStrip
        '
        Me.HomeContextMenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TechSupportToolStripMenuItem, Me.HelpToolStripMenuItem, Me.ToolStripSeparator4, Me.SuggestionsToolStripMenuItem, Me.CheckForUpdatesToolStripMenuItem, Me.AboutUsToolStripMenuItem})
        Me.HomeContextMenuStrip.Name = "HomeContextMenuStrip"
        Me.HomeContextMenuStrip.Size = New System.Drawing.Size(170, 120)
        '
        'TechSupportToolStripMenuItem
        '
        Me.TechSupportToolStripMenuItem.Image = CType(resources.GetObject("TechSupportToolStripMenuItem.Image"), System.Drawing.Image)
        Me.TechSupportToolStripMenuItem.Name = "TechSupportToolStripMenuItem"
        Me.TechSupportToolStripMenuItem.Size = New System.Drawing.Size(169, 22)
        Me.TechSupportToolStripMenuItem.Text = "&Technical Support"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.Image = CType(resources.GetObject("HelpToolStripMenuItem.Image"), System.Drawing.Image)
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(169, 22)
        Me.HelpToolStripMenuItem.Text = "&Help"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(166, 6)
        '
        'SuggestionsToolStripMenuItem
        '
        Me.SuggestionsToolStripMenuItem.Name = "SuggestionsToolStripMenuItem"
        Me.SuggestionsToolStripMenuItem.Size = New System.Drawing.Size(169, 22)
        Me.SuggestionsToolStripMenuItem.Text = "&Suggestions"
        '
        'CheckForUpdatesToolStripMenuItem
        '
        Me.CheckForUpdatesToolStripMenuItem.Image = My.Resources.Resources.update
        Me.CheckForUpdatesToolStripMenuItem.Name = "CheckForUpdatesToolStripMenuItem"
        Me.CheckForUpdatesToolStripMenuItem.Size = New System.Drawing.Size(169, 22)
        Me.CheckForUpdatesToolStripMenuItem.Text = "&Check For Updates"
        '
        'AboutUsToolStripMenuItem
        '
        Me.AboutUsToolStripMenuItem.Name = "AboutUsToolStripMenuItem"
        Me.AboutUsToolStripMenuItem.Size = New System.Drawing.Size(169, 22)
        Me.AboutUsToolStripMenuItem.Text = "&About Associate"
        '
        'WindowsContextMenuStrip
        '
        Me.WindowsContextMenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ShowAssociatedContactToolStripMenuItem, Me.ShowAssociatedEmailsToolStripMenuItem, Me.ToolStripSeparator5, Me.RotateWindowsToolStripMenuItem})
        Me.WindowsContextMenuStrip.Name = "WindowsContextMenuStrip"
        Me.WindowsContextMenuStrip.Size = New System.Drawing.Size(205, 76)
        '
        'ShowAssociatedContactToolStripMenuItem
        '
        Me.ShowAssociatedContactToolStripMenuItem.Checked = True
        Me.ShowAssociatedContactToolStripMenuItem.CheckOnClick = True
        Me.ShowAssociatedContactToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ShowAssociatedContactToolStripMenuItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ShowAssociatedContactToolStripMenuItem.Name = "ShowAssociatedContactToolStripMenuItem"
        Me.ShowAssociatedContactToolStripMenuItem.Size = New System.Drawing.Size(204, 22)
        Me.ShowAssociatedContactToolStripMenuItem.Text = "&Show Associated Contacts"
        '
        'ShowAssociatedEmailsToolStripMenuItem
        '
        Me.ShowAssociatedEmailsToolStripMenuItem.Checked = True
        Me.ShowAssociatedEmailsToolStripMenuItem.CheckOnClick = True
        Me.ShowAssociatedEmailsToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ShowAssociatedEmailsToolStripMenuItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ShowAssociatedEmailsToolStripMenuItem.Name = "ShowAssociatedEmailsToolStripMenuItem"
        Me.ShowAssociatedEmailsToolStripMenuItem.Size = New System.Drawing.Size(204, 22)
        Me.ShowAssociatedEmailsToolStripMenuItem.Text = "&Show Associated Emails"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(201, 6)
        '
        'RotateWindowsToolStripMenuItem
        '
        Me.RotateWindowsToolStripMenuItem.Image = CType(resources.GetObject("RotateWindowsToolStripMenuItem.Image"), System.Drawing.Image)
        Me.RotateWindowsToolStripMenuItem.Name = "RotateWindowsToolStripMenuItem"
        Me.RotateWindowsToolStripMenuItem.Size = New System.Drawing.Size(204, 22)
        Me.RotateWindowsToolStripMenuItem.Text = "&Rearrange Windows"
        '
        'ControlPanelButton
        '
        Me.ControlPanelButton.BackColor = System.Drawing.Color.Transparent
        Me.ControlPanelButton.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ControlPanelButton.FlatAppearance.BorderSize = 0
        Me.ControlPanelButton.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ControlPanelButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ControlPanelButton.ImageKey = "properties"
        Me.ControlPanelButton.ImageList = Me.ToolbarImageList
        Me.ControlPanelButton.Location = New System.Drawing.Point(148, 1)
        Me.ControlPanelButton.Name = "ControlPanelButton"
        Me.ControlPanelButton.Size = New System.Drawing.Size(23, 25)
        Me.ControlPanelButton.TabIndex = 2
        Me.ControlPanelButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolBarToolTip.SetToolTip(Me.ControlPanelButton, "Control Panel")
        Me.ControlPanelButton.UseVisualStyleBackColor = False
        '
        'HomeButton
        '
        Me.HomeButton.BackColor = System.Drawing.Color.Transparent
        Me.HomeButton.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.HomeButton.FlatAppearance.BorderSize = 0
        Me.HomeButton.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.HomeButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.HomeButton.ImageKey = "bluehome"
        Me.HomeButton.ImageList = Me.ToolbarImageList
        Me.HomeButton.Location = New System.Drawing.Point(172, 1)
        Me.HomeButton.Name = "HomeButton"
        Me.HomeButton.Size = New System.Drawing.Size(23, 25)
        Me.HomeButton.TabIndex = 3
        Me.HomeButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolBarToolTip.SetToolTip(Me.HomeButton, "About Associate")
        Me.HomeButton.UseVisualStyleBackColor = False
        '
        'ActivateButton
        '
        Me.ActivateButton.BackColor = System.Drawing.Color.Transparent
        Me.ActivateButton.ContextMenuStrip = Me.LicContextMenuStrip
        Me.ActivateButton.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ActivateButton.FlatAppearance.BorderSize = 0
        Me.ActivateButton.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ActivateButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ActivateButton.ImageKey = "account"
        Me.ActivateButton.ImageList = Me.ToolbarImageList
        Me.ActivateButton.Location = New System.Drawing.Point(196, 1)
        Me.ActivateButton.Name = "ActivateButton"
        Me.ActivateButton.Size = New System.Drawing.Size(23, 25)
        Me.ActivateButton.TabIndex = 4
        Me.ActivateButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolBarToolTip.SetToolTip(Me.ActivateButton, "Activate Software")
        Me.ActivateButton.UseVisualStyleBackColor = False
        '
        'LicContextMenuStrip
        '
        Me.LicContextMenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ActivateToolStripMenuItem, Me.BuyNowToolStripMenuItem})
        Me.LicContextMenuStrip.Name = "LicContextMenuStrip"
        Me.LicContextMenuStrip.Size = New System.Drawing.Size(125, 48)
        '
        'ActivateToolStripMenuItem
        '
        Me.ActivateToolStripMenuItem.Image = CType(resources.GetObject("ActivateToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ActivateToolStripMenuItem.Name = "ActivateToolStripMenuItem"
        Me.ActivateToolStripMenuItem.Size = New System.Drawing.Size(124, 22)
        Me.ActivateToolStripMenuItem.Text = "Activate"
        '
        'BuyNowToolStripMenuItem
        '
        Me.BuyNowToolStripMenuItem.Font = New System.Drawing.Font("Tahoma", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BuyNowToolStripMenuItem.ForeColor = System.Drawing.Color.Chocolate
        Me.BuyNowToolStripMenuItem.Name = "BuyNowToolStripMenuItem"
        Me.BuyNowToolStripMenuItem.Size = New System.Drawing.Size(124, 22)
        Me.BuyNowToolStripMenuItem.Text = "Buy Now"
        '
        'WindowsButton
        '
        Me.WindowsButton.BackColor = System.Drawing.Color.Transparent
        Me.WindowsButton.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.WindowsButton.FlatAppearance.BorderSize = 0
        Me.WindowsButton.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.WindowsButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.WindowsButton.ImageKey = "windowStyle"
        Me.WindowsButton.ImageList = Me.ToolbarImageList
        Me.WindowsButton.Location = New System.Drawing.Point(219, 1)
        Me.WindowsButton.Name = "WindowsButton"
        Me.WindowsButton.Size = New System.Drawing.Size(23, 25)
        Me.WindowsButton.TabIndex = 5
        Me.WindowsButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolBarToolTip.SetToolTip(Me.WindowsButton, "Windows Preferences")
        Me.WindowsButton.UseVisualStyleBackColor = False
        '
        'ContentTableLayoutPanel
        '
        Me.ContentTableLayoutPanel.ColumnCount = 1
        Me.ContentTableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.ContentTableLayoutPanel.Controls.Add(Me.QuickAccessToolbarPanel, 0, 0)
        Me.ContentTableLayoutPanel.Controls.Add(Me.XpPanels, 0, 1)
        Me.ContentTableLayoutPanel.Controls.Add(Me.FooterLinkLabel, 0, 2)
        Me.ContentTableLayoutPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ContentTableLayoutPanel.Location = New System.Drawing.Point(0, 0)
        Me.ContentTableLayoutPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.ContentTableLayoutPanel.Name = "ContentTableLayoutPanel"
        Me.ContentTableLayoutPanel.RowCount = 3
        Me.ContentTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 34.0!))
        Me.ContentTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.ContentTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 23.0!))
        Me.ContentTableLayoutPanel.Size = New System.Drawing.Size(266, 533)
        Me.ContentTableLayoutPanel.TabIndex = 1
        '
        'QuickAccessToolbarPanel
        '
        Me.QuickAccessToolbarPanel.BackgroundImage = My.Resources.Resources.silver
        Me.QuickAccessToolbarPanel.Controls.Add(Me.LogoPictureBox)
        Me.QuickAccessToolbarPanel.Controls.Add(Me.WindowsButton)
        Me.QuickAccessToolbarPanel.Controls.Add(Me.ActivateButton)
        Me.QuickAccessToolbarPanel.Controls.Add(Me.HomeButton)
        Me.QuickAccessToolbarPanel.Controls.Add(Me.ControlPanelButton)
        Me.QuickAccessToolbarPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.QuickAccessToolbarPanel.Location = New System.Drawing.Point(3, 3)
        Me.QuickAccessToolbarPanel.Name = "QuickAccessToolbarPanel"
        Me.QuickAccessToolbarPanel.Size = New System.Drawing.Size(260, 28)
        Me.QuickAccessToolbarPanel.TabIndex = 5
        '
        'LogoPictureBox
        '
        Me.LogoPictureBox.BackColor = System.Drawing.Color.Transparent
        Me.LogoPictureBox.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LogoPictureBox.Image = CType(resources.GetObject("LogoPictureBox.Image"), System.Drawing.Image)
        Me.LogoPictureBox.Location = New System.Drawing.Point(0, 1)
        Me.LogoPictureBox.Name = "LogoPictureBox"
        Me.LogoPictureBox.Size = New System.Drawing.Size(134, 31)
        Me.LogoPictureBox.TabIndex = 6
        Me.LogoPictureBox.TabStop = False
        '
        'FooterLinkLabel
        '
        Me.FooterLinkLabel.ActiveLinkColor = System.Drawing.Color.White
        Me.FooterLinkLabel.AutoSize = True
        Me.FooterLinkLabel.BackColor = System.Drawing.Color.Chocolate
        Me.FooterLinkLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FooterLinkLabel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FooterLinkLabel.ForeColor = System.Drawing.Color.White
        Me.FooterLinkLabel.Image = CType(resources.GetObject("FooterLinkLabel.Image"), System.Drawing.Image)
        Me.FooterLinkLabel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.FooterLinkLabel.LinkBehavior = System.Windows.Forms.LinkBehavior.NeverUnderline
        Me.FooterLinkLabel.LinkColor = System.Drawing.Color.White
        Me.FooterLinkLabel.Location = New System.Drawing.Point(0, 510)
        Me.FooterLinkLabel.Margin = New System.Windows.Forms.Padding(0)
        Me.FooterLinkLabel.Name = "FooterLinkLabel"
        Me.FooterLinkLabel.Size = New System.Drawing.Size(266, 23)
        Me.FooterLinkLabel.TabIndex = 6
        Me.FooterLinkLabel.TabStop = True
        Me.FooterLinkLabel.Text = "      {0}"
        Me.FooterLinkLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.FooterLinkLabel.VisitedLinkColor = System.Drawing.Color.White
        '
        'SideShowForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.CornflowerBlue
        Me.ClientSize = New System.Drawing.Size(266, 533)
        Me.Controls.Add(Me.ContentTableLayoutPanel)
        Me.DoubleBuffered = True
        Me.KeyPreview = True
        Me.Name = "SideShowForm"
        Me.Text = "SideShowForm"
        CType(Me.XpPanels, System.ComponentModel.ISupportInitialize).EndInit()
        Me.XpPanels.ResumeLayout(False)
        Me.XpPanelEmails.ResumeLayout(False)
        CType(Me.PanelEmailContent, System.ComponentModel.ISupportInitialize).EndInit()
        Me.XpPanelContacts.ResumeLayout(False)
        CType(Me.PanelContactContent, System.ComponentModel.ISupportInitialize).EndInit()
        Me.HomeContextMenuStrip.ResumeLayout(False)
        Me.WindowsContextMenuStrip.ResumeLayout(False)
        Me.LicContextMenuStrip.ResumeLayout(False)
        Me.ContentTableLayoutPanel.ResumeLayout(False)
        Me.ContentTableLayoutPanel.PerformLayout()
        Me.QuickAccessToolbarPanel.ResumeLayout(False)
        CType(Me.LogoPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
