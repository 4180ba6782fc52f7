<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EmailHandle
    Inherits OA.PanelHandle

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(EmailHandle))
        Me.rightClickMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.Menu_ShowMostRecentItems = New System.Windows.Forms.ToolStripMenuItem
        Me.Menu_LastMonthItems = New System.Windows.Forms.ToolStripMenuItem
        Me.Menu_ThisMonthItems = New System.Windows.Forms.ToolStripMenuItem
        Me.Menu_TodayItems = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.Menu_SentItems = New System.Windows.Forms.ToolStripMenuItem
        Me.Menu_ReceivedItems = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.Menu_NumEmails = New System.Windows.Forms.ToolStripMenuItem
        Me.PanelContent = New System.Windows.Forms.Panel
        Me.PanelMsg = New System.Windows.Forms.Panel
        Me.TextBoxMsg = New System.Windows.Forms.TextBox
        Me.PictureBoxInfo = New System.Windows.Forms.PictureBox
        Me.Calendar = New System.Windows.Forms.MonthCalendar
        Me.ItemListView = New System.Windows.Forms.DataGridView
        Me.Icon = New System.Windows.Forms.DataGridViewImageColumn
        Me.Subject = New System.Windows.Forms.DataGridViewLinkColumn
        Me.DataGridViewImageColumn1 = New System.Windows.Forms.DataGridViewImageColumn
        Me.rightClickMenu.SuspendLayout()
        Me.PanelContent.SuspendLayout()
        Me.PanelMsg.SuspendLayout()
        CType(Me.PictureBoxInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemListView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'rightClickMenu
        '
        Me.rightClickMenu.BackColor = System.Drawing.Color.White
        Me.rightClickMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Menu_ShowMostRecentItems, Me.Menu_LastMonthItems, Me.Menu_ThisMonthItems, Me.Menu_TodayItems, Me.ToolStripSeparator1, Me.Menu_SentItems, Me.Menu_ReceivedItems, Me.ToolStripSeparator2, Me.Menu_NumEmails})
        Me.rightClickMenu.Name = "ContextMenuStrip1"
        Me.rightClickMenu.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.rightClickMenu.Size = New System.Drawing.Size(184, 170)
        Me.rightClickMenu.Text = "&Show All"
        '
        'Menu_ShowMostRecentItems
        '
        Me.Menu_ShowMostRecentItems.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Menu_ShowMostRecentItems.Image = CType(resources.GetObject("Menu_ShowMostRecentItems.Image"), System.Drawing.Image)
        Me.Menu_ShowMostRecentItems.Name = "Menu_ShowMostRecentItems"
        Me.Menu_ShowMostRecentItems.Size = New System.Drawing.Size(183, 22)
        Me.Menu_ShowMostRecentItems.Text = "Most Re&cent Items"
        '
        'Menu_LastMonthItems
        '
        Me.Menu_LastMonthItems.Name = "Menu_LastMonthItems"
        Me.Menu_LastMonthItems.Size = New System.Drawing.Size(183, 22)
        Me.Menu_LastMonthItems.Text = "&Last Month Items"
        '
        'Menu_ThisMonthItems
        '
        Me.Menu_ThisMonthItems.Name = "Menu_ThisMonthItems"
        Me.Menu_ThisMonthItems.Size = New System.Drawing.Size(183, 22)
        Me.Menu_ThisMonthItems.Text = "This &Month Items"
        '
        'Menu_TodayItems
        '
        Me.Menu_TodayItems.Name = "Menu_TodayItems"
        Me.Menu_TodayItems.Size = New System.Drawing.Size(183, 22)
        Me.Menu_TodayItems.Text = "&Today's Items"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(180, 6)
        '
        'Menu_SentItems
        '
        Me.Menu_SentItems.Image = CType(resources.GetObject("Menu_SentItems.Image"), System.Drawing.Image)
        Me.Menu_SentItems.Name = "Menu_SentItems"
        Me.Menu_SentItems.Size = New System.Drawing.Size(183, 22)
        Me.Menu_SentItems.Text = "&Sent Items"
        '
        'Menu_ReceivedItems
        '
        Me.Menu_ReceivedItems.BackColor = System.Drawing.Color.White
        Me.Menu_ReceivedItems.Image = CType(resources.GetObject("Menu_ReceivedItems.Image"), System.Drawing.Image)
        Me.Menu_ReceivedItems.Name = "Menu_ReceivedItems"
        Me.Menu_ReceivedItems.Size = New System.Drawing.Size(183, 22)
        Me.Menu_ReceivedItems.Text = "&Received Items"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(180, 6)
        Me.ToolStripSeparator2.Visible = True
        '
        'Menu_NumEmails
        '
        Me.Menu_NumEmails.Name = "Menu_NumEmails"
        Me.Menu_NumEmails.Size = New System.Drawing.Size(183, 22)
        Me.Menu_NumEmails.Text = "See More Items ..."
        Me.Menu_NumEmails.Visible = True
        '
        'PanelContent
        '
        Me.PanelContent.BackColor = System.Drawing.Color.Transparent
        Me.PanelContent.Controls.Add(Me.PanelMsg)
        Me.PanelContent.Controls.Add(Me.Calendar)
        Me.PanelContent.Controls.Add(Me.ItemListView)
        Me.PanelContent.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelContent.Location = New System.Drawing.Point(0, 0)
        Me.PanelContent.Name = "PanelContent"
        Me.PanelContent.Size = New System.Drawing.Size(260, 505)
        Me.PanelContent.TabIndex = 2
        '
        'PanelMsg
        '
        Me.PanelMsg.BackColor = System.Drawing.Color.Cornsilk
        Me.PanelMsg.Controls.Add(Me.TextBoxMsg)
        Me.PanelMsg.Controls.Add(Me.PictureBoxInfo)
        Me.PanelMsg.Location = New System.Drawing.Point(0, 178)
        Me.PanelMsg.Name = "PanelMsg"
        Me.PanelMsg.Size = New System.Drawing.Size(260, 60)
        Me.PanelMsg.TabIndex = 4
        Me.PanelMsg.Visible = False
        '
        'TextBoxMsg
        '
        Me.TextBoxMsg.BackColor = System.Drawing.Color.Cornsilk
        Me.TextBoxMsg.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBoxMsg.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxMsg.Location = New System.Drawing.Point(48, 16)
        Me.TextBoxMsg.Multiline = True
        Me.TextBoxMsg.Name = "TextBoxMsg"
        Me.TextBoxMsg.Size = New System.Drawing.Size(154, 41)
        Me.TextBoxMsg.TabIndex = 2
        Me.TextBoxMsg.Text = "No e-mails to/from this person on the selected date"
        '
        'PictureBoxInfo
        '
        Me.PictureBoxInfo.Image = CType(resources.GetObject("PictureBoxInfo.Image"), System.Drawing.Image)
        Me.PictureBoxInfo.Location = New System.Drawing.Point(3, 3)
        Me.PictureBoxInfo.Name = "PictureBoxInfo"
        Me.PictureBoxInfo.Size = New System.Drawing.Size(48, 54)
        Me.PictureBoxInfo.TabIndex = 0
        Me.PictureBoxInfo.TabStop = False
        '
        'Calendar
        '
        Me.Calendar.BackColor = System.Drawing.Color.AliceBlue
        Me.Calendar.Dock = System.Windows.Forms.DockStyle.Top
        Me.Calendar.Enabled = False
        Me.Calendar.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Calendar.ForeColor = System.Drawing.Color.Black
        Me.Calendar.Location = New System.Drawing.Point(0, 0)
        Me.Calendar.Margin = New System.Windows.Forms.Padding(1)
        Me.Calendar.MaxDate = New Date(2006, 3, 22, 0, 0, 0, 0)
        Me.Calendar.MinDate = New Date(2006, 1, 1, 0, 0, 0, 0)
        Me.Calendar.Name = "Calendar"
        Me.Calendar.TabIndex = 3
        Me.Calendar.TabStop = False
        Me.Calendar.TitleBackColor = System.Drawing.Color.DimGray
        Me.Calendar.TitleForeColor = System.Drawing.Color.White
        Me.Calendar.TrailingForeColor = System.Drawing.Color.Gray
        '
        'ItemListView
        '
        Me.ItemListView.AllowUserToAddRows = False
        Me.ItemListView.AllowUserToDeleteRows = False
        Me.ItemListView.AllowUserToOrderColumns = True
        Me.ItemListView.AllowUserToResizeColumns = False
        Me.ItemListView.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.GhostWhite
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.DimGray
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.Gray
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.Color.White
        Me.ItemListView.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.ItemListView.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ItemListView.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.ItemListView.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.ItemListView.BackgroundColor = System.Drawing.Color.LightSteelBlue
        Me.ItemListView.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ItemListView.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.ItemListView.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.Disable
        Me.ItemListView.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.DarkGray
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.White
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.DarkGray
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.ItemListView.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.ItemListView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.ItemListView.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Icon, Me.Subject})
        Me.ItemListView.ContextMenuStrip = Me.rightClickMenu
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.Color.DimGray
        DataGridViewCellStyle4.Padding = New System.Windows.Forms.Padding(0, 5, 0, 5)
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.Color.AliceBlue
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.Color.DimGray
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.ItemListView.DefaultCellStyle = DataGridViewCellStyle4
        Me.ItemListView.GridColor = System.Drawing.Color.Gainsboro
        Me.ItemListView.Location = New System.Drawing.Point(0, 191)
        Me.ItemListView.MultiSelect = False
        Me.ItemListView.Name = "ItemListView"
        Me.ItemListView.ReadOnly = True
        Me.ItemListView.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.Color.DimGray
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.Color.AliceBlue
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.Color.DimGray
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.ItemListView.RowHeadersDefaultCellStyle = DataGridViewCellStyle5
        Me.ItemListView.RowHeadersVisible = False
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.Color.DimGray
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.Color.AliceBlue
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.Color.DimGray
        Me.ItemListView.RowsDefaultCellStyle = DataGridViewCellStyle6
        Me.ItemListView.RowTemplate.DefaultCellStyle.BackColor = System.Drawing.Color.White
        Me.ItemListView.RowTemplate.DefaultCellStyle.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ItemListView.RowTemplate.DefaultCellStyle.ForeColor = System.Drawing.Color.DimGray
        Me.ItemListView.RowTemplate.DefaultCellStyle.Padding = New System.Windows.Forms.Padding(0, 0, 0, 2)
        Me.ItemListView.RowTemplate.DefaultCellStyle.SelectionBackColor = System.Drawing.Color.AliceBlue
        Me.ItemListView.RowTemplate.DefaultCellStyle.SelectionForeColor = System.Drawing.Color.DimGray
        Me.ItemListView.RowTemplate.Height = 20
        Me.ItemListView.RowTemplate.ReadOnly = True
        Me.ItemListView.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.ItemListView.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.ItemListView.Size = New System.Drawing.Size(260, 327)
        Me.ItemListView.TabIndex = 0
        '
        'Icon
        '
        Me.Icon.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle3.ForeColor = System.Drawing.Color.DimGray
        DataGridViewCellStyle3.NullValue = CType(resources.GetObject("DataGridViewCellStyle3.NullValue"), Object)
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.AliceBlue
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.Color.DimGray
        Me.Icon.DefaultCellStyle = DataGridViewCellStyle3
        Me.Icon.FillWeight = 20.30457!
        Me.Icon.HeaderText = "Icon"
        Me.Icon.Image = CType(resources.GetObject("Icon.Image"), System.Drawing.Image)
        Me.Icon.Name = "Icon"
        Me.Icon.ReadOnly = True
        Me.Icon.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Icon.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.Icon.Width = 20
        '
        'Subject
        '
        Me.Subject.ActiveLinkColor = System.Drawing.Color.DimGray
        Me.Subject.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle7.ForeColor = System.Drawing.Color.Gray
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.Color.AliceBlue
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.Color.DimGray
        Me.Subject.DefaultCellStyle = DataGridViewCellStyle7
        Me.Subject.FillWeight = 179.6954!
        Me.Subject.HeaderText = "Subject"
        Me.Subject.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.Subject.LinkColor = System.Drawing.Color.DimGray
        Me.Subject.Name = "Subject"
        Me.Subject.ReadOnly = True
        Me.Subject.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Subject.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.Subject.TrackVisitedState = False
        '
        'DataGridViewImageColumn1
        '
        Me.DataGridViewImageColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle8.ForeColor = System.Drawing.Color.DimGray
        DataGridViewCellStyle8.NullValue = CType(resources.GetObject("DataGridViewCellStyle8.NullValue"), Object)
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.Color.AliceBlue
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.Color.DimGray
        Me.DataGridViewImageColumn1.DefaultCellStyle = DataGridViewCellStyle8
        Me.DataGridViewImageColumn1.FillWeight = 20.30457!
        Me.DataGridViewImageColumn1.HeaderText = "Icon"
        Me.DataGridViewImageColumn1.Image = CType(resources.GetObject("DataGridViewImageColumn1.Image"), System.Drawing.Image)
        Me.DataGridViewImageColumn1.Name = "DataGridViewImageColumn1"
        Me.DataGridViewImageColumn1.ReadOnly = True
        Me.DataGridViewImageColumn1.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewImageColumn1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.DataGridViewImageColumn1.Width = 20
        '
        'EmailHandle
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PanelContent)
        Me.Name = "EmailHandle"
        Me.Size = New System.Drawing.Size(260, 505)
        Me.rightClickMenu.ResumeLayout(False)
        Me.PanelContent.ResumeLayout(False)
        Me.PanelMsg.ResumeLayout(False)
        Me.PanelMsg.PerformLayout()
        CType(Me.PictureBoxInfo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemListView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents rightClickMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents Menu_ShowMostRecentItems As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_LastMonthItems As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_ThisMonthItems As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_TodayItems As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Menu_SentItems As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_ReceivedItems As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Menu_NumEmails As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PanelContent As System.Windows.Forms.Panel
    Friend WithEvents PanelMsg As System.Windows.Forms.Panel
    Friend WithEvents TextBoxMsg As System.Windows.Forms.TextBox
    Friend WithEvents PictureBoxInfo As System.Windows.Forms.PictureBox
    Private WithEvents Calendar As System.Windows.Forms.MonthCalendar
    Friend WithEvents ItemListView As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridViewImageColumn1 As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents Icon As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents Subject As System.Windows.Forms.DataGridViewLinkColumn

End Class
