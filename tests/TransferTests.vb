''' <summary>
''' Jobs 11, 12 and 13: XMODEM upload and download and the FPGA programmer wizard, through XModem
''' and BootLoaderWizard as Terminal joins them, against a board peer.
''' </summary>
Public Class TransferTests

    Private Shared Function RandomBytes(ByVal Count As Integer, ByVal First As Byte) As Byte()
        Dim Data(Count - 1) As Byte
        Call New Random(Count).NextBytes(Data)
        Data(0) = First
        Return Data
    End Function

    ''' <summary>
    ''' Uploads Data in Mode to a peer that asks with StartChar and NAKs the first NakBlocks
    ''' blocks; gives the result, the XModem window and the peer.
    ''' </summary>
    Private Shared Function Upload(ByVal Data() As Byte, ByVal Mode As XModem.eXModemMode, ByVal StartChar As Char,
                                   ByRef Window As XModem, ByRef Peer As BoardPeer, Optional ByVal NakBlocks As Integer = 0) As XModem.eTransferResult
        Dim Result As XModem.eTransferResult = CType(-1, XModem.eTransferResult)
        Dim FileName As String = IO.Path.GetTempFileName
        IO.File.WriteAllBytes(FileName, Data)
        Dim XM As New XModem
        Dim P As New BoardPeer With {.StartChar = StartChar, .NakBlocks = NakBlocks, .Reply = Sub(D) XM.ReceiveData(D)}
        AddHandler XM.SendData, Sub(ByRef S As XModem, ByRef D As String) P.Take(D)
        AddHandler XM.TransferCompleted, Sub(ByRef S As XModem, R As XModem.eTransferResult) Result = R
        P.ExpectUpload()
        Dim BtnOK As Button = CType(XM.Controls.Find("BtnOK", True)(0), Button)
        Ui.WhenTrue(Function() BtnOK.Visible, Sub() BtnOK.PerformClick())
        XM.UploadFile(FileName, Mode, Nothing)
        Window = XM
        Peer = P
        IO.File.Delete(FileName)
        Return Result
    End Function

    Private Shared Function LabelText(ByVal XM As XModem, ByVal Name As String) As String
        Return XM.Controls.Find(Name, True)(0).Text
    End Function

    ''' <summary>
    ''' Downloads in Mode from a peer that sends Packets, into a window that closes itself when
    ''' AutoClose is set; gives the result and the saved bytes.
    ''' </summary>
    Private Shared Function Download(ByVal Mode As XModem.eXModemMode, ByVal Peer As BoardPeer, ByRef Saved() As Byte,
                                     Optional ByVal AutoClose As Boolean = False) As XModem.eTransferResult
        Dim Result As XModem.eTransferResult = CType(-1, XModem.eTransferResult)
        Dim FileName As String = IO.Path.GetTempFileName
        Dim XM As New XModem With {.AutoClose = AutoClose}
        Peer.Reply = Sub(D) XM.ReceiveData(D)
        AddHandler XM.SendData, Sub(ByRef S As XModem, ByRef D As String) Peer.Take(D)
        AddHandler XM.TransferCompleted, Sub(ByRef S As XModem, R As XModem.eTransferResult) Result = R
        Dim BtnOK As Button = CType(XM.Controls.Find("BtnOK", True)(0), Button)
        Ui.WhenTrue(Function() BtnOK.Visible, Sub() BtnOK.PerformClick())
        XM.DownloadFile(FileName, Mode, Nothing)
        Saved = IO.File.ReadAllBytes(FileName)
        IO.File.Delete(FileName)
        Return Result
    End Function

    <Fact>
    Public Sub UploadSendsTheFileInXmodem1KBlocks()
        Ui.Run(Sub()
                   Dim Data() As Byte = RandomBytes(3000, 1)
                   Dim XM As XModem = Nothing
                   Dim Peer As BoardPeer = Nothing
                   ' The first block comes corrupted to the board, which NAKs it, and is sent again.
                   Assert.Equal(XModem.eTransferResult.Done, Upload(Data, XModem.eXModemMode.CRC1K, "C"c, XM, Peer, 1))
                   Assert.Equal("1K - CRC", LabelText(XM, "LblMode"))
                   Assert.Equal("2.92 KB (3,000 bytes)", LabelText(XM, "LblFilesize"))
                   Assert.Equal("Transfer completed!", XM.LblCompleted.Text)
                   Assert.EndsWith("1 retransmissions)", LabelText(XM, "LblTransferred"))
                   Assert.Equal(Data.Concat(New Byte(71) {}), Peer.Images(0))
               End Sub)
    End Sub

    <Fact>
    Public Sub TheSenderTakesCrcOrChecksumAsTheReceiverAsks()
        Ui.Run(Sub()
                   Dim Data() As Byte = RandomBytes(200, 1)
                   Dim XM As XModem = Nothing
                   Dim Peer As BoardPeer = Nothing
                   ' NAK asks for checksum: 128-byte packets with one check byte.
                   Assert.Equal(XModem.eTransferResult.Done, Upload(Data, XModem.eXModemMode.CRC, BoardPeer.NAK, XM, Peer))
                   Assert.Equal("Checksum", LabelText(XM, "LblMode"))
                   Assert.Equal(Data.Concat(New Byte(55) {}), Peer.Images(0))

                   ' C asks for CRC, and 1K blocks stay 1K.
                   Assert.Equal(XModem.eTransferResult.Done, Upload(Data, XModem.eXModemMode.Checksum1K, "C"c, XM, Peer))
                   Assert.Equal("1K - CRC", LabelText(XM, "LblMode"))
                   Assert.Equal(1024, Peer.Images(0).Length)
               End Sub)
    End Sub

    <Fact>
    Public Sub DownloadSavesWhatTheBoardSends()
        Ui.Run(Sub()
                   Dim Data() As Byte = RandomBytes(200, 1)
                   Dim Peer As New BoardPeer
                   Peer.ToSend.Enqueue(BoardPeer.Packet(1, Data.Take(128).ToArray, True))
                   Peer.ToSend.Enqueue(BoardPeer.Packet(2, Data.Skip(128).ToArray, True))
                   Dim Saved() As Byte = Nothing
                   Assert.Equal(XModem.eTransferResult.FileSaved, Download(XModem.eXModemMode.CRC, Peer, Saved))
                   Assert.Equal("C", Peer.Received.ToString(0, 1))
                   Assert.Equal(Data.Concat(Enumerable.Repeat(CByte(&H1A), 56)), Saved)

                   ' Line noise before the first packet is skipped, and the first packet, sent again
                   ' because the board missed our ACK, is acknowledged and not saved twice.
                   Peer = New BoardPeer
                   Peer.ToSend.Enqueue(vbCrLf & BoardPeer.Packet(1, Data.Take(128).ToArray, True))
                   Peer.ToSend.Enqueue(BoardPeer.Packet(1, Data.Take(128).ToArray, True))
                   Peer.ToSend.Enqueue(BoardPeer.Packet(2, Data.Skip(128).ToArray, True))
                   Assert.Equal(XModem.eTransferResult.FileSaved, Download(XModem.eXModemMode.CRC, Peer, Saved))
                   Assert.Equal({BoardPeer.ACK, BoardPeer.ACK, BoardPeer.ACK}, Peer.Answers)
                   Assert.Equal(Data.Concat(Enumerable.Repeat(CByte(&H1A), 56)), Saved)

                   ' A window that closes itself still saves the file, without asking to cancel.
                   Peer = New BoardPeer
                   Peer.ToSend.Enqueue(BoardPeer.Packet(1, Data.Take(128).ToArray, True))
                   Peer.ToSend.Enqueue(BoardPeer.Packet(2, Data.Skip(128).ToArray, True))
                   Assert.Equal(XModem.eTransferResult.FileSaved, Download(XModem.eXModemMode.CRC, Peer, Saved, True))
                   Assert.Equal(Data.Concat(Enumerable.Repeat(CByte(&H1A), 56)), Saved)
               End Sub)
    End Sub

    <Fact>
    Public Sub ABadBlockIsAnsweredWithNakAndTakenWhenSentAgain()
        Ui.Run(Sub()
                   Dim Data() As Byte = RandomBytes(128, 1)
                   Dim Good As String = BoardPeer.Packet(1, Data, False)
                   Dim Peer As New BoardPeer
                   Peer.ToSend.Enqueue(Good.Substring(0, 131) & Chr((Asc(Good(131)) + 1) And &HFF))
                   Peer.ToSend.Enqueue(Good)
                   Dim Saved() As Byte = Nothing
                   Assert.Equal(XModem.eTransferResult.FileSaved, Download(XModem.eXModemMode.Checksum, Peer, Saved))
                   ' The first NAK asks for checksum; then the bad block's NAK and the good one's ACK.
                   Assert.Equal({BoardPeer.NAK, BoardPeer.NAK, BoardPeer.ACK}, Peer.Answers)
                   Assert.Equal(Data, Saved)
               End Sub)
    End Sub

    ''' <summary>
    ''' Runs the wizard against Peer with the given slots checked and files chosen, sending a soft
    ''' reset, and closes it at the end; gives the wizard and the result its last page showed.
    ''' </summary>
    Private Shared Function RunWizard(ByVal Peer As BoardPeer, ByVal Slots As Dictionary(Of Integer, String), ByRef Result As String) As BootLoaderWizard
        For n As Integer = 1 To 15
            SaveSetting("QuabetraNet", "Terminale", "UploadToSlot" & n, "0")
        Next
        Dim BLW As New BootLoaderWizard
        Peer.Reply = Sub(D) BLW.ReceiveData(D)
        AddHandler BLW.SendData, Sub(ByRef S As BootLoaderWizard, ByRef D As String) Peer.Take(D)
        Ui.WhenOpen(Of BootLoaderWizard)(Sub(W)
                                              For Each Slot As KeyValuePair(Of Integer, String) In Slots
                                                  CType(W.GB1.Controls("CKFPGASlot" & Slot.Key), CheckBox).Checked = True
                                                  W.GB1.Controls("TxtImageName" & Slot.Key).Text = "image," & Slot.Key
                                                  W.GB1.Controls("TxtFPGAFilename" & Slot.Key).Text = Slot.Value
                                              Next
                                              W.BtnNext.PerformClick()
                                              W.BtnSendSoftReset.PerformClick()
                                          End Sub)
        Dim Shown As String = Nothing
        Ui.WhenTrue(Function() BLW.BtnNext.Text = "Close" And BLW.BtnNext.Enabled,
                    Sub()
                        Shown = If(BLW.LblDone.Visible, "Done", If(BLW.LblFailed.Visible, "Failed", ""))
                        BLW.BtnNext.PerformClick()
                    End Sub)
        BLW.ShowDialog()
        Result = Shown
        Return BLW
    End Function

    <Fact>
    Public Sub WizardProgramsEachCheckedSlotAndReboots()
        Ui.Run(Sub()
                   Dim Bin() As Byte = RandomBytes(1500, &HFF)
                   Dim Body() As Byte = RandomBytes(1100, &HAA)
                   Dim Header() As Byte = {0, 2, &HF, &HF0, 0, 1, AscW("a"), 0, 2, AscW("x"), 0, AscW("e"), 0, 0, 4, &H4C}
                   Dim BinFile As String = IO.Path.GetTempFileName
                   Dim BitFile As String = IO.Path.GetTempFileName
                   IO.File.WriteAllBytes(BinFile, Bin)
                   IO.File.WriteAllBytes(BitFile, Header.Concat(Body).ToArray)
                   Dim Peer As New BoardPeer
                   Dim Result As String = Nothing

                   Dim BLW As BootLoaderWizard = RunWizard(Peer, New Dictionary(Of Integer, String) From {{7, BitFile}, {3, BinFile}}, Result)
                   Assert.Equal("Done", Result)
                   Assert.Equal({"Reboot", "", "EraseBitstream 741852,3", "LoadBitstream 741852,3,image3,1",
                                 "EraseBitstream 741852,7", "LoadBitstream 741852,7,image7,1", "Reboot"}, Peer.Commands)
                   ' The .bin goes whole, the .bit without its header.
                   Assert.Equal(Bin.Concat(New Byte(547) {}), Peer.Images(3))
                   Assert.Equal(Body.Concat(New Byte(947) {}), Peer.Images(7))

                   ' The choices come back when the wizard opens again.
                   BLW = New BootLoaderWizard
                   BLW.Show()
                   Assert.True(CType(BLW.GB1.Controls("CKFPGASlot7"), CheckBox).Checked)
                   Assert.Equal(BitFile, BLW.GB1.Controls("TxtFPGAFilename7").Text)
                   IO.File.Delete(BinFile)
                   IO.File.Delete(BitFile)
               End Sub)
    End Sub

    <Fact>
    Public Sub WizardShowsFailedWhenAnUploadFails()
        Ui.Run(Sub()
                   Dim BinFile As String = IO.Path.GetTempFileName
                   IO.File.WriteAllBytes(BinFile, RandomBytes(300, &HFF))
                   Dim Peer As New BoardPeer With {.RefuseBlocks = True}
                   Dim Result As String = Nothing

                   RunWizard(Peer, New Dictionary(Of Integer, String) From {{1, BinFile}, {2, BinFile}}, Result)
                   Assert.Equal("Failed", Result)
                   ' The slots after the failed one are skipped.
                   Assert.DoesNotContain("EraseBitstream 741852,2", Peer.Commands)

                   ' A checked slot whose file is gone: the upload window tells so in a message box,
                   ' and the wizard fails.
                   IO.File.Delete(BinFile)
                   Dim Told As Boolean = False
                   Ui.WhenTrue(Function() Application.OpenForms.Cast(Of Form).Any(Function(F) F.GetType.Name = "MessageBoxForm"),
                               Sub()
                                   Told = True
                                   Application.OpenForms.Cast(Of Form).First(Function(F) F.GetType.Name = "MessageBoxForm").Close()
                               End Sub)
                   RunWizard(New BoardPeer, New Dictionary(Of Integer, String) From {{1, BinFile}}, Result)
                   Assert.Equal("Failed", Result)
                   Assert.True(Told)
               End Sub)
    End Sub

End Class
