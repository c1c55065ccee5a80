Option Explicit On

Imports System.Text

''' <summary>
''' The terminal screen: BufferSize character cells drawn in a monospaced font. Print shows what
''' arrives from the board, with ANSI colours and cursor moves; typed keys come back through
''' AnsiKeyPress. The control's size is always BufferSize x FontCell.
''' </summary>
Public Class AnsiTerminal
    Inherits UserControl

#Region "Enums & events"

    ''' <summary>
    ''' Chooses what TerminalResize and iFit change for a new control size: ResizeFont keeps
    ''' BufferSize and searches for a font size, while ResizeBuffer keeps the font and changes the
    ''' number of cells.
    ''' </summary>
    Public Enum eWindowMode
        ResizeFont
        ResizeBuffer
    End Enum

    ''' <summary>
    ''' Chars is the text to send to the board: one typed character from OnKeyPress, or ESC [
    ''' followed by A, B, C or D for an arrow key from OnKeyDown.
    ''' </summary>
    Public Event AnsiKeyPress(ByVal Sender As AnsiTerminal, ByVal Chars As String)
    ''' <summary>
    ''' Raised only from iSetSelected, and only when the selected state actually flips, so listeners
    ''' see each change once.
    ''' </summary>
    Public Event SelectionChanged(ByVal Sender As AnsiTerminal, ByVal IsSomethingSelected As Boolean)
    ''' <summary>
    ''' Raised by the FontSize setter and by TerminalResize, after iResize has already set the
    ''' control's new size.
    ''' </summary>
    Public Event TerminalWindowResized(ByVal Sender As AnsiTerminal)
    Public Event FontSizeChanged(ByVal Sender As AnsiTerminal)
    Public Event BufferSizeChanged(ByVal Sender As AnsiTerminal)

#End Region

#Region "Private"

    ''' <summary>
    ''' One character cell. Fore is a palette index (0-15, bold adds 8); Back is a palette index
    ''' (0-7) or -1 for the control's BackColor.
    ''' </summary>
    Private Structure Cell
        ''' <summary>
        ''' The glyph to draw, already mapped from the incoming byte through HighChars or
        ''' Glyphs0To31; GetSelectedText reads a zero Ch as a space.
        ''' </summary>
        Dim Ch As Char
        Dim Fore As Integer
        Dim Back As Integer
        Dim Blink As Boolean
        Dim Reverse As Boolean
    End Structure

    ''' <summary>
    ''' Normal prints and handles control bytes, Escape follows byte 27, and Csi follows ESC [ and
    ''' collects parameters until a final byte from &amp;H40 to &amp;H7E.
    ''' </summary>
    Private Enum eParse
        Normal
        Escape
        Csi
    End Enum

    ''' <summary>
    ''' These bound both the FontSize setter and the size search in iFit.
    ''' </summary>
    Private Const MinFontSize As Integer = 6
    Private Const MaxFontSize As Integer = 72
    ''' <summary>
    ''' Palette index 7, the light grey, used for SGR reset, for blank cells and for the cursor bar.
    ''' </summary>
    Private Const DefaultFore As Integer = 7

    ' The eight ANSI colours, then their bright versions.
    Private Shared ReadOnly Palette() As Color = {
        Color.FromArgb(0, 0, 0), Color.FromArgb(170, 0, 0), Color.FromArgb(0, 170, 0), Color.FromArgb(170, 85, 0),
        Color.FromArgb(0, 0, 170), Color.FromArgb(170, 0, 170), Color.FromArgb(0, 170, 170), Color.FromArgb(170, 170, 170),
        Color.FromArgb(85, 85, 85), Color.FromArgb(255, 85, 85), Color.FromArgb(85, 255, 85), Color.FromArgb(255, 255, 85),
        Color.FromArgb(85, 85, 255), Color.FromArgb(255, 85, 255), Color.FromArgb(85, 255, 255), Color.FromArgb(255, 255, 255)}

    ' Code page 437's glyphs for the control codes 0-31.
    Private Const Glyphs0To31 As String = " ☺☻♥♦♣♠•◘○◙♂♀♪♫☼►◄↕‼¶§▬↨↑↓→←∟↔▲▼"

    ''' <summary>
    ''' Sized by iSetBufferSize to Height x Width; iClear addresses it by a linear index n, which is
    ''' row n \ Width and column n Mod Width.
    ''' </summary>
    Private Screen(,) As Cell 'row, column
    Private gBufferSize As New Size(80, 25)
    ''' <summary>
    ''' Ranges from 0 to Width, not Width - 1: the value Width means the cursor waits past the last
    ''' column, so readers clamp it with Math.Min before using it as a column.
    ''' </summary>
    Private CurX As Integer
    Private CurY As Integer
    Private SavedX As Integer
    Private SavedY As Integer

    ' Current attributes, given to each character printed.
    Private AttrFore As Integer = DefaultFore
    ''' <summary>
    ''' -1 draws as the control's BackColor; iClear also gives this value to erased cells, so
    ''' erasing takes on the current background.
    ''' </summary>
    Private AttrBack As Integer = -1
    Private AttrBold As Boolean
    Private AttrBlink As Boolean
    Private AttrReverse As Boolean

    ''' <summary>
    ''' Kept between Print calls, so an escape sequence split across two calls resumes where it
    ''' stopped.
    ''' </summary>
    Private ParseState As eParse
    ''' <summary>
    ''' Holds the bytes between "[" and the final byte, for example "1;33" for ESC[1;33m.
    ''' </summary>
    Private CsiParams As New StringBuilder

    Private gCodepage As Integer = 437
    ''' <summary>
    ''' Indexed by byte value and rebuilt by iBuildCodepage; iParse reads only entries 128-255 from
    ''' it.
    ''' </summary>
    Private HighChars(255) As Char 'glyphs of 128-255 in gCodepage

    Private gFontFace As String = "Courier New"
    Private gFontSize As Byte = 9
    Private gFontStyle As FontStyle = FontStyle.Regular
    Private gFont As Font
    Private gFontCell As Size
    ''' <summary>
    ''' Keyed by point size alone, so FontFace and FontStyle clear it because the measurements
    ''' depend on them, while a change of FontSize leaves it intact.
    ''' </summary>
    Private CellSizeCache As New Dictionary(Of Integer, Size)

    ''' <summary>
    ''' Each tick flips BlinkOn, which hides blinking cells and the cursor bar on every other
    ''' half-second.
    ''' </summary>
    Private WithEvents TmrFlash As New Timer With {.Interval = 500}
    Private BlinkOn As Boolean = True

    ' Selection, in cells: SelAnchor where the mouse went down, SelEnd where it is now.
    Private SelAnchor As Point
    Private SelEnd As Point
    ''' <summary>
    ''' True from a left-button press until the button is released or Deselect runs; only while it
    ''' is true do mouse moves extend the selection.
    ''' </summary>
    Private Selecting As Boolean
    ''' <summary>
    ''' Changed only through iSetSelected, so that SelectionChanged is raised alongside every
    ''' change.
    ''' </summary>
    Private IsSelected As Boolean
    Private Held As New StringBuilder 'text printed while frozen by a selection

#End Region

#Region "Properties"

    ''' <summary>
    ''' While this is set and something is selected, Print stores incoming text in Held instead of
    ''' drawing it, so the selected cells keep their text.
    ''' </summary>
    Public Property FreezeDuringSelection As Boolean
    ''' <summary>
    ''' Once Held grows past this many characters, Print drops the selection, and Deselect then
    ''' replays everything that was held.
    ''' </summary>
    Public Property FreezeMaxBuffering As Integer = 65536
    ''' <summary>
    ''' Each incoming character is shown as two hex digits and a space, so ESC appears as "1B " and
    ''' no control code acts.
    ''' </summary>
    Public Property HexDump As Boolean
    Public Property UseSelectionBorder As Boolean
    Public Property WindowMode As eWindowMode = eWindowMode.ResizeFont
    ''' <summary>
    ''' When false, control bytes below 32 other than 8, 9, 10, 13 and 27 are dropped; when true,
    ''' they are printed as code page 437 glyphs.
    ''' </summary>
    Public Property ShowChars0To31 As Boolean

    Public Property BufferSize As Size
        Get
            Return gBufferSize
        End Get
        Set(ByVal value As Size)
            ' Going through iSetBufferSize keeps the overlapping text, clamps the size to at least
            ' 1x1, clears the selection and resizes the control.
            iSetBufferSize(value)
        End Set
    End Property

    Public Property Codepage As Integer
        Get
            Return gCodepage
        End Get
        Set(ByVal value As Integer)
            gCodepage = value
            ' Only bytes printed after this point use the new table; cells already on screen keep
            ' the glyphs they were given.
            iBuildCodepage()
        End Set
    End Property

    Public Property FlashTimerActive As Boolean
        Get
            Return TmrFlash.Enabled
        End Get
        Set(ByVal value As Boolean)
            TmrFlash.Enabled = value
            ' Resetting BlinkOn makes the cursor and blinking cells visible, so stopping the timer
            ' during an off phase does not leave them hidden.
            BlinkOn = True
            Invalidate()
        End Set
    End Property

    Public Property FontFace As String
        Get
            Return gFontFace
        End Get
        Set(ByVal value As String)
            gFontFace = value
            ' The cache is cleared before iBuildFont so that FontCell is measured with the new
            ' face.
            CellSizeCache.Clear()
            iBuildFont()
        End Set
    End Property

    Public Property FontStyle As FontStyle
        Get
            Return gFontStyle
        End Get
        Set(ByVal value As FontStyle)
            gFontStyle = value
            CellSizeCache.Clear()
            iBuildFont()
        End Set
    End Property

    ''' <summary>
    ''' Kept between 6 and 72 points, so that a step from the menu or the wheel never leaves the
    ''' Byte range and 0 (an unreadable saved size) gives the smallest font.
    ''' </summary>
    Public Property FontSize As Byte
        Get
            Return gFontSize
        End Get
        Set(ByVal value As Byte)
            ' For example, 3 becomes 6 and 100 becomes 72.
            gFontSize = CByte(Math.Max(MinFontSize, Math.Min(MaxFontSize, CInt(value))))
            ' iBuildFont measures the new cell and resizes the control before either event fires,
            ' so handlers already see the final size.
            iBuildFont()
            RaiseEvent FontSizeChanged(Me)
            RaiseEvent TerminalWindowResized(Me)
        End Set
    End Property

    Public ReadOnly Property FontCell As Size
        Get
            ' The pixel size of one cell at the current font, as measured by iCellSizeFor.
            Return gFontCell
        End Get
    End Property

#End Region

#Region "Public methods"

    Public Sub New()
        DoubleBuffered = True
        ' The code page table must exist before any text arrives; during this first
        ' iSetBufferSize, iResize returns early because no font cell has been measured yet.
        iBuildCodepage()
        iSetBufferSize(gBufferSize)
        ' Measures the cell and gives the control its first size of BufferSize x FontCell.
        iBuildFont()
    End Sub

    ''' <summary>
    ''' Shows text from the board, one Char per byte. A sequence may be split across calls.
    ''' </summary>
    Public Sub Print(ByVal Text As String)
        If FreezeDuringSelection And IsSelected Then
            Held.Append(Text)
            ' Deselect calls Print again with the held text; because IsSelected is false by then,
            ' that text is drawn instead of being held again.
            If Held.Length > FreezeMaxBuffering Then Deselect()
            Return
        End If

        For Each C As Char In Text
            If HexDump Then
                ' For example, Char 10 gives Hex "A", which is padded to "0A" and followed by a
                ' space; because these go through iPutChar, they wrap at the right edge but never
                ' start a new line.
                For Each H As Char In Hex(iByteOf(C)).PadLeft(2, "0"c) & " "
                    iPutChar(H)
                Next
            Else
                iParse(C)
            End If
        Next
        ' A single repaint per call, after every character has been applied to Screen.
        Invalidate()
    End Sub

    Public Sub Cls()
        ' Blanks take the current AttrBack, like any other erase.
        iClear(0, gBufferSize.Width * gBufferSize.Height - 1)
        CurX = 0
        CurY = 0
        Invalidate()
    End Sub

    Public Function GetSelectedText() As String
        If Not IsSelected Then Return String.Empty
        Dim R As Rectangle = iSelectionRect()
        Dim Lines As New List(Of String)
        ' The rectangle's Bottom and Right are one past the last selected cell, so these loops
        ' stop before them.
        For Row As Integer = R.Top To R.Bottom - 1
            Dim Line As New StringBuilder
            For Col As Integer = R.Left To R.Right - 1
                Line.Append(If(Screen(Row, Col).Ch = ChrW(0), " "c, Screen(Row, Col).Ch))
            Next
            ' Trailing spaces are cut from each row, so a row "ab  " is copied as "ab" and the
            ' rows are joined with CR LF.
            Lines.Add(Line.ToString.TrimEnd(" "c))
        Next
        Return String.Join(vbCrLf, Lines)
    End Function

    ''' <summary>
    ''' Clears the selection and shows the text held while it froze the screen.
    ''' </summary>
    Public Sub Deselect()
        ' Ending a drag first means a mouse move made after Deselect does not select again.
        Selecting = False
        iSetSelected(False)
        If Held.Length > 0 Then
            Dim T As String = Held.ToString
            Held.Clear()
            Print(T)
        End If
        Invalidate()
    End Sub

    ''' <summary>
    ''' Fits the terminal to a new control size: ResizeFont takes the largest font whose cells fit,
    ''' ResizeBuffer keeps the font and takes the whole cells that fit.
    ''' </summary>
    Public Sub TerminalResize(ByVal NewSize As Size)
        Dim FontSz As Integer
        Dim Cells As Size

        ' iFit makes the same choice that AdjustWindowSize reports, so a size that
        ' AdjustWindowSize returned fits exactly here.
        iFit(NewSize, FontSz, Cells)
        If WindowMode = eWindowMode.ResizeFont Then
            ' Set directly rather than through FontSize, so TerminalWindowResized is raised only
            ' once, at the end; iFit keeps FontSz within 6-72, so it fits in a Byte.
            gFontSize = CByte(FontSz)
            iBuildFont()
            RaiseEvent FontSizeChanged(Me)
        Else
            ' iSetBufferSize keeps the text in the overlapping area and clears any selection.
            iSetBufferSize(Cells)
            RaiseEvent BufferSizeChanged(Me)
        End If
        RaiseEvent TerminalWindowResized(Me)
    End Sub

    ''' <summary>
    ''' The control size that TerminalResize(NewSize) would give; nothing changes.
    ''' </summary>
    Public Function AdjustWindowSize(ByVal NewSize As Size) As Size
        Dim FontSz As Integer
        Dim Cells As Size
        Dim CellSz As Size

        iFit(NewSize, FontSz, Cells)
        CellSz = iCellSizeFor(FontSz)
        ' For example, in ResizeBuffer with an 8x16 cell, a request of 650x410 gives 81x25 cells
        ' and returns 648x400.
        Return New Size(Cells.Width * CellSz.Width, Cells.Height * CellSz.Height)
    End Function

#End Region

#Region "Private sub-routines & functions - screen"

    Private Sub iSetBufferSize(ByVal NewSize As Size)
        Dim OldScreen(,) As Cell = Screen
        ' Any size below 1 becomes 1, so Screen always has at least one cell.
        NewSize = New Size(Math.Max(1, NewSize.Width), Math.Max(1, NewSize.Height))

        ' ReDim without Preserve starts an empty array, and the old contents are copied back from
        ' OldScreen below.
        ReDim Screen(NewSize.Height - 1, NewSize.Width - 1)
        Dim OldSize As Size = gBufferSize
        ' Must be set before iClear, which indexes Screen using gBufferSize.Width.
        gBufferSize = NewSize
        iClear(0, NewSize.Width * NewSize.Height - 1)
        ' The text in the part that stays is kept.
        If OldScreen IsNot Nothing Then
            ' For example, going from 80x25 to 40x30 copies rows 0-24 and columns 0-39, and rows
            ' 25-29 stay blank.
            For Row As Integer = 0 To Math.Min(OldSize.Height, NewSize.Height) - 1
                For Col As Integer = 0 To Math.Min(OldSize.Width, NewSize.Width) - 1
                    Screen(Row, Col) = OldScreen(Row, Col)
                Next
            Next
        End If
        ' A cursor waiting past the old last column ends up on the new last column.
        CurX = Math.Min(CurX, NewSize.Width - 1)
        CurY = Math.Min(CurY, NewSize.Height - 1)
        ' The old selection's cell coordinates may no longer lie inside the new buffer.
        iSetSelected(False)
        iResize()
    End Sub

    ''' <summary>
    ''' Blanks the cells From To (inclusive), counted row by row from the top left.
    ''' </summary>
    Private Sub iClear(ByVal FromIdx As Integer, ByVal ToIdx As Integer)
        Dim Blank As Cell
        Blank.Ch = " "c
        Blank.Fore = DefaultFore
        ' Blink and Reverse stay False and the foreground is the default, whatever attributes are
        ' current.
        Blank.Back = AttrBack
        For n As Integer = FromIdx To ToIdx
            ' For example, with a width of 80, n = 165 is row 2, column 5.
            Screen(n \ gBufferSize.Width, n Mod gBufferSize.Width) = Blank
        Next
    End Sub

    Private Sub iPutChar(ByVal C As Char)
        ' The cursor waits past the last column, so the line wraps only when more text comes.
        If CurX >= gBufferSize.Width Then
            CurX = 0
            iLineFeed()
        End If
        Dim Cl As Cell
        Cl.Ch = C
        ' Bold sets bit 3 of the index, so ESC[1;31m gives 1 Or 8 = 9, the bright red.
        Cl.Fore = If(AttrBold, AttrFore Or 8, AttrFore)
        Cl.Back = AttrBack
        Cl.Blink = AttrBlink
        Cl.Reverse = AttrReverse
        ' The wrap check above guarantees that CurX is below Width here.
        Screen(CurY, CurX) = Cl
        ' This may reach Width, which leaves the cursor waiting for the next character.
        CurX += 1
    End Sub

    Private Sub iLineFeed()
        CurY += 1
        If CurY < gBufferSize.Height Then Return
        ' At the bottom the screen scrolls up one line.
        CurY = gBufferSize.Height - 1
        For Row As Integer = 0 To gBufferSize.Height - 2
            For Col As Integer = 0 To gBufferSize.Width - 1
                ' Each row takes the one below it, and the top row's contents are lost.
                Screen(Row, Col) = Screen(Row + 1, Col)
            Next
        Next
        ' The new bottom line is blanked with the current background.
        iClear(CurY * gBufferSize.Width, CurY * gBufferSize.Width + gBufferSize.Width - 1)
    End Sub

    Private Function iByteOf(ByVal C As Char) As Integer
        ' The mask keeps the value within 0-255, so it can index HighChars and Glyphs0To31.
        Return Asc(C) And &HFF
    End Function

    Private Sub iBuildCodepage()
        Dim Enc As Encoding = Encoding.GetEncoding(gCodepage)
        For n As Integer = 0 To 255
            ' Each byte is decoded on its own and the first resulting Char is kept as its glyph.
            HighChars(n) = Enc.GetChars(New Byte() {CByte(n)})(0)
        Next
    End Sub

#End Region

#Region "Private sub-routines & functions - ANSI parser"

    Private Sub iParse(ByVal C As Char)
        Dim B As Integer = iByteOf(C)

        Select Case ParseState
            Case eParse.Escape
                ' Only CSI sequences act; any other escape sequence is swallowed.
                If C = "["c Then
                    CsiParams.Clear()
                    ParseState = eParse.Csi
                Else
                    ParseState = eParse.Normal
                End If

            Case eParse.Csi
                ' Digits, ";" and "?" fall below &H40 and are collected; for ESC[2J, "2" is
                ' collected and "J" ends the sequence.
                If B >= &H40 And B <= &H7E Then
                    ' The state is reset before the command runs, so the next byte is read as
                    ' normal text.
                    ParseState = eParse.Normal
                    iDoCsi(C, CsiParams.ToString)
                Else
                    CsiParams.Append(C)
                End If

            Case Else
                Select Case B
                    Case 27 : ParseState = eParse.Escape
                    ' A carriage return only moves to column 0; a line feed, handled by iLineFeed,
                    ' only moves down.
                    Case 13 : CurX = 0
                    Case 10 : iLineFeed()
                    ' A cursor waiting past the edge is first clamped to the last column, so with
                    ' a width of 80, CurX = 80 becomes 78.
                    Case 8 : CurX = Math.Max(0, Math.Min(CurX, gBufferSize.Width - 1) - 1)
                    ' Moves to the next multiple of 8, capped at the last column: CurX = 3 becomes
                    ' 8 and CurX = 77 becomes 79.
                    Case 9 : CurX = Math.Min((CurX \ 8 + 1) * 8, gBufferSize.Width - 1)
                    ' Bytes 8, 9, 10, 13 and 27 are handled above and never reach this case.
                    Case Is < 32 : If ShowChars0To31 Then iPutChar(Glyphs0To31(B))
                    Case Is >= 128 : iPutChar(HighChars(B))
                    Case Else : iPutChar(C)
                End Select
        End Select
    End Sub

    Private Sub iDoCsi(ByVal Cmd As Char, ByVal ParamText As String)
        ' Removing "?" lets private-mode parameters such as ?25 parse as numbers; an empty
        ' parameter, or one that fails to parse, stays 0, so ";5" gives P = {0, 5}.
        Dim Parts() As String = ParamText.Replace("?", "").Split(";"c)
        ' P has at least two entries, so H and f can read P(1) even when only one parameter was
        ' given.
        Dim P(Math.Max(Parts.Length, 2) - 1) As Integer
        For n As Integer = 0 To Parts.Length - 1
            Integer.TryParse(Parts(n), P(n))
        Next
        ' A missing or zero count means 1, so ESC[A and ESC[0A both move the cursor one line.
        Dim Count As Integer = Math.Max(1, P(0))
        Dim W As Integer = gBufferSize.Width
        ' The cursor's linear index for iClear, with a waiting cursor clamped to the last column.
        Dim Here As Integer = CurY * W + Math.Min(CurX, W - 1)

        Select Case Cmd
            Case "m"c
                ' Parameters apply in order, so ESC[0;1;44m resets, then sets bold, then a blue
                ' background; ESC[m gives one empty part, which parses as 0 and resets.
                For n As Integer = 0 To Parts.Length - 1
                    iSgr(P(n))
                Next
            Case "A"c : CurY = Math.Max(0, CurY - Count)
            Case "B"c : CurY = Math.Min(gBufferSize.Height - 1, CurY + Count)
            Case "C"c : CurX = Math.Min(W - 1, CurX + Count)
            Case "D"c : CurX = Math.Max(0, Math.Min(CurX, W - 1) - Count)
            Case "H"c, "f"c
                ' Parameters are 1-based, and 0 or a missing value acts as 1: ESC[H goes to 0,0
                ' and ESC[5;10H goes to row 4, column 9, with both clamped to the screen.
                CurY = Math.Max(0, Math.Min(gBufferSize.Height - 1, P(0) - 1))
                CurX = Math.Max(0, Math.Min(W - 1, P(1) - 1))
            Case "J"c
                Select Case P(0)
                    ' J erases from the cursor to the end of the screen (0), from the start
                    ' through the cursor cell (1), or the whole screen (2), and leaves the cursor
                    ' where it is.
                    Case 0 : iClear(Here, W * gBufferSize.Height - 1)
                    Case 1 : iClear(0, Here)
                    Case 2 : iClear(0, W * gBufferSize.Height - 1)
                End Select
            Case "K"c
                Select Case P(0)
                    ' K does the same as J within the cursor's row only.
                    Case 0 : iClear(Here, CurY * W + W - 1)
                    Case 1 : iClear(CurY * W, Here)
                    Case 2 : iClear(CurY * W, CurY * W + W - 1)
                End Select
            Case "s"c
                SavedX = CurX
                SavedY = CurY
            Case "u"c
                CurX = SavedX
                CurY = SavedY
        End Select
    End Sub

    ''' <summary>
    ''' Codes not listed, such as 22 or 39, are ignored; bold is stored as a flag and applied when
    ''' each character is printed.
    ''' </summary>
    Private Sub iSgr(ByVal Code As Integer)
        Select Case Code
            Case 0
                AttrFore = DefaultFore
                AttrBack = -1
                AttrBold = False
                AttrBlink = False
                AttrReverse = False
            Case 1 : AttrBold = True
            Case 5 : AttrBlink = True
            Case 7 : AttrReverse = True
            ' Maps to palette entries 0-7, so 34 gives entry 4.
            Case 30 To 37 : AttrFore = Code - 30
            Case 40 To 47 : AttrBack = Code - 40
        End Select
    End Sub

#End Region

#Region "Private sub-routines & functions - font and size"

    Private Function iCellSizeFor(ByVal Size As Integer) As Size
        Dim CellSz As Size
        If CellSizeCache.TryGetValue(Size, CellSz) Then Return CellSz
        ' A 1x1 bitmap provides a Graphics object to measure with; nothing is drawn on it.
        Using F As New Font(gFontFace, Size, gFontStyle), Bmp As New Bitmap(1, 1), G As Graphics = Graphics.FromImage(Bmp)
            Dim TenWide As SizeF = G.MeasureString(New String("W"c, 10), F, PointF.Empty, StringFormat.GenericTypographic)
            ' Ten W's are measured and divided by 10, then rounded up to whole pixels: a width of
            ' 72.3 gives 8. The height comes from Font.Height.
            CellSz = New Size(CInt(Math.Ceiling(TenWide.Width / 10)), F.Height)
        End Using
        CellSizeCache(Size) = CellSz
        Return CellSz
    End Function

    Private Sub iBuildFont()
        ' The old Font holds a GDI handle, so it is disposed before it is replaced.
        If gFont IsNot Nothing Then gFont.Dispose()
        gFont = New Font(gFontFace, gFontSize, gFontStyle)
        gFontCell = iCellSizeFor(gFontSize)
        iResize()
    End Sub

    Private Sub iResize()
        ' gFontCell is empty until iBuildFont has run at least once.
        If gFontCell.IsEmpty Then Return
        ' Keeps the control exactly BufferSize x FontCell, as the class promises.
        Me.Size = New Size(gBufferSize.Width * gFontCell.Width, gBufferSize.Height * gFontCell.Height)
        Invalidate()
    End Sub

    ''' <summary>
    ''' What TerminalResize(NewSize) would choose: the font size and the cells.
    ''' </summary>
    Private Sub iFit(ByVal NewSize As Size, ByRef FontSz As Integer, ByRef Cells As Size)
        FontSz = gFontSize
        Cells = gBufferSize
        If WindowMode = eWindowMode.ResizeFont Then
            ' If even the smallest size does not fit, the result stays 6.
            FontSz = MinFontSize
            For S As Integer = MinFontSize To MaxFontSize
                Dim CellSz As Size = iCellSizeFor(S)
                ' The loop stops at the first size whose grid does not fit: with 80x25 cells and
                ' 640x400, an 8x15 cell fits (640x375) but a 9x16 cell does not (720 wide).
                If CellSz.Width * Cells.Width > NewSize.Width Or CellSz.Height * Cells.Height > NewSize.Height Then Exit For
                FontSz = S
            Next
        Else
            ' Only whole cells count, at least one in each direction: with an 8x15 cell, 650x400
            ' gives 81x26.
            Cells = New Size(Math.Max(1, NewSize.Width \ gFontCell.Width), Math.Max(1, NewSize.Height \ gFontCell.Height))
        End If
    End Sub

#End Region

#Region "Private sub-routines & functions - selection"

    Private Function iCellAt(ByVal Pt As Point) As Point
        ' Clamping maps points outside the control to the nearest edge cell: with an 8x15 cell,
        ' (-5, 100) gives cell (0, 6).
        Return New Point(Math.Max(0, Math.Min(gBufferSize.Width - 1, Pt.X \ gFontCell.Width)),
                         Math.Max(0, Math.Min(gBufferSize.Height - 1, Pt.Y \ gFontCell.Height)))
    End Function

    ''' <summary>
    ''' The selected cells, from the top-left cell to one past the bottom-right one.
    ''' </summary>
    Private Function iSelectionRect() As Rectangle
        ' Works for a drag in any direction: an anchor at (10,5) and an end at (3,2) give left 3,
        ' top 2, right 11, bottom 6.
        Return Rectangle.FromLTRB(Math.Min(SelAnchor.X, SelEnd.X), Math.Min(SelAnchor.Y, SelEnd.Y),
                                  Math.Max(SelAnchor.X, SelEnd.X) + 1, Math.Max(SelAnchor.Y, SelEnd.Y) + 1)
    End Function

    Private Sub iSetSelected(ByVal Value As Boolean)
        If IsSelected = Value Then Return
        IsSelected = Value
        RaiseEvent SelectionChanged(Me, Value)
    End Sub

#End Region

#Region "Event handlers"

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        Dim G As Graphics = e.Graphics
        Dim CW As Integer = gFontCell.Width
        Dim CH As Integer = gFontCell.Height
        ' Rectangle.Empty contains no cell, so without a selection only Reverse swaps the colours.
        Dim Sel As Rectangle = If(IsSelected, iSelectionRect(), Rectangle.Empty)

        G.Clear(BackColor)
        For Row As Integer = 0 To gBufferSize.Height - 1
            For Col As Integer = 0 To gBufferSize.Width - 1
                Dim Cl As Cell = Screen(Row, Col)
                Dim Fore As Color = Palette(Cl.Fore)
                Dim Back As Color = If(Cl.Back < 0, BackColor, Palette(Cl.Back))
                ' Xor lets a selected reverse-video cell show its normal colours.
                If Cl.Reverse Xor Sel.Contains(Col, Row) Then
                    Dim Tmp As Color = Fore
                    Fore = Back
                    Back = Tmp
                End If
                ' Cells whose background matches BackColor need no fill, because G.Clear has
                ' already painted it.
                If Back <> BackColor Then
                    Using Br As New SolidBrush(Back)
                        G.FillRectangle(Br, Col * CW, Row * CH, CW, CH)
                    End Using
                End If
                ' The comparison is by character code, so spaces, zero and control glyphs below
                ' space are not drawn.
                If Cl.Ch > " "c And Not (Cl.Blink And Not BlinkOn) Then
                    Using Br As New SolidBrush(Fore)
                        G.DrawString(Cl.Ch, gFont, Br, Col * CW, Row * CH, StringFormat.GenericTypographic)
                    End Using
                End If
            Next
        Next

        ' The cursor, a bar at the bottom of its cell, blinks with the flash timer.
        If BlinkOn Then
            Using Br As New SolidBrush(Palette(DefaultFore))
                ' A cursor waiting past the edge is drawn in the last column, as a 2-pixel bar at
                ' the bottom of the cell.
                G.FillRectangle(Br, Math.Min(CurX, gBufferSize.Width - 1) * CW, (CurY + 1) * CH - 2, CW, 2)
            End Using
        End If

        If IsSelected And UseSelectionBorder Then
            Using P As New Pen(Palette(15))
                ' The minus 1 keeps the pen's right and bottom edges inside the selected cells.
                G.DrawRectangle(P, Sel.X * CW, Sel.Y * CH, Sel.Width * CW - 1, Sel.Height * CH - 1)
            End Using
        End If
    End Sub

    Private Sub TmrFlash_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles TmrFlash.Tick
        BlinkOn = Not BlinkOn
        Invalidate()
    End Sub

    Protected Overrides Function IsInputKey(ByVal keyData As Keys) As Boolean
        Select Case keyData
            ' Without this, these keys would move focus to another control instead of reaching
            ' OnKeyDown.
            Case Keys.Up, Keys.Down, Keys.Left, Keys.Right, Keys.Tab
                Return True
        End Select
        Return MyBase.IsInputKey(keyData)
    End Function

    Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
        MyBase.OnKeyDown(e)
        Dim Seq As String = Nothing
        ' KeyData includes modifier keys, so Shift+Up, for example, matches none of these cases.
        Select Case e.KeyData
            Case Keys.Up : Seq = "A"
            Case Keys.Down : Seq = "B"
            Case Keys.Right : Seq = "C"
            Case Keys.Left : Seq = "D"
        End Select
        If Seq IsNot Nothing Then
            e.Handled = True
            RaiseEvent AnsiKeyPress(Me, ChrW(27) & "[" & Seq)
        End If
    End Sub

    Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
        MyBase.OnKeyPress(e)
        ' Every character, including Enter (13), Backspace (8) and Tab (9), is sent as it is.
        e.Handled = True
        RaiseEvent AnsiKeyPress(Me, e.KeyChar.ToString)
    End Sub

    Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
        MyBase.OnMouseDown(e)
        ' Any mouse button gives the terminal focus, but only the left button starts a selection.
        Focus()
        If e.Button <> MouseButtons.Left Then Return
        ' A new press resets the anchor; an earlier selection stays set until the mouse moves or
        ' is released.
        SelAnchor = iCellAt(e.Location)
        SelEnd = SelAnchor
        Selecting = True
    End Sub

    Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
        MyBase.OnMouseMove(e)
        If Not Selecting Then Return
        Dim Pt As Point = iCellAt(e.Location)
        ' A repaint happens only when the pointer crosses into a different cell.
        If Pt = SelEnd Then Return
        SelEnd = Pt
        ' A selection exists only after the pointer has moved to another cell.
        iSetSelected(True)
        Invalidate()
    End Sub

    Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
        MyBase.OnMouseUp(e)
        If Not Selecting Then Return
        ' A drag that came back to its starting cell leaves SelAnchor equal to SelEnd, so it is
        ' handled like a click.
        Selecting = False
        ' A click without a drag clears the selection.
        If Not IsSelected Or SelAnchor = SelEnd Then Deselect()
    End Sub

#End Region

End Class
