<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class About
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(About))
        Me.LblVersion = New System.Windows.Forms.Label()
        Me.PBTorbetor = New System.Windows.Forms.PictureBox()
        Me.TT1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.PBMailQuabetra = New System.Windows.Forms.PictureBox()
        Me.PBFuturanet = New System.Windows.Forms.PictureBox()
        CType(Me.PBTorbetor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PBMailQuabetra, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PBFuturanet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LblVersion
        '
        Me.LblVersion.BackColor = System.Drawing.Color.Transparent
        Me.LblVersion.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LblVersion.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblVersion.ForeColor = System.Drawing.Color.White
        Me.LblVersion.Location = New System.Drawing.Point(407, 22)
        Me.LblVersion.Name = "LblVersion"
        Me.LblVersion.Size = New System.Drawing.Size(200, 62)
        Me.LblVersion.TabIndex = 0
        Me.LblVersion.Tag = "http://www.partner.example//led-matrix-control.html"
        Me.LblVersion.Text = "v 1.00"
        Me.LblVersion.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.TT1.SetToolTip(Me.LblVersion, "Link to resources")
        '
        'PBTorbetor
        '
        Me.PBTorbetor.BackColor = System.Drawing.Color.Transparent
        Me.PBTorbetor.BackgroundImage = CType(resources.GetObject("PBTorbetor.BackgroundImage"), System.Drawing.Image)
        Me.PBTorbetor.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PBTorbetor.Location = New System.Drawing.Point(17, 338)
        Me.PBTorbetor.Name = "PBTorbetor"
        Me.PBTorbetor.Size = New System.Drawing.Size(303, 137)
        Me.PBTorbetor.TabIndex = 1
        Me.PBTorbetor.TabStop = False
        Me.PBTorbetor.Tag = "http://www.partner.example"
        Me.TT1.SetToolTip(Me.PBTorbetor, "www.partner.example")
        '
        'PBMailQuabetra
        '
        Me.PBMailQuabetra.BackColor = System.Drawing.Color.Transparent
        Me.PBMailQuabetra.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PBMailQuabetra.Location = New System.Drawing.Point(139, 185)
        Me.PBMailQuabetra.Name = "PBMailQuabetra"
        Me.PBMailQuabetra.Size = New System.Drawing.Size(365, 76)
        Me.PBMailQuabetra.TabIndex = 2
        Me.PBMailQuabetra.TabStop = False
        Me.PBMailQuabetra.Tag = "mailto:support@vendor.example"
        Me.TT1.SetToolTip(Me.PBMailQuabetra, "mailto:support@vendor.example")
        '
        'PBFuturanet
        '
        Me.PBFuturanet.BackColor = System.Drawing.Color.Transparent
        Me.PBFuturanet.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PBFuturanet.Location = New System.Drawing.Point(17, 3)
        Me.PBFuturanet.Name = "PBFuturanet"
        Me.PBFuturanet.Size = New System.Drawing.Size(370, 166)
        Me.PBFuturanet.TabIndex = 3
        Me.PBFuturanet.TabStop = False
        Me.PBFuturanet.Tag = "https://www.shop.example"
        Me.TT1.SetToolTip(Me.PBFuturanet, "www.shop.example")
        '
        'About
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ClientSize = New System.Drawing.Size(640, 480)
        Me.Controls.Add(Me.PBFuturanet)
        Me.Controls.Add(Me.PBMailQuabetra)
        Me.Controls.Add(Me.PBTorbetor)
        Me.Controls.Add(Me.LblVersion)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "About"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "About Terminal"
        CType(Me.PBTorbetor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PBMailQuabetra, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PBFuturanet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LblVersion As System.Windows.Forms.Label
    Friend WithEvents PBTorbetor As System.Windows.Forms.PictureBox
    Friend WithEvents TT1 As System.Windows.Forms.ToolTip
    Friend WithEvents PBMailQuabetra As System.Windows.Forms.PictureBox
    Friend WithEvents PBFuturanet As System.Windows.Forms.PictureBox
End Class
