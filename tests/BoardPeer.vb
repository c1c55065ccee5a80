''' <summary>
''' The board at the far end of the line, for XModem and BootLoaderWizard as Terminal joins them:
''' Take gets what they send (their SendData), and the answers go back through Reply (their
''' ReceiveData) from a timer, as the serial port hands them on. It runs the bootloader's
''' commands, receives uploads and sends the packets of a download.
''' </summary>
Friend Class BoardPeer

    Public Const Prompt As String = ChrW(27) & "[0;1;44m>" & ChrW(27) & "[0;44;37m"
    Public Const ACK As Char = ChrW(6)
    Public Const NAK As Char = ChrW(&H15)
    Public Const EOT As Char = ChrW(4)
    Public Const CAN As Char = ChrW(&H18)

    Public Reply As Action(Of String)
    Public ReadOnly Received As New Text.StringBuilder 'all that came from the program
    Public ReadOnly Commands As New List(Of String) 'the console lines run
    Public ReadOnly Images As New Dictionary(Of Integer, Byte()) 'uploads, by slot (0 outside the bootloader)
    Public ReadOnly Answers As New List(Of Char) 'the program's ACK or NAK to each download packet
    Public StartChar As Char = "C"c 'how an upload is asked for: "C" for CRC, NAK for checksum
    Public RefuseBlocks As Boolean 'answer an upload block with CAN, cancelling the upload
    Public NakBlocks As Integer 'answer this many upload blocks with NAK, as if they came corrupted
    Public ReadOnly ToSend As New Queue(Of String) 'download packets, one sent per answer, then EOT

    Private ReadOnly Outbox As New Queue(Of String)
    Private WithEvents Tmr As New Timer With {.Interval = 5, .Enabled = True}
    Private ReadOnly Pending As New Text.StringBuilder 'a command line or an upload block coming in
    Private ReceiveSlot As Integer = -1
    Private FirstBlockSeen As Boolean
    Private NextAsk As Date
    Private ReadOnly Image As New List(Of Byte)

    Public Sub ExpectUpload(Optional ByVal Slot As Integer = 0)
        ReceiveSlot = Slot
        FirstBlockSeen = False
        Image.Clear()
        NextAsk = Now.AddMilliseconds(200)
    End Sub

    Public Sub Take(ByVal Data As String)
        Received.Append(Data)
        If ToSend.Count > 0 Or Answers.Count > 0 Then
            For Each C As Char In Data
                If C = ACK Or C = NAK Then Answers.Add(C)
            Next
            Outbox.Enqueue(If(ToSend.Count > 0, ToSend.Dequeue(), EOT))
        ElseIf ReceiveSlot >= 0 Then
            Pending.Append(Data)
            iTakeBlocks()
        Else
            For Each C As Char In Data
                Select Case C
                    Case ChrW(27) : Pending.Clear()
                    Case vbCr(0)
                        iRunLine(Pending.ToString)
                        Pending.Clear()
                    Case Else : Pending.Append(C)
                End Select
            Next
        End If
    End Sub

    Private Sub iRunLine(ByVal Line As String)
        Commands.Add(Line)
        If Line = "Reboot" Then
            Outbox.Enqueue("Booting ..." & vbCrLf & Prompt)
        ElseIf Line.StartsWith("LoadBitstream 741852,") Then
            ExpectUpload(CInt(Line.Split(","c)(1)))
        Else
            Outbox.Enqueue(vbCrLf & Prompt)
        End If
    End Sub

    Private Sub iTakeBlocks()
        Do While Pending.Length > 0
            Select Case Pending(0)
                Case EOT
                    Pending.Clear()
                    Images(ReceiveSlot) = Image.ToArray
                    Outbox.Enqueue(ACK & If(ReceiveSlot > 0, "Loaded" & vbCrLf & Prompt, ""))
                    ReceiveSlot = -1
                Case ChrW(1), ChrW(2)
                    Dim Size As Integer = If(Pending(0) = ChrW(1), 128, 1024)
                    Dim CheckLen As Integer = If(StartChar = "C"c, 2, 1)
                    If Pending.Length < 3 + Size + CheckLen Then Return
                    Dim Block As String = Pending.ToString(0, 3 + Size + CheckLen)
                    Pending.Remove(0, Block.Length)
                    FirstBlockSeen = True
                    Dim Payload() As Byte = Block.Substring(3, Size).Select(Function(C) CByte(Asc(C))).ToArray
                    If RefuseBlocks Then
                        Outbox.Enqueue(CAN)
                    ElseIf NakBlocks > 0 Then
                        NakBlocks -= 1
                        Outbox.Enqueue(NAK)
                    ElseIf Block = Packet(Asc(Block(1)), Payload, CheckLen = 2, Size) Then
                        Image.AddRange(Payload)
                        Outbox.Enqueue(ACK)
                    Else
                        Outbox.Enqueue(NAK)
                    End If
                Case Else
                    Pending.Remove(0, 1)
            End Select
        Loop
    End Sub

    Private Sub Tmr_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Tmr.Tick
        If ReceiveSlot >= 0 And Not FirstBlockSeen And Now >= NextAsk Then
            Outbox.Enqueue(StartChar)
            NextAsk = Now.AddMilliseconds(300)
        End If
        If Outbox.Count > 0 Then Reply(Outbox.Dequeue())
    End Sub

    ''' <summary>
    ''' An XMODEM packet: SOH (128) or STX (1024), its number, the payload padded with &amp;H1A,
    ''' then CRC-16 or the checksum.
    ''' </summary>
    Public Shared Function Packet(ByVal Number As Integer, ByVal Payload() As Byte, ByVal UseCrc As Boolean, Optional ByVal Size As Integer = 128) As String
        Dim Data As New List(Of Byte)(Payload)
        Do While Data.Count < Size
            Data.Add(&H1A)
        Loop
        Dim Crc As Integer = 0
        For Each B As Byte In Data
            Crc = Crc Xor (CInt(B) << 8)
            For Bit As Integer = 1 To 8
                Crc = If((Crc And &H8000) <> 0, (Crc << 1) Xor &H1021, Crc << 1) And &HFFFF
            Next
        Next
        Dim Check As String = If(UseCrc, Chr(Crc >> 8) & Chr(Crc And &HFF), Chr(Data.Sum(Function(B) CInt(B)) And &HFF).ToString)
        Return Chr(If(Size = 128, 1, 2)) & Chr(Number) & Chr(255 - Number) & New String(Data.Select(Function(B) Chr(B)).ToArray) & Check
    End Function

End Class
