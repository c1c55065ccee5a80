Imports System.IO.Ports

''' <summary>
''' A pseudo-terminal pair made by socat: the program's end is linked as /dev/ttyUSB(N), so that
''' the port list shows it, and the test holds the far end, where the board would be.
''' </summary>
Friend Class PtyPair
    Implements IDisposable

    Public ReadOnly PortName As String
    Public ReadOnly Board As SerialPort
    Private ReadOnly BoardEnd As String
    Private ReadOnly Socat As Process
    Private ReadOnly Received As New Text.StringBuilder

    Public Sub New()
        Dim n As Integer = 100
        Do While IO.File.Exists("/dev/ttyUSB" & n)
            n += 1
        Loop
        PortName = "/dev/ttyUSB" & n
        BoardEnd = IO.Path.Combine(IO.Path.GetTempPath, "quabetra-board" & n)
        Socat = Process.Start("socat", "pty,raw,echo=0,link=" & PortName & " pty,raw,echo=0,link=" & BoardEnd)
        Ui.WaitFor(Function() IO.File.Exists(PortName) And IO.File.Exists(BoardEnd))
        Board = New SerialPort(BoardEnd) With {.Encoding = Text.Encoding.GetEncoding(28591)}
        Board.Open()
    End Sub

    ''' <summary>
    ''' Pumps the UI until the far end has received Expected; gives all it received so far.
    ''' </summary>
    Public Function WaitReceived(ByVal Expected As String, Optional ByVal Seconds As Double = 5) As String
        Ui.WaitFor(Function()
                       Received.Append(Board.ReadExisting())
                       Return Received.ToString.Contains(Expected)
                   End Function, Seconds)
        Return Received.ToString
    End Function

    ''' <summary>
    ''' Ends socat and removes its links, so that the program's end of the pair goes away.
    ''' </summary>
    Public Sub Unplug()
        Board.Close()
        If Not Socat.HasExited Then Socat.Kill()
        Socat.WaitForExit()
        IO.File.Delete(PortName)
        IO.File.Delete(BoardEnd)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Unplug()
    End Sub

End Class
