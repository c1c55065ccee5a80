<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Terminal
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Terminal))
        Me.MS = New System.Windows.Forms.MenuStrip()
        Me.EditToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MICopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.MIPaste = New System.Windows.Forms.ToolStripMenuItem()
        Me.ViewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MIClearScreen = New System.Windows.Forms.ToolStripMenuItem()
        Me.MIHexDump = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.MIDecreaseFontSize = New System.Windows.Forms.ToolStripMenuItem()
        Me.MIIncreaseFontSize = New System.Windows.Forms.ToolStripMenuItem()
        Me.MIXModem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MIXModem1K = New System.Windows.Forms.ToolStripMenuItem()
        Me.MIXModemCRC = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.MIUploadFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.MIDownloadFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.MIFPGABootloader = New System.Windows.Forms.ToolStripMenuItem()
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LblFontSize = New System.Windows.Forms.Label()
        Me.TmrFontLabel = New System.Windows.Forms.Timer(Me.components)
        Me.LblTopLeft = New System.Windows.Forms.Label()
        Me.SS = New System.Windows.Forms.StatusStrip()
        Me.TSDDBComPorts = New System.Windows.Forms.ToolStripDropDownButton()
        Me.TSDDBPBaudRates = New System.Windows.Forms.ToolStripDropDownButton()
        Me.TSSLTx = New System.Windows.Forms.ToolStripStatusLabel()
        Me.TSSLRx = New System.Windows.Forms.ToolStripStatusLabel()
        Me.TSDDBDebug = New System.Windows.Forms.ToolStripSplitButton()
        Me.TSDDBReset = New System.Windows.Forms.ToolStripSplitButton()
        Me.TimerTx = New System.Windows.Forms.Timer(Me.components)
        Me.TimerRx = New System.Windows.Forms.Timer(Me.components)
        Me.SP = New System.IO.Ports.SerialPort(Me.components)
        Me.TmrSplash = New System.Windows.Forms.Timer(Me.components)
        Me.TmrMonoRx = New System.Windows.Forms.Timer(Me.components)
        Me.AT = New Quabetra.AnsiTerminal()
        Me.MS.SuspendLayout()
        Me.SS.SuspendLayout()
        Me.SuspendLayout()
        '
        'MS
        '
        Me.MS.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EditToolStripMenuItem, Me.ViewToolStripMenuItem, Me.MIXModem, Me.MIFPGABootloader, Me.AboutToolStripMenuItem})
        Me.MS.Location = New System.Drawing.Point(0, 0)
        Me.MS.Name = "MS"
        Me.MS.Size = New System.Drawing.Size(953, 24)
        Me.MS.TabIndex = 2
        Me.MS.Text = "MenuStrip1"
        '
        'EditToolStripMenuItem
        '
        Me.EditToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MICopy, Me.MIPaste})
        Me.EditToolStripMenuItem.Name = "EditToolStripMenuItem"
        Me.EditToolStripMenuItem.Size = New System.Drawing.Size(39, 20)
        Me.EditToolStripMenuItem.Text = "Edit"
        '
        'MICopy
        '
        Me.MICopy.Enabled = False
        Me.MICopy.Name = "MICopy"
        Me.MICopy.Size = New System.Drawing.Size(102, 22)
        Me.MICopy.Text = "Copy"
        '
        'MIPaste
        '
        Me.MIPaste.Name = "MIPaste"
        Me.MIPaste.Size = New System.Drawing.Size(102, 22)
        Me.MIPaste.Text = "Paste"
        '
        'ViewToolStripMenuItem
        '
        Me.ViewToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MIClearScreen, Me.MIHexDump, Me.ToolStripSeparator1, Me.MIDecreaseFontSize, Me.MIIncreaseFontSize})
        Me.ViewToolStripMenuItem.Name = "ViewToolStripMenuItem"
        Me.ViewToolStripMenuItem.Size = New System.Drawing.Size(44, 20)
        Me.ViewToolStripMenuItem.Text = "View"
        '
        'MIClearScreen
        '
        Me.MIClearScreen.Name = "MIClearScreen"
        Me.MIClearScreen.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.Z), System.Windows.Forms.Keys)
        Me.MIClearScreen.Size = New System.Drawing.Size(264, 22)
        Me.MIClearScreen.Text = "Clear Screen"
        '
        'MIHexDump
        '
        Me.MIHexDump.CheckOnClick = True
        Me.MIHexDump.Name = "MIHexDump"
        Me.MIHexDump.Size = New System.Drawing.Size(264, 22)
        Me.MIHexDump.Text = "Hex Dump"
        Me.MIHexDump.Visible = False
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(261, 6)
        '
        'MIDecreaseFontSize
        '
        Me.MIDecreaseFontSize.Name = "MIDecreaseFontSize"
        Me.MIDecreaseFontSize.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.OemMinus), System.Windows.Forms.Keys)
        Me.MIDecreaseFontSize.Size = New System.Drawing.Size(264, 22)
        Me.MIDecreaseFontSize.Text = "Decrease Font Size"
        '
        'MIIncreaseFontSize
        '
        Me.MIIncreaseFontSize.Name = "MIIncreaseFontSize"
        Me.MIIncreaseFontSize.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Oemplus), System.Windows.Forms.Keys)
        Me.MIIncreaseFontSize.Size = New System.Drawing.Size(264, 22)
        Me.MIIncreaseFontSize.Text = "Increase Font Size"
        '
        'MIXModem
        '
        Me.MIXModem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MIXModem1K, Me.MIXModemCRC, Me.ToolStripSeparator2, Me.MIUploadFile, Me.ToolStripSeparator3, Me.MIDownloadFile})
        Me.MIXModem.Name = "MIXModem"
        Me.MIXModem.Size = New System.Drawing.Size(62, 20)
        Me.MIXModem.Text = "Transfer"
        '
        'MIXModem1K
        '
        Me.MIXModem1K.Checked = True
        Me.MIXModem1K.CheckOnClick = True
        Me.MIXModem1K.CheckState = System.Windows.Forms.CheckState.Checked
        Me.MIXModem1K.Name = "MIXModem1K"
        Me.MIXModem1K.Size = New System.Drawing.Size(176, 22)
        Me.MIXModem1K.Text = "Use XMODEM-1K"
        '
        'MIXModemCRC
        '
        Me.MIXModemCRC.Checked = True
        Me.MIXModemCRC.CheckOnClick = True
        Me.MIXModemCRC.CheckState = System.Windows.Forms.CheckState.Checked
        Me.MIXModemCRC.Name = "MIXModemCRC"
        Me.MIXModemCRC.Size = New System.Drawing.Size(176, 22)
        Me.MIXModemCRC.Text = "Use XMODEM-CRC"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(173, 6)
        '
        'MIUploadFile
        '
        Me.MIUploadFile.Name = "MIUploadFile"
        Me.MIUploadFile.Size = New System.Drawing.Size(176, 22)
        Me.MIUploadFile.Text = "Upload File..."
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(173, 6)
        '
        'MIDownloadFile
        '
        Me.MIDownloadFile.Name = "MIDownloadFile"
        Me.MIDownloadFile.Size = New System.Drawing.Size(176, 22)
        Me.MIDownloadFile.Text = "Download file..."
        '
        'MIFPGABootloader
        '
        Me.MIFPGABootloader.Name = "MIFPGABootloader"
        Me.MIFPGABootloader.Size = New System.Drawing.Size(118, 20)
        Me.MIFPGABootloader.Text = "FPGA Programmer"
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(61, 20)
        Me.AboutToolStripMenuItem.Text = "About..."
        '
        'LblFontSize
        '
        Me.LblFontSize.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LblFontSize.AutoSize = True
        Me.LblFontSize.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LblFontSize.Location = New System.Drawing.Point(3, 40)
        Me.LblFontSize.Name = "LblFontSize"
        Me.LblFontSize.Padding = New System.Windows.Forms.Padding(6)
        Me.LblFontSize.Size = New System.Drawing.Size(24, 27)
        Me.LblFontSize.TabIndex = 3
        Me.LblFontSize.Text = "-"
        Me.LblFontSize.UseCompatibleTextRendering = True
        Me.LblFontSize.Visible = False
        '
        'TmrFontLabel
        '
        Me.TmrFontLabel.Interval = 1000
        '
        'LblTopLeft
        '
        Me.LblTopLeft.AutoSize = True
        Me.LblTopLeft.Location = New System.Drawing.Point(0, 27)
        Me.LblTopLeft.Name = "LblTopLeft"
        Me.LblTopLeft.Size = New System.Drawing.Size(274, 13)
        Me.LblTopLeft.TabIndex = 4
        Me.LblTopLeft.Text = "Questa label serve per sapere dove inizia la zona usabile"
        Me.LblTopLeft.Visible = False
        '
        'SS
        '
        Me.SS.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSDDBComPorts, Me.TSDDBPBaudRates, Me.TSSLTx, Me.TSSLRx, Me.TSDDBDebug, Me.TSDDBReset})
        Me.SS.Location = New System.Drawing.Point(0, 401)
        Me.SS.Name = "SS"
        Me.SS.Size = New System.Drawing.Size(953, 22)
        Me.SS.TabIndex = 5
        Me.SS.Text = "StatusStrip1"
        '
        'TSDDBComPorts
        '
        Me.TSDDBComPorts.AutoSize = False
        Me.TSDDBComPorts.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.TSDDBComPorts.Image = CType(resources.GetObject("TSDDBComPorts.Image"), System.Drawing.Image)
        Me.TSDDBComPorts.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TSDDBComPorts.Name = "TSDDBComPorts"
        Me.TSDDBComPorts.Size = New System.Drawing.Size(140, 20)
        Me.TSDDBComPorts.Text = "<No Serial Port>"
        Me.TSDDBComPorts.ToolTipText = "Serial port selection"
        '
        'TSDDBPBaudRates
        '
        Me.TSDDBPBaudRates.AutoSize = False
        Me.TSDDBPBaudRates.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.TSDDBPBaudRates.Image = CType(resources.GetObject("TSDDBPBaudRates.Image"), System.Drawing.Image)
        Me.TSDDBPBaudRates.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TSDDBPBaudRates.Name = "TSDDBPBaudRates"
        Me.TSDDBPBaudRates.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.TSDDBPBaudRates.Size = New System.Drawing.Size(90, 20)
        Me.TSDDBPBaudRates.Text = "115200 bps"
        '
        'TSSLTx
        '
        Me.TSSLTx.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.TSSLTx.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TSSLTx.Name = "TSSLTx"
        Me.TSSLTx.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.TSSLTx.Size = New System.Drawing.Size(22, 17)
        Me.TSSLTx.Text = "TX"
        '
        'TSSLRx
        '
        Me.TSSLRx.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.TSSLRx.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TSSLRx.Name = "TSSLRx"
        Me.TSSLRx.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.TSSLRx.Size = New System.Drawing.Size(23, 17)
        Me.TSSLRx.Text = "RX"
        '
        'TSDDBDebug
        '
        Me.TSDDBDebug.AutoSize = False
        Me.TSDDBDebug.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.TSDDBDebug.DropDownButtonWidth = 0
        Me.TSDDBDebug.Image = CType(resources.GetObject("TSDDBDebug.Image"), System.Drawing.Image)
        Me.TSDDBDebug.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TSDDBDebug.Name = "TSDDBDebug"
        Me.TSDDBDebug.Size = New System.Drawing.Size(80, 20)
        Me.TSDDBDebug.Text = "Run CPU"
        Me.TSDDBDebug.Visible = False
        '
        'TSDDBReset
        '
        Me.TSDDBReset.AutoSize = False
        Me.TSDDBReset.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.TSDDBReset.DropDownButtonWidth = 0
        Me.TSDDBReset.Image = CType(resources.GetObject("TSDDBReset.Image"), System.Drawing.Image)
        Me.TSDDBReset.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TSDDBReset.Name = "TSDDBReset"
        Me.TSDDBReset.Size = New System.Drawing.Size(80, 20)
        Me.TSDDBReset.Text = "Reset CPU"
        Me.TSDDBReset.Visible = False
        '
        'TimerTx
        '
        Me.TimerTx.Interval = 50
        '
        'TimerRx
        '
        Me.TimerRx.Interval = 50
        '
        'SP
        '
        '
        'TmrSplash
        '
        Me.TmrSplash.Interval = 50
        '
        'TmrMonoRx
        '
        Me.TmrMonoRx.Interval = 10
        '
        'AT
        '
        Me.AT.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.AT.BufferSize = New System.Drawing.Size(80, 25)
        Me.AT.Codepage = 437
        Me.AT.FlashTimerActive = False
        Me.AT.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AT.FontFace = "Courier New"
        Me.AT.FontSize = CType(7, Byte)
        Me.AT.FontStyle = System.Drawing.FontStyle.Regular
        Me.AT.FreezeDuringSelection = True
        Me.AT.FreezeMaxBuffering = 65536
        Me.AT.HexDump = False
        Me.AT.Location = New System.Drawing.Point(110, 55)
        Me.AT.Name = "AT"
        Me.AT.Size = New System.Drawing.Size(560, 300)
        Me.AT.TabIndex = 1
        Me.AT.UseSelectionBorder = True
        Me.AT.WindowMode = Quabetra.AnsiTerminal.eWindowMode.ResizeFont
        '
        'Terminal
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(953, 423)
        Me.Controls.Add(Me.LblFontSize)
        Me.Controls.Add(Me.AT)
        Me.Controls.Add(Me.SS)
        Me.Controls.Add(Me.LblTopLeft)
        Me.Controls.Add(Me.MS)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MS
        Me.MaximizeBox = False
        Me.Name = "Terminal"
        Me.Text = "RGB Matrix Terminal"
        Me.MS.ResumeLayout(False)
        Me.MS.PerformLayout()
        Me.SS.ResumeLayout(False)
        Me.SS.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents AT As AnsiTerminal
    Friend WithEvents MS As System.Windows.Forms.MenuStrip
    Friend WithEvents ViewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MIDecreaseFontSize As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MIIncreaseFontSize As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MIClearScreen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents EditToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MIPaste As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MICopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LblFontSize As System.Windows.Forms.Label
    Friend WithEvents TmrFontLabel As System.Windows.Forms.Timer
    Friend WithEvents MIXModem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MIXModem1K As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MIUploadFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MIDownloadFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MIXModemCRC As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MIHexDump As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LblTopLeft As System.Windows.Forms.Label
    Friend WithEvents SS As System.Windows.Forms.StatusStrip
    Friend WithEvents TSDDBComPorts As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents TSSLTx As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents TimerTx As System.Windows.Forms.Timer
    Friend WithEvents TSDDBPBaudRates As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents TSSLRx As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents TimerRx As System.Windows.Forms.Timer
    Friend WithEvents SP As System.IO.Ports.SerialPort
    Friend WithEvents MIFPGABootloader As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TmrSplash As System.Windows.Forms.Timer
    Friend WithEvents TmrMonoRx As System.Windows.Forms.Timer
    Friend WithEvents TSDDBDebug As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents TSDDBReset As ToolStripSplitButton
End Class
