Partial Class FrmMail
    Inherits System.Windows.Forms.UserControl

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmMail))
        Me.PanelMailHeader = New System.Windows.Forms.Panel
        Me.llbSubject = New System.Windows.Forms.Label
        Me.PanelMailBody = New System.Windows.Forms.Panel
        Me.txtMailBody = New System.Windows.Forms.Label
        Me.llbTo = New System.Windows.Forms.Label
        Me.llbFrom = New System.Windows.Forms.Label
        Me.llb1 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.FooterStrip = New System.Windows.Forms.StatusStrip
        Me.FooterStatus = New System.Windows.Forms.ToolStripStatusLabel
        Me.PanelMailHeader.SuspendLayout()
        Me.PanelMailBody.SuspendLayout()
        Me.FooterStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelMailHeader
        '
        Me.PanelMailHeader.BackColor = System.Drawing.Color.WhiteSmoke
        Me.PanelMailHeader.BackgroundImage = CType(resources.GetObject("PanelMailHeader.BackgroundImage"), System.Drawing.Image)
        Me.PanelMailHeader.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.PanelMailHeader.Controls.Add(Me.llbSubject)
        Me.PanelMailHeader.Controls.Add(Me.PanelMailBody)
        Me.PanelMailHeader.Controls.Add(Me.llbTo)
        Me.PanelMailHeader.Controls.Add(Me.llbFrom)
        Me.PanelMailHeader.Controls.Add(Me.llb1)
        Me.PanelMailHeader.Controls.Add(Me.Label1)
        Me.PanelMailHeader.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelMailHeader.ForeColor = System.Drawing.Color.Black
        Me.PanelMailHeader.Location = New System.Drawing.Point(2, 2)
        Me.PanelMailHeader.Name = "PanelMailHeader"
        Me.PanelMailHeader.Padding = New System.Windows.Forms.Padding(2)
        Me.PanelMailHeader.Size = New System.Drawing.Size(202, 181)
        Me.PanelMailHeader.TabIndex = 2
        '
        'llbSubject
        '
        Me.llbSubject.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.llbSubject.Location = New System.Drawing.Point(1, 35)
        Me.llbSubject.Name = "llbSubject"
        Me.llbSubject.Size = New System.Drawing.Size(197, 16)
        Me.llbSubject.TabIndex = 6
        Me.llbSubject.Text = "Subject"
        '
        'PanelMailBody
        '
        Me.PanelMailBody.BackColor = System.Drawing.Color.White
        Me.PanelMailBody.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.PanelMailBody.Controls.Add(Me.txtMailBody)
        Me.PanelMailBody.Location = New System.Drawing.Point(0, 54)
        Me.PanelMailBody.Name = "PanelMailBody"
        Me.PanelMailBody.Size = New System.Drawing.Size(500, 105)
        Me.PanelMailBody.TabIndex = 4
        '
        'txtMailBody
        '
        Me.txtMailBody.BackColor = System.Drawing.Color.White
        Me.txtMailBody.ForeColor = System.Drawing.Color.Black
        Me.txtMailBody.Location = New System.Drawing.Point(7, 12)
        Me.txtMailBody.Name = "txtMailBody"
        Me.txtMailBody.Size = New System.Drawing.Size(190, 79)
        Me.txtMailBody.TabIndex = 1
        '
        'llbTo
        '
        Me.llbTo.Location = New System.Drawing.Point(23, 18)
        Me.llbTo.Name = "llbTo"
        Me.llbTo.Size = New System.Drawing.Size(142, 16)
        Me.llbTo.TabIndex = 5
        Me.llbTo.Text = "To"
        '
        'llbFrom
        '
        Me.llbFrom.Location = New System.Drawing.Point(37, 2)
        Me.llbFrom.Name = "llbFrom"
        Me.llbFrom.Size = New System.Drawing.Size(142, 16)
        Me.llbFrom.TabIndex = 4
        Me.llbFrom.Text = "From"
        '
        'llb1
        '
        Me.llb1.BackColor = System.Drawing.Color.Transparent
        Me.llb1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.llb1.Location = New System.Drawing.Point(1, 18)
        Me.llb1.Name = "llb1"
        Me.llb1.Size = New System.Drawing.Size(32, 16)
        Me.llb1.TabIndex = 3
        Me.llb1.Text = "To:"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(0, 2)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(40, 16)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "From:"
        '
        'FooterStrip
        '
        Me.FooterStrip.AllowMerge = False
        Me.FooterStrip.BackColor = System.Drawing.Color.Gainsboro
        Me.FooterStrip.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FooterStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FooterStatus})
        Me.FooterStrip.Location = New System.Drawing.Point(2, 161)
        Me.FooterStrip.Name = "FooterStrip"
        Me.FooterStrip.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.FooterStrip.Size = New System.Drawing.Size(202, 22)
        Me.FooterStrip.SizingGrip = False
        Me.FooterStrip.TabIndex = 6
        Me.FooterStrip.Text = "StatusStrip1"
        '
        'FooterStatus
        '
        Me.FooterStatus.BackColor = System.Drawing.Color.Transparent
        Me.FooterStatus.ForeColor = System.Drawing.Color.DimGray
        Me.FooterStatus.Image = CType(resources.GetObject("FooterStatus.Image"), System.Drawing.Image)
        Me.FooterStatus.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.FooterStatus.Name = "FooterStatus"
        Me.FooterStatus.Size = New System.Drawing.Size(187, 17)
        Me.FooterStatus.Spring = True
        '
        'FrmMail
        '
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.Controls.Add(Me.FooterStrip)
        Me.Controls.Add(Me.PanelMailHeader)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.DimGray
        Me.Name = "FrmMail"
        Me.Padding = New System.Windows.Forms.Padding(2)
        Me.Size = New System.Drawing.Size(206, 185)
        Me.PanelMailHeader.ResumeLayout(False)
        Me.PanelMailBody.ResumeLayout(False)
        Me.FooterStrip.ResumeLayout(False)
        Me.FooterStrip.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    'MailBox panels
    Friend WithEvents PanelMailHeader As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents llb1 As System.Windows.Forms.Label
    Friend WithEvents llbFrom As System.Windows.Forms.Label
    Friend WithEvents llbTo As System.Windows.Forms.Label
    Friend WithEvents llbSubject As System.Windows.Forms.Label
    Friend WithEvents PanelMailBody As System.Windows.Forms.Panel

    'statusstrip for storing date/time
    Friend WithEvents FooterStrip As System.Windows.Forms.StatusStrip
    Friend WithEvents FooterStatus As System.Windows.Forms.ToolStripStatusLabel

    Friend WithEvents txtMailBody As System.Windows.Forms.Label
End Class
