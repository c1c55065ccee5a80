<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BootLoaderWizard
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BootLoaderWizard))
        Me.GB1 = New System.Windows.Forms.GroupBox()
        Me.BtnSlot15 = New System.Windows.Forms.Button()
        Me.TxtFPGAFilename15 = New System.Windows.Forms.TextBox()
        Me.TxtImageName15 = New System.Windows.Forms.TextBox()
        Me.CKFPGASlot15 = New System.Windows.Forms.CheckBox()
        Me.BtnSlot14 = New System.Windows.Forms.Button()
        Me.TxtFPGAFilename14 = New System.Windows.Forms.TextBox()
        Me.TxtImageName14 = New System.Windows.Forms.TextBox()
        Me.CKFPGASlot14 = New System.Windows.Forms.CheckBox()
        Me.BtnSlot13 = New System.Windows.Forms.Button()
        Me.TxtFPGAFilename13 = New System.Windows.Forms.TextBox()
        Me.TxtImageName13 = New System.Windows.Forms.TextBox()
        Me.CKFPGASlot13 = New System.Windows.Forms.CheckBox()
        Me.BtnSlot12 = New System.Windows.Forms.Button()
        Me.TxtFPGAFilename12 = New System.Windows.Forms.TextBox()
        Me.TxtImageName12 = New System.Windows.Forms.TextBox()
        Me.CKFPGASlot12 = New System.Windows.Forms.CheckBox()
        Me.BtnSlot11 = New System.Windows.Forms.Button()
        Me.TxtFPGAFilename11 = New System.Windows.Forms.TextBox()
        Me.TxtImageName11 = New System.Windows.Forms.TextBox()
        Me.CKFPGASlot11 = New System.Windows.Forms.CheckBox()
        Me.BtnSlot10 = New System.Windows.Forms.Button()
        Me.TxtFPGAFilename10 = New System.Windows.Forms.TextBox()
        Me.TxtImageName10 = New System.Windows.Forms.TextBox()
        Me.CKFPGASlot10 = New System.Windows.Forms.CheckBox()
        Me.BtnSlot9 = New System.Windows.Forms.Button()
        Me.TxtFPGAFilename9 = New System.Windows.Forms.TextBox()
        Me.TxtImageName9 = New System.Windows.Forms.TextBox()
        Me.CKFPGASlot9 = New System.Windows.Forms.CheckBox()
        Me.BtnSlot8 = New System.Windows.Forms.Button()
        Me.TxtFPGAFilename8 = New System.Windows.Forms.TextBox()
        Me.TxtImageName8 = New System.Windows.Forms.TextBox()
        Me.CKFPGASlot8 = New System.Windows.Forms.CheckBox()
        Me.BtnSlot7 = New System.Windows.Forms.Button()
        Me.TxtFPGAFilename7 = New System.Windows.Forms.TextBox()
        Me.TxtImageName7 = New System.Windows.Forms.TextBox()
        Me.CKFPGASlot7 = New System.Windows.Forms.CheckBox()
        Me.BtnSlot6 = New System.Windows.Forms.Button()
        Me.TxtFPGAFilename6 = New System.Windows.Forms.TextBox()
        Me.TxtImageName6 = New System.Windows.Forms.TextBox()
        Me.CKFPGASlot6 = New System.Windows.Forms.CheckBox()
        Me.BtnSlot5 = New System.Windows.Forms.Button()
        Me.TxtFPGAFilename5 = New System.Windows.Forms.TextBox()
        Me.TxtImageName5 = New System.Windows.Forms.TextBox()
        Me.CKFPGASlot5 = New System.Windows.Forms.CheckBox()
        Me.BtnSlot4 = New System.Windows.Forms.Button()
        Me.TxtFPGAFilename4 = New System.Windows.Forms.TextBox()
        Me.TxtImageName4 = New System.Windows.Forms.TextBox()
        Me.CKFPGASlot4 = New System.Windows.Forms.CheckBox()
        Me.BtnSlot3 = New System.Windows.Forms.Button()
        Me.TxtFPGAFilename3 = New System.Windows.Forms.TextBox()
        Me.TxtImageName3 = New System.Windows.Forms.TextBox()
        Me.CKFPGASlot3 = New System.Windows.Forms.CheckBox()
        Me.BtnSlot2 = New System.Windows.Forms.Button()
        Me.TxtFPGAFilename2 = New System.Windows.Forms.TextBox()
        Me.TxtImageName2 = New System.Windows.Forms.TextBox()
        Me.CKFPGASlot2 = New System.Windows.Forms.CheckBox()
        Me.BtnSlot1 = New System.Windows.Forms.Button()
        Me.TxtFPGAFilename1 = New System.Windows.Forms.TextBox()
        Me.TxtImageName1 = New System.Windows.Forms.TextBox()
        Me.CKFPGASlot1 = New System.Windows.Forms.CheckBox()
        Me.CKStopInBootloader = New System.Windows.Forms.CheckBox()
        Me.BtnNext = New System.Windows.Forms.Button()
        Me.BtnCancel = New System.Windows.Forms.Button()
        Me.GB2 = New System.Windows.Forms.GroupBox()
        Me.LblImageIndex = New System.Windows.Forms.Label()
        Me.BtnSendSoftReset = New System.Windows.Forms.Button()
        Me.PBUploading = New System.Windows.Forms.PictureBox()
        Me.PBEraseDone = New System.Windows.Forms.PictureBox()
        Me.PBPrompt = New System.Windows.Forms.PictureBox()
        Me.PBSignature = New System.Windows.Forms.PictureBox()
        Me.LblUploading = New System.Windows.Forms.Label()
        Me.LblDescUploading = New System.Windows.Forms.Label()
        Me.LblEraseDone = New System.Windows.Forms.Label()
        Me.LblDescErasing = New System.Windows.Forms.Label()
        Me.LblPrompt = New System.Windows.Forms.Label()
        Me.LblDescWaitingPrompt = New System.Windows.Forms.Label()
        Me.LblSignature = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TLP = New System.Windows.Forms.TableLayoutPanel()
        Me.GB4 = New System.Windows.Forms.GroupBox()
        Me.LblDone = New System.Windows.Forms.Label()
        Me.PBDone = New System.Windows.Forms.PictureBox()
        Me.PBFailed = New System.Windows.Forms.PictureBox()
        Me.LblFailed = New System.Windows.Forms.Label()
        Me.TmrUpload = New System.Windows.Forms.Timer(Me.components)
        Me.TmrSoftReset = New System.Windows.Forms.Timer(Me.components)
        Me.TT1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.LblPositionForXModem = New System.Windows.Forms.Label()
        Me.GB1.SuspendLayout()
        Me.GB2.SuspendLayout()
        CType(Me.PBUploading, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PBEraseDone, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PBPrompt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PBSignature, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TLP.SuspendLayout()
        Me.GB4.SuspendLayout()
        CType(Me.PBDone, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PBFailed, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GB1
        '
        Me.GB1.Controls.Add(Me.BtnSlot15)
        Me.GB1.Controls.Add(Me.TxtFPGAFilename15)
        Me.GB1.Controls.Add(Me.TxtImageName15)
        Me.GB1.Controls.Add(Me.CKFPGASlot15)
        Me.GB1.Controls.Add(Me.BtnSlot14)
        Me.GB1.Controls.Add(Me.TxtFPGAFilename14)
        Me.GB1.Controls.Add(Me.TxtImageName14)
        Me.GB1.Controls.Add(Me.CKFPGASlot14)
        Me.GB1.Controls.Add(Me.BtnSlot13)
        Me.GB1.Controls.Add(Me.TxtFPGAFilename13)
        Me.GB1.Controls.Add(Me.TxtImageName13)
        Me.GB1.Controls.Add(Me.CKFPGASlot13)
        Me.GB1.Controls.Add(Me.BtnSlot12)
        Me.GB1.Controls.Add(Me.TxtFPGAFilename12)
        Me.GB1.Controls.Add(Me.TxtImageName12)
        Me.GB1.Controls.Add(Me.CKFPGASlot12)
        Me.GB1.Controls.Add(Me.BtnSlot11)
        Me.GB1.Controls.Add(Me.TxtFPGAFilename11)
        Me.GB1.Controls.Add(Me.TxtImageName11)
        Me.GB1.Controls.Add(Me.CKFPGASlot11)
        Me.GB1.Controls.Add(Me.BtnSlot10)
        Me.GB1.Controls.Add(Me.TxtFPGAFilename10)
        Me.GB1.Controls.Add(Me.TxtImageName10)
        Me.GB1.Controls.Add(Me.CKFPGASlot10)
        Me.GB1.Controls.Add(Me.BtnSlot9)
        Me.GB1.Controls.Add(Me.TxtFPGAFilename9)
        Me.GB1.Controls.Add(Me.TxtImageName9)
        Me.GB1.Controls.Add(Me.CKFPGASlot9)
        Me.GB1.Controls.Add(Me.BtnSlot8)
        Me.GB1.Controls.Add(Me.TxtFPGAFilename8)
        Me.GB1.Controls.Add(Me.TxtImageName8)
        Me.GB1.Controls.Add(Me.CKFPGASlot8)
        Me.GB1.Controls.Add(Me.BtnSlot7)
        Me.GB1.Controls.Add(Me.TxtFPGAFilename7)
        Me.GB1.Controls.Add(Me.TxtImageName7)
        Me.GB1.Controls.Add(Me.CKFPGASlot7)
        Me.GB1.Controls.Add(Me.BtnSlot6)
        Me.GB1.Controls.Add(Me.TxtFPGAFilename6)
        Me.GB1.Controls.Add(Me.TxtImageName6)
        Me.GB1.Controls.Add(Me.CKFPGASlot6)
        Me.GB1.Controls.Add(Me.BtnSlot5)
        Me.GB1.Controls.Add(Me.TxtFPGAFilename5)
        Me.GB1.Controls.Add(Me.TxtImageName5)
        Me.GB1.Controls.Add(Me.CKFPGASlot5)
        Me.GB1.Controls.Add(Me.BtnSlot4)
        Me.GB1.Controls.Add(Me.TxtFPGAFilename4)
        Me.GB1.Controls.Add(Me.TxtImageName4)
        Me.GB1.Controls.Add(Me.CKFPGASlot4)
        Me.GB1.Controls.Add(Me.BtnSlot3)
        Me.GB1.Controls.Add(Me.TxtFPGAFilename3)
        Me.GB1.Controls.Add(Me.TxtImageName3)
        Me.GB1.Controls.Add(Me.CKFPGASlot3)
        Me.GB1.Controls.Add(Me.BtnSlot2)
        Me.GB1.Controls.Add(Me.TxtFPGAFilename2)
        Me.GB1.Controls.Add(Me.TxtImageName2)
        Me.GB1.Controls.Add(Me.CKFPGASlot2)
        Me.GB1.Controls.Add(Me.BtnSlot1)
        Me.GB1.Controls.Add(Me.TxtFPGAFilename1)
        Me.GB1.Controls.Add(Me.TxtImageName1)
        Me.GB1.Controls.Add(Me.CKFPGASlot1)
        Me.GB1.Controls.Add(Me.CKStopInBootloader)
        Me.GB1.Location = New System.Drawing.Point(4, 4)
        Me.GB1.Name = "GB1"
        Me.GB1.Size = New System.Drawing.Size(764, 375)
        Me.GB1.TabIndex = 0
        Me.GB1.TabStop = False
        Me.GB1.Text = "Operation"
        '
        'BtnSlot15
        '
        Me.BtnSlot15.Location = New System.Drawing.Point(718, 326)
        Me.BtnSlot15.Name = "BtnSlot15"
        Me.BtnSlot15.Size = New System.Drawing.Size(37, 20)
        Me.BtnSlot15.TabIndex = 60
        Me.BtnSlot15.Tag = "15"
        Me.BtnSlot15.Text = "..."
        Me.BtnSlot15.UseVisualStyleBackColor = True
        '
        'TxtFPGAFilename15
        '
        Me.TxtFPGAFilename15.Location = New System.Drawing.Point(333, 326)
        Me.TxtFPGAFilename15.Name = "TxtFPGAFilename15"
        Me.TxtFPGAFilename15.Size = New System.Drawing.Size(379, 20)
        Me.TxtFPGAFilename15.TabIndex = 59
        Me.TxtFPGAFilename15.Tag = "15"
        '
        'TxtImageName15
        '
        Me.TxtImageName15.Location = New System.Drawing.Point(152, 326)
        Me.TxtImageName15.MaxLength = 63
        Me.TxtImageName15.Name = "TxtImageName15"
        Me.TxtImageName15.Size = New System.Drawing.Size(175, 20)
        Me.TxtImageName15.TabIndex = 58
        Me.TxtImageName15.Tag = "15"
        Me.TT1.SetToolTip(Me.TxtImageName15, "Image #15 name")
        '
        'CKFPGASlot15
        '
        Me.CKFPGASlot15.AutoSize = True
        Me.CKFPGASlot15.Location = New System.Drawing.Point(11, 328)
        Me.CKFPGASlot15.Name = "CKFPGASlot15"
        Me.CKFPGASlot15.Size = New System.Drawing.Size(115, 17)
        Me.CKFPGASlot15.TabIndex = 57
        Me.CKFPGASlot15.Tag = "15"
        Me.CKFPGASlot15.Text = "Upload to Slot #15"
        Me.CKFPGASlot15.UseVisualStyleBackColor = True
        '
        'BtnSlot14
        '
        Me.BtnSlot14.Location = New System.Drawing.Point(718, 304)
        Me.BtnSlot14.Name = "BtnSlot14"
        Me.BtnSlot14.Size = New System.Drawing.Size(37, 20)
        Me.BtnSlot14.TabIndex = 56
        Me.BtnSlot14.Tag = "14"
        Me.BtnSlot14.Text = "..."
        Me.BtnSlot14.UseVisualStyleBackColor = True
        '
        'TxtFPGAFilename14
        '
        Me.TxtFPGAFilename14.Location = New System.Drawing.Point(333, 304)
        Me.TxtFPGAFilename14.Name = "TxtFPGAFilename14"
        Me.TxtFPGAFilename14.Size = New System.Drawing.Size(379, 20)
        Me.TxtFPGAFilename14.TabIndex = 55
        Me.TxtFPGAFilename14.Tag = "14"
        '
        'TxtImageName14
        '
        Me.TxtImageName14.Location = New System.Drawing.Point(152, 304)
        Me.TxtImageName14.MaxLength = 63
        Me.TxtImageName14.Name = "TxtImageName14"
        Me.TxtImageName14.Size = New System.Drawing.Size(175, 20)
        Me.TxtImageName14.TabIndex = 54
        Me.TxtImageName14.Tag = "14"
        Me.TT1.SetToolTip(Me.TxtImageName14, "Image #14 name")
        '
        'CKFPGASlot14
        '
        Me.CKFPGASlot14.AutoSize = True
        Me.CKFPGASlot14.Location = New System.Drawing.Point(11, 306)
        Me.CKFPGASlot14.Name = "CKFPGASlot14"
        Me.CKFPGASlot14.Size = New System.Drawing.Size(115, 17)
        Me.CKFPGASlot14.TabIndex = 53
        Me.CKFPGASlot14.Tag = "14"
        Me.CKFPGASlot14.Text = "Upload to Slot #14"
        Me.CKFPGASlot14.UseVisualStyleBackColor = True
        '
        'BtnSlot13
        '
        Me.BtnSlot13.Location = New System.Drawing.Point(718, 282)
        Me.BtnSlot13.Name = "BtnSlot13"
        Me.BtnSlot13.Size = New System.Drawing.Size(37, 20)
        Me.BtnSlot13.TabIndex = 52
        Me.BtnSlot13.Tag = "13"
        Me.BtnSlot13.Text = "..."
        Me.BtnSlot13.UseVisualStyleBackColor = True
        '
        'TxtFPGAFilename13
        '
        Me.TxtFPGAFilename13.Location = New System.Drawing.Point(333, 282)
        Me.TxtFPGAFilename13.Name = "TxtFPGAFilename13"
        Me.TxtFPGAFilename13.Size = New System.Drawing.Size(379, 20)
        Me.TxtFPGAFilename13.TabIndex = 51
        Me.TxtFPGAFilename13.Tag = "13"
        '
        'TxtImageName13
        '
        Me.TxtImageName13.Location = New System.Drawing.Point(152, 282)
        Me.TxtImageName13.MaxLength = 63
        Me.TxtImageName13.Name = "TxtImageName13"
        Me.TxtImageName13.Size = New System.Drawing.Size(175, 20)
        Me.TxtImageName13.TabIndex = 50
        Me.TxtImageName13.Tag = "13"
        Me.TT1.SetToolTip(Me.TxtImageName13, "Image #13 name")
        '
        'CKFPGASlot13
        '
        Me.CKFPGASlot13.AutoSize = True
        Me.CKFPGASlot13.Location = New System.Drawing.Point(11, 284)
        Me.CKFPGASlot13.Name = "CKFPGASlot13"
        Me.CKFPGASlot13.Size = New System.Drawing.Size(115, 17)
        Me.CKFPGASlot13.TabIndex = 49
        Me.CKFPGASlot13.Tag = "13"
        Me.CKFPGASlot13.Text = "Upload to Slot #13"
        Me.CKFPGASlot13.UseVisualStyleBackColor = True
        '
        'BtnSlot12
        '
        Me.BtnSlot12.Location = New System.Drawing.Point(718, 260)
        Me.BtnSlot12.Name = "BtnSlot12"
        Me.BtnSlot12.Size = New System.Drawing.Size(37, 20)
        Me.BtnSlot12.TabIndex = 48
        Me.BtnSlot12.Tag = "12"
        Me.BtnSlot12.Text = "..."
        Me.BtnSlot12.UseVisualStyleBackColor = True
        '
        'TxtFPGAFilename12
        '
        Me.TxtFPGAFilename12.Location = New System.Drawing.Point(333, 260)
        Me.TxtFPGAFilename12.Name = "TxtFPGAFilename12"
        Me.TxtFPGAFilename12.Size = New System.Drawing.Size(379, 20)
        Me.TxtFPGAFilename12.TabIndex = 47
        Me.TxtFPGAFilename12.Tag = "12"
        '
        'TxtImageName12
        '
        Me.TxtImageName12.Location = New System.Drawing.Point(152, 260)
        Me.TxtImageName12.MaxLength = 63
        Me.TxtImageName12.Name = "TxtImageName12"
        Me.TxtImageName12.Size = New System.Drawing.Size(175, 20)
        Me.TxtImageName12.TabIndex = 46
        Me.TxtImageName12.Tag = "12"
        Me.TT1.SetToolTip(Me.TxtImageName12, "Image #12 name")
        '
        'CKFPGASlot12
        '
        Me.CKFPGASlot12.AutoSize = True
        Me.CKFPGASlot12.Location = New System.Drawing.Point(11, 262)
        Me.CKFPGASlot12.Name = "CKFPGASlot12"
        Me.CKFPGASlot12.Size = New System.Drawing.Size(115, 17)
        Me.CKFPGASlot12.TabIndex = 45
        Me.CKFPGASlot12.Tag = "12"
        Me.CKFPGASlot12.Text = "Upload to Slot #12"
        Me.CKFPGASlot12.UseVisualStyleBackColor = True
        '
        'BtnSlot11
        '
        Me.BtnSlot11.Location = New System.Drawing.Point(718, 238)
        Me.BtnSlot11.Name = "BtnSlot11"
        Me.BtnSlot11.Size = New System.Drawing.Size(37, 20)
        Me.BtnSlot11.TabIndex = 44
        Me.BtnSlot11.Tag = "11"
        Me.BtnSlot11.Text = "..."
        Me.BtnSlot11.UseVisualStyleBackColor = True
        '
        'TxtFPGAFilename11
        '
        Me.TxtFPGAFilename11.Location = New System.Drawing.Point(333, 238)
        Me.TxtFPGAFilename11.Name = "TxtFPGAFilename11"
        Me.TxtFPGAFilename11.Size = New System.Drawing.Size(379, 20)
        Me.TxtFPGAFilename11.TabIndex = 43
        Me.TxtFPGAFilename11.Tag = "11"
        '
        'TxtImageName11
        '
        Me.TxtImageName11.Location = New System.Drawing.Point(152, 238)
        Me.TxtImageName11.MaxLength = 63
        Me.TxtImageName11.Name = "TxtImageName11"
        Me.TxtImageName11.Size = New System.Drawing.Size(175, 20)
        Me.TxtImageName11.TabIndex = 42
        Me.TxtImageName11.Tag = "11"
        Me.TT1.SetToolTip(Me.TxtImageName11, "Image #11 name")
        '
        'CKFPGASlot11
        '
        Me.CKFPGASlot11.AutoSize = True
        Me.CKFPGASlot11.Location = New System.Drawing.Point(11, 240)
        Me.CKFPGASlot11.Name = "CKFPGASlot11"
        Me.CKFPGASlot11.Size = New System.Drawing.Size(115, 17)
        Me.CKFPGASlot11.TabIndex = 41
        Me.CKFPGASlot11.Tag = "11"
        Me.CKFPGASlot11.Text = "Upload to Slot #11"
        Me.CKFPGASlot11.UseVisualStyleBackColor = True
        '
        'BtnSlot10
        '
        Me.BtnSlot10.Location = New System.Drawing.Point(718, 216)
        Me.BtnSlot10.Name = "BtnSlot10"
        Me.BtnSlot10.Size = New System.Drawing.Size(37, 20)
        Me.BtnSlot10.TabIndex = 40
        Me.BtnSlot10.Tag = "10"
        Me.BtnSlot10.Text = "..."
        Me.BtnSlot10.UseVisualStyleBackColor = True
        '
        'TxtFPGAFilename10
        '
        Me.TxtFPGAFilename10.Location = New System.Drawing.Point(333, 216)
        Me.TxtFPGAFilename10.Name = "TxtFPGAFilename10"
        Me.TxtFPGAFilename10.Size = New System.Drawing.Size(379, 20)
        Me.TxtFPGAFilename10.TabIndex = 39
        Me.TxtFPGAFilename10.Tag = "10"
        '
        'TxtImageName10
        '
        Me.TxtImageName10.Location = New System.Drawing.Point(152, 216)
        Me.TxtImageName10.MaxLength = 63
        Me.TxtImageName10.Name = "TxtImageName10"
        Me.TxtImageName10.Size = New System.Drawing.Size(175, 20)
        Me.TxtImageName10.TabIndex = 38
        Me.TxtImageName10.Tag = "10"
        Me.TT1.SetToolTip(Me.TxtImageName10, "Image #10 name")
        '
        'CKFPGASlot10
        '
        Me.CKFPGASlot10.AutoSize = True
        Me.CKFPGASlot10.Location = New System.Drawing.Point(11, 218)
        Me.CKFPGASlot10.Name = "CKFPGASlot10"
        Me.CKFPGASlot10.Size = New System.Drawing.Size(115, 17)
        Me.CKFPGASlot10.TabIndex = 37
        Me.CKFPGASlot10.Tag = "10"
        Me.CKFPGASlot10.Text = "Upload to Slot #10"
        Me.CKFPGASlot10.UseVisualStyleBackColor = True
        '
        'BtnSlot9
        '
        Me.BtnSlot9.Location = New System.Drawing.Point(718, 194)
        Me.BtnSlot9.Name = "BtnSlot9"
        Me.BtnSlot9.Size = New System.Drawing.Size(37, 20)
        Me.BtnSlot9.TabIndex = 36
        Me.BtnSlot9.Tag = "9"
        Me.BtnSlot9.Text = "..."
        Me.BtnSlot9.UseVisualStyleBackColor = True
        '
        'TxtFPGAFilename9
        '
        Me.TxtFPGAFilename9.Location = New System.Drawing.Point(333, 194)
        Me.TxtFPGAFilename9.Name = "TxtFPGAFilename9"
        Me.TxtFPGAFilename9.Size = New System.Drawing.Size(379, 20)
        Me.TxtFPGAFilename9.TabIndex = 35
        Me.TxtFPGAFilename9.Tag = "9"
        '
        'TxtImageName9
        '
        Me.TxtImageName9.Location = New System.Drawing.Point(152, 194)
        Me.TxtImageName9.MaxLength = 63
        Me.TxtImageName9.Name = "TxtImageName9"
        Me.TxtImageName9.Size = New System.Drawing.Size(175, 20)
        Me.TxtImageName9.TabIndex = 34
        Me.TxtImageName9.Tag = "9"
        Me.TT1.SetToolTip(Me.TxtImageName9, "Image #9 name")
        '
        'CKFPGASlot9
        '
        Me.CKFPGASlot9.AutoSize = True
        Me.CKFPGASlot9.Location = New System.Drawing.Point(11, 196)
        Me.CKFPGASlot9.Name = "CKFPGASlot9"
        Me.CKFPGASlot9.Size = New System.Drawing.Size(109, 17)
        Me.CKFPGASlot9.TabIndex = 33
        Me.CKFPGASlot9.Tag = "9"
        Me.CKFPGASlot9.Text = "Upload to Slot #9"
        Me.CKFPGASlot9.UseVisualStyleBackColor = True
        '
        'BtnSlot8
        '
        Me.BtnSlot8.Location = New System.Drawing.Point(718, 172)
        Me.BtnSlot8.Name = "BtnSlot8"
        Me.BtnSlot8.Size = New System.Drawing.Size(37, 20)
        Me.BtnSlot8.TabIndex = 32
        Me.BtnSlot8.Tag = "8"
        Me.BtnSlot8.Text = "..."
        Me.BtnSlot8.UseVisualStyleBackColor = True
        '
        'TxtFPGAFilename8
        '
        Me.TxtFPGAFilename8.Location = New System.Drawing.Point(333, 172)
        Me.TxtFPGAFilename8.Name = "TxtFPGAFilename8"
        Me.TxtFPGAFilename8.Size = New System.Drawing.Size(379, 20)
        Me.TxtFPGAFilename8.TabIndex = 31
        Me.TxtFPGAFilename8.Tag = "8"
        '
        'TxtImageName8
        '
        Me.TxtImageName8.Location = New System.Drawing.Point(152, 172)
        Me.TxtImageName8.MaxLength = 63
        Me.TxtImageName8.Name = "TxtImageName8"
        Me.TxtImageName8.Size = New System.Drawing.Size(175, 20)
        Me.TxtImageName8.TabIndex = 30
        Me.TxtImageName8.Tag = "8"
        Me.TT1.SetToolTip(Me.TxtImageName8, "Image #8 name")
        '
        'CKFPGASlot8
        '
        Me.CKFPGASlot8.AutoSize = True
        Me.CKFPGASlot8.Location = New System.Drawing.Point(11, 174)
        Me.CKFPGASlot8.Name = "CKFPGASlot8"
        Me.CKFPGASlot8.Size = New System.Drawing.Size(109, 17)
        Me.CKFPGASlot8.TabIndex = 29
        Me.CKFPGASlot8.Tag = "8"
        Me.CKFPGASlot8.Text = "Upload to Slot #8"
        Me.CKFPGASlot8.UseVisualStyleBackColor = True
        '
        'BtnSlot7
        '
        Me.BtnSlot7.Location = New System.Drawing.Point(718, 150)
        Me.BtnSlot7.Name = "BtnSlot7"
        Me.BtnSlot7.Size = New System.Drawing.Size(37, 20)
        Me.BtnSlot7.TabIndex = 28
        Me.BtnSlot7.Tag = "7"
        Me.BtnSlot7.Text = "..."
        Me.BtnSlot7.UseVisualStyleBackColor = True
        '
        'TxtFPGAFilename7
        '
        Me.TxtFPGAFilename7.Location = New System.Drawing.Point(333, 150)
        Me.TxtFPGAFilename7.Name = "TxtFPGAFilename7"
        Me.TxtFPGAFilename7.Size = New System.Drawing.Size(379, 20)
        Me.TxtFPGAFilename7.TabIndex = 27
        Me.TxtFPGAFilename7.Tag = "7"
        '
        'TxtImageName7
        '
        Me.TxtImageName7.Location = New System.Drawing.Point(152, 150)
        Me.TxtImageName7.MaxLength = 63
        Me.TxtImageName7.Name = "TxtImageName7"
        Me.TxtImageName7.Size = New System.Drawing.Size(175, 20)
        Me.TxtImageName7.TabIndex = 26
        Me.TxtImageName7.Tag = "7"
        Me.TT1.SetToolTip(Me.TxtImageName7, "Image #7 name")
        '
        'CKFPGASlot7
        '
        Me.CKFPGASlot7.AutoSize = True
        Me.CKFPGASlot7.Location = New System.Drawing.Point(11, 152)
        Me.CKFPGASlot7.Name = "CKFPGASlot7"
        Me.CKFPGASlot7.Size = New System.Drawing.Size(109, 17)
        Me.CKFPGASlot7.TabIndex = 25
        Me.CKFPGASlot7.Tag = "7"
        Me.CKFPGASlot7.Text = "Upload to Slot #7"
        Me.CKFPGASlot7.UseVisualStyleBackColor = True
        '
        'BtnSlot6
        '
        Me.BtnSlot6.Location = New System.Drawing.Point(718, 128)
        Me.BtnSlot6.Name = "BtnSlot6"
        Me.BtnSlot6.Size = New System.Drawing.Size(37, 20)
        Me.BtnSlot6.TabIndex = 24
        Me.BtnSlot6.Tag = "6"
        Me.BtnSlot6.Text = "..."
        Me.BtnSlot6.UseVisualStyleBackColor = True
        '
        'TxtFPGAFilename6
        '
        Me.TxtFPGAFilename6.Location = New System.Drawing.Point(333, 128)
        Me.TxtFPGAFilename6.Name = "TxtFPGAFilename6"
        Me.TxtFPGAFilename6.Size = New System.Drawing.Size(379, 20)
        Me.TxtFPGAFilename6.TabIndex = 23
        Me.TxtFPGAFilename6.Tag = "6"
        '
        'TxtImageName6
        '
        Me.TxtImageName6.Location = New System.Drawing.Point(152, 128)
        Me.TxtImageName6.MaxLength = 63
        Me.TxtImageName6.Name = "TxtImageName6"
        Me.TxtImageName6.Size = New System.Drawing.Size(175, 20)
        Me.TxtImageName6.TabIndex = 22
        Me.TxtImageName6.Tag = "6"
        Me.TT1.SetToolTip(Me.TxtImageName6, "Image #6 name")
        '
        'CKFPGASlot6
        '
        Me.CKFPGASlot6.AutoSize = True
        Me.CKFPGASlot6.Location = New System.Drawing.Point(11, 130)
        Me.CKFPGASlot6.Name = "CKFPGASlot6"
        Me.CKFPGASlot6.Size = New System.Drawing.Size(109, 17)
        Me.CKFPGASlot6.TabIndex = 21
        Me.CKFPGASlot6.Tag = "6"
        Me.CKFPGASlot6.Text = "Upload to Slot #6"
        Me.CKFPGASlot6.UseVisualStyleBackColor = True
        '
        'BtnSlot5
        '
        Me.BtnSlot5.Location = New System.Drawing.Point(718, 106)
        Me.BtnSlot5.Name = "BtnSlot5"
        Me.BtnSlot5.Size = New System.Drawing.Size(37, 20)
        Me.BtnSlot5.TabIndex = 20
        Me.BtnSlot5.Tag = "5"
        Me.BtnSlot5.Text = "..."
        Me.BtnSlot5.UseVisualStyleBackColor = True
        '
        'TxtFPGAFilename5
        '
        Me.TxtFPGAFilename5.Location = New System.Drawing.Point(333, 106)
        Me.TxtFPGAFilename5.Name = "TxtFPGAFilename5"
        Me.TxtFPGAFilename5.Size = New System.Drawing.Size(379, 20)
        Me.TxtFPGAFilename5.TabIndex = 19
        Me.TxtFPGAFilename5.Tag = "5"
        '
        'TxtImageName5
        '
        Me.TxtImageName5.Location = New System.Drawing.Point(152, 106)
        Me.TxtImageName5.MaxLength = 63
        Me.TxtImageName5.Name = "TxtImageName5"
        Me.TxtImageName5.Size = New System.Drawing.Size(175, 20)
        Me.TxtImageName5.TabIndex = 18
        Me.TxtImageName5.Tag = "5"
        Me.TT1.SetToolTip(Me.TxtImageName5, "Image #5 name")
        '
        'CKFPGASlot5
        '
        Me.CKFPGASlot5.AutoSize = True
        Me.CKFPGASlot5.Location = New System.Drawing.Point(11, 108)
        Me.CKFPGASlot5.Name = "CKFPGASlot5"
        Me.CKFPGASlot5.Size = New System.Drawing.Size(109, 17)
        Me.CKFPGASlot5.TabIndex = 17
        Me.CKFPGASlot5.Tag = "5"
        Me.CKFPGASlot5.Text = "Upload to Slot #5"
        Me.CKFPGASlot5.UseVisualStyleBackColor = True
        '
        'BtnSlot4
        '
        Me.BtnSlot4.Location = New System.Drawing.Point(718, 84)
        Me.BtnSlot4.Name = "BtnSlot4"
        Me.BtnSlot4.Size = New System.Drawing.Size(37, 20)
        Me.BtnSlot4.TabIndex = 16
        Me.BtnSlot4.Tag = "4"
        Me.BtnSlot4.Text = "..."
        Me.BtnSlot4.UseVisualStyleBackColor = True
        '
        'TxtFPGAFilename4
        '
        Me.TxtFPGAFilename4.Location = New System.Drawing.Point(333, 84)
        Me.TxtFPGAFilename4.Name = "TxtFPGAFilename4"
        Me.TxtFPGAFilename4.Size = New System.Drawing.Size(379, 20)
        Me.TxtFPGAFilename4.TabIndex = 15
        Me.TxtFPGAFilename4.Tag = "4"
        '
        'TxtImageName4
        '
        Me.TxtImageName4.Location = New System.Drawing.Point(152, 84)
        Me.TxtImageName4.MaxLength = 63
        Me.TxtImageName4.Name = "TxtImageName4"
        Me.TxtImageName4.Size = New System.Drawing.Size(175, 20)
        Me.TxtImageName4.TabIndex = 14
        Me.TxtImageName4.Tag = "4"
        Me.TT1.SetToolTip(Me.TxtImageName4, "Image #4 name")
        '
        'CKFPGASlot4
        '
        Me.CKFPGASlot4.AutoSize = True
        Me.CKFPGASlot4.Location = New System.Drawing.Point(11, 86)
        Me.CKFPGASlot4.Name = "CKFPGASlot4"
        Me.CKFPGASlot4.Size = New System.Drawing.Size(109, 17)
        Me.CKFPGASlot4.TabIndex = 13
        Me.CKFPGASlot4.Tag = "4"
        Me.CKFPGASlot4.Text = "Upload to Slot #4"
        Me.CKFPGASlot4.UseVisualStyleBackColor = True
        '
        'BtnSlot3
        '
        Me.BtnSlot3.Location = New System.Drawing.Point(718, 62)
        Me.BtnSlot3.Name = "BtnSlot3"
        Me.BtnSlot3.Size = New System.Drawing.Size(37, 20)
        Me.BtnSlot3.TabIndex = 12
        Me.BtnSlot3.Tag = "3"
        Me.BtnSlot3.Text = "..."
        Me.BtnSlot3.UseVisualStyleBackColor = True
        '
        'TxtFPGAFilename3
        '
        Me.TxtFPGAFilename3.Location = New System.Drawing.Point(333, 62)
        Me.TxtFPGAFilename3.Name = "TxtFPGAFilename3"
        Me.TxtFPGAFilename3.Size = New System.Drawing.Size(379, 20)
        Me.TxtFPGAFilename3.TabIndex = 11
        Me.TxtFPGAFilename3.Tag = "3"
        '
        'TxtImageName3
        '
        Me.TxtImageName3.Location = New System.Drawing.Point(152, 62)
        Me.TxtImageName3.MaxLength = 63
        Me.TxtImageName3.Name = "TxtImageName3"
        Me.TxtImageName3.Size = New System.Drawing.Size(175, 20)
        Me.TxtImageName3.TabIndex = 10
        Me.TxtImageName3.Tag = "3"
        Me.TT1.SetToolTip(Me.TxtImageName3, "Image #3 name")
        '
        'CKFPGASlot3
        '
        Me.CKFPGASlot3.AutoSize = True
        Me.CKFPGASlot3.Location = New System.Drawing.Point(11, 64)
        Me.CKFPGASlot3.Name = "CKFPGASlot3"
        Me.CKFPGASlot3.Size = New System.Drawing.Size(109, 17)
        Me.CKFPGASlot3.TabIndex = 9
        Me.CKFPGASlot3.Tag = "3"
        Me.CKFPGASlot3.Text = "Upload to Slot #3"
        Me.CKFPGASlot3.UseVisualStyleBackColor = True
        '
        'BtnSlot2
        '
        Me.BtnSlot2.Location = New System.Drawing.Point(718, 40)
        Me.BtnSlot2.Name = "BtnSlot2"
        Me.BtnSlot2.Size = New System.Drawing.Size(37, 20)
        Me.BtnSlot2.TabIndex = 8
        Me.BtnSlot2.Tag = "2"
        Me.BtnSlot2.Text = "..."
        Me.BtnSlot2.UseVisualStyleBackColor = True
        '
        'TxtFPGAFilename2
        '
        Me.TxtFPGAFilename2.Location = New System.Drawing.Point(333, 40)
        Me.TxtFPGAFilename2.Name = "TxtFPGAFilename2"
        Me.TxtFPGAFilename2.Size = New System.Drawing.Size(379, 20)
        Me.TxtFPGAFilename2.TabIndex = 7
        Me.TxtFPGAFilename2.Tag = "2"
        '
        'TxtImageName2
        '
        Me.TxtImageName2.Location = New System.Drawing.Point(152, 40)
        Me.TxtImageName2.MaxLength = 63
        Me.TxtImageName2.Name = "TxtImageName2"
        Me.TxtImageName2.Size = New System.Drawing.Size(175, 20)
        Me.TxtImageName2.TabIndex = 6
        Me.TxtImageName2.Tag = "2"
        Me.TT1.SetToolTip(Me.TxtImageName2, "Image #2 name")
        '
        'CKFPGASlot2
        '
        Me.CKFPGASlot2.AutoSize = True
        Me.CKFPGASlot2.Location = New System.Drawing.Point(11, 42)
        Me.CKFPGASlot2.Name = "CKFPGASlot2"
        Me.CKFPGASlot2.Size = New System.Drawing.Size(109, 17)
        Me.CKFPGASlot2.TabIndex = 5
        Me.CKFPGASlot2.Tag = "2"
        Me.CKFPGASlot2.Text = "Upload to Slot #2"
        Me.CKFPGASlot2.UseVisualStyleBackColor = True
        '
        'BtnSlot1
        '
        Me.BtnSlot1.Location = New System.Drawing.Point(718, 18)
        Me.BtnSlot1.Name = "BtnSlot1"
        Me.BtnSlot1.Size = New System.Drawing.Size(37, 20)
        Me.BtnSlot1.TabIndex = 4
        Me.BtnSlot1.Tag = "1"
        Me.BtnSlot1.Text = "..."
        Me.BtnSlot1.UseVisualStyleBackColor = True
        '
        'TxtFPGAFilename1
        '
        Me.TxtFPGAFilename1.Location = New System.Drawing.Point(333, 18)
        Me.TxtFPGAFilename1.Name = "TxtFPGAFilename1"
        Me.TxtFPGAFilename1.Size = New System.Drawing.Size(379, 20)
        Me.TxtFPGAFilename1.TabIndex = 3
        Me.TxtFPGAFilename1.Tag = "1"
        '
        'TxtImageName1
        '
        Me.TxtImageName1.Location = New System.Drawing.Point(152, 18)
        Me.TxtImageName1.MaxLength = 63
        Me.TxtImageName1.Name = "TxtImageName1"
        Me.TxtImageName1.Size = New System.Drawing.Size(175, 20)
        Me.TxtImageName1.TabIndex = 2
        Me.TxtImageName1.Tag = "1"
        Me.TT1.SetToolTip(Me.TxtImageName1, "Image #1 name")
        '
        'CKFPGASlot1
        '
        Me.CKFPGASlot1.AutoSize = True
        Me.CKFPGASlot1.Location = New System.Drawing.Point(11, 20)
        Me.CKFPGASlot1.Name = "CKFPGASlot1"
        Me.CKFPGASlot1.Size = New System.Drawing.Size(109, 17)
        Me.CKFPGASlot1.TabIndex = 1
        Me.CKFPGASlot1.Tag = "1"
        Me.CKFPGASlot1.Text = "Upload to Slot #1"
        Me.CKFPGASlot1.UseVisualStyleBackColor = True
        '
        'CKStopInBootloader
        '
        Me.CKStopInBootloader.AutoSize = True
        Me.CKStopInBootloader.Location = New System.Drawing.Point(11, 350)
        Me.CKStopInBootloader.Name = "CKStopInBootloader"
        Me.CKStopInBootloader.Size = New System.Drawing.Size(152, 17)
        Me.CKStopInBootloader.TabIndex = 0
        Me.CKStopInBootloader.Text = "Stop in bootloader console"
        Me.CKStopInBootloader.UseVisualStyleBackColor = True
        '
        'BtnNext
        '
        Me.BtnNext.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnNext.Location = New System.Drawing.Point(100, 13)
        Me.BtnNext.Name = "BtnNext"
        Me.BtnNext.Size = New System.Drawing.Size(87, 29)
        Me.BtnNext.TabIndex = 1
        Me.BtnNext.Text = "Next >"
        Me.BtnNext.UseVisualStyleBackColor = True
        '
        'BtnCancel
        '
        Me.BtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtnCancel.Location = New System.Drawing.Point(5, 13)
        Me.BtnCancel.Name = "BtnCancel"
        Me.BtnCancel.Size = New System.Drawing.Size(87, 29)
        Me.BtnCancel.TabIndex = 2
        Me.BtnCancel.Text = "Cancel"
        Me.BtnCancel.UseVisualStyleBackColor = True
        '
        'GB2
        '
        Me.GB2.Controls.Add(Me.LblPositionForXModem)
        Me.GB2.Controls.Add(Me.LblImageIndex)
        Me.GB2.Controls.Add(Me.BtnSendSoftReset)
        Me.GB2.Controls.Add(Me.PBUploading)
        Me.GB2.Controls.Add(Me.PBEraseDone)
        Me.GB2.Controls.Add(Me.PBPrompt)
        Me.GB2.Controls.Add(Me.PBSignature)
        Me.GB2.Controls.Add(Me.LblUploading)
        Me.GB2.Controls.Add(Me.LblDescUploading)
        Me.GB2.Controls.Add(Me.LblEraseDone)
        Me.GB2.Controls.Add(Me.LblDescErasing)
        Me.GB2.Controls.Add(Me.LblPrompt)
        Me.GB2.Controls.Add(Me.LblDescWaitingPrompt)
        Me.GB2.Controls.Add(Me.LblSignature)
        Me.GB2.Controls.Add(Me.Label2)
        Me.GB2.Controls.Add(Me.Label1)
        Me.GB2.Location = New System.Drawing.Point(4, 133)
        Me.GB2.Name = "GB2"
        Me.GB2.Size = New System.Drawing.Size(764, 147)
        Me.GB2.TabIndex = 3
        Me.GB2.TabStop = False
        Me.GB2.Text = "Entering bootloader..."
        '
        'LblImageIndex
        '
        Me.LblImageIndex.Font = New System.Drawing.Font("Microsoft Sans Serif", 27.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblImageIndex.Location = New System.Drawing.Point(456, 39)
        Me.LblImageIndex.Name = "LblImageIndex"
        Me.LblImageIndex.Size = New System.Drawing.Size(299, 42)
        Me.LblImageIndex.TabIndex = 16
        Me.LblImageIndex.Text = "-"
        Me.LblImageIndex.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LblImageIndex.Visible = False
        '
        'BtnSendSoftReset
        '
        Me.BtnSendSoftReset.Location = New System.Drawing.Point(242, 36)
        Me.BtnSendSoftReset.Name = "BtnSendSoftReset"
        Me.BtnSendSoftReset.Size = New System.Drawing.Size(111, 23)
        Me.BtnSendSoftReset.TabIndex = 15
        Me.BtnSendSoftReset.Text = "Send soft reset"
        Me.BtnSendSoftReset.UseVisualStyleBackColor = True
        '
        'PBUploading
        '
        Me.PBUploading.Image = CType(resources.GetObject("PBUploading.Image"), System.Drawing.Image)
        Me.PBUploading.Location = New System.Drawing.Point(24, 99)
        Me.PBUploading.Name = "PBUploading"
        Me.PBUploading.Size = New System.Drawing.Size(16, 16)
        Me.PBUploading.TabIndex = 14
        Me.PBUploading.TabStop = False
        '
        'PBEraseDone
        '
        Me.PBEraseDone.Image = CType(resources.GetObject("PBEraseDone.Image"), System.Drawing.Image)
        Me.PBEraseDone.Location = New System.Drawing.Point(24, 79)
        Me.PBEraseDone.Name = "PBEraseDone"
        Me.PBEraseDone.Size = New System.Drawing.Size(16, 16)
        Me.PBEraseDone.TabIndex = 13
        Me.PBEraseDone.TabStop = False
        '
        'PBPrompt
        '
        Me.PBPrompt.Image = CType(resources.GetObject("PBPrompt.Image"), System.Drawing.Image)
        Me.PBPrompt.Location = New System.Drawing.Point(24, 59)
        Me.PBPrompt.Name = "PBPrompt"
        Me.PBPrompt.Size = New System.Drawing.Size(16, 16)
        Me.PBPrompt.TabIndex = 12
        Me.PBPrompt.TabStop = False
        '
        'PBSignature
        '
        Me.PBSignature.Image = CType(resources.GetObject("PBSignature.Image"), System.Drawing.Image)
        Me.PBSignature.Location = New System.Drawing.Point(24, 39)
        Me.PBSignature.Name = "PBSignature"
        Me.PBSignature.Size = New System.Drawing.Size(16, 16)
        Me.PBSignature.TabIndex = 11
        Me.PBSignature.TabStop = False
        '
        'LblUploading
        '
        Me.LblUploading.AutoSize = True
        Me.LblUploading.Location = New System.Drawing.Point(8, 101)
        Me.LblUploading.Name = "LblUploading"
        Me.LblUploading.Size = New System.Drawing.Size(10, 13)
        Me.LblUploading.TabIndex = 10
        Me.LblUploading.Text = "-"
        '
        'LblDescUploading
        '
        Me.LblDescUploading.AutoSize = True
        Me.LblDescUploading.Location = New System.Drawing.Point(46, 101)
        Me.LblDescUploading.Name = "LblDescUploading"
        Me.LblDescUploading.Size = New System.Drawing.Size(132, 13)
        Me.LblDescUploading.TabIndex = 9
        Me.LblDescUploading.Text = "Uploading new bitstream..."
        '
        'LblEraseDone
        '
        Me.LblEraseDone.AutoSize = True
        Me.LblEraseDone.Location = New System.Drawing.Point(8, 81)
        Me.LblEraseDone.Name = "LblEraseDone"
        Me.LblEraseDone.Size = New System.Drawing.Size(10, 13)
        Me.LblEraseDone.TabIndex = 8
        Me.LblEraseDone.Text = "-"
        '
        'LblDescErasing
        '
        Me.LblDescErasing.AutoSize = True
        Me.LblDescErasing.Location = New System.Drawing.Point(46, 81)
        Me.LblDescErasing.Name = "LblDescErasing"
        Me.LblDescErasing.Size = New System.Drawing.Size(113, 13)
        Me.LblDescErasing.TabIndex = 7
        Me.LblDescErasing.Text = "Erasing old bitstream..."
        '
        'LblPrompt
        '
        Me.LblPrompt.AutoSize = True
        Me.LblPrompt.Location = New System.Drawing.Point(8, 61)
        Me.LblPrompt.Name = "LblPrompt"
        Me.LblPrompt.Size = New System.Drawing.Size(10, 13)
        Me.LblPrompt.TabIndex = 4
        Me.LblPrompt.Text = "-"
        '
        'LblDescWaitingPrompt
        '
        Me.LblDescWaitingPrompt.AutoSize = True
        Me.LblDescWaitingPrompt.Location = New System.Drawing.Point(46, 61)
        Me.LblDescWaitingPrompt.Name = "LblDescWaitingPrompt"
        Me.LblDescWaitingPrompt.Size = New System.Drawing.Size(102, 13)
        Me.LblDescWaitingPrompt.TabIndex = 3
        Me.LblDescWaitingPrompt.Text = "Waiting for prompt..."
        '
        'LblSignature
        '
        Me.LblSignature.AutoSize = True
        Me.LblSignature.Location = New System.Drawing.Point(8, 41)
        Me.LblSignature.Name = "LblSignature"
        Me.LblSignature.Size = New System.Drawing.Size(10, 13)
        Me.LblSignature.TabIndex = 2
        Me.LblSignature.Text = "-"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(46, 41)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(166, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Waiting for bootloader signature..."
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(8, 21)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(218, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Press the Reset button on the FPGA board..."
        '
        'TLP
        '
        Me.TLP.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TLP.ColumnCount = 2
        Me.TLP.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TLP.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TLP.Controls.Add(Me.BtnCancel, 0, 0)
        Me.TLP.Controls.Add(Me.BtnNext, 1, 0)
        Me.TLP.Location = New System.Drawing.Point(576, 406)
        Me.TLP.Name = "TLP"
        Me.TLP.RowCount = 1
        Me.TLP.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TLP.Size = New System.Drawing.Size(190, 45)
        Me.TLP.TabIndex = 4
        '
        'GB4
        '
        Me.GB4.Controls.Add(Me.LblDone)
        Me.GB4.Controls.Add(Me.PBDone)
        Me.GB4.Controls.Add(Me.PBFailed)
        Me.GB4.Controls.Add(Me.LblFailed)
        Me.GB4.Location = New System.Drawing.Point(4, 262)
        Me.GB4.Name = "GB4"
        Me.GB4.Size = New System.Drawing.Size(764, 123)
        Me.GB4.TabIndex = 5
        Me.GB4.TabStop = False
        Me.GB4.Text = "Operation completed!"
        '
        'LblDone
        '
        Me.LblDone.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblDone.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(148, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LblDone.Location = New System.Drawing.Point(81, 29)
        Me.LblDone.Name = "LblDone"
        Me.LblDone.Size = New System.Drawing.Size(255, 64)
        Me.LblDone.TabIndex = 5
        Me.LblDone.Text = "Done!"
        Me.LblDone.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PBDone
        '
        Me.PBDone.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.PBDone.Image = CType(resources.GetObject("PBDone.Image"), System.Drawing.Image)
        Me.PBDone.Location = New System.Drawing.Point(11, 29)
        Me.PBDone.Name = "PBDone"
        Me.PBDone.Size = New System.Drawing.Size(64, 64)
        Me.PBDone.TabIndex = 4
        Me.PBDone.TabStop = False
        '
        'PBFailed
        '
        Me.PBFailed.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.PBFailed.Image = CType(resources.GetObject("PBFailed.Image"), System.Drawing.Image)
        Me.PBFailed.Location = New System.Drawing.Point(364, 29)
        Me.PBFailed.Name = "PBFailed"
        Me.PBFailed.Size = New System.Drawing.Size(64, 64)
        Me.PBFailed.TabIndex = 3
        Me.PBFailed.TabStop = False
        '
        'LblFailed
        '
        Me.LblFailed.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblFailed.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.LblFailed.Location = New System.Drawing.Point(434, 29)
        Me.LblFailed.Name = "LblFailed"
        Me.LblFailed.Size = New System.Drawing.Size(304, 64)
        Me.LblFailed.TabIndex = 2
        Me.LblFailed.Text = "File transfer cancelled!"
        Me.LblFailed.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TmrSoftReset
        '
        Me.TmrSoftReset.Interval = 1500
        '
        'LblPositionForXModem
        '
        Me.LblPositionForXModem.AutoSize = True
        Me.LblPositionForXModem.Location = New System.Drawing.Point(375, 129)
        Me.LblPositionForXModem.Name = "LblPositionForXModem"
        Me.LblPositionForXModem.Size = New System.Drawing.Size(14, 13)
        Me.LblPositionForXModem.TabIndex = 17
        Me.LblPositionForXModem.Text = "X"
        Me.LblPositionForXModem.Visible = False
        '
        'BootLoaderWizard
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.BtnCancel
        Me.ClientSize = New System.Drawing.Size(774, 456)
        Me.Controls.Add(Me.GB2)
        Me.Controls.Add(Me.GB4)
        Me.Controls.Add(Me.TLP)
        Me.Controls.Add(Me.GB1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "BootLoaderWizard"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Boot Loader Wizard"
        Me.GB1.ResumeLayout(False)
        Me.GB1.PerformLayout()
        Me.GB2.ResumeLayout(False)
        Me.GB2.PerformLayout()
        CType(Me.PBUploading, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PBEraseDone, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PBPrompt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PBSignature, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TLP.ResumeLayout(False)
        Me.GB4.ResumeLayout(False)
        CType(Me.PBDone, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PBFailed, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GB1 As System.Windows.Forms.GroupBox
    Friend WithEvents BtnNext As System.Windows.Forms.Button
    Friend WithEvents BtnCancel As System.Windows.Forms.Button
    Friend WithEvents GB2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TLP As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents LblSignature As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents LblPrompt As System.Windows.Forms.Label
    Friend WithEvents LblDescWaitingPrompt As System.Windows.Forms.Label
    Friend WithEvents GB4 As System.Windows.Forms.GroupBox
    Friend WithEvents TmrUpload As System.Windows.Forms.Timer
    Friend WithEvents LblFailed As System.Windows.Forms.Label
    Friend WithEvents LblUploading As System.Windows.Forms.Label
    Friend WithEvents LblDescUploading As System.Windows.Forms.Label
    Friend WithEvents LblEraseDone As System.Windows.Forms.Label
    Friend WithEvents LblDescErasing As System.Windows.Forms.Label
    Friend WithEvents PBSignature As System.Windows.Forms.PictureBox
    Friend WithEvents PBPrompt As System.Windows.Forms.PictureBox
    Friend WithEvents PBUploading As System.Windows.Forms.PictureBox
    Friend WithEvents PBEraseDone As System.Windows.Forms.PictureBox
    Friend WithEvents PBFailed As System.Windows.Forms.PictureBox
    Friend WithEvents PBDone As System.Windows.Forms.PictureBox
    Friend WithEvents LblDone As System.Windows.Forms.Label
    Friend WithEvents BtnSendSoftReset As System.Windows.Forms.Button
    Friend WithEvents TmrSoftReset As System.Windows.Forms.Timer
    Friend WithEvents CKStopInBootloader As System.Windows.Forms.CheckBox
    Friend WithEvents BtnSlot1 As System.Windows.Forms.Button
    Friend WithEvents TxtFPGAFilename1 As System.Windows.Forms.TextBox
    Friend WithEvents TxtImageName1 As System.Windows.Forms.TextBox
    Friend WithEvents CKFPGASlot1 As System.Windows.Forms.CheckBox
    Friend WithEvents BtnSlot2 As System.Windows.Forms.Button
    Friend WithEvents TxtFPGAFilename2 As System.Windows.Forms.TextBox
    Friend WithEvents TxtImageName2 As System.Windows.Forms.TextBox
    Friend WithEvents CKFPGASlot2 As System.Windows.Forms.CheckBox
    Friend WithEvents BtnSlot15 As System.Windows.Forms.Button
    Friend WithEvents TxtFPGAFilename15 As System.Windows.Forms.TextBox
    Friend WithEvents TxtImageName15 As System.Windows.Forms.TextBox
    Friend WithEvents CKFPGASlot15 As System.Windows.Forms.CheckBox
    Friend WithEvents BtnSlot14 As System.Windows.Forms.Button
    Friend WithEvents TxtFPGAFilename14 As System.Windows.Forms.TextBox
    Friend WithEvents TxtImageName14 As System.Windows.Forms.TextBox
    Friend WithEvents CKFPGASlot14 As System.Windows.Forms.CheckBox
    Friend WithEvents BtnSlot13 As System.Windows.Forms.Button
    Friend WithEvents TxtFPGAFilename13 As System.Windows.Forms.TextBox
    Friend WithEvents TxtImageName13 As System.Windows.Forms.TextBox
    Friend WithEvents CKFPGASlot13 As System.Windows.Forms.CheckBox
    Friend WithEvents BtnSlot12 As System.Windows.Forms.Button
    Friend WithEvents TxtFPGAFilename12 As System.Windows.Forms.TextBox
    Friend WithEvents TxtImageName12 As System.Windows.Forms.TextBox
    Friend WithEvents CKFPGASlot12 As System.Windows.Forms.CheckBox
    Friend WithEvents BtnSlot11 As System.Windows.Forms.Button
    Friend WithEvents TxtFPGAFilename11 As System.Windows.Forms.TextBox
    Friend WithEvents TxtImageName11 As System.Windows.Forms.TextBox
    Friend WithEvents CKFPGASlot11 As System.Windows.Forms.CheckBox
    Friend WithEvents BtnSlot10 As System.Windows.Forms.Button
    Friend WithEvents TxtFPGAFilename10 As System.Windows.Forms.TextBox
    Friend WithEvents TxtImageName10 As System.Windows.Forms.TextBox
    Friend WithEvents CKFPGASlot10 As System.Windows.Forms.CheckBox
    Friend WithEvents BtnSlot9 As System.Windows.Forms.Button
    Friend WithEvents TxtFPGAFilename9 As System.Windows.Forms.TextBox
    Friend WithEvents TxtImageName9 As System.Windows.Forms.TextBox
    Friend WithEvents CKFPGASlot9 As System.Windows.Forms.CheckBox
    Friend WithEvents BtnSlot8 As System.Windows.Forms.Button
    Friend WithEvents TxtFPGAFilename8 As System.Windows.Forms.TextBox
    Friend WithEvents TxtImageName8 As System.Windows.Forms.TextBox
    Friend WithEvents CKFPGASlot8 As System.Windows.Forms.CheckBox
    Friend WithEvents BtnSlot7 As System.Windows.Forms.Button
    Friend WithEvents TxtFPGAFilename7 As System.Windows.Forms.TextBox
    Friend WithEvents TxtImageName7 As System.Windows.Forms.TextBox
    Friend WithEvents CKFPGASlot7 As System.Windows.Forms.CheckBox
    Friend WithEvents BtnSlot6 As System.Windows.Forms.Button
    Friend WithEvents TxtFPGAFilename6 As System.Windows.Forms.TextBox
    Friend WithEvents TxtImageName6 As System.Windows.Forms.TextBox
    Friend WithEvents CKFPGASlot6 As System.Windows.Forms.CheckBox
    Friend WithEvents BtnSlot5 As System.Windows.Forms.Button
    Friend WithEvents TxtFPGAFilename5 As System.Windows.Forms.TextBox
    Friend WithEvents TxtImageName5 As System.Windows.Forms.TextBox
    Friend WithEvents CKFPGASlot5 As System.Windows.Forms.CheckBox
    Friend WithEvents BtnSlot4 As System.Windows.Forms.Button
    Friend WithEvents TxtFPGAFilename4 As System.Windows.Forms.TextBox
    Friend WithEvents TxtImageName4 As System.Windows.Forms.TextBox
    Friend WithEvents CKFPGASlot4 As System.Windows.Forms.CheckBox
    Friend WithEvents BtnSlot3 As System.Windows.Forms.Button
    Friend WithEvents TxtFPGAFilename3 As System.Windows.Forms.TextBox
    Friend WithEvents TxtImageName3 As System.Windows.Forms.TextBox
    Friend WithEvents CKFPGASlot3 As System.Windows.Forms.CheckBox
    Friend WithEvents TT1 As System.Windows.Forms.ToolTip
    Friend WithEvents LblImageIndex As System.Windows.Forms.Label
    Friend WithEvents LblPositionForXModem As System.Windows.Forms.Label

End Class
