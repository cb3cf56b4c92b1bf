' Stand-in for the USPS 4-state barcode (Intelligent Mail barcode, IMb) encoder that the label and
' sort code call as OneCode.Bars / OneCode.Decode. It encodes for real, following the published
' USPS specification of the format (USPS-B-3200): a 20-digit tracking code and a routing code of
' 0, 5, 9 or 11 digits become 65 bars, written as the letters that the USPS IMb fonts draw:
' F (full), A (ascender), D (descender), T (tracker).
Imports System.Numerics
Imports System.Text

Public NotInheritable Class OneCode

    Private Sub New()
    End Sub

    ' For each of the 65 bars: the character and bit of its descender, then of its ascender.
    Private Shared ReadOnly BarMap As Integer(,) = {
        {7, 2, 4, 3}, {1, 10, 0, 0}, {9, 12, 2, 8}, {5, 5, 6, 11}, {8, 9, 3, 1},
        {0, 1, 5, 12}, {2, 5, 1, 8}, {4, 4, 9, 11}, {6, 3, 8, 10}, {3, 9, 7, 6},
        {5, 11, 1, 4}, {8, 5, 2, 12}, {9, 10, 0, 2}, {7, 1, 6, 7}, {3, 6, 4, 9},
        {0, 3, 8, 6}, {6, 4, 2, 7}, {1, 1, 9, 9}, {7, 10, 5, 2}, {4, 0, 3, 8},
        {6, 2, 0, 4}, {8, 11, 1, 0}, {9, 8, 3, 12}, {2, 6, 7, 7}, {5, 1, 4, 10},
        {1, 12, 6, 9}, {7, 3, 8, 0}, {5, 8, 9, 7}, {4, 6, 2, 10}, {3, 4, 0, 5},
        {8, 4, 5, 7}, {7, 11, 1, 9}, {6, 0, 9, 6}, {0, 6, 4, 8}, {2, 1, 3, 2},
        {5, 9, 8, 12}, {4, 11, 6, 1}, {9, 5, 7, 4}, {3, 3, 1, 2}, {0, 7, 2, 0},
        {1, 3, 4, 1}, {6, 10, 3, 5}, {8, 7, 9, 4}, {2, 11, 5, 6}, {0, 8, 7, 12},
        {4, 2, 8, 1}, {5, 10, 3, 0}, {9, 3, 0, 9}, {6, 5, 2, 4}, {7, 8, 1, 7},
        {5, 0, 4, 5}, {2, 3, 0, 10}, {6, 12, 9, 2}, {3, 11, 1, 6}, {8, 8, 7, 9},
        {5, 4, 0, 11}, {1, 5, 2, 2}, {9, 1, 4, 12}, {8, 3, 6, 6}, {7, 0, 3, 7},
        {4, 7, 7, 5}, {0, 12, 1, 11}, {2, 9, 9, 0}, {6, 8, 5, 3}, {3, 10, 8, 2}}

    Private Shared ReadOnly Table5of13 As Integer() = BuildNof13Table(5, 1287)
    Private Shared ReadOnly Table2of13 As Integer() = BuildNof13Table(2, 78)

    ''' <summary>
    ''' The bars of a tracking code (20 digits) followed by a routing code (0, 5, 9 or 11 digits);
    ''' spaces and dashes between the digits are ignored. "" when the digits do not form such a code.
    ''' </summary>
    Public Shared Function Bars(source As String) As String
        If source Is Nothing Then Return ""
        Dim digits As New StringBuilder()
        For Each c As Char In source
            If Char.IsDigit(c) Then
                digits.Append(c)
            ElseIf c <> " "c AndAlso c <> "-"c Then
                Return ""
            End If
        Next
        Dim all As String = digits.ToString()
        If all.Length < 20 Then Return ""
        Return Bars(all.Substring(0, 20), all.Substring(20))
    End Function

    ''' <summary>The bars of a tracking code and a routing code; "" when either is not valid.</summary>
    Public Shared Function Bars(tracking As String, routing As String) As String
        If tracking Is Nothing OrElse tracking.Length <> 20 OrElse Not AllDigits(tracking) Then Return ""
        If routing Is Nothing Then routing = ""
        If Not AllDigits(routing) Then Return ""
        ' The second digit of the barcode identifier is 0 to 4.
        If tracking(1) > "4"c Then Return ""

        Dim value As BigInteger
        Select Case routing.Length
            Case 0 : value = 0
            Case 5 : value = BigInteger.Parse(routing) + 1
            Case 9 : value = BigInteger.Parse(routing) + 100001
            Case 11 : value = BigInteger.Parse(routing) + 1000100001
            Case Else : Return ""
        End Select
        value = value * 10 + Digit(tracking, 0)
        value = value * 5 + Digit(tracking, 1)
        For i As Integer = 2 To 19
            value = value * 10 + Digit(tracking, i)
        Next

        Dim fcs As Integer = FrameCheckSequence(value)

        ' Codewords A..J: J in base 636, I..B in base 1365, A what remains.
        Dim codewords(9) As Integer
        codewords(9) = CInt(value Mod 636)
        value /= 636
        For i As Integer = 8 To 1 Step -1
            codewords(i) = CInt(value Mod 1365)
            value /= 1365
        Next
        codewords(0) = CInt(value)
        codewords(9) *= 2
        If (fcs And &H400) <> 0 Then codewords(0) += 659

        Dim characters(9) As Integer
        For i As Integer = 0 To 9
            If codewords(i) < 1287 Then
                characters(i) = Table5of13(codewords(i))
            Else
                characters(i) = Table2of13(codewords(i) - 1287)
            End If
            If (fcs And (1 << i)) <> 0 Then characters(i) = (Not characters(i)) And &H1FFF
        Next

        Dim result As New StringBuilder(65)
        For bar As Integer = 0 To 64
            Dim descender As Boolean = (characters(BarMap(bar, 0)) And (1 << BarMap(bar, 1))) <> 0
            Dim ascender As Boolean = (characters(BarMap(bar, 2)) And (1 << BarMap(bar, 3))) <> 0
            If descender AndAlso ascender Then
                result.Append("F"c)
            ElseIf descender Then
                result.Append("D"c)
            ElseIf ascender Then
                result.Append("A"c)
            Else
                result.Append("T"c)
            End If
        Next
        Return result.ToString()
    End Function

    ''' <summary>
    ''' The digits of 65 bars (F, A, D, T): the 20-digit tracking code followed by the routing code.
    ''' "" when the bars are not a valid barcode (wrong length, unknown characters, failed check).
    ''' </summary>
    Public Shared Function Decode(source As String) As String
        If source Is Nothing Then Return ""
        Dim barsText As String = source.Trim().ToUpperInvariant()
        If barsText.Length <> 65 Then Return ""

        Dim characters(9) As Integer
        For bar As Integer = 0 To 64
            Dim descender As Boolean = False
            Dim ascender As Boolean = False
            Select Case barsText(bar)
                Case "F"c : descender = True : ascender = True
                Case "D"c : descender = True
                Case "A"c : ascender = True
                Case "T"c
                Case Else : Return ""
            End Select
            If descender Then characters(BarMap(bar, 0)) = characters(BarMap(bar, 0)) Or (1 << BarMap(bar, 1))
            If ascender Then characters(BarMap(bar, 2)) = characters(BarMap(bar, 2)) Or (1 << BarMap(bar, 3))
        Next

        Dim fcs As Integer = 0
        Dim codewords(9) As Integer
        For i As Integer = 0 To 9
            Dim ch As Integer = characters(i)
            Dim bitCount As Integer = CountBits(ch)
            If bitCount = 8 OrElse bitCount = 11 Then
                fcs = fcs Or (1 << i)
                ch = (Not ch) And &H1FFF
            End If
            Dim index As Integer = Array.IndexOf(Table5of13, ch)
            If index >= 0 AndAlso CountBits(ch) = 5 Then
                codewords(i) = index
            Else
                index = Array.IndexOf(Table2of13, ch)
                If index < 0 OrElse CountBits(ch) <> 2 Then Return ""
                codewords(i) = index + 1287
            End If
        Next
        If codewords(0) >= 659 Then
            codewords(0) -= 659
            fcs = fcs Or &H400
        End If
        If codewords(9) Mod 2 <> 0 Then Return ""
        codewords(9) \= 2

        Dim value As BigInteger = codewords(0)
        For i As Integer = 1 To 8
            value = value * 1365 + codewords(i)
        Next
        value = value * 636 + codewords(9)
        If FrameCheckSequence(value) <> fcs Then Return ""

        Dim tracking(19) As Char
        For i As Integer = 19 To 2 Step -1
            tracking(i) = ChrW(AscW("0"c) + CInt(value Mod 10))
            value /= 10
        Next
        tracking(1) = ChrW(AscW("0"c) + CInt(value Mod 5))
        value /= 5
        tracking(0) = ChrW(AscW("0"c) + CInt(value Mod 10))
        value /= 10

        Dim routing As String
        If value = 0 Then
            routing = ""
        ElseIf value <= 100000 Then
            routing = (value - 1).ToString().PadLeft(5, "0"c)
        ElseIf value <= 1000100000 Then
            routing = (value - 100001).ToString().PadLeft(9, "0"c)
        Else
            routing = (value - 1000100001).ToString().PadLeft(11, "0"c)
        End If
        Return New String(tracking) & routing
    End Function

    ''' <summary>The 11-bit CRC of the 102-bit value, laid out as 13 bytes (the first holding 6 bits).</summary>
    Private Shared Function FrameCheckSequence(value As BigInteger) As Integer
        Dim bytes(12) As Integer
        Dim v As BigInteger = value
        For i As Integer = 12 To 0 Step -1
            bytes(i) = CInt(v Mod 256)
            v /= 256
        Next
        Const Polynomial As Integer = &HF35
        Dim fcs As Integer = &H7FF
        Dim data As Integer = bytes(0) << 5
        For bit As Integer = 2 To 7
            If ((fcs Xor data) And &H400) <> 0 Then
                fcs = (fcs << 1) Xor Polynomial
            Else
                fcs <<= 1
            End If
            fcs = fcs And &H7FF
            data <<= 1
        Next
        For b As Integer = 1 To 12
            data = bytes(b) << 3
            For bit As Integer = 0 To 7
                If ((fcs Xor data) And &H400) <> 0 Then
                    fcs = (fcs << 1) Xor Polynomial
                Else
                    fcs <<= 1
                End If
                fcs = fcs And &H7FF
                data <<= 1
            Next
        Next
        Return fcs
    End Function

    ''' <summary>The 13-bit characters with N bits set: pairs of a value and its mirror image from the front, palindromes from the back.</summary>
    Private Shared Function BuildNof13Table(n As Integer, length As Integer) As Integer()
        Dim table(length - 1) As Integer
        Dim lower As Integer = 0
        Dim upper As Integer = length - 1
        For count As Integer = 0 To 8191
            If CountBits(count) <> n Then Continue For
            Dim reverse As Integer = Reverse13(count)
            If reverse < count Then Continue For
            If reverse = count Then
                table(upper) = count
                upper -= 1
            Else
                table(lower) = count
                table(lower + 1) = reverse
                lower += 2
            End If
        Next
        Return table
    End Function

    Private Shared Function Reverse13(value As Integer) As Integer
        Dim result As Integer = 0
        For i As Integer = 0 To 12
            If (value And (1 << i)) <> 0 Then result = result Or (1 << (12 - i))
        Next
        Return result
    End Function

    Private Shared Function CountBits(value As Integer) As Integer
        Dim count As Integer = 0
        While value <> 0
            count += value And 1
            value >>= 1
        End While
        Return count
    End Function

    Private Shared Function AllDigits(text As String) As Boolean
        For Each c As Char In text
            If Not Char.IsDigit(c) Then Return False
        Next
        Return True
    End Function

    Private Shared Function Digit(text As String, index As Integer) As Integer
        Return AscW(text(index)) - AscW("0"c)
    End Function

End Class
