''' <summary>
''' Small text helpers shared by Terminal and XModem.
''' </summary>
Module Helper

    ''' <summary>
    ''' The leading integer of a text, as C's atoi: "115200 bps" gives 115200, and a text with no
    ''' leading digits gives 0.
    ''' </summary>
    Public Function VbAtoi(ByVal Text As String) As Integer
        Dim Value As Integer
        Dim Sign As Integer = 1
        Dim n As Integer

        Text = Text.TrimStart()
        If Text.StartsWith("-") Or Text.StartsWith("+") Then
            If Text.StartsWith("-") Then Sign = -1
            n = 1
        End If
        Do While n < Text.Length AndAlso Char.IsDigit(Text(n))
            Value = Value * 10 + (AscW(Text(n)) - AscW("0"c))
            n += 1
        Loop
        Return Sign * Value
    End Function

    ''' <summary>
    ''' The path as is when it fits in Width pixels drawn in Font, else with "..." in place of its
    ''' middle folders, dropping them from the left until it fits. Example: "C:\a\b\c\file.bin"
    ''' may become "C:\...\c\file.bin".
    ''' </summary>
    Public Function ShortenPath(ByVal Path As String, ByVal Font As Font, ByVal Width As Integer) As String
        If TextRenderer.MeasureText(Path, Font).Width <= Width Then Return Path

        Dim Sep As String = If(Path.Contains("\"), "\", "/")
        Dim Parts() As String = Path.Split(CChar(Sep))
        Dim Shortened As String = Path
        For n As Integer = 1 To Parts.Length - 2
            Shortened = Parts(0) & Sep & "..." & Sep & String.Join(Sep, Parts, n + 1, Parts.Length - n - 1)
            If TextRenderer.MeasureText(Shortened, Font).Width <= Width Then Exit For
        Next
        Return Shortened
    End Function

    ''' <summary>
    ''' A byte count as Windows Explorer writes it, with three significant digits truncated:
    ''' 532 gives "532 bytes", 1340 "1.30 KB", 23506 "22.9 KB" and 2400016 "2.28 MB".
    ''' </summary>
    Public Function WinFormatByteSize(ByVal Bytes As Long) As String
        Dim Units() As String = {"KB", "MB", "GB", "TB"}
        Dim Value As Double = Bytes
        Dim UnitIdx As Integer = -1

        If Bytes < 1024 Then Return Bytes.ToString & " bytes"
        Do
            Value /= 1024
            UnitIdx += 1
        Loop While Value >= 1024 And UnitIdx < Units.Length - 1

        If Value < 10 Then
            Return (Math.Floor(Value * 100) / 100).ToString("0.00") & " " & Units(UnitIdx)
        ElseIf Value < 100 Then
            Return (Math.Floor(Value * 10) / 10).ToString("0.0") & " " & Units(UnitIdx)
        Else
            Return Math.Floor(Value).ToString("0") & " " & Units(UnitIdx)
        End If
    End Function

End Module
