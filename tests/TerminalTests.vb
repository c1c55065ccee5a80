''' <summary>
''' Jobs 1, 3 and 14: the main window starts, the baud rate comes back and is chosen, About.
''' </summary>
Public Class TerminalTests

    <Fact>
    Public Sub MainWindowStartsAndTheSplashClosesByItself()
        Ui.Run(Sub()
                   Dim SplashSeen As Boolean
                   ' The callback runs when a SplashScreen opens, so SplashSeen records that the
                   ' splash was shown at all.
                   Ui.WhenOpen(Of SplashScreen)(Sub(S) SplashSeen = True)
                   Dim T As New Terminal
                   T.Show()
                   Assert.Equal("RGB Matrix Terminal", T.Text)
                   ' Waits up to 8 seconds for the splash to have appeared and then to have closed
                   ' with no help.
                   Assert.True(Ui.WaitFor(Function() SplashSeen AndAlso Not Application.OpenForms.OfType(Of SplashScreen).Any, 8))
                   Assert.True(T.Visible)
               End Sub)
    End Sub

    <Fact>
    Public Sub SavedBaudRateComesBackAndAnUnlistedOneFallsBackTo1200()
        Ui.Run(Sub()
                   ' 9600 is one of the listed rates, so it comes back both on the button text and
                   ' on the port.
                   SaveSetting(Terminal.AppName, Terminal.RegKeyName, "BaudRate", "9600")
                   Dim T As Terminal = Ui.StartTerminal()
                   Assert.Equal("9600 bps", T.TSDDBPBaudRates.Text)
                   Assert.Equal(9600, T.SP.BaudRate)
                   T.Close()

                   ' 14400 is not in the list, so 1200 is expected instead.
                   SaveSetting(Terminal.AppName, Terminal.RegKeyName, "BaudRate", "14400")
                   T = Ui.StartTerminal()
                   Assert.Equal("1200 bps", T.TSDDBPBaudRates.Text)
                   Assert.Equal(1200, T.SP.BaudRate)
               End Sub)
    End Sub

    <Fact>
    Public Sub ChoosingABaudRateSetsThePortAndSavesIt()
        Ui.Run(Sub()
                   Dim T As Terminal = Ui.StartTerminal()
                   ' Ten rates are listed, and index 3, counting from zero, is expected to be
                   ' 38400.
                   Assert.Equal(10, T.TSDDBPBaudRates.DropDownItems.Count)
                   T.TSDDBPBaudRates.DropDownItems(3).PerformClick()
                   Assert.Equal("38400 bps", T.TSDDBPBaudRates.Text)
                   Assert.Equal(38400, T.SP.BaudRate)
                   ' Saved as the bare number, without bps.
                   Assert.Equal("38400", GetSetting(Terminal.AppName, Terminal.RegKeyName, "BaudRate"))
               End Sub)
    End Sub

    <Fact>
    Public Sub AboutOpensAndAClickClosesIt()
        Ui.Run(Sub()
                   Dim T As Terminal = Ui.StartTerminal()
                   Dim Seen As Boolean
                   Ui.WhenOpen(Of About)(Sub(A)
                                             Seen = True
                                             ' Clicking the About box is what closes it.
                                             Ui.Raise(A, "OnClick", EventArgs.Empty)
                                         End Sub)
                   ' ShowDialog returns once the click has closed the box.
                   T.AboutToolStripMenuItem.PerformClick()
                   Assert.True(Seen)
                   ' Only a visible About counts as open, so a hidden one left in OpenForms still
                   ' passes.
                   Assert.False(Application.OpenForms.OfType(Of About).Any(Function(A) A.Visible))
               End Sub)
    End Sub

End Class
