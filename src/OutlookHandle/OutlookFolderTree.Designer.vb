<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class OutlookFolderTree
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
        If Not IsNothing(oApp) Then
            oApp = Nothing
        End If
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(OutlookFolderTree))
        Me.CbxSelectSubFolders = New System.Windows.Forms.CheckBox
        Me.OutlookIcons = New System.Windows.Forms.ImageList(Me.components)
        Me.OutlookTreeView = New System.Windows.Forms.TreeView
        Me.SuspendLayout()
        '
        'CbxSelectSubFolders
        '
        Me.CbxSelectSubFolders.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.CbxSelectSubFolders.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CbxSelectSubFolders.Location = New System.Drawing.Point(0, 352)
        Me.CbxSelectSubFolders.Name = "CbxSelectSubFolders"
        Me.CbxSelectSubFolders.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.CbxSelectSubFolders.Size = New System.Drawing.Size(336, 30)
        Me.CbxSelectSubFolders.TabIndex = 2
        Me.CbxSelectSubFolders.Text = "Include subfolders"
        '
        'OutlookIcons
        '
        Me.OutlookIcons.ImageStream = CType(resources.GetObject("OutlookIcons.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.OutlookIcons.TransparentColor = System.Drawing.Color.Transparent
        Me.OutlookIcons.Images.SetKeyName(0, "")
        Me.OutlookIcons.Images.SetKeyName(1, "")
        Me.OutlookIcons.Images.SetKeyName(2, "")
        Me.OutlookIcons.Images.SetKeyName(3, "")
        Me.OutlookIcons.Images.SetKeyName(4, "")
        Me.OutlookIcons.Images.SetKeyName(5, "")
        Me.OutlookIcons.Images.SetKeyName(6, "")
        Me.OutlookIcons.Images.SetKeyName(7, "")
        Me.OutlookIcons.Images.SetKeyName(8, "")
        Me.OutlookIcons.Images.SetKeyName(9, "")
        Me.OutlookIcons.Images.SetKeyName(10, "")
        Me.OutlookIcons.Images.SetKeyName(11, "")
        Me.OutlookIcons.Images.SetKeyName(12, "")
        Me.OutlookIcons.Images.SetKeyName(13, "")
        Me.OutlookIcons.Images.SetKeyName(14, "")
        Me.OutlookIcons.Images.SetKeyName(15, "")
        Me.OutlookIcons.Images.SetKeyName(16, "")
        Me.OutlookIcons.Images.SetKeyName(17, "")
        Me.OutlookIcons.Images.SetKeyName(18, "")
        '
        'OutlookTreeView
        '
        Me.OutlookTreeView.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.OutlookTreeView.CausesValidation = False
        Me.OutlookTreeView.CheckBoxes = True
        Me.OutlookTreeView.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OutlookTreeView.ImageIndex = 0
        Me.OutlookTreeView.ImageList = Me.OutlookIcons
        Me.OutlookTreeView.Location = New System.Drawing.Point(8, 8)
        Me.OutlookTreeView.Name = "OutlookTreeView"
        Me.OutlookTreeView.SelectedImageIndex = 0
        Me.OutlookTreeView.Size = New System.Drawing.Size(320, 344)
        Me.OutlookTreeView.Sorted = True
        Me.OutlookTreeView.TabIndex = 3
        Me.OutlookTreeView.TabStop = False
        '
        'OutlookFolderTree
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.OutlookTreeView)
        Me.Controls.Add(Me.CbxSelectSubFolders)
        Me.Name = "OutlookFolderTree"
        Me.Size = New System.Drawing.Size(336, 382)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents CbxSelectSubFolders As System.Windows.Forms.CheckBox
    Friend WithEvents OutlookIcons As System.Windows.Forms.ImageList
    Public WithEvents OutlookTreeView As System.Windows.Forms.TreeView

End Class
