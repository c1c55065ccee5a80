<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GoForm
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
        Me.LblFileName = New System.Windows.Forms.Label()
        Me.PB = New System.Windows.Forms.ProgressBar()
        Me.SuspendLayout()
        '
        'LblFileName
        '
        Me.LblFileName.Location = New System.Drawing.Point(12, 9)
        Me.LblFileName.Name = "LblFileName"
        Me.LblFileName.Size = New System.Drawing.Size(360, 20)
        Me.LblFileName.TabIndex = 0
        Me.LblFileName.Text = "-"
        '
        'PB
        '
        Me.PB.Location = New System.Drawing.Point(12, 35)
        Me.PB.Name = "PB"
        Me.PB.Size = New System.Drawing.Size(360, 23)
        Me.PB.TabIndex = 1
        '
        'GoForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(384, 70)
        Me.ControlBox = False
        Me.Controls.Add(Me.PB)
        Me.Controls.Add(Me.LblFileName)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "GoForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Run CPU"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents LblFileName As System.Windows.Forms.Label
    Friend WithEvents PB As System.Windows.Forms.ProgressBar
End Class
