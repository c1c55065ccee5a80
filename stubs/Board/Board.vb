Imports System.IO
Imports System.IO.Ports
Imports System.Text

''' <summary>
''' Stand-in for the RGB LED matrix FPGA board, at the far end of a pseudo-terminal pair: it plays
''' the board's console and bootloader as Quabetra's code expects them. Usage:
''' Board.exe port folder. The slot images that LoadBitstream receives are stored in the folder.
''' </summary>
Module Board

    Private Const SOH As Integer = &H1
    Private Const STX As Integer = &H2
    Private Const EOT As Integer = &H4
    Private Const ACK As Integer = &H6
    Private Const NAK As Integer = &H15
    Private Const CAN As Integer = &H18
    Private Const KeyCode As String = "741852"
    Private ReadOnly Prompt As String = ChrW(27) & "[0;1;44m>" & ChrW(27) & "[0;44;37m"

    Private Port As SerialPort
    Private Folder As String
    Private HexBytes As Integer 'data bytes of the Intel HEX records since the last end record

    Sub Main(ByVal Args() As String)
        Port = New SerialPort(Args(0), 115200)
        Port.Encoding = Encoding.GetEncoding(28591)
        Folder = Args(1)
        Port.Open()
        Boot()

        Dim Line As New StringBuilder
        Do
            Dim B As Integer = ReadByte(1000)
            Select Case B
                Case -1
                Case 27
                    ' ESC ESC, as the soft reset sends it, starts a fresh line.
                    Line.Clear()
                Case 13, 10
                    Send(vbCrLf)
                    If B = 13 Or Line.Length > 0 Then RunLine(Line.ToString)
                    Line.Clear()
                Case 8, 127
                    If Line.Length > 0 Then
                        Line.Length -= 1
                        Send(ChrW(8) & " " & ChrW(8))
                    End If
                Case Else
                    Line.Append(ChrW(B))
                    Send(ChrW(B).ToString)
            End Select
        Loop
    End Sub

    Private Sub Send(ByVal Text As String)
        Port.Write(Text)
    End Sub

    ''' <summary>
    ''' The next byte from the port, or -1 when none comes within Milliseconds.
    ''' </summary>
    Private Function ReadByte(ByVal Milliseconds As Integer) As Integer
        Port.ReadTimeout = Milliseconds
        Try
            Return Port.ReadByte()
        Catch ex As TimeoutException
            Return -1
        End Try
    End Function

    Private Sub Boot()
        Send("Booting ..." & vbCrLf & "RGB matrix bootloader" & vbCrLf & Prompt)
    End Sub

    Private Sub RunLine(ByVal Line As String)
        Dim Words() As String = Line.Trim.Split(New Char() {" "c}, 2)
        Dim Args() As String = If(Words.Length > 1, Words(1).Split(","c), New String() {})

        Select Case Words(0)
            Case ""
            Case "Reboot"
                Boot()
                Return
            Case "EraseBitstream"
                If Args.Length < 2 OrElse Args(0) <> KeyCode Then
                    Send("Bad arguments" & vbCrLf)
                Else
                    For Each F As String In Directory.GetFiles(Folder, "slot" & Args(1) & "-*")
                        File.Delete(F)
                    Next
                    Send("Slot " & Args(1) & " erased" & vbCrLf)
                End If
            Case "LoadBitstream"
                If Args.Length < 3 OrElse Args(0) <> KeyCode Then
                    Send("Bad arguments" & vbCrLf)
                Else
                    Dim Data() As Byte = ReceiveFile()
                    If Data Is Nothing Then
                        Send("Transfer failed" & vbCrLf)
                    Else
                        File.WriteAllBytes(Path.Combine(Folder, "slot" & Args(1) & "-" & Args(2) & ".bin"), Data)
                        Send("Slot " & Args(1) & " loaded: " & Data.Length & " bytes" & vbCrLf)
                    End If
                End If
            Case "SendFile"
                If Words.Length < 2 OrElse Not File.Exists(Words(1)) Then
                    Send("No such file" & vbCrLf)
                Else
                    SendFile(File.ReadAllBytes(Words(1)))
                    Send(vbCrLf & "File sent" & vbCrLf)
                End If
            Case Else
                If Line.StartsWith(":") Then
                    If Not HexRecord(Line.Trim) Then Return
                Else
                    Send("Unknown command: " & Words(0) & vbCrLf)
                End If
        End Select
        Send(Prompt)
    End Sub

    ''' <summary>
    ''' Checks one Intel HEX record and counts its data bytes. False while the program goes on
    ''' (no prompt); at the end record it tells what it loaded and runs it.
    ''' </summary>
    Private Function HexRecord(ByVal Line As String) As Boolean
        Dim Bytes As New List(Of Byte)
        Try
            For n As Integer = 1 To Line.Length - 2 Step 2
                Bytes.Add(Convert.ToByte(Line.Substring(n, 2), 16))
            Next
        Catch ex As FormatException
            Bytes.Clear()
        End Try
        If Bytes.Count < 5 OrElse Bytes.Count <> Bytes(0) + 5 OrElse (Bytes.Sum(Function(B) CInt(B)) And &HFF) <> 0 Then
            Send("Intel HEX checksum error" & vbCrLf)
            Return True
        End If
        Select Case Bytes(3)
            Case 0
                HexBytes += Bytes(0)
                Return False
            Case 1
                Send("Loaded " & HexBytes & " bytes, running" & vbCrLf)
                HexBytes = 0
                Return True
        End Select
        Return False
    End Function

    Private Function Crc16(ByVal Data() As Byte, ByVal Start As Integer, ByVal Count As Integer) As Integer
        Dim Crc As Integer = 0
        For n As Integer = Start To Start + Count - 1
            Crc = Crc Xor (CInt(Data(n)) << 8)
            For Bit As Integer = 1 To 8
                Crc = If((Crc And &H8000) <> 0, (Crc << 1) Xor &H1021, Crc << 1) And &HFFFF
            Next
        Next
        Return Crc
    End Function

    ''' <summary>
    ''' Receives a file by XMODEM-CRC, 128-byte or 1K blocks. Nothing when it fails.
    ''' </summary>
    Private Function ReceiveFile() As Byte()
        Dim Data As New List(Of Byte)
        Dim Expected As Integer = 1
        Dim B As Integer = -1

        ' 'C' about every two seconds asks for CRC until the first block comes.
        For Tries As Integer = 1 To 30
            Port.Write(New Byte() {AscW("C"c)}, 0, 1)
            B = ReadByte(2000)
            If B = SOH Or B = STX Or B = EOT Or B = CAN Then Exit For
        Next
        Do
            Select Case B
                Case EOT
                    Port.Write(New Byte() {ACK}, 0, 1)
                    Return Data.ToArray
                Case SOH, STX
                    Dim Size As Integer = If(B = SOH, 128, 1024)
                    Dim Block(Size + 3) As Byte
                    Dim Got As Integer = 0
                    Do While Got < Block.Length
                        Dim C As Integer = ReadByte(1000)
                        If C < 0 Then Exit Do
                        Block(Got) = CByte(C)
                        Got += 1
                    Loop
                    Dim Crc As Integer = Crc16(Block, 2, Size)
                    If Got = Block.Length AndAlso Block(0) = (Expected And &HFF) AndAlso Block(1) = 255 - Block(0) AndAlso
                            Crc = CInt(Block(Size + 2)) * 256 + Block(Size + 3) Then
                        Data.AddRange(Block.Skip(2).Take(Size))
                        Expected += 1
                        Port.Write(New Byte() {ACK}, 0, 1)
                    ElseIf Got = Block.Length AndAlso Block(0) = ((Expected - 1) And &HFF) Then
                        Port.Write(New Byte() {ACK}, 0, 1) 'a block sent again
                    Else
                        Port.Write(New Byte() {NAK}, 0, 1)
                    End If
                Case CAN, -1
                    Return Nothing
            End Select
            B = ReadByte(10000)
        Loop
    End Function

    ''' <summary>
    ''' Sends a file by XMODEM in 128-byte blocks, with CRC or checksum as the receiver asks ('C'
    ''' or NAK), the last block padded with &amp;H1A; then EOT, without insisting on its ACK.
    ''' </summary>
    Private Sub SendFile(ByVal Data() As Byte)
        Dim B As Integer
        Do
            B = ReadByte(60000)
            If B = -1 Or B = CAN Then Return
        Loop Until B = AscW("C"c) Or B = NAK
        Dim UseCrc As Boolean = (B = AscW("C"c))

        Dim Blocks As Integer = Math.Max(1, (Data.Length + 127) \ 128)
        For n As Integer = 0 To Blocks - 1
            Dim Pkt As New List(Of Byte) From {SOH, CByte((n + 1) And &HFF), CByte(255 - ((n + 1) And &HFF))}
            Dim Payload(127) As Byte
            For i As Integer = 0 To 127
                Payload(i) = If(n * 128 + i < Data.Length, Data(n * 128 + i), CByte(&H1A))
            Next
            Pkt.AddRange(Payload)
            If UseCrc Then
                Dim Crc As Integer = Crc16(Payload, 0, 128)
                Pkt.Add(CByte(Crc >> 8))
                Pkt.Add(CByte(Crc And &HFF))
            Else
                Pkt.Add(CByte(Payload.Sum(Function(X) CInt(X)) And &HFF))
            End If
            For Tries As Integer = 1 To 10
                Port.Write(Pkt.ToArray, 0, Pkt.Count)
                Do
                    B = ReadByte(5000)
                Loop Until B = ACK Or B = NAK Or B = CAN Or B = -1
                If B = ACK Or B = CAN Then Exit For
            Next
            If B <> ACK Then Return
        Next
        Port.Write(New Byte() {EOT}, 0, 1)
        ReadByte(1000)
    End Sub

End Module
