' Runs a serial terminal window: text typed or pasted into AT goes out through TxData to SP, and
' bytes arriving on SP are passed to the UI thread and routed by RspTerminal to the bootloader
' wizard, an XModem transfer or the screen. Baud rate, port and font size are read from the VB
' registry settings at load and saved when they change. WndProc snaps a dragged window to a size
' AT accepts, and the CambioDaBasic flag stops the form and AT from resizing each other back. The
' inBLW and TransferringFile flags decide where incoming data goes, so each is set before its
' wizard or transfer starts.
Option Explicit On
Option Strict Off
Option Infer Off
Imports System.IO.Ports

Public Class Terminal

    Public Const AppName As String = "QuabetraNet"
    Public Const RegKeyName As String = "Terminale"

    Private DeltaWidth As Integer
    Private DeltaHeight As Integer
    ''' <summary>
    ''' Set while one side of the form-to-terminal size link is resizing the other, so that the
    ''' resize event this causes does not resize back; it is cleared again straight after.
    ''' </summary>
    Private CambioDaBasic As Boolean

    ''' <summary>
    ''' Exists only while an upload or download runs; RspTerminal reaches it only while
    ''' TransferringFile is True.
    ''' </summary>
    Private WithEvents XM As XModem
    Private TransferringFile As Boolean

    ''' <summary>
    ''' Exists only while the wizard dialog is open; RspTerminal reaches it only while inBLW is
    ''' True.
    ''' </summary>
    Private WithEvents BLW As BootLoaderWizard
    Private inBLW As Boolean

    Private gPortWasOpened As Boolean ' We save in this variable if we opened the port succesfully at least once, 
    ' so the next time, if we try to open, again, it resumes triyng to open every time a char is transmitted

    Private Const cfgUSE_TERMINAL_BORDER As Boolean = False
    ''' <summary>
    ''' Offered in the baud menu in this order; the first entry, 1200, is used when the saved rate
    ''' is not in the list.
    ''' </summary>
    Private ReadOnly BaudRateList() As Integer = {1200, 2400, 9600, 38400, 57600, 115200, 230400, 250000, 460800, 921600}
    ''' <summary>
    ''' Shown on the port button when an open fails or the saved port is absent, while cPortClosed
    ''' is appended to the port name when a reopen in TxData fails.
    ''' </summary>
    Const cNoSerialPort As String = "<No Com Port>"
    Const cPortClosed As String = " (Lost)"
    Private a90FileName As String
    Private GoBaudRate As Integer
    ''' <summary>
    ''' Mirrors the Win32 RECT that WM_SIZING points to: four 32-bit fields in left, top, right,
    ''' bottom order, so the fields must not be reordered or change type.
    ''' </summary>
    Private Structure Rect
        Dim left As Integer
        Dim top As Integer
        Dim right As Integer
        Dim bottom As Integer
    End Structure

    ''' <summary>
    ''' Order matters here: the baud menu is filled before the saved rate is matched against it, and
    ''' the port list is built before the saved port is looked up. A saved port that is no longer
    ''' present leaves the button at cNoSerialPort and no open is tried.
    ''' </summary>
    Private Sub Terminal_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim SavedBaudRate As Integer
        Dim SavedSetting As String
        Dim Txt As String
        Dim Num As Integer

        'Enabled the Splash Screen Timer
        TmrSplash.Enabled = True
        ' Mono never raises SP.DataReceived, so there TmrMonoRx hands what SP holds to it.
        TmrMonoRx.Enabled = Type.GetType("Mono.Runtime") IsNot Nothing

        ' Debug command handling
        Num = InStr(Command, "/debug=")
        ' InStr is 1-based and Substring 0-based, so Substring(Num + 6) skips the seven
        ' characters of "/debug=". Example: "/debug=115200,a.a90" gives GoBaudRate 115200 and file
        ' name "a.a90". Without a comma nothing is set and the debug buttons stay hidden.
        If Num > 0 Then
            Txt = Command.Substring(Num + 6)
            Dim DebugArgs As String() = Txt.Split(","c)
            If DebugArgs.Length >= 2 Then
                Int32.TryParse(DebugArgs(0), GoBaudRate)
                a90FileName = DebugArgs(1)
                TSDDBDebug.Visible = True
                TSDDBReset.Visible = True

            End If
        End If

        ' We keep this stuff to read Old saved settings
        Txt = GetSetting(AppName, RegKeyName, "TerminalFontSize", "9")
        ' A non-numeric saved size leaves Num at 0, and that is what gets assigned.
        Int32.TryParse(Txt, Num)
        ' The size is set before the FontSizeChanged handler is added below, so loading it does
        ' not write it straight back.
        AT.FontSize = Num

        AT.FlashTimerActive = True
        AddHandler AT.FontSizeChanged, AddressOf AT_FontSizeChanged
        AddHandler AT.BufferSizeChanged, AddressOf AT_BufferSizeChanged

        ' Setting Speed READ at startup as saved previously
        SavedSetting = GetSetting(AppName, RegKeyName, "BaudRate", "115200")
        ' An unreadable saved rate falls back to 115200; a readable one that is not in
        ' BaudRateList falls back again below, to the first menu entry.
        If Not Int32.TryParse(SavedSetting, SavedBaudRate) Then
            SavedBaudRate = 115200
        End If

        'Setting Baud Speed List for fast acces to Baud Rate
        For Each EvaluatedBrate As Integer In BaudRateList
            ' Every entry shares MIBaudRate_Click, which reads the rate back from the item text.
            TSDDBPBaudRates.DropDownItems.Add(EvaluatedBrate.ToString & " bps", Nothing, AddressOf MIBaudRate_Click)
        Next EvaluatedBrate

        If Not iSetTSDDB(TSDDBPBaudRates, SavedBaudRate.ToString & " bps") Then
            TSDDBPBaudRates.Text = TSDDBPBaudRates.DropDownItems(0).Text
        End If
        ' The button text is a label such as "9600 bps", so VbAtoi is used to take the number from
        ' it; SP gets whichever rate the button ended up showing.
        SP.BaudRate = Helper.VbAtoi(TSDDBPBaudRates.Text)
        iCheckTSDDB(TSDDBPBaudRates)
        RebuildSerialPortListTSDDB(TSDDBComPorts)

        ' Setting COMPORT at startup as saved previously
        SavedSetting = GetSetting(AppName, RegKeyName, "ComPort", "")
        If Not iSetTSDDB(TSDDBComPorts, SavedSetting) Then
            TSDDBComPorts.Text = cNoSerialPort
        Else
            ' Uses the same path as a menu click, so a saved port that fails to open also leaves
            ' the button at cNoSerialPort.
            iClickComPort_Click(SavedSetting)
        End If
        MIHexDump.Visible = True
        AT.ShowChars0To31 = True
    End Sub

    Private Sub MIDecreaseFontSize_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MIDecreaseFontSize.Click
        AT.FontSize -= 1
    End Sub

    Private Sub MIIncreaseFontSize_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MIIncreaseFontSize.Click
        AT.FontSize += 1
    End Sub

    Private Sub MIClearScreen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MIClearScreen.Click
        AT.Cls()
    End Sub

    Private Sub AT_AnsiKeyPress(ByVal Sender As AnsiTerminal, ByVal Chars As System.String) Handles AT.AnsiKeyPress
        TxData(Chars)
    End Sub

    Private Sub AT_FontSizeChanged(ByVal Sender As AnsiTerminal)
        SaveSetting(AppName, RegKeyName, "TerminalFontSize", AT.FontSize.ToString)
    End Sub

    Private Sub AT_BufferSizeChanged(ByVal Sender As AnsiTerminal)
    End Sub

    ''' <summary>
    ''' The popup shows the font cell size in ResizeFont mode and the buffer size in ResizeBuffer
    ''' mode; ResizeBuffer is chosen by holding Ctrl when the drag begins.
    ''' </summary>
    Private Sub Terminal_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Dim ControlKey As Boolean

        ControlKey = True

        Select Case AT.WindowMode
            Case AnsiTerminal.eWindowMode.ResizeFont
                iShowInfoPopup("Font: ", AT.FontCell.Width, AT.FontCell.Height)
            Case AnsiTerminal.eWindowMode.ResizeBuffer
                iShowInfoPopup("Window: ", AT.BufferSize.Width, AT.BufferSize.Height)
        End Select

        If CambioDaBasic Or ControlKey Then Exit Sub
        CambioDaBasic = True
        Dim NewATsize As Size
        NewATsize = iATSizeToFormSize(Me.Size, True)
        AT.TerminalResize(NewATsize)
        CambioDaBasic = False
    End Sub

    ''' <summary>
    ''' Centres the label in the client area and restarts TmrFontLabel, whose first tick hides the
    ''' label and stops the timer.
    ''' </summary>
    Private Sub iShowInfoPopup(ByVal Txt As String, ByVal P1 As Integer, ByVal P2 As Integer)
        LblFontSize.Text = Txt & P1.ToString & "x" & P2.ToString
        LblFontSize.Visible = True
        LblFontSize.Location = New Point( _
            (ClientSize.Width - LblFontSize.Width) \ 2, _
            (ClientSize.Height - LblFontSize.Height) \ 2)
        TmrFontLabel.Enabled = True
    End Sub

    Private Sub TmrFontLabel_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TmrFontLabel.Tick
        LblFontSize.Visible = False
        TmrFontLabel.Enabled = False
    End Sub

    Private Sub AT_SelectionChanged(ByVal Sender As AnsiTerminal, ByVal IsSomethingSelected As Boolean) Handles AT.SelectionChanged
        MICopy.Enabled = IsSomethingSelected
    End Sub

    Private Sub MIPaste_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MIPaste.Click
        Dim Text As String
        Text = Clipboard.GetText
        ' Pasted text goes out exactly like typed keys, through TxData; an empty clipboard sends
        ' nothing.
        If Text <> String.Empty Then AT_AnsiKeyPress(AT, Text)
    End Sub

    Private Sub MICopy_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MICopy.Click
        Dim CopyString As String
        CopyString = AT.GetSelectedText
        If CopyString = String.Empty Then Return
        Dim OK As Boolean
        OK = False
        ' Two attempts, each of which has SetDataObject retry 10 times 200 ms apart; exceptions
        ' are swallowed. The selection is cleared only after a successful copy, so a failed copy
        ' keeps it for another try.
        For i As Integer = 0 To 1
            Try
                Clipboard.Clear()
                Clipboard.SetDataObject(CopyString, False, 10, 200)
                OK = True
            Catch ex As Exception
            End Try
            If OK Then Exit For
        Next i

        If OK Then
            AT.Deselect()
        End If
    End Sub

    Private Sub Terminal_MouseWheel(ByVal sender As Object, ByVal e As MouseEventArgs) Handles MyBase.MouseWheel

        ' Ctrl plus wheel changes the font size by one step per wheel event, whatever the delta:
        ' Sign turns 120 or 240 into 1 and -120 into -1.
        If My.Computer.Keyboard.CtrlKeyDown Then AT.FontSize += Math.Sign(e.Delta)
    End Sub

    Private Sub XM_SendData(ByRef sender As XModem, ByRef Data As String) Handles XM.SendData
        TxData(Data)
    End Sub

    Private Sub XM_TransferCompleted(ByRef sender As XModem, ByVal Result As XModem.eTransferResult) Handles XM.TransferCompleted
        TransferringFile = False
    End Sub

    ''' <summary>
    ''' TransferringFile stays True only while UploadFile runs, and during that time RspTerminal
    ''' hands received data to XM instead of the screen; XM is dropped afterwards.
    ''' </summary>
    Private Sub iUpload(ByVal FileName As String)
        Dim XMode As XModem.eXModemMode

        If MIXModem1K.Checked Then
            XMode = XModem.eXModemMode.CRC1K
        Else
            XMode = XModem.eXModemMode.CRC
        End If

        XM = New XModem
        XM.IsBitstream = False
        TransferringFile = True
        XM.UploadFile(FileName, XMode, Me)
        TransferringFile = False
        XM = Nothing
    End Sub

    Private Sub MIUploadFile_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MIUploadFile.Click
        Dim OFD As OpenFileDialog
        OFD = New OpenFileDialog

        OFD.Filter = "All Files|*"
        OFD.Title = "XModem Upload..."

        If OFD.ShowDialog = Windows.Forms.DialogResult.OK Then iUpload(OFD.FileName)


    End Sub

    Private Sub MIDownloadFile_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MIDownloadFile.Click
        Dim SD As SaveFileDialog
        Dim XMode As XModem.eXModemMode

        ' Download uses CRC mode when MIXModemCRC is checked and Checksum mode otherwise, with the
        ' same TransferringFile routing as an upload.
        If MIXModemCRC.Checked Then
            XMode = XModem.eXModemMode.CRC
        Else
            XMode = XModem.eXModemMode.Checksum
        End If

        XM = New XModem
        TransferringFile = True
        XM.DownloadFile(Nothing, XMode, Me)
        TransferringFile = False
        XM = Nothing
    End Sub

    Private Sub MIHexDump_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MIHexDump.Click
        AT.HexDump = MIHexDump.Checked
    End Sub

    ''' <summary>
    ''' Converts between terminal size and form size. The margins are LblTopLeft.Left on each side,
    ''' LblTopLeft.Top above, LblTopLeft.Left plus SS.Height below, plus the window frame. Example:
    ''' LblTopLeft at (4, 28), a frame 16 wide and 39 high, SS 22 high: a 640x400 terminal gives
    ''' 640+8+16 = 664 by 400+28+39+4+22 = 493, and Reverse turns 664x493 back into 640x400.
    ''' </summary>
    Private Function iATSizeToFormSize(ByVal InSize As Size, ByVal Reverse As Boolean) As Size
        Dim RetOutsize As Integer
        Dim VertOutSize As Integer
        Dim outsize As Integer

        RetOutsize = Me.Width - Me.ClientRectangle.Width
        VertOutSize = Me.Height - Me.ClientRectangle.Height
        outsize = SS.Height
        Dim RetWidth As Integer
        Dim RetHeight As Integer
        If Not Reverse Then
            RetWidth = 2 * LblTopLeft.Left + InSize.Width + RetOutsize
            RetHeight = LblTopLeft.Top + InSize.Height + VertOutSize + LblTopLeft.Left + outsize

        Else
            RetWidth = InSize.Width - 2 * LblTopLeft.Left - RetOutsize
            RetHeight = InSize.Height - LblTopLeft.Top - VertOutSize - LblTopLeft.Left - outsize
        End If
        Return New Size(RetWidth, RetHeight)
    End Function

    ''' <summary>
    ''' Runs whenever AT changes size. Unless the form side started the change, the form is resized
    ''' to fit; in every case AT is put back at LblTopLeft's corner.
    ''' </summary>
    Private Sub AT_TerminalWindowResized(ByVal Sender As AnsiTerminal) Handles AT.TerminalWindowResized
        Dim NewFormSize As Size
        If Not CambioDaBasic Then
            CambioDaBasic = True

            NewFormSize = iATSizeToFormSize(AT.Size, False)

            Me.Size = NewFormSize
            CambioDaBasic = False
        End If
        AT.Left = LblTopLeft.Left
        AT.Top = LblTopLeft.Top
    End Sub

    ''' <summary>
    ''' Handles WM_SIZING while the user drags the frame and lets every message, changed or not,
    ''' continue to the base WndProc.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef WndMsg As System.Windows.Forms.Message)
        If WndMsg.Msg = &H214 And WndMsg.HWnd.Equals(Me.Handle) Then 'WM_SIZING = &H0214
            Dim Rect As Rect = DirectCast(System.Runtime.InteropServices.Marshal.PtrToStructure(WndMsg.LParam, GetType(Rect)), Rect)
            Dim outsize As Integer
            Dim MyWidth As Integer
            Dim MyHeight As Integer
            Dim TestSize As Size
            Dim NewTestSize As Size
            Dim CalculatedFullNewTestSize As Size
            Dim CalculatedNewFormSize As Size

            MyWidth = Rect.right - Rect.left
            MyHeight = Rect.bottom - Rect.top
            TestSize = New Size(MyWidth, MyHeight)
            ' The proposed rect becomes a terminal size, AT.AdjustWindowSize gives the size it
            ' will use, and that is turned back into a form size, so the frame snaps to it.
            NewTestSize = iATSizeToFormSize(TestSize, True)
            CalculatedFullNewTestSize = AT.AdjustWindowSize(NewTestSize)
            CalculatedNewFormSize = iATSizeToFormSize(CalculatedFullNewTestSize, False)

            ' WM_SIZING's wParam names the dragged edge: 3, 4 and 5 are top, top-left and
            ' top-right, so the top moves and the bottom stays; for any other edge the top stays.
            If WndMsg.WParam.ToInt32 = 3 Or _
                 WndMsg.WParam.ToInt32 = 4 Or _
                 WndMsg.WParam.ToInt32 = 5 Then
                Rect.top = Rect.bottom - CalculatedNewFormSize.Height
            Else
                Rect.bottom = Rect.top + CalculatedNewFormSize.Height
            End If
            ' 1, 4 and 7 are left, top-left and bottom-left, so the left moves and the right
            ' stays; otherwise the left stays.
            If WndMsg.WParam.ToInt32 = 1 Or _
                WndMsg.WParam.ToInt32 = 4 Or _
                WndMsg.WParam.ToInt32 = 7 Then
                Rect.left = Rect.right - CalculatedNewFormSize.Width
            Else
                Rect.right = Rect.left + CalculatedNewFormSize.Width
            End If

            ' AT is resized only when the snapped size differs from the current form, and with
            ' CambioDaBasic set so its TerminalWindowResized event does not set Me.Size in the
            ' middle of the drag.
            If (CalculatedNewFormSize.Width <> Me.Width) Or (CalculatedNewFormSize.Height <> Me.Height) Then
                CambioDaBasic = True
                AT.TerminalResize(NewTestSize)
                CambioDaBasic = False
            End If

            ' Writing the rect back through LParam is what makes Windows use the snapped size.
            System.Runtime.InteropServices.Marshal.StructureToPtr(Rect, WndMsg.LParam, True)
        End If

        MyBase.WndProc(WndMsg)
    End Sub

    Private Sub Terminal_ResizeBegin(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ResizeBegin
        If My.Computer.Keyboard.CtrlKeyDown Then
            AT.WindowMode = AnsiTerminal.eWindowMode.ResizeBuffer
        End If
    End Sub

    Private Sub Terminal_ResizeEnd(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ResizeEnd
        AT.WindowMode = AnsiTerminal.eWindowMode.ResizeFont
    End Sub


    Private Delegate Sub DlgRspTerminal(ByVal Data As String)

    Private Sub RebuildSerialPortListTSDDB(ByVal CB As ToolStripDropDownButton)
        CB.DropDownItems.Clear()
        ' Sorts by the name after its first three characters, left-padded with zeros to five, so
        ' COM2 ("00002") comes before COM10 ("00010"); this relies on each name having at least
        ' three characters.
        For Each s2 As String In (From key As String In IO.Ports.SerialPort.GetPortNames() Order By Strings.Right("0000" & key.Substring(3), 5))
            CB.DropDownItems.Add(s2, Nothing, AddressOf MIComPort_Click)
        Next
    End Sub

    ''' <summary>
    ''' Each character becomes one byte through Asc, so Data.Length bytes are written. With SP
    ''' closed, a reopen is tried only if a port had opened before; success sends by calling itself
    ''' once, failure marks the button with cPortClosed and drops the data.
    ''' </summary>
    Private Sub TxData(ByRef Data As String)
        If SP.IsOpen Then
            TSSLTx.BackColor = Color.Red
            TSSLTx.ForeColor = Color.White
            ' Disabling then enabling restarts TimerTx, so the red Tx light clears one interval
            ' after the last write rather than the first.
            TimerTx.Enabled = False
            TimerTx.Enabled = True
            Dim dat(Data.Length - 1) As Byte
            For a As Integer = 0 To Data.Length - 1
                dat(a) = CByte(Asc(Data.Substring(a, 1)))
            Next
            SP.Write(dat, 0, Data.Length)
        Else
            If gPortWasOpened Then
                Try
                    SP.Open()
                Catch
                End Try
                If SP.IsOpen Then
                    TSDDBComPorts.Text = SP.PortName
                    TxData(Data)
                Else
                    TSDDBComPorts.Text = SP.PortName & cPortClosed
                End If
                iCheckTSDDB(TSDDBPBaudRates)
            End If
        End If
    End Sub

    Private Sub TimerTx_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerTx.Tick
        TSSLTx.BackColor = SystemColors.Control
        TSSLTx.ForeColor = SystemColors.ControlText
    End Sub

    Private Sub TimerRx_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerRx.Tick
        TSSLRx.BackColor = SystemColors.Control
        TSSLRx.ForeColor = SystemColors.ControlText
    End Sub

    Private Sub TSDDBComPorts_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles TSDDBComPorts.DropDownOpening
        RebuildSerialPortListTSDDB(TSDDBComPorts)
        iCheckTSDDB(TSDDBComPorts)
    End Sub

    ''' <summary>
    ''' Matches item text exactly, including the " bps" suffix for rates; with no match the button
    ''' text is left as it was and False is returned.
    ''' </summary>
    Private Function iSetTSDDB(ByRef TSDDB As ToolStripDropDownButton, ByVal Txt As String) As Boolean
        Dim item As ToolStripDropDownItem
        For Each item In TSDDB.DropDownItems
            If item.Text = Txt Then
                TSDDB.Text = Txt
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Checks the item whose text equals the button text and unchecks all the others, so while the
    ''' button shows cNoSerialPort no port is checked.
    ''' </summary>
    Private Sub iCheckTSDDB(ByRef TSDDB As ToolStripDropDownButton)
        Dim sel As ToolStripMenuItem
        For Each sel In TSDDB.DropDownItems
            If sel.Text = TSDDB.Text Then
                sel.Checked = True
            Else
                sel.Checked = False
            End If
        Next
    End Sub

    Private Sub TSDDBPBaudRates_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TSDDBPBaudRates.Click
        iCheckTSDDB(TSDDBPBaudRates)
    End Sub

    Private Sub MIBaudRate_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' sender.text is late bound, which Option Strict Off allows. The rate applies at once,
        ' even to an open port, and is saved; the checks are refreshed on the next click of the
        ' button.
        TSDDBPBaudRates.Text = sender.text
        SP.BaudRate = Helper.VbAtoi(sender.text)
        SaveSetting(AppName, RegKeyName, "BaudRate", SP.BaudRate.ToString)
    End Sub

    Private Sub MIComPort_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        iClickComPort_Click(sender.text)
    End Sub

    ''' <summary>
    ''' Clearing gPortWasOpened first means a port that fails here is not retried by TxData, and
    ''' only a port that opened is saved for startup. On failure SP keeps the failed name while the
    ''' button shows cNoSerialPort.
    ''' </summary>
    Private Sub iClickComPort_Click(ByVal senderText As String)
        If SP.IsOpen Then SP.Close()
        gPortWasOpened = False
        TSDDBComPorts.Text = senderText
        SP.PortName = senderText
        Try
            SP.Open()
        Catch ex As Exception

        End Try
        If Not SP.IsOpen Then
            TSDDBComPorts.Text = cNoSerialPort
        Else
            gPortWasOpened = True
            SaveSetting(AppName, RegKeyName, "ComPort", TSDDBComPorts.Text)
        End If
        iCheckTSDDB(TSDDBPBaudRates)
    End Sub

    ''' <summary>
    ''' Runs on the UI thread. While the wizard is open it sees data first, and what it returns
    ''' False for is printed; otherwise data goes to XM during a transfer and to the screen at all
    ''' other times. The Rx light uses the same timer restart as Tx.
    ''' </summary>
    Private Sub RspTerminal(ByVal Data As String)
        TSSLRx.BackColor = Color.Red
        TSSLRx.ForeColor = Color.White
        TimerRx.Enabled = False
        TimerRx.Enabled = True

        If inBLW Then
            If Not BLW.ReceiveData(Data) Then
                AT.Print(Data)
            End If
        Else
            If TransferringFile Then
                XM.ReceiveData(Data)
            Else
                AT.Print(Data)
            End If
        End If
    End Sub


    ''' <summary>
    ''' DataReceived is raised off the UI thread, so the text reaches RspTerminal through Invoke,
    ''' which waits until the UI thread has handled it. ReDim takes an upper bound, leaving one
    ''' spare slot; only the charr bytes read are turned into characters, one each through Chr, the
    ''' reverse of Asc in TxData.
    ''' </summary>
    Private Sub SP_DataReceived(ByVal sender As Object, ByVal e As System.IO.Ports.SerialDataReceivedEventArgs) Handles SP.DataReceived
        Dim newdataarray() As Byte, charr As Integer
        Dim DataOut As System.Text.StringBuilder

        Dim DataCounter As Integer
        DataCounter = SP.BytesToRead
        ReDim newdataarray(DataCounter)
        charr = SP.Read(newdataarray, 0, DataCounter)

        DataOut = New System.Text.StringBuilder(charr)
        For i As Integer = 0 To charr - 1
            DataOut.Append(Chr(newdataarray(i)))
        Next i

        Invoke(New DlgRspTerminal(AddressOf RspTerminal), DataOut.ToString)
    End Sub

    Private Sub TmrMonoRx_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TmrMonoRx.Tick
        Try
            ' SP_DataReceived never reads its event arguments, so Nothing is passed.
            If SP.IsOpen AndAlso SP.BytesToRead > 0 Then SP_DataReceived(SP, Nothing)
        Catch ex As IO.IOException
            ' The port went away. Closed, it is retried on the next key, as in TxData.
            SP.Close()
        End Try
    End Sub

    ''' <summary>
    ''' ShowDialog is modal, so inBLW is True exactly while the wizard is open, which routes
    ''' received data to it.
    ''' </summary>
    Private Sub MIFPGABootloader_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MIFPGABootloader.Click
        BLW = New BootLoaderWizard
        inBLW = True
        BLW.ShowDialog(Me)
        inBLW = False
        BLW = Nothing
    End Sub

    ''' <summary>
    ''' Clears inBLW before the dialog closes, so data from here on goes to the screen; a carriage
    ''' return is then sent.
    ''' </summary>
    Private Sub BLW_Done(ByRef Sender As BootLoaderWizard) Handles BLW.Done
        inBLW = False
        TxData(ControlChars.Cr)
    End Sub

    Private Sub BLW_SendData(ByRef sender As BootLoaderWizard, ByRef Data As String) Handles BLW.SendData
        TxData(Data)
    End Sub

    Private Sub AboutToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click
        About.ShowDialog(Me)
    End Sub

    Private Sub TmrSplash_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TmrSplash.Tick
        'Disabilito il timer per evitare che la schermata riapparta appena richiusa
        TmrSplash.Enabled = False

        'Mostro la SplashScreen come finestra di Dialogo e mi tengo il comando fermo sul posto, una volta liberato lo schermo sarò già attivo il terminale
        Dim Spl As New SplashScreen
        ''Il comando in oggetto la mette esattamente a metro uteriormente confermato dallo stick che pare non coprano tutto lo schermo utile!
        Spl.StartPosition = FormStartPosition.CenterParent
        Spl.ShowDialog(Me)

    End Sub

    Private Sub TSDDBDebug_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSDDBDebug.Click
        ' Passes the rate and file name parsed from /debug at load, together with SP and this
        ' form.
        GoForm.Go(GoBaudRate, a90FileName, SP, Me)
    End Sub

    ''' <summary>
    ''' Switches SP to the /debug rate just for one line, then restores the previous rate.
    ''' </summary>
    Private Sub TSDDBReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSDDBReset.Click
        Dim OldBaud As Integer
        OldBaud = SP.BaudRate
        SP.BaudRate = GoBaudRate
        SP.WriteLine(":00000001FF")
        ' The pause leaves time for the line to go out at GoBaudRate before the old rate is
        ' restored; for example 12 characters at 10 bits each take about 1 ms at 115200 bps.
        Threading.Thread.Sleep(50)
        SP.BaudRate = OldBaud
    End Sub


End Class
