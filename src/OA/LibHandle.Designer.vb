<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LibHandle
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(LibHandle))
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.BuyLinkLabel = New System.Windows.Forms.LinkLabel()
        Me.ActivateLinkLabel = New System.Windows.Forms.LinkLabel()
        Me.BuyNowPictureBox = New System.Windows.Forms.PictureBox()
        Me.ActivatePictureBox = New System.Windows.Forms.PictureBox()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BuyNowPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ActivatePictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.InitialImage = Nothing
        Me.PictureBox1.Location = New System.Drawing.Point(94, 113)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(39, 48)
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(27, 177)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(185, 16)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "The trial period has expired"
        '
        'BuyLinkLabel
        '
        Me.BuyLinkLabel.ActiveLinkColor = System.Drawing.Color.Blue
        Me.BuyLinkLabel.AutoSize = True
        Me.BuyLinkLabel.DisabledLinkColor = System.Drawing.Color.Silver
        Me.BuyLinkLabel.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BuyLinkLabel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BuyLinkLabel.LinkColor = System.Drawing.Color.Blue
        Me.BuyLinkLabel.Location = New System.Drawing.Point(95, 254)
        Me.BuyLinkLabel.Name = "BuyLinkLabel"
        Me.BuyLinkLabel.Size = New System.Drawing.Size(63, 16)
        Me.BuyLinkLabel.TabIndex = 2
        Me.BuyLinkLabel.TabStop = True
        Me.BuyLinkLabel.Text = "Buy Now"
        Me.BuyLinkLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BuyLinkLabel.VisitedLinkColor = System.Drawing.Color.Blue
        '
        'ActivateLinkLabel
        '
        Me.ActivateLinkLabel.AutoSize = True
        Me.ActivateLinkLabel.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ActivateLinkLabel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ActivateLinkLabel.Location = New System.Drawing.Point(95, 300)
        Me.ActivateLinkLabel.Name = "ActivateLinkLabel"
        Me.ActivateLinkLabel.Size = New System.Drawing.Size(64, 16)
        Me.ActivateLinkLabel.TabIndex = 3
        Me.ActivateLinkLabel.TabStop = True
        Me.ActivateLinkLabel.Text = "Activate"
        Me.ActivateLinkLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BuyNowPictureBox
        '
        Me.BuyNowPictureBox.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BuyNowPictureBox.Image = CType(resources.GetObject("BuyNowPictureBox.Image"), System.Drawing.Image)
        Me.BuyNowPictureBox.Location = New System.Drawing.Point(65, 254)
        Me.BuyNowPictureBox.Name = "BuyNowPictureBox"
        Me.BuyNowPictureBox.Size = New System.Drawing.Size(23, 19)
        Me.BuyNowPictureBox.TabIndex = 4
        Me.BuyNowPictureBox.TabStop = False
        '
        'ActivatePictureBox
        '
        Me.ActivatePictureBox.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ActivatePictureBox.Image = CType(resources.GetObject("ActivatePictureBox.Image"), System.Drawing.Image)
        Me.ActivatePictureBox.Location = New System.Drawing.Point(65, 297)
        Me.ActivatePictureBox.Name = "ActivatePictureBox"
        Me.ActivatePictureBox.Size = New System.Drawing.Size(23, 19)
        Me.ActivatePictureBox.TabIndex = 5
        Me.ActivatePictureBox.TabStop = False
        '
        'LibHandle
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.ActivatePictureBox)
        Me.Controls.Add(Me.BuyNowPictureBox)
        Me.Controls.Add(Me.ActivateLinkLabel)
        Me.Controls.Add(Me.BuyLinkLabel)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.PictureBox1)
        Me.Name = "LibHandle"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Size = New System.Drawing.Size(260, 505)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BuyNowPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ActivatePictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents BuyLinkLabel As System.Windows.Forms.LinkLabel
    Friend WithEvents ActivateLinkLabel As System.Windows.Forms.LinkLabel
    Friend WithEvents BuyNowPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents ActivatePictureBox As System.Windows.Forms.PictureBox

End Class
