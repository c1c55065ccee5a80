' Runs a wizard dialog that erases and reloads FPGA images in up to 15 device slots through a
' serial terminal. The host passes each received string to ReceiveData and transmits whatever the
' SendData event raises. Slot choices are loaded from and saved to application settings. Received
' text is then buffered in RcvData and matched against the boot banner and the prompt, which moves
' gCurrentStep through reset, erase and XModem upload for each checked slot. XM_TransferCompleted
' either picks the next slot or ends the run, and iEnd raises Done.
Option Explicit On

Imports System.IO

Public Class BootLoaderWizard

#Region "Properties"

#Region "Private"

    Private Enum eOperation

        StopInBootloader
        BitUpload
        BinUpload

    End Enum

    ''' <summary>
    ''' Steps normally advance in the order listed. After each successful upload the wizard returns
    ''' to WaitingPrompt, so erase and upload repeat once per checked slot.
    ''' </summary>
    Private Enum eSteps

        OpChoice
        WaitingFPGAReset
        WaitingFirstPrompt
        WaitingPrompt
        ErasingBitStream
        UploadingBitstream
        Done

    End Enum

    ''' <summary>
    ''' Decides how ReceiveData treats incoming text and what BtnNext does.
    ''' </summary>
    Private gCurrentStep As eSteps
    Private gOperation As eOperation
    ''' <summary>
    ''' Slot number 1 to 15 now being processed, or -1 when no checked slot remains.
    ''' </summary>
    Private BitStreamIndex As Integer
    ''' <summary>
    ''' Set when the erase step finishes and read later by TmrUpload_Tick, which starts the
    ''' transfer.
    ''' </summary>
    Private FileNameToUpload As String

#End Region
#Region "WithEvents"

    ''' <summary>
    ''' A new instance is created for each slot. Its events are forwarded by XM_SendData and
    ''' XM_TransferCompleted.
    ''' </summary>
    WithEvents XM As XModem

#End Region

#End Region

#Region "Constants"

    Const BootingText As String = "Booting ..."
    ''' <summary>
    ''' The "&gt;" prompt wrapped in ANSI colour escape sequences. It matches only if the device
    ''' sends exactly these bytes.
    ''' </summary>
    Const Prompt As String = ChrW(27) & "[0;1;44m" & ">" & ChrW(27) & "[0;44;37m"

#End Region

#Region "Variables"

    ''' <summary>
    ''' Text received so far in the current step. It is cleared whenever a match is found, so the
    ''' same banner or prompt is not matched twice.
    ''' </summary>
    Dim RcvData As String

#End Region

#Region "Private Sub-routines & functions"

    ''' <summary>
    ''' Scans slots after CurrentIdx and returns the first checked one, or -1 once 16 is reached.
    ''' For example, with slots 3 and 7 checked: 0 gives 3, 3 gives 7, and 7 gives -1.
    ''' </summary>
    Private Function iGetNextFileToUpload(ByVal CurrentIdx As Integer) As Integer

        Dim CKBS As CheckBox

        Do

            CurrentIdx += 1
            If CurrentIdx = 16 Then Return -1

            CKBS = CType(GB1.Controls("CKFPGASlot" & CStr(CurrentIdx)), CheckBox)

            If CKBS.Checked = True Then
                Return CurrentIdx
            End If

        Loop

    End Function


    ''' <summary>
    ''' A first byte of &amp;HFF means a .bin image; any other first byte means a bitstream. An
    ''' empty file reads no byte, so it keeps &amp;HFF and counts as .bin; so does a file that
    ''' cannot be opened, whose upload then fails.
    ''' </summary>
    Private Function iCheckIfBitStream(ByVal FileName As String) As Boolean

        Dim BA As Byte()
        ReDim BA(0)
        BA(0) = &HFF

        Try
            Using FSIn As New FileStream(FileName, FileMode.Open, FileAccess.Read, FileShare.None)
                FSIn.Read(BA, 0, BA.Length) ' Read the first byte to determine if is bin or bit stream
            End Using
        Catch
        End Try

        If BA(0) = &HFF Then
            Return False
        Else
            Return True
        End If

    End Function

#End Region

#Region "Public sub-routines & functions"

    ''' <summary>
    ''' Every outgoing string goes through SendData: the CR after the banner, the commands, the
    ''' reset sequence and the XModem data forwarded from XM.
    ''' </summary>
    Public Event SendData(ByRef sender As BootLoaderWizard, ByRef Data As String)
    Public Event Done(ByRef Sender As BootLoaderWizard)

    ''' <summary>
    ''' Donne le control à la boète de dialogue pour "reconnaitre" ses propres commandes
    ''' </summary>
    ''' <param name="Data">La chaîne de caractères recue</param>
    ''' <returns>True = La commande écrite par l'utilisateur et utilisée par la boîte de dialogue - False = La commande n'est pas reconnue(c'est a vous de la traiter)</returns>
    ''' <remarks></remarks>
    Public Function ReceiveData(ByRef Data As String) As Boolean

        Dim S As String
        Dim TB As TextBox

        Select Case gCurrentStep

            ' Anything received before Next is pressed is dropped, so it cannot trigger the banner
            ' search.
            Case eSteps.OpChoice : RcvData = ""

            Case eSteps.WaitingFPGAReset

                RcvData &= Data
                ' Data may arrive in pieces, so the banner is searched for in the whole
                ' accumulated buffer, not just in the latest chunk.
                If InStr(RcvData, BootingText) > 0 Then

                    RaiseEvent SendData(Me, vbCr)

                    LblSignature.Visible = True
                    RcvData = ""
                    gCurrentStep = eSteps.WaitingFirstPrompt
                    LblDescWaitingPrompt.Visible = True
                    PBPrompt.Visible = True
                    ' Once the banner is seen, the reset button and its re-enable timer are both
                    ' turned off, so the button stays disabled for the rest of the run.
                    BtnSendSoftReset.Enabled = False
                    TmrSoftReset.Enabled = False
                    ' Starting from 0 finds the first checked slot. If no slot is checked this
                    ' gives -1, and the first prompt goes straight to the done state.
                    BitStreamIndex = iGetNextFileToUpload(0)

                End If

            Case eSteps.WaitingFirstPrompt, eSteps.WaitingPrompt

                RcvData &= Data
                If InStr(RcvData, Prompt) > 0 Then

                    RcvData = ""
                    LblPrompt.Visible = True

                    If BitStreamIndex = -1 Then

                        LblDone.Visible = True
                        PBDone.Visible = True

                        iEnd() ' Just return, so the terminal can react to a RS232 prompt ignored by this dialogbox

                        ' Reboot is sent after iEnd, so it still goes out even though the step is
                        ' already Done. It is skipped only when the user chose to stay in the
                        ' bootloader.
                        If CKStopInBootloader.Checked = False Then
                            RaiseEvent SendData(Me, "Reboot" & vbCr)
                        End If

                    Else

                        LblDescErasing.Visible = True
                        PBEraseDone.Visible = True
                        LblEraseDone.Visible = False
                        LblUploading.Visible = False
                        LblImageIndex.Text = "Current slot: " & BitStreamIndex.ToString
                        LblImageIndex.Visible = True

                        gCurrentStep = eSteps.ErasingBitStream

                        RaiseEvent SendData(Me, "EraseBitstream 741852," & CStr(BitStreamIndex) & vbCr)
                    End If

                ElseIf gCurrentStep <> eSteps.WaitingFirstPrompt Then
                    Return False

                End If

            Case eSteps.ErasingBitStream

                RcvData &= Data

                ' Unlike the prompt steps, the erase step waits until the buffer ends with the
                ' prompt. Earlier output therefore cannot complete it. Strings.Right returns the
                ' whole buffer when it is shorter than the prompt.
                If Strings.Right(RcvData, Prompt.Length) = Prompt Then

                    LblEraseDone.Visible = True
                    LblDescUploading.Visible = True
                    PBUploading.Visible = True

                    RcvData = ""

                    TB = CType(GB1.Controls("TxtImageName" & CStr(BitStreamIndex)), TextBox)

                    ' The command separates its arguments with commas, so commas are stripped from
                    ' the image name to keep it a single field.
                    S = TB.Text.Replace(",", "")

                    RaiseEvent SendData(Me, "LoadBitstream 741852," & CStr(BitStreamIndex) & "," & S & ",1" & vbCr)
                    TB = CType(GB1.Controls("TxtFPGAFilename" & CStr(BitStreamIndex)), TextBox)
                    FileNameToUpload = TB.Text
                    ' The transfer does not start here: it starts on the next TmrUpload tick. The
                    ' LoadBitstream command is therefore raised and ReceiveData returns before
                    ' XModem begins.
                    XM = New XModem()


                    If iCheckIfBitStream(FileNameToUpload) = True Then
                        XM.IsBitstream = True
                    Else
                        XM.IsBitstream = False
                    End If
                    XM.AutoClose = True
                    TmrUpload.Enabled = True

                End If

            Case eSteps.UploadingBitstream
                ' During a transfer, all received data belongs to XModem. This is the only path
                ' that returns True.
                XM.ReceiveData(Data)
                Return True

            Case eSteps.Done

                Return False

        End Select

        ' Every step except UploadingBitstream ends up returning False, which leaves the received
        ' text for the terminal to handle as well.
        Return False
    End Function


    ''' <summary>
    ''' Any integer other than zero checks the box. For example, "1" or "-2" check it, while "0", ""
    ''' or "abc" clear it.
    ''' </summary>
    Private Sub SetCheckBoxFromString(ByRef CkB As CheckBox, ByVal S As String)

        Dim a As Integer

        If Integer.TryParse(S, a) = True AndAlso a <> 0 Then
            CkB.Checked = True
        Else
            CkB.Checked = False
        End If

    End Sub


    Private Sub BootLoaderWizard_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        Dim S As String
        Dim CKB As CheckBox
        Dim BtnSlot As Button
        Dim TB As TextBox

        ' GB1, GB2 and GB4 are stacked at the same position. Only one is visible at a time: slot
        ' choice, progress, then the final page.
        GB2.Top = GB1.Top
        GB2.Height = GB1.Height
        GB4.Top = GB1.Top
        GB4.Height = GB1.Height

        BtnNext.Text = "Next >"
        BtnCancel.Enabled = True
        GB1.Visible = True
        GB2.Visible = False
        GB4.Visible = False
        BtnNext.Enabled = True
        LblSignature.Text = "✓"
        LblSignature.Visible = False
        LblPrompt.Text = "✓"
        LblPrompt.Visible = False
        LblEraseDone.Text = "✓"
        LblEraseDone.Visible = False
        LblUploading.Text = "✓"
        LblUploading.Visible = False
        LblDescWaitingPrompt.Visible = False
        PBPrompt.Visible = False
        LblDescErasing.Visible = False
        PBEraseDone.Visible = False
        LblDescUploading.Visible = False
        PBUploading.Visible = False
        BtnSendSoftReset.Enabled = True

        ' Lines the failure indicators up with the success indicators, so either result appears in
        ' the same place.
        LblFailed.Left = LblDone.Left
        PBFailed.Left = PBDone.Left

        LblDone.Visible = False
        PBDone.Visible = False
        LblFailed.Visible = False
        PBFailed.Visible = False

        For n As Integer = 1 To 15

            CKB = CType(GB1.Controls("CKFPGASlot" & CStr(n)), CheckBox)
            S = GetSetting(Terminal.AppName, Terminal.RegKeyName, "UploadToSlot" & CStr(n), "0")
            SetCheckBoxFromString(CKB, S)
            ' The handler is called directly before AddHandler. This sets the row's enabled state
            ' from the stored value, and attaching the handler afterwards means setting Checked
            ' did not trigger it. Each checkbox and slot button must hold its slot number in Tag.
            CKFPGASlot_CheckedChanged(CKB, Nothing)
            AddHandler CKB.CheckedChanged, AddressOf CKFPGASlot_CheckedChanged

            S = GetSetting(Terminal.AppName, Terminal.RegKeyName, "ImageName" & CStr(n), "")
            TB = CType(GB1.Controls("TxtImageName" & CStr(n)), TextBox)
            TB.Text = S

            S = GetSetting(Terminal.AppName, Terminal.RegKeyName, "FileName" & CStr(n), "")
            TB = CType(GB1.Controls("TxtFPGAFilename" & CStr(n)), TextBox)
            TB.Text = S

            BtnSlot = CType(GB1.Controls("BtnSlot" & CStr(n)), Button)
            AddHandler BtnSlot.Click, AddressOf BtnSlot_Click

        Next

        S = GetSetting(Terminal.AppName, Terminal.RegKeyName, "StopInBootloader", "0")
        SetCheckBoxFromString(CKStopInBootloader, S)

        gCurrentStep = eSteps.OpChoice

    End Sub


    Private Sub BtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancel.Click
        Me.Close()
    End Sub

    Private Sub BtnSlot_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim FD As New OpenFileDialog
        Dim TB As TextBox
        Dim index As Integer

        ' Late-bound read of Tag, which holds the slot number that selects the matching file name
        ' box.
        index = CInt(sender.tag)
        TB = CType(GB1.Controls("TxtFPGAFilename" & CStr(index)), TextBox)

        FD.Filter = "FPGA files (*.bin,*.bit)|*.bin;*.bit|All Files|*"
        FD.Title = "FPGA files..."
        ' Starts the dialog at the current file name. The box is changed only when the user
        ' confirms with OK.
        FD.FileName = TB.Text

        If FD.ShowDialog = Windows.Forms.DialogResult.OK Then
            TB.Text = FD.FileName
        End If

    End Sub

    Private Sub CKFPGASlot_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim B As Boolean
        Dim CKBS As CheckBox
        Dim BS As Button
        Dim TB As TextBox
        Dim Index As Integer

        CKBS = CType(sender, CheckBox)
        B = CKBS.Checked
        Index = CInt(CKBS.Tag)

        TB = CType(GB1.Controls("TxtImageName" & CStr(Index)), TextBox)
        TB.Enabled = B
        TB = CType(GB1.Controls("TxtFPGAFilename" & CStr(Index)), TextBox)
        TB.Enabled = B

        BS = CType(GB1.Controls("BtnSlot" & CStr(Index)), Button)
        BS.Enabled = B

    End Sub

    ''' <summary>
    ''' Shows the final page, turns Next into Close and sets the step to Done. From then on, BtnNext
    ''' closes the form and ReceiveData passes all text back to the terminal.
    ''' </summary>
    Private Sub iEnd()

        GB1.Visible = False
        GB2.Visible = False
        GB4.Visible = True
        BtnNext.Text = "Close"
        BtnNext.Enabled = True
        BtnCancel.Enabled = False

        gCurrentStep = eSteps.Done

        RaiseEvent Done(Me)

    End Sub

    Private Sub BtnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnNext.Click

        Select Case gCurrentStep

            Case eSteps.OpChoice

                Dim CKBS As CheckBox
                Dim TB As TextBox

                ' Saves all 15 rows, checked or not, so that BootLoaderWizard_Load restores them
                ' the next time the dialog opens.
                For n As Integer = 1 To 15
                    CKBS = CType(GB1.Controls("CKFPGASlot" & CStr(n)), CheckBox)
                    SaveSetting(Terminal.AppName, Terminal.RegKeyName, "UploadToSlot" & CStr(n), CStr(IIf(CKBS.Checked = True, "1", "0")))
                    TB = CType(GB1.Controls("TxtImageName" & CStr(n)), TextBox)
                    SaveSetting(Terminal.AppName, Terminal.RegKeyName, "ImageName" & CStr(n), TB.Text)
                    TB = CType(GB1.Controls("TxtFPGAFilename" & CStr(n)), TextBox)
                    SaveSetting(Terminal.AppName, Terminal.RegKeyName, "FileName" & CStr(n), TB.Text)
                Next

                SaveSetting(Terminal.AppName, Terminal.RegKeyName, "StopInBootloader", CStr(IIf(CKStopInBootloader.Checked = True, "1", "0")))

                gCurrentStep = eSteps.WaitingFPGAReset
                BtnNext.Enabled = False
                GB2.Visible = True
                GB1.Visible = False

            Case eSteps.Done
                Me.Close()

        End Select

    End Sub

    Private Sub XM_SendData(ByRef sender As XModem, ByRef Data As String) Handles XM.SendData
        RaiseEvent SendData(Me, Data)
    End Sub

    ''' <summary>
    ''' A failed transfer ends the run without trying the remaining slots. A successful one selects
    ''' the next checked slot and waits for the prompt, which then either erases that slot or
    ''' finishes.
    ''' </summary>
    Private Sub XM_TransferCompleted(ByRef sender As XModem, ByVal Result As XModem.eTransferResult) Handles XM.TransferCompleted

        If Result <> XModem.eTransferResult.Done Then
            LblFailed.Visible = True
            PBFailed.Visible = True
            iEnd()
        Else
            BitStreamIndex = iGetNextFileToUpload(BitStreamIndex)
            gCurrentStep = eSteps.WaitingPrompt
        End If

    End Sub

    Private Sub TmrUpload_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TmrUpload.Tick

        LblUploading.Visible = True
        ' Disabled immediately so that each erase step starts only one transfer.
        TmrUpload.Enabled = False

        ' Set before UploadFile, so data received during the transfer is routed to XM.
        gCurrentStep = eSteps.UploadingBitstream

        XM.StartPosition = FormStartPosition.Manual
        ' Places the XModem window over LblPositionForXModem. The form's border and title height
        ' is Height - ClientSize.Height, and half the horizontal border is added on the left. For
        ' example, with the label at Left 20 and 100 wide and XM 60 wide, the window starts 20 +
        ' 50 - 30 = 40 pixels into GB2, so it is centred on the label.
        XM.Top = Me.Top + GB2.Top + LblPositionForXModem.Top + (Me.Height - ClientSize.Height)
        XM.Left = Me.Left + GB2.Left + LblPositionForXModem.Left + (Me.Width - ClientSize.Width) \ 2 + LblPositionForXModem.Width \ 2 - XM.Width \ 2
        XM.UploadFile(FileNameToUpload, XModem.eXModemMode.CRC1K, Me)
        XM = Nothing

    End Sub

    Private Sub BtnSendSoftReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSendSoftReset.Click

        ' Sends two ESC characters, then Reboot and CR.
        RaiseEvent SendData(Me, ChrW(27) & ChrW(27) & "Reboot" & vbCr)
        BtnSendSoftReset.Enabled = False
        ' The button stays disabled until TmrSoftReset fires once, which limits how often the
        ' reset can be sent.
        TmrSoftReset.Enabled = True

    End Sub

    Private Sub TmrSoftReset_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TmrSoftReset.Tick

        TmrSoftReset.Enabled = False
        BtnSendSoftReset.Enabled = True

    End Sub

#End Region

End Class
