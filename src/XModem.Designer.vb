<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class XModem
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.LblFilename = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.LblFilesize = New System.Windows.Forms.Label()
        Me.LblTransferred = New System.Windows.Forms.Label()
        Me.LblTime = New System.Windows.Forms.Label()
        Me.LblSpeed = New System.Windows.Forms.Label()
        Me.LblMode = New System.Windows.Forms.Label()
        Me.PB = New System.Windows.Forms.ProgressBar()
        Me.BtnCancel = New System.Windows.Forms.Button()
        Me.TmrElapsed = New System.Windows.Forms.Timer(Me.components)
        Me.RetryTimer = New System.Windows.Forms.Timer(Me.components)
        Me.BtnOK = New System.Windows.Forms.Button()
        Me.LblCompleted = New System.Windows.Forms.Label()
        Me.TmrSaveFilename = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(55, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "File name:"
        '
        'LblFilename
        '
        Me.LblFilename.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblFilename.Location = New System.Drawing.Point(92, 8)
        Me.LblFilename.Name = "LblFilename"
        Me.LblFilename.Size = New System.Drawing.Size(370, 13)
        Me.LblFilename.TabIndex = 1
        Me.LblFilename.Text = "-"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 32)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(47, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "File size:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 56)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(64, 13)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Transferred:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 80)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(33, 13)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "Time:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(12, 104)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(41, 13)
        Me.Label5.TabIndex = 5
        Me.Label5.Text = "Speed:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(12, 128)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(37, 13)
        Me.Label6.TabIndex = 6
        Me.Label6.Text = "Mode:"
        '
        'LblFilesize
        '
        Me.LblFilesize.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblFilesize.Location = New System.Drawing.Point(92, 32)
        Me.LblFilesize.Name = "LblFilesize"
        Me.LblFilesize.Size = New System.Drawing.Size(236, 13)
        Me.LblFilesize.TabIndex = 7
        Me.LblFilesize.Text = "-"
        '
        'LblTransferred
        '
        Me.LblTransferred.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblTransferred.Location = New System.Drawing.Point(92, 56)
        Me.LblTransferred.Name = "LblTransferred"
        Me.LblTransferred.Size = New System.Drawing.Size(292, 13)
        Me.LblTransferred.TabIndex = 8
        Me.LblTransferred.Text = "-"
        '
        'LblTime
        '
        Me.LblTime.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblTime.Location = New System.Drawing.Point(92, 80)
        Me.LblTime.Name = "LblTime"
        Me.LblTime.Size = New System.Drawing.Size(236, 13)
        Me.LblTime.TabIndex = 9
        Me.LblTime.Text = "-"
        '
        'LblSpeed
        '
        Me.LblSpeed.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblSpeed.Location = New System.Drawing.Point(92, 104)
        Me.LblSpeed.Name = "LblSpeed"
        Me.LblSpeed.Size = New System.Drawing.Size(236, 13)
        Me.LblSpeed.TabIndex = 10
        Me.LblSpeed.Text = "-"
        '
        'LblMode
        '
        Me.LblMode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblMode.Location = New System.Drawing.Point(92, 128)
        Me.LblMode.Name = "LblMode"
        Me.LblMode.Size = New System.Drawing.Size(236, 13)
        Me.LblMode.TabIndex = 11
        Me.LblMode.Text = "-"
        '
        'PB
        '
        Me.PB.Location = New System.Drawing.Point(15, 153)
        Me.PB.MarqueeAnimationSpeed = 25
        Me.PB.Name = "PB"
        Me.PB.Size = New System.Drawing.Size(447, 31)
        Me.PB.TabIndex = 12
        '
        'BtnCancel
        '
        Me.BtnCancel.Location = New System.Drawing.Point(391, 26)
        Me.BtnCancel.Name = "BtnCancel"
        Me.BtnCancel.Size = New System.Drawing.Size(71, 25)
        Me.BtnCancel.TabIndex = 13
        Me.BtnCancel.Text = "Cancel"
        Me.BtnCancel.UseVisualStyleBackColor = True
        '
        'TmrElapsed
        '
        Me.TmrElapsed.Interval = 250
        '
        'RetryTimer
        '
        Me.RetryTimer.Interval = 5000
        '
        'BtnOK
        '
        Me.BtnOK.Location = New System.Drawing.Point(390, 56)
        Me.BtnOK.Name = "BtnOK"
        Me.BtnOK.Size = New System.Drawing.Size(71, 25)
        Me.BtnOK.TabIndex = 14
        Me.BtnOK.Text = "Close"
        Me.BtnOK.UseVisualStyleBackColor = True
        Me.BtnOK.Visible = False
        '
        'LblCompleted
        '
        Me.LblCompleted.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblCompleted.ForeColor = System.Drawing.Color.Green
        Me.LblCompleted.Location = New System.Drawing.Point(15, 187)
        Me.LblCompleted.Name = "LblCompleted"
        Me.LblCompleted.Size = New System.Drawing.Size(446, 26)
        Me.LblCompleted.TabIndex = 15
        Me.LblCompleted.Text = "Transfer completed!"
        Me.LblCompleted.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LblCompleted.Visible = False
        '
        'XModem
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(473, 212)
        Me.Controls.Add(Me.LblCompleted)
        Me.Controls.Add(Me.BtnOK)
        Me.Controls.Add(Me.BtnCancel)
        Me.Controls.Add(Me.PB)
        Me.Controls.Add(Me.LblMode)
        Me.Controls.Add(Me.LblSpeed)
        Me.Controls.Add(Me.LblTime)
        Me.Controls.Add(Me.LblTransferred)
        Me.Controls.Add(Me.LblFilesize)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.LblFilename)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "XModem"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "XModem"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents Label1 As System.Windows.Forms.Label
    Private WithEvents LblFilename As System.Windows.Forms.Label
    Private WithEvents Label2 As System.Windows.Forms.Label
    Private WithEvents Label3 As System.Windows.Forms.Label
    Private WithEvents Label4 As System.Windows.Forms.Label
    Private WithEvents Label5 As System.Windows.Forms.Label
    Private WithEvents Label6 As System.Windows.Forms.Label
    Private WithEvents LblFilesize As System.Windows.Forms.Label
    Private WithEvents LblTransferred As System.Windows.Forms.Label
    Private WithEvents LblTime As System.Windows.Forms.Label
    Private WithEvents LblSpeed As System.Windows.Forms.Label
    Private WithEvents LblMode As System.Windows.Forms.Label
    Private WithEvents PB As System.Windows.Forms.ProgressBar
    Private WithEvents BtnCancel As System.Windows.Forms.Button
    Private WithEvents TmrElapsed As System.Windows.Forms.Timer
    Private WithEvents RetryTimer As System.Windows.Forms.Timer
    Private WithEvents BtnOK As System.Windows.Forms.Button
    Friend WithEvents LblCompleted As System.Windows.Forms.Label
    Friend WithEvents TmrSaveFilename As System.Windows.Forms.Timer
End Class
