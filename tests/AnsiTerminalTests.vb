''' <summary>
''' Jobs 4, 6 (copy), 7, 8 and 9 through the terminal control as Terminal uses it, and the faults
''' of its ANSI parser.
''' </summary>
Public Class AnsiTerminalTests

    ''' <summary>
    ''' The escape character that starts every ANSI sequence these tests print.
    ''' </summary>
    Private Const ESC As String = ChrW(27)

    <Fact>
    Public Sub PrintActsOnCursorMovesAndErases()
        Ui.Run(Sub()
                   Dim AT As AnsiTerminal = Ui.StartTerminal().AT
                   ' Traced: Hello fills row 0. ESC[3;5H counts from 1, so X lands at row 2,
                   ' column 4. ESC[1;1H goes home, ESC[2C steps to column 2, and y overwrites the
                   ' first l. The CrLf starts row 1, ESC[3D backs from column 6 to 3, and ESC[K
                   ' erases to the line's end, leaving abc.
                   AT.Print("Hello" & ESC & "[3;5HX" & ESC & "[1;1H" & ESC & "[2Cy" & vbCrLf & "abcdef" & ESC & "[3D" & ESC & "[K")
                   ' The expected text joins the rows with CrLf and carries no trailing blanks.
                   Assert.Equal("Heylo" & vbCrLf & "abc" & vbCrLf & "    X", Ui.ReadScreen(AT, 3))
               End Sub)
    End Sub

    <Fact>
    Public Sub BoardPromptIsABrightSignOnBlue()
        Ui.Run(Sub()
                   Dim AT As AnsiTerminal = Ui.StartTerminal().AT
                   AT.FlashTimerActive = False
                   AT.FontSize = 12
                   ' SGR 0;1;44 is reset, bold and a blue background for the sign; 0;44;37 then
                   ' leaves white on blue for what follows.
                   AT.Print(ESC & "[0;1;44m>" & ESC & "[0;44;37m")
                   Dim Cell As Size = AT.FontCell
                   Using Bmp As New Bitmap(AT.Width, AT.Height)
                       AT.DrawToBitmap(Bmp, New Rectangle(0, 0, AT.Width, AT.Height))
                       Dim Pixels As New List(Of Color)
                       ' Only the home cell, where > was drawn, is sampled, and its last two pixel
                       ' rows are left out.
                       For X As Integer = 0 To Cell.Width - 1
                           For Y As Integer = 0 To Cell.Height - 3
                               Pixels.Add(Bmp.GetPixel(X, Y))
                           Next
                       Next
                       ' Background 44 is expected to render as RGB 0,0,170.
                       Assert.Contains(Color.FromArgb(0, 0, 170).ToArgb, Pixels.Select(Function(P) P.ToArgb))
                       Assert.True(Pixels.Any(Function(P) P.R > 200 And P.G > 200 And P.B > 200))
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub ASequenceSplitAcrossPrintsStillActs()
        Ui.Run(Sub()
                   Dim AT As AnsiTerminal = Ui.StartTerminal().AT
                   ' The sequence is cut after ESC and after the first parameter, so the parser
                   ' has to keep its half-read state between Print calls; ESC[2;3H then puts Z at
                   ' row 1, column 2.
                   AT.Print("ab" & ESC)
                   AT.Print("[2;")
                   AT.Print("3HZ")
                   Assert.Equal("ab" & vbCrLf & "  Z", Ui.ReadScreen(AT, 2))
               End Sub)
    End Sub

    <Fact>
    Public Sub UnknownSequencesAreSwallowed()
        Ui.Run(Sub()
                   Dim AT As AnsiTerminal = Ui.StartTerminal().AT
                   ' The private mode ?25l, the query 6n and the two-character ESC 7 leave nothing
                   ' on screen, and the letter after each shows plain text resumes at the right
                   ' byte.
                   AT.Print("a" & ESC & "[?25lb" & ESC & "[6nc" & ESC & "7d")
                   Assert.Equal("abcd", Ui.ReadScreen(AT, 1))
               End Sub)
    End Sub

    <Fact>
    Public Sub TextWrapsAtTheLastColumnAndScrollsAtTheBottom()
        Ui.Run(Sub()
                   Dim AT As AnsiTerminal = Ui.StartTerminal().AT
                   ' Traced: the 80 x's fill row 0, and the CrLf after them opens row 1 with no
                   ' blank row between, so the wrap waits for the next printable character; the
                   ' 81st y is the one that wraps to row 2.
                   AT.Print(New String("x"c, 80) & vbCrLf & New String("y"c, 81))
                   Assert.Equal(New String("x"c, 80) & vbCrLf & New String("y"c, 80) & vbCrLf & "y", Ui.ReadScreen(AT, 3))

                   AT.Cls()
                   ' The screen has 25 rows and each of the 25 lines ends in CrLf, so the last
                   ' CrLf needs a row below the bottom; the screen scrolls once and L1 leaves the
                   ' top.
                   For n As Integer = 1 To 25
                       AT.Print("L" & n & vbCrLf)
                   Next
                   Assert.Equal("L2" & vbCrLf & "L3", Ui.ReadScreen(AT, 2))
               End Sub)
    End Sub

    <Fact>
    Public Sub ClearScreenBlanksItAndHomesTheCursor()
        Ui.Run(Sub()
                   Dim T As Terminal = Ui.StartTerminal()
                   T.AT.Print("junk" & vbCrLf & "more junk")
                   ' The screen must be blanked and the cursor sent home, since z is expected at
                   ' row 0, column 0 with nothing below.
                   T.MIClearScreen.PerformClick()
                   T.AT.Print("z")
                   Assert.Equal("z" & vbCrLf, Ui.ReadScreen(T.AT, 2))
               End Sub)
    End Sub

    <Fact>
    Public Sub HexDumpShowsEveryByteAsHexWhileChecked()
        Ui.Run(Sub()
                   Dim T As Terminal = Ui.StartTerminal()
                   T.MIHexDump.PerformClick()
                   ' While the dump is on, each byte, ESC[2J and the CR included, is written as
                   ' two hex digits and a space instead of being acted on, so ok follows on the
                   ' same row.
                   T.AT.Print(ESC & "[2JA" & vbCr & Chr(200))
                   T.MIHexDump.PerformClick()
                   T.AT.Print("ok")
                   Assert.Equal("1B 5B 32 4A 41 0D C8 ok", Ui.ReadScreen(T.AT, 1))
               End Sub)
    End Sub

    <Fact>
    Public Sub CopyPutsTheSelectionOnTheClipboardAndDeselects()
        Ui.Run(Sub()
                   Dim T As Terminal = Ui.StartTerminal()
                   T.AT.Print("one two  " & vbCrLf & "three")
                   ' Cells are (column, row). The expected text shows a block of columns 4 to 8 on
                   ' both rows: row 0 gives two plus blanks, trimmed to two, and row 1 gives the e
                   ' at column 4 of three.
                   Ui.DragCells(T.AT, New Point(4, 0), New Point(8, 1))
                   Assert.True(T.MICopy.Enabled)
                   T.MICopy.PerformClick()
                   Assert.Equal("two" & vbCrLf & "e", Clipboard.GetText)
                   Assert.False(T.MICopy.Enabled)
               End Sub)
    End Sub

    <Fact>
    Public Sub TextArrivingDuringASelectionIsHeldUntilDeselect()
        Ui.Run(Sub()
                   Dim AT As AnsiTerminal = Ui.StartTerminal().AT
                   AT.Print("keep")
                   Ui.DragCells(AT, New Point(0, 0), New Point(3, 0))
                   ' Printed while text is selected, so it is held back and the selection still
                   ' reads keep.
                   AT.Print(vbCr & "gone")
                   Assert.Equal("keep", AT.GetSelectedText)
                   AT.Deselect()
                   ' Deselect releases the held text: the CR returns to column 0 and gone
                   ' overwrites keep.
                   Assert.Equal("gone", Ui.ReadScreen(AT, 1))

                   ' Past FreezeMaxBuffering the selection is dropped and everything is shown.
                   AT.FreezeMaxBuffering = 3
                   Ui.DragCells(AT, New Point(0, 0), New Point(3, 0))
                   ' The CR and four letters come to more than the limit of 3.
                   AT.Print(vbCr & "new!")
                   Assert.Equal(String.Empty, AT.GetSelectedText)
                   Assert.Equal("new!", Ui.ReadScreen(AT, 1))
               End Sub)
    End Sub

    <Fact>
    Public Sub FontSizeStepsResizeTheTerminalAndTheWindow()
        Ui.Run(Sub()
                   Dim T As Terminal = Ui.StartTerminal()
                   T.AT.FontSize = 9
                   Dim OldWindow As Size = T.Size
                   T.MIIncreaseFontSize.PerformClick()
                   Assert.Equal(10, T.AT.FontSize)
                   ' The control is exactly 80 by 25 cells of the new font.
                   Assert.Equal(New Size(80 * T.AT.FontCell.Width, 25 * T.AT.FontCell.Height), T.AT.Size)
                   Assert.True(T.Size.Width > OldWindow.Width And T.Size.Height > OldWindow.Height)
                   Assert.True(T.LblFontSize.Visible)
                   Assert.Equal("Font: " & T.AT.FontCell.Width & "x" & T.AT.FontCell.Height, T.LblFontSize.Text)
                   Assert.Equal("10", GetSetting(Terminal.AppName, Terminal.RegKeyName, "TerminalFontSize"))

                   ' A size that is no number gives 0, the smallest font, and a step down stays there.
                   T.AT.FontSize = 0
                   T.MIDecreaseFontSize.PerformClick()
                   Assert.Equal(6, T.AT.FontSize)
               End Sub)
    End Sub

    <Fact>
    Public Sub DragResizeSnapsToWholeCells()
        Ui.Run(Sub()
                   Dim AT As AnsiTerminal = Ui.StartTerminal().AT
                   AT.FontSize = 9
                   Dim Cell As Size = AT.FontCell
                   ' Three pixels more than 100 by 30 cells of the font-9 cell, so the drag fits
                   ' no whole number of cells.
                   Dim Dragged As New Size(Cell.Width * 100 + 3, Cell.Height * 30 + 3)
                   ' Font mode: the largest font whose 80x25 cells fit.
                   Dim Snapped As Size = AT.AdjustWindowSize(Dragged)
                   ' A larger font is chosen: the result is wider than 80 cells of font 9, yet no
                   ' larger than the drag.
                   Assert.True(Snapped.Width <= Dragged.Width And Snapped.Height <= Dragged.Height And Snapped.Width > Cell.Width * 80)
                   AT.TerminalResize(Dragged)
                   Assert.Equal(Snapped, AT.Size)
                   Assert.Equal(New Size(80 * AT.FontCell.Width, 25 * AT.FontCell.Height), AT.Size)

                   ' Back to font 9, so that Cell matches again below.
                   AT.FontSize = 9

                   AT.WindowMode = AnsiTerminal.eWindowMode.ResizeBuffer
                   AT.Print("kept")
                   ' In ResizeBuffer mode the font stays and the drag is floored to whole cells,
                   ' so the three extra pixels each way are dropped, giving 100 by 30 cells.
                   Assert.Equal(New Size(Cell.Width * 100, Cell.Height * 30), AT.AdjustWindowSize(Dragged))
                   AT.TerminalResize(Dragged)
                   Assert.Equal(New Size(100, 30), AT.BufferSize)
                   Assert.Equal(New Size(Cell.Width * 100, Cell.Height * 30), AT.Size)
                   ' Growing the buffer keeps what was already on screen.
                   Assert.Equal("kept", Ui.ReadScreen(AT, 1))
               End Sub)
    End Sub

End Class
