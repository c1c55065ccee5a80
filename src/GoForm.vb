''' <summary>
''' Run CPU: sends the CPU's program, an .a90 file of Intel HEX text lines, at its own baud rate,
''' showing the file's name and the progress over the owner while it sends.
''' </summary>
Public Class GoForm

    Public Shared Sub Go(ByVal BaudRate As Integer, ByVal FileName As String, ByVal Port As IO.Ports.SerialPort, ByVal Owner As Form)
        Dim Lines() As String
        Dim OldBaud As Integer
        Dim GF As GoForm

        Try
            Lines = IO.File.ReadAllLines(FileName)
        Catch ex As Exception
            MsgBox("Cannot read """ & FileName & """", MsgBoxStyle.Critical)
            Return
        End Try
        If Not Port.IsOpen Then
            MsgBox("The serial port is not open", MsgBoxStyle.Critical)
            Return
        End If

        GF = New GoForm
        GF.LblFileName.Text = FileName
        GF.PB.Maximum = Lines.Length
        GF.Show(Owner)

        OldBaud = Port.BaudRate
        Port.BaudRate = BaudRate
        For Each Line As String In Lines
            Port.WriteLine(Line)
            GF.PB.Value += 1
            GF.Refresh()
        Next
        ' As in Reset CPU, the pause lets the last line go out before the previous rate is
        ' restored.
        Threading.Thread.Sleep(50)
        Port.BaudRate = OldBaud
        GF.Close()
    End Sub

End Class
