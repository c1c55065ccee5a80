Imports System.Reflection

''' <summary>
''' Jobs 2, 4, 5, 6 (paste) and 15 through Terminal and a real pseudo-terminal pair.
''' </summary>
Public Class SerialTests

    ''' <summary>
    ''' The escape character that starts every ANSI sequence these tests send or expect.
    ''' </summary>
    Private Const ESC As String = ChrW(27)

    ''' <summary>
    ''' Opens the drop-down as a user does; gives the item of the named port.
    ''' </summary>
    Private Shared Function PortItem(ByVal T As Terminal, ByVal Name As String) As ToolStripItem
        ' Items are read with the drop-down open, as a user would see them; First throws if no
        ' item has exactly that name.
        T.TSDDBComPorts.ShowDropDown()
        ' Assigning to the function name sets the return value, so the drop-down is still closed
        ' before returning.
        PortItem = T.TSDDBComPorts.DropDownItems.Cast(Of ToolStripItem).First(Function(I) I.Text = Name)
        T.TSDDBComPorts.HideDropDown()
    End Function

    Private Shared Sub PickPort(ByVal T As Terminal, ByVal Name As String)
        PortItem(T, Name).PerformClick()
    End Sub

    <Fact>
    Public Sub ChoosingThePortOpensAndSavesIt()
        Ui.Run(Sub()
                   ' The pair exists before the terminal starts and stays up through the second
                   ' start below.
                   Using Pty As New PtyPair
                       Dim T As Terminal = Ui.StartTerminal()
                       PickPort(T, Pty.PortName)
                       Assert.True(T.SP.IsOpen)
                       Assert.Equal(Pty.PortName, T.TSDDBComPorts.Text)
                       ' The chosen port name is kept in the settings as ComPort.
                       Assert.Equal(Pty.PortName, GetSetting(Terminal.AppName, Terminal.RegKeyName, "ComPort"))
                       T.Close()

                       ' At the next start the saved port opens by itself.
                       T = Ui.StartTerminal()
                       Assert.True(T.SP.IsOpen)
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub APortThatFailsToOpenShowsNoComPort()
        Ui.Run(Sub()
                   Dim T As Terminal = Ui.StartTerminal()
                   Using Pty As New PtyPair
                       ' The item is taken while the port exists, and the port is unplugged before
                       ' the click, so the click tries to open a name that is gone.
                       Dim Item As ToolStripItem = PortItem(T, Pty.PortName)
                       Pty.Unplug()
                       Item.PerformClick()
                   End Using
                   Assert.False(T.SP.IsOpen)
                   Assert.Equal("<No Com Port>", T.TSDDBComPorts.Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub ALostPortIsRetriedOnTheNextKey()
        Ui.Run(Sub()
                   Dim T As Terminal = Ui.StartTerminal()
                   Dim Name As String
                   Using Pty As New PtyPair
                       Name = Pty.PortName
                       PickPort(T, Name)
                   End Using
                   ' The port has vanished, as a USB adapter pulled out does.
                   Assert.True(Ui.WaitFor(Function() Not T.SP.IsOpen))
                   ' OnKeyPress is raised by name on the terminal control, as a typed key would
                   ' raise it.
                   Ui.Raise(T.AT, "OnKeyPress", New KeyPressEventArgs("a"c))
                   Assert.Equal(Name & " (Lost)", T.TSDDBComPorts.Text)

                   ' Plugged in again, the next key opens it and goes out.
                   Using Pty As New PtyPair
                       ' PtyPair takes the lowest free /dev/ttyUSB number from 100 up, so with the
                       ' old link deleted the same name comes back.
                       Assert.Equal(Name, Pty.PortName)
                       Ui.Raise(T.AT, "OnKeyPress", New KeyPressEventArgs("b"c))
                       Assert.Equal(Name, T.TSDDBComPorts.Text)
                       ' WaitReceived gives everything the far end got, so exactly b shows that
                       ' the a typed while the port was lost never went out.
                       Assert.Equal("b", Pty.WaitReceived("b"))
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub TypedKeysReachTheBoard()
        Ui.Run(Sub()
                   Using Pty As New PtyPair
                       Dim T As Terminal = Ui.StartTerminal()
                       PickPort(T, Pty.PortName)
                       Ui.Raise(T.AT, "OnKeyPress", New KeyPressEventArgs("R"c))
                       ' The Up arrow comes as a key-down, not a key press, and goes out as ESC[A;
                       ' Enter goes out as a lone CR.
                       Ui.Raise(T.AT, "OnKeyDown", New KeyEventArgs(Keys.Up))
                       Ui.Raise(T.AT, "OnKeyPress", New KeyPressEventArgs(ChrW(13)))
                       Assert.Equal(Color.Red, T.TSSLTx.BackColor)
                       Assert.Equal("R" & ESC & "[A" & vbCr, Pty.WaitReceived(vbCr))
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub PasteSendsTheClipboardAsIfTyped()
        Ui.Run(Sub()
                   Using Pty As New PtyPair
                       Dim T As Terminal = Ui.StartTerminal()
                       PickPort(T, Pty.PortName)
                       Clipboard.SetText("Reboot" & vbCr)
                       T.MIPaste.PerformClick()
                       ' The pasted text goes out byte for byte, its CR included.
                       Assert.Equal("Reboot" & vbCr, Pty.WaitReceived(vbCr))
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub WhatTheBoardSendsAppearsOnTheScreen()
        Ui.Run(Sub()
                   Using Pty As New PtyPair
                       Dim T As Terminal = Ui.StartTerminal()
                       PickPort(T, Pty.PortName)
                       ' The board end encodes with code page 28591, so each character up to 255
                       ' is written as one byte.
                       Pty.Board.Write("Booting ..." & vbCrLf & ESC & "[0;1;44m>" & ESC & "[0;44;37m" & Chr(200))
                       ' The Rx indicator shows that data arrived; the 0.2 s of pumping after it
                       ' lets the rest be drawn.
                       Assert.True(Ui.WaitFor(Function() T.TSSLRx.BackColor = Color.Red))
                       Ui.WaitFor(Function() False, 0.2)
                       ' The SGR codes leave no trace in the text, and byte 200 is expected as ╚.
                       Assert.Equal("Booting ..." & vbCrLf & ">╚", Ui.ReadScreen(T.AT, 2))
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub RunCpuSendsTheFileAndResetCpuTheEndRecord()
        Ui.Run(Sub()
                   Using Pty As New PtyPair
                       Dim Program As String = IO.Path.GetTempFileName
                       IO.File.WriteAllLines(Program, {":0300000002000CEF", ":00000001FF"})
                       Dim T As Terminal = Ui.StartTerminal()
                       ' What Terminal_Load takes from /debug=9600,<file>.
                       Dim Fields As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic
                       GetType(Terminal).GetField("GoBaudRate", Fields).SetValue(T, 9600)
                       GetType(Terminal).GetField("a90FileName", Fields).SetValue(T, Program)
                       PickPort(T, Pty.PortName)
                       ' Set after picking the port, so the test can check that this rate is back
                       ' once the file has gone out.
                       T.SP.BaudRate = 115200

                       T.TSDDBDebug.PerformClick()
                       ' Each record is sent with a bare LF.
                       Assert.Equal(":0300000002000CEF" & vbLf & ":00000001FF" & vbLf, Pty.WaitReceived("FF" & vbLf))
                       Assert.Equal(115200, T.SP.BaudRate)
                       T.TSDDBReset.PerformClick()
                       ' Reset sends the end record again on its own; EndsWith is needed because
                       ' WaitReceived gives everything since the pair opened.
                       Assert.EndsWith("FF" & vbLf & ":00000001FF" & vbLf, Pty.WaitReceived("FF" & vbLf & ":00000001FF" & vbLf))
                       IO.File.Delete(Program)
                   End Using
               End Sub)
    End Sub

End Class
