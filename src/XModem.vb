#Region " XModem v1.2 "
' *******************************************************************************************************
' * XModem.vb - 22.06.2015
' * ======================
' *
' * Knows how to receive and transmit files and bitstreams of type:
' -XModem-Checksum
' -XModem-CRC
' -XModem-Checksum-1K
' -XModem-CRC-1K
' *******************************************************************************************************
#End Region

Public Class XModem


#Region " EXTERNAL EVENTS "

#Region " EXTERNAL EVENTS - REQUEST DATA TRANSMISSION "

    Public Event SendData(ByRef sender As XModem, ByRef Data As String)
#End Region

#Region " EXTERNAL EVENTS - TRANSFER COMPLETED "

    Public Event TransferCompleted(ByRef sender As XModem, ByVal Result As eTransferResult)
#End Region

#End Region

#Region " PUBLIC VARS "

    Public IsBitstream As Boolean 'set to true if the stream is a bitstream and not a simple file (if true, the starting offset will be determined by skipping the bitstream header)
    Public AutoClose As Boolean 'if true, the xmodem form will close automatically when the transfer has been completed

#End Region

#Region " ENUMS "

    Public Enum eTransferResult 'codes used to refer the result of the transfer
        Failed
        Done
        FileSaved
        FileError
    End Enum

    Public Enum eXModemMode 'supported xmodem modes
        Checksum
        CRC
        Checksum1K
        CRC1K
    End Enum
#End Region

#Region " PRIVATE VARS "

    Private FileData() As Byte 'byte array holding the file to upload
    Private StartingChar As Byte 'Chr(&H15) or Chr(&H43), depending on the CRC vs checksum 
    Private RXAllowedChars As String 'used during the reception
    Private RXBytesOfChecksumCrc As Integer 'nr. of bytes of the Crc of Checksum. Checksum=1, Crc=2. Used when receiving
    Private RXDataQueue As New Queue(Of String) 'received data is saved to this queue
    Private RxFileName As String
    Private StartTransfer As Date 'date/time when the transfer started
    Private FileOffset As Long 'offset of the file-part currently beign transferred
    Private CurrentMode As eXModemMode 'current xmodem mode
    Private CurrentPktNo As Integer 'current packet number (0...255 that wraps around to 0 when it reaches 255)
    Private RetryCount As Integer 'nr. of timeout retries

#End Region

#Region " PRIVATE vars - XModem constants "

    'XModem constants
    Private Const SOH As Byte = &H1 'Start of Header
    Private Const STX As Byte = &H2 '1K blocks
    Private Const ACK As Byte = &H6
    Private Const NAK As Byte = &H15
    Private Const NAK2 As Byte = &H43 'CRC
    Private Const ABORT As Byte = &H18 'Ctrl-X
    Private Const TXEND As Byte = &H4 'CTRL-D
    Private Const CAN As Byte = &H18
#End Region

#Region " PRIVATE ENUMS "

    Private Enum eState 'used to keep track of where the transmission is
        TXStarting
        TXSending
        Idle
        RXStarting
        RXReceiving
        RXWaitingFilename
    End Enum
#End Region

#Region " PRIVATE VARS "
    Private CurrentState As eState = eState.Idle 'current download/upload state

    Private XModemPkt As New Text.StringBuilder(1024 + 5) 'used to store/compile the received/generated packet

    'Used for CCITT CRC calculation
    Private CCITTTable() As UShort = New UShort(255) {0, 4129, 8258, 12387, 16516, 20645, 24774, 28903, 33032, 37161, 41290, 45419, 49548, 53677, 57806, 61935, 4657, 528, 12915, 8786, 21173, 17044, 29431, 25302, 37689, 33560, 45947, 41818, 54205, 50076, 62463, 58334, 9314, 13379, 1056, 5121, 25830, 29895, 17572, 21637, 42346, 46411, 34088, 38153, 58862, 62927, 50604, 54669, 13907, 9842, 5649, 1584, 30423, 26358, 22165, 18100, 46939, 42874, 38681, 34616, 63455, 59390, 55197, 51132, 18628, 22757, 26758, 30887, 2112, 6241, 10242, 14371, 51660, 55789, 59790, 63919, 35144, 39273, 43274, 47403, 23285, 19156, 31415, 27286, 6769, 2640, 14899, 10770, 56317, 52188, 64447, 60318, 39801, 35672, 47931, 43802, 27814, 31879, 19684, 23749, 11298, 15363, 3168, 7233, 60846, 64911, 52716, 56781, 44330, 48395, 36200, 40265, 32407, 28342, 24277, 20212, 15891, 11826, 7761, 3696, 65439, 61374, 57309, 53244, 48923, 44858, 40793, 36728, 37256, 33193, 45514, 41451, 53516, 49453, 61774, 57711, 4224, 161, 12482, 8419, 20484, 16421, 28742, 24679, 33721, 37784, 41979, 46042, 49981, 54044, 58239, 62302, 689, 4752, 8947, 13010, 16949, 21012, 25207, 29270, 46570, 42443, 38312, 34185, 62830, 58703, 54572, 50445, 13538, 9411, 5280, 1153, 29798, 25671, 21540, 17413, 42971, 47098, 34713, 38840, 59231, 63358, 50973, 55100, 9939, 14066, 1681, 5808, 26199, 30326, 17941, 22068, 55628, 51565, 63758, 59695, 39368, 35305, 47498, 43435, 22596, 18533, 30726, 26663, 6336, 2273, 14466, 10403, 52093, 56156, 60223, 64286, 35833, 39896, 43963, 48026, 19061, 23124, 27191, 31254, 2801, 6864, 10931, 14994, 64814, 60687, 56684, 52557, 48554, 44427, 40424, 36297, 31782, 27655, 23652, 19525, 15522, 11395, 7392, 3265, 61215, 65342, 53085, 57212, 44955, 49082, 36825, 40952, 28183, 32310, 20053, 24180, 11923, 16050, 3793, 7920}
#End Region

#Region " PUBLIC METHODS "

#Region " PUBLIC METHODS - RECEIVE FILE "

    Public Sub DownloadFile(ByVal FileName As String, ByVal Mode As eXModemMode, ByRef ParentForm As Form)
        'Receive a file from the serial port
        '-FileName: filename. If this is passed as Nothing, this form will ask the user where to save the file as soon as the download has completed
        '           IMPORTANT! filename cannot be empty!, either assign a valid file name or pass Nothing!
        '-Mode: xmodem mode (checksum or crc)
        '-ParentForm: if not Nothing, the parent form will be disabled until the download is finished (modal dialog)

        Me.Text = "XModem Download..."

        'Init label dynamic texts to empty strings
        iInitLabels()

        'Write filename
        If FileName IsNot Nothing Then LblFilename.Text = Helper.ShortenPath(FileName, LblFilename.Font, LblFilename.Width)
        LblFilesize.Text = "N/A" 'Filesize applies only to transmission

        'Init vars
        FileOffset = 0
        CurrentMode = Mode
        iUpdateMode()
        CurrentPktNo = 1
        RetryCount = 0
        RxFileName = FileName
        StartTransfer = Now

        'Init/Start timer that keeps track of the elapsed time
        TmrElapsed_Tick(Nothing, Nothing)
        TmrElapsed.Enabled = True

        'Init transferred label
        iUpdateTransferred()

        'Hide/show/disable buttons
        BtnCancel.Visible = True
        BtnCancel.Enabled = True
        BtnOK.Visible = False
        LblCompleted.Visible = False

        'Init progressbar
        PB.Style = ProgressBarStyle.Marquee

        'Start receiving files
        CurrentState = eState.RXStarting

        'Start timeout timer (the timeout is slightly longer since RXStarting state has to wait for the other part to reply)
        RetryTimer.Interval = 3000
        RetryTimer.Enabled = True

        'Set the data to expect/allow to receive (the bytes a packet or the end of the transfer can start with)
        RXAllowedChars = Chr(SOH) & Chr(STX) & Chr(TXEND) & Chr(CAN)

        'Clear reception buffer
        XModemPkt.Clear()

        'Select the correct xmodem mode
        Select Case Mode
            Case eXModemMode.Checksum, eXModemMode.Checksum1K

                'Char that is used to initiate the reception from the sender
                StartingChar = NAK

                'We will receive 1 byte (i.e. checksum byte) after the 132-byte packet
                RXBytesOfChecksumCrc = 1

            Case Else 'eXModemMode.CRC, eXModemMode.CRC1K

                'Char that is used to initiate the reception from the sender
                StartingChar = NAK2

                'We will receive 2 bytes (i.e. CRC byte) after the 132-byte packet
                RXBytesOfChecksumCrc = 2
        End Select

        'Send a character to alert that we want to receive a file
        RaiseEvent SendData(Me, Chr(StartingChar))

        'If we want to save the file on disk and filename is Nothing, an auto-killer timer avoids losing the download time waiting for the user
        'to click on the Transfer->XModem->Download menu again on the serial terminal panel after download is complete
        If FileName Is Nothing Then TmrSaveFilename.Enabled = True

        'Show modal form (this blocks execution)
        If ParentForm IsNot Nothing Then
            Me.ShowDialog(ParentForm)
        Else
            Me.ShowDialog()
        End If

    End Sub
#End Region

#Region " PUBLIC METHODS - TRANSMIT FILE "

    Public Sub UploadFile(ByRef FileName As String, ByVal Mode As eXModemMode, ByRef ParentForm As Form)
        'Send a file to the serial port
        '-FileName: filename
        '-Mode: xmodem mode (checksum or crc)
        '-ParentForm: if not Nothing, the parent form will be disabled until the download is finished (modal dialog)

        'Read the file
        Try
            FileData = System.IO.File.ReadAllBytes(FileName)
        Catch
        End Try

        Me.Text = "XModem Upload..."

        'Init label dynamic texts to empty strings
        LblFilename.Text = Helper.ShortenPath(FileName, LblFilename.Font, LblFilename.Width)
        iInitLabels()

        'Sanity check
        If FileData Is Nothing OrElse FileData.Length = 0 Then
            If ParentForm IsNot Nothing Then
                Me.Show(ParentForm)
            Else
                Me.Show()
            End If

            MsgBox("Cannot open """ & FileName & """", MsgBoxStyle.Critical)
            RaiseEvent TransferCompleted(Me, eTransferResult.Failed)
            Me.Close()
            Exit Sub
        End If

        'Write filename/filesize
        LblFilesize.Text = Helper.WinFormatByteSize(FileData.Length) & " (" & FileData.Length.ToString("#,0") & " bytes)"

        'Determine the starting offset by skipping the bitstream header, in case this is not a simple file
        If IsBitstream Then
            FileOffset = iGetBitstreamOffset(FileData)
        Else
            FileOffset = 0
        End If

        'Init vars
        CurrentMode = Mode
        iUpdateMode()
        CurrentPktNo = 1
        RetryCount = 0

        'Init progressbar to new transfer
        PB.Value = 0
        PB.Maximum = CInt(Math.Ceiling(FileData.Length / 1024))

        'Init/Start timer that keeps track of the elapsed time
        StartTransfer = Now
        TmrElapsed_Tick(Nothing, Nothing) 'init label
        TmrElapsed.Enabled = True

        'Init transferred label
        iUpdateTransferred()

        'Set timeout 
        RetryTimer.Interval = 5000

        'Hide/show/disable buttons
        BtnCancel.Visible = True
        BtnCancel.Enabled = True
        BtnOK.Visible = False
        LblCompleted.Visible = False

        'Init progressbar
        PB.Style = ProgressBarStyle.Blocks

        'Start sending file
        CurrentState = eState.TXStarting

        'Show modal form (this blocks execution)
        If ParentForm IsNot Nothing Then
            Me.ShowDialog(ParentForm)
        Else
            Me.ShowDialog()
        End If
    End Sub
#End Region

#Region " PUBLIC METHODS - RECEIVE & PROCESS DATA "

    Public Sub ReceiveData(ByRef Data As String)
        'Handles the data received from the serial port

        'NOTES:
        '-This function is designed to be called on the serial port's datareceived event

        'Notes on timeout timer:
        '-All the cases below, except for Idle and RxReceiving states, selectively enable the timeout timer. These are states where the app
        '    is actively expecting data from the serial port: cancelling it or re-starting it can be used to implement a timeout 
        '    (i.e. extend the waiting time or failover to another action). The timer in these cases takes the duty of cyclic retrasmit of a 
        '    packet or cyclic request for retrasmission of a packet (i.e. if an ACK or NACK gets lost)
        '-For all other states, passively monitoring the bus, the use of the RetryTimer is not needed. Instead, a direct call to iEnd(),
        '    raEvent would suffice

        Select Case CurrentState

            Case eState.TXStarting
                'NOTE: We only enter this state if a packet upload is requested and before we have received the first NAK/NAK2 from the other party 

                Dim b As Byte = CByte(Asc(Strings.Right(Data, 1)))

                'If instead of single NAK we receive two (if we have started the download immediately after netcat's nc command, this could
                'happen, due to the delay of netcat which starts about 2 seconds later), disregard it and just keep sending
                If b = NAK Then
                    'Other part sends 1x CHR$(&H15) to start UPLOAD
                    Select Case CurrentMode
                        Case eXModemMode.CRC
                            CurrentMode = eXModemMode.Checksum
                        Case eXModemMode.CRC1K
                            CurrentMode = eXModemMode.Checksum1K
                    End Select
                ElseIf b = NAK2 Then
                    'Other part sends 1x CHR$(&H43) to start UPLOAD
                    Select Case CurrentMode
                        Case eXModemMode.Checksum
                            CurrentMode = eXModemMode.CRC
                        Case eXModemMode.Checksum1K
                            CurrentMode = eXModemMode.CRC1K
                    End Select
                End If

                'Update mode label on the form
                iUpdateMode()

                'Send file
                CurrentState = eState.TXSending
                iPreparePacket(False) 'create first packet
                iTransmitPacket() 'start retry-safe transmission of packet

            Case eState.TXSending
                'NOTE: We only enter this state if a packet upload is requested and after we have received the first NAK/NAK2 from the other party 

                Dim b As Byte = CByte(Asc(Strings.Right(Data, 1)))

                'Build and send next packet
                If b = ACK Then iPreparePacket(True)

                If b = ACK And FileOffset < FileData.Length Then
                    'ACK has been received and we have not transferred the whole file yet, so send the next packet
                    'NOTE: when b=ACK then the RetryTimer is disabled and re-enabled inside iTransmitPacket, 
                    'effectively re-arming the timer for the next packet
                    iTransmitPacket()
                ElseIf b = NAK Then
                    'The remote device has received a corrupted packet, so send it again
                    RetryCount += 1
                    iTransmitPacket()
                Else
                    'Transmission has completed due to reaching the end of file or due to a response other than ACK or NAK by the remote device 
                    'send TXEND and end here (no packet retransmits or timeout timer needs to be implemented at this point)
                    RaiseEvent SendData(Me, Chr(TXEND))

                    'Set the idle state
                    CurrentState = eState.Idle

                    'Update label and progressbar
                    Dim res As eTransferResult

                    If b = ACK Then
                        'Everything successful until end of file
                        LblCompleted.Text = "Transfer completed!"
                        PB.Value = PB.Maximum
                        LblCompleted.ForeColor = Color.Green
                        res = eTransferResult.Done

                    Else
                        'Failed
                        LblCompleted.Text = "Transfer aborted!"
                        LblCompleted.ForeColor = Color.Red
                        res = eTransferResult.Failed
                    End If
                    LblCompleted.Visible = True
                    RaiseEvent TransferCompleted(Me, res)

                    'Enable close button
                    BtnCancel.Visible = False
                    iEnd()

                    'Close this form automatically, if set
                    If AutoClose Then
                        Me.Close()
                    Else
                        BtnOK.Visible = True
                    End If
                End If

            Case eState.RXStarting, eState.RXReceiving

                'Attach the received data to the packet
                XModemPkt.Append(Data)

                'Remove any invalid start byte
                While XModemPkt.Length > 0
                    Dim ind As Integer = InStr(RXAllowedChars, XModemPkt.Chars(0))
                    If ind > 0 Then Exit While
                    XModemPkt = XModemPkt.Remove(0, 1)
                End While
                If XModemPkt.Length = 0 Then Exit Sub 'Nothing valid received yet

                'Check for Start of Header
                Dim bStartChar As Byte = CByte(Asc(XModemPkt.Chars(0)))

                'Xmodem constant
                Select Case bStartChar

                    Case TXEND
                        'Download completed
                        iEndDownload("Transfer completed!", Color.Green)
                        RaiseEvent TransferCompleted(Me, eTransferResult.Done)

                        'Save data to file
                        If RxFileName Is Nothing Then
                            'Wait for user to click on Transfer->XModem->Download on the serial terminal display panel
                            'and save after that (for applications that block after sending the command over the serial port)
                            CurrentState = eState.RXWaitingFilename
                        Else
                            'Save immediately (i.e. if the application is started before any command has been sent over the serial port)
                            CurrentState = eState.Idle
                            iSaveDownload()
                        End If

                    Case CAN
                        'Cancelled
                        iEndDownload("Transfer cancelled!", Color.Red)
                        RaiseEvent TransferCompleted(Me, eTransferResult.Failed)
                        iEnd()

                    Case SOH, STX

                        'Packet length
                        Dim PacketLength As Integer
                        If bStartChar = SOH Then
                            PacketLength = 128 'normal xmodem
                        Else
                            PacketLength = 1024 '1K xmodem
                        End If

                        If XModemPkt.Length >= 3 + PacketLength + RXBytesOfChecksumCrc Then

                            'Re-arm timeout timer
                            RetryTimer.Enabled = False
                            RetryTimer.Enabled = True

                            'Read packet, check Crc/Checksum and send a positive/negative acknowledgement 
                            Dim bOK As Boolean = iReceivePacket(XModemPkt.ToString, PacketLength)
                            If bOK = True Then
                                RaiseEvent SendData(Me, Chr(ACK))
                            Else
                                RaiseEvent SendData(Me, Chr(NAK))
                            End If

                            'Verify that this is the first packet and therefore the right XModem dialect is being used
                            'This is only done for Checksum-Checksum1K and Crc-Crc1K modes (the first modes may switch from one to the other)
                            If bOK = True And CurrentState = eState.RXStarting Then
                                Select Case CurrentMode
                                    Case eXModemMode.Checksum
                                        If PacketLength = 1024 Then CurrentMode = eXModemMode.Checksum1K

                                    Case eXModemMode.Checksum1K
                                        If PacketLength = 128 Then CurrentMode = eXModemMode.Checksum

                                    Case eXModemMode.CRC
                                        If PacketLength = 1024 Then CurrentMode = eXModemMode.CRC1K

                                    Case eXModemMode.CRC1K
                                        If PacketLength = 128 Then CurrentMode = eXModemMode.CRC
                                End Select

                                'Update mode label on the form
                                iUpdateMode()

                                'Set next state
                                CurrentState = eState.RXReceiving
                            End If

                            'Empty buffer
                            XModemPkt.Clear()
                        End If
                End Select

        End Select

        'Update labels
        iUpdateTransferred()
    End Sub
#End Region

#End Region

#Region " EVENT HANDLERS "

    Private Sub XModem_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        'Handle click on the "close" window title button

        'Since we are using the form in a dialog, this only fires if sendtoback or close was called from code (not from the user)

        If CurrentState <> eState.Idle Then

            'Ask for confirmation, then stop collecting the packet
            If MsgBox("Cancel transfer?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                RaiseEvent TransferCompleted(Me, eTransferResult.Failed)
                iEnd()
            Else
                e.Cancel = True
            End If
        End If

    End Sub

    Private Sub XModem_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        'Form load

        'Place btnOk where btnCancel is
        BtnOK.Location = BtnCancel.Location

        'Init labels
        LblCompleted.Visible = False
    End Sub

    Private Sub TmrElapsed_Tick(sender As System.Object, e As System.EventArgs) Handles TmrElapsed.Tick
        'Called periodically to update the elapsed time and speed

        'Update the elapsed time label
        Dim ts As TimeSpan = Now - StartTransfer
        LblTime.Text = ts.ToString("m\:ss")

        'Update the speed label
        Dim TotSeconds As Integer = CInt((Now - StartTransfer).TotalSeconds)
        If TotSeconds > 0 Then LblSpeed.Text = Helper.WinFormatByteSize(CLng(FileOffset / TotSeconds)) & "/sec"
    End Sub

    Private Sub RetryTimer_Tick(sender As System.Object, e As System.EventArgs) Handles RetryTimer.Tick
        'Retransmit the last packet due to a timeout

        'Restart the timer and retry later
        RetryCount += 1

        'Rearm timer
        Select Case CurrentState
            Case eState.TXStarting, eState.TXSending
                'Retransmit packet
                iTransmitPacket()
                RetryTimer.Enabled = False
                RetryTimer.Enabled = True

            Case eState.RXStarting
                'Request download
                RaiseEvent SendData(Me, Chr(StartingChar))
                RetryTimer.Enabled = False
                RetryTimer.Enabled = True

            Case eState.RXReceiving
                'Request the retransmission of the last packet
                RaiseEvent SendData(Me, Chr(NAK))
                RetryTimer.Enabled = False
                RetryTimer.Enabled = True
        End Select
    End Sub

    Private Sub BtnCancel_Click(sender As System.Object, e As System.EventArgs) Handles BtnCancel.Click
        'Handle click on the cancel/OK button

        If MsgBox("Cancel transfer?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then Exit Sub
        RaiseEvent TransferCompleted(Me, eTransferResult.Failed)
        iEnd()
        Me.Close()
    End Sub

    Private Sub BtnOK_Click(sender As System.Object, e As System.EventArgs) Handles BtnOK.Click
        'Handle click on the cancel/OK button
        Me.Close()
    End Sub

    Private Sub TmrSaveFilename_Tick(sender As System.Object, e As System.EventArgs) Handles TmrSaveFilename.Tick
        'Ask user where to save file

        TmrSaveFilename.Enabled = False

        Dim sfd As New SaveFileDialog
        sfd.Filter = "All Files|*"
        sfd.Title = "XModem Download..."
        If sfd.ShowDialog = Windows.Forms.DialogResult.OK Then

            RxFileName = sfd.FileName
            LblFilename.Text = RxFileName
            'Save received data to file, if transfer has already completed
            If CurrentState = eState.RXWaitingFilename Then
                CurrentState = eState.Idle
                iSaveDownload()
            End If
        Else
            iEnd()
        End If
    End Sub
#End Region

#Region " PRIVATE METHODS - GENERIC "

    Private Sub iEndDownload(ByVal Txt As String, LabelColor As Color)
        'State machine must be advanced separately, depending on the action taken by the calling method, i.e.
        'receiving data (that has to be saved later) vs discarding data (i.e. in case of cancellation or power loss)

        'Update labels
        LblCompleted.Text = Txt
        LblCompleted.ForeColor = LabelColor
        LblCompleted.Visible = True

        'Disable timers
        RetryTimer.Enabled = False
        TmrElapsed.Enabled = False

        'Setup progressbar
        PB.Style = ProgressBarStyle.Blocks
        PB.Maximum = 1
        PB.Value = 1

        'Close this form automatically, if set, once the calling method has advanced the state machine
        If AutoClose Then
            Me.BeginInvoke(New MethodInvoker(AddressOf Me.Close))
        Else
            BtnOK.Visible = True
        End If
    End Sub

    Private Sub iSaveDownload()
        'Save the received data to file. If what is received is a bitstream, it should be extracted by the calling unit,
        'i.e. after saving the file to disk 

        'Enumerate the bytes in the arrays and save to a new string
        Dim res As Boolean = False
        Dim DataCount As Integer = CInt(FileOffset) 'bytes received, whatever the size of each packet
        Dim bData(DataCount - 1) As Byte
        FileOffset = 0
        For Each Data As String In RXDataQueue
            For n As Integer = 0 To Data.Length - 1
                bData(CInt(FileOffset)) = CByte(Asc(Data.Substring(n, 1)))
                FileOffset += 1
            Next
        Next

        'Save the file to disk
        Try
            System.IO.File.WriteAllBytes(RxFileName, bData)
            res = True
        Catch ex As Exception
        End Try

        If res = True Then
            LblCompleted.Text = "File saved!"
            LblCompleted.ForeColor = Color.Green
            RaiseEvent TransferCompleted(Me, eTransferResult.FileSaved)
        Else
            LblCompleted.Text = "An error occurred while saving the file"
            LblCompleted.ForeColor = Color.Red
            RaiseEvent TransferCompleted(Me, eTransferResult.FileError)
        End If
    End Sub

    Private Sub iInitLabels()
        'Init dynamic labels

        LblFilesize.Text = ""
        LblTransferred.Text = ""
        LblTime.Text = ""
        LblSpeed.Text = ""
        LblMode.Text = ""
        BtnCancel.Enabled = False
    End Sub

    Private Sub iEnd()
        'Reset stated machines
        Select Case CurrentState
            Case eState.RXStarting, eState.RXReceiving
                'Send cancellation char
                RaiseEvent SendData(Me, Chr(CAN))
        End Select

        'Stop timers
        RetryTimer.Enabled = False
        TmrElapsed.Enabled = False

        'Clear file data buffer
        If FileData IsNot Nothing Then ReDim FileData(-1)

        'Clear download packets buffer
        RXDataQueue.Clear()

        'Set idle state
        CurrentState = eState.Idle
    End Sub

    Private Sub iUpdateTransferred()
        'Update transferred label

        'No transmission in progress?
        Dim uploading As Boolean
        If FileData Is Nothing OrElse FileData.Length = 0 Then uploading = False Else uploading = True

        'Prepare subtext: if uploading, show pc completed. Else, show retries
        Dim p As Single
        If Not uploading Then p = 0.0 Else p = CSng(FileOffset / FileData.Length)

        'Update label's text
        Dim txt As String = Helper.WinFormatByteSize(FileOffset) & " ("
        If uploading Then txt = txt & (100 * p).ToString("0.0") & "%, "
        If RetryCount = 0 Then
            txt = txt & "No retransmissions)"
        Else
            txt = txt & RetryCount & " retransmissions)"
        End If
        LblTransferred.Text = txt

        'Update progressbar
        If uploading Then
            Dim pos As Integer = CInt(FileOffset \ 1024) 'make sure the division is done using integer arithmetic
            If pos < PB.Maximum Then PB.Value = pos + 1
            PB.Value = pos
        End If
    End Sub

    Private Sub iUpdateMode()
        'Update mode label
        Select Case CurrentMode
            Case eXModemMode.Checksum
                LblMode.Text = "Checksum"
            Case eXModemMode.CRC
                LblMode.Text = "CRC"
            Case eXModemMode.CRC1K
                LblMode.Text = "1K - CRC"
            Case eXModemMode.Checksum1K
                LblMode.Text = "1K - Checksum"
            Case Else
                LblMode.Text = "???"
        End Select
    End Sub


    Private Function DoCCITTCrc(ByVal Crc As UShort, ByVal b As Byte) As UShort
        'Calculate 16-bit CRC
        Crc = CUShort(((256 * Crc) Xor CCITTTable((Crc \ 256) Xor b)) And &HFFFF)
        Return Crc
    End Function

    Private Function DoCCITTCrc(ByRef Data As String) As UShort
        'Calculate CRC of the text data, one character at a time
        Dim Crc As Int32 = 0
        For n As Integer = 0 To Data.Length - 1
            Dim b As Byte = CByte(Asc(Data.Substring(n, 1)))
            Crc = ((256 * Crc) Xor CCITTTable((Crc \ 256) Xor b)) And &HFFFF
        Next
        Return CUShort(Crc)
    End Function

    Private Function iAppendData(ByRef SB As Text.StringBuilder, ByVal Count As Integer, ByVal CalcCRC As Boolean) As UShort
        'Append data to the StringBuilder
        '-SB is the StringBuilder containg the full packet
        '-Count: count of the number of bytes to append to SB. If the remaining file length is less than these bytes, the remaining bytes will be '0x00'
        '-CalcCRC: False=calculate Checksum, True=calculate CRC
        'RETURN: CRC/Checksum

        'Enumerate file and append bytes
        Dim Crc As UShort
        Dim Sum As Integer
        Dim Bytes As Integer = CInt(FileData.Length - FileOffset)
        If Bytes > Count Then Bytes = Count
        Dim iByte As Integer
        For iByte = 0 To Bytes - 1
            Dim b As Byte = FileData(CInt(FileOffset + iByte))
            SB.Append(Chr(b))
            Sum += b
            Crc = DoCCITTCrc(Crc, b)
        Next

        'Append bytes until the required length is reached (fill padding bytes with 0x00)
        For iByte = iByte To Count - 1
            SB.Append(vbNullChar)
            Crc = DoCCITTCrc(Crc, 0)
        Next

        'Return the CRC or the checksum
        If CalcCRC Then
            Return Crc
        Else
            Return CUShort(Sum And &HFF)
        End If
    End Function

    Private Sub iPreparePacket(ByVal NextPkt As Boolean)
        'Prepare the packet to send

        'Update packet number
        If NextPkt Then CurrentPktNo = (CurrentPktNo + 1) And &HFF

        'Clear buffer
        XModemPkt.Clear()

        'Append payload
        Dim Checksum As UShort
        Select Case CurrentMode

            Case eXModemMode.Checksum

                'Move to the next block of the file
                If NextPkt Then FileOffset += 128

                XModemPkt.Append(Chr(SOH))
                XModemPkt.Append(Chr(CurrentPktNo))
                XModemPkt.Append(Chr(255 - CurrentPktNo))
                Checksum = iAppendData(XModemPkt, 128, False)
                XModemPkt.Append(Chr(Checksum And &HFF))

            Case eXModemMode.CRC

                'Move to the next block of the file
                If NextPkt Then FileOffset += 128

                XModemPkt.Append(Chr(SOH))
                XModemPkt.Append(Chr(CurrentPktNo))
                XModemPkt.Append(Chr(255 - CurrentPktNo))
                Checksum = iAppendData(XModemPkt, 128, True)
                XModemPkt.Append(Chr(Checksum \ 256))
                XModemPkt.Append(Chr(Checksum And &HFF))

            Case eXModemMode.Checksum1K

                'Move to the next block of the file
                If NextPkt Then FileOffset += 1024

                XModemPkt.Append(Chr(STX))
                XModemPkt.Append(Chr(CurrentPktNo))
                XModemPkt.Append(Chr(255 - CurrentPktNo))
                Checksum = iAppendData(XModemPkt, 1024, False)
                XModemPkt.Append(Chr(Checksum And &HFF))

            Case eXModemMode.CRC1K

                'Move to the next block of the file
                If NextPkt Then FileOffset += 1024

                XModemPkt.Append(Chr(STX))
                XModemPkt.Append(Chr(CurrentPktNo))
                XModemPkt.Append(Chr(255 - CurrentPktNo))
                Checksum = iAppendData(XModemPkt, 1024, True)
                XModemPkt.Append(Chr(Checksum \ 256))
                XModemPkt.Append(Chr(Checksum And &HFF))
        End Select
    End Sub

    Private Sub iTransmitPacket()
        'Trasmit the preapared packet

        RaiseEvent SendData(Me, XModemPkt.ToString)

        'Rearm timeout timer waiting for the reply
        RetryTimer.Enabled = False 'disable during sending
        RetryTimer.Enabled = True 'rearm after sending
    End Sub

    Private Function iReceivePacket(ByVal Pkt As String, ByVal PktBytes As Integer) As Boolean
        'Receive and verify a xmodem prepared packet
        'Return true if reception was successful

        'Check packet number (the previous packet, sent again because our ACK got lost, is acknowledged and discarded)
        If Asc(Pkt.Substring(1, 1)) = ((CurrentPktNo - 1) And &HFF) And Asc(Pkt.Substring(2, 1)) = 255 - ((CurrentPktNo - 1) And &HFF) Then Return True
        If Asc(Pkt.Substring(1, 1)) <> CurrentPktNo Then Return False
        If Asc(Pkt.Substring(2, 1)) <> 255 - CurrentPktNo Then Return False

        'Validate checksum
        Select Case CurrentMode

            Case eXModemMode.Checksum, eXModemMode.Checksum1K
                'Compare Checksum (LSB only)
                Dim Checksum As Integer = 0
                For n As Integer = 3 To PktBytes + 2 'bytes 1 and 2 are pkt# and ~Pkt# and have already been checked
                    Checksum += Asc(Pkt.Substring(n, 1))
                Next
                If (Checksum And &HFF) <> Asc(Pkt.Substring(PktBytes + 3)) Then Return False

            Case eXModemMode.CRC, eXModemMode.CRC1K
                'Compare CRC
                Dim Crc As Integer = 0
                For n As Integer = 3 To PktBytes + 2 'bytes 1 and 2 are pkt# and ~Pkt# and have already been checked
                    Crc = DoCCITTCrc(CUShort(Crc), CByte(Asc(Pkt.Substring(n, 1))))
                Next
                If (Crc \ 256 <> Asc(Pkt.Substring(PktBytes + 3))) Or ((Crc And &HFF) <> Asc(Pkt.Substring(PktBytes + 4))) Then Return False
        End Select

        'Bytes have been received and validated successfully
        RXDataQueue.Enqueue(Pkt.Substring(3, PktBytes))
        CurrentPktNo = (CurrentPktNo + 1) And &HFF

        FileOffset += PktBytes
        Return True
    End Function

    Private Function iGetBitstreamOffset(ByVal BitData() As Byte) As Integer
        'Determine the starting offset by skipping the bitstream header 

        'Find the first string after the file data and get the offset to the bitstream, if any
        If BitData.Length < 2 Then Return 0
        Dim Offset As Integer = (BitData(0) * 256 + BitData(1)) + 2
        If BitData.Length < (Offset + 5 + 1) Then Return 0
        If BitData(Offset) <> 0 Or BitData(Offset + 1) <> 1 Or BitData(Offset + 2) <> Asc("a") Then Return 0 'No string?
        Offset += (BitData(Offset + 3) * 256 + BitData(Offset + 4)) + 5

        'Enter into a loop that reads all strings until the 'e' string is found, since that should indicate the start of the binary data
        Dim Res As Integer
        Dim ResOffset As Integer
        Do
            If BitData.Length < (Offset + 2 + 1) Then Return 0

            'Get string type
            Res = BitData(Offset)
            ResOffset = Offset + 5

            'Get the offset of the next string
            Offset += (BitData(Offset + 1) * 256 + BitData(Offset + 2)) + 3
        Loop Until Res = Asc("e")

        Return ResOffset
    End Function
#End Region

End Class
