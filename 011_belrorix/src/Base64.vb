''' <summary>
''' Converts strings to and from Base64 text, treating each character as one ISO-8859-1 (code page
''' 28591) byte. The constructor must run first. It fills the 64-entry alphabet, its 256-entry
''' inverse, and shift tables that turn multiplication by powers of two into lookups. Encode pads
''' the input to whole three-byte groups, packs each group into 24 bits, splits that into four 6-bit
''' indices and inserts CRLF pairs. Decode removes CR and LF, reverses the packing four characters
''' at a time and trims one byte per detected "=". Both methods take their argument ByRef and
''' overwrite it with the padded or line-stripped text.
''' </summary>
Class Base64
    ''' <summary>
    ''' These masks pick 6-bit groups out of a 24-bit value: bits 18–23, 12–17, 6–11 and 0–5, for
    ''' example 63 * 262144 = 16515072.
    ''' </summary>
    Private Const clOneMask = 16515072
    Private Const clTwoMask = 258048
    Private Const clThreeMask As Short = 4032
    Private Const clFourMask As Short = 63
    ''' <summary>
    ''' These byte masks select the top, middle and low 8 bits of the same 24-bit value when
    ''' decoding.
    ''' </summary>
    Private Const clHighMask = CInt(&HFF0000)
    Private Const clMidMask = CInt(&HFF00&)
    Private Const clLowMask As Short = 255
    Private Const cl2Exp18 = 262144
    Private Const cl2Exp12 As Short = 4096
    Private Const cl2Exp6 As Short = 64
    Private Const cl2Exp8 As Short = 256
    Private Const cl2Exp16 = 65536
    ''' <summary>
    ''' The constructor fills these tables. cbTransTo maps 6-bit values to ASCII codes, and
    ''' cbTransFrom maps them back. Unlisted characters keep 0, so "=" decodes as 0.
    ''' </summary>
    Private cbTransTo(0 To 63) As Byte
    Private cbTransFrom(0 To 255) As Byte
    ''' <summary>
    ''' These hold precomputed shifts such as clPowers16(b) = b * 65536, so bytes combine by lookup
    ''' and addition.
    ''' </summary>
    Private clPowers8(0 To 255) As Integer
    Private clPowers16(0 To 255) As Integer
    Private clPowers6(0 To 63) As Integer
    Private clPowers12(0 To 63) As Integer
    Private clPowers18(0 To 63) As Integer

    Private Sub Class_Initialize_Renamed()
        Dim lLoop As Integer

        'Translation table
        For lLoop = 0 To 63
            Select Case lLoop
                Case 0 To 25
                    cbTransTo(lLoop) = lLoop + 65 'A is 65 in Unicode
                Case 26 To 51
                    cbTransTo(lLoop) = lLoop + 71 '71 = 97 - 26: a is 97 in Unicode
                Case 52 To 61
                    ' Digits start at 52 - 4 = 48, the code of "0".
                    cbTransTo(lLoop) = lLoop - 4
                Case 62
                    cbTransTo(lLoop) = CByte(Asc("+"))
                Case 63
                    cbTransTo(lLoop) = CByte(Asc("/"))
            End Select
        Next

        'Powers table
        For lLoop = 0 To 255
            clPowers8(lLoop) = lLoop * cl2Exp8
            clPowers16(lLoop) = lLoop * cl2Exp16
        Next

        For lLoop = 0 To 63
            clPowers6(lLoop) = lLoop * cl2Exp6
            clPowers12(lLoop) = lLoop * cl2Exp12
            clPowers18(lLoop) = lLoop * cl2Exp18
        Next

        'Inverse table
        For lLoop = 0 To 255
            Select Case lLoop
                Case 65 To 90
                    cbTransFrom(lLoop) = lLoop - 65
                Case 97 To 122
                    cbTransFrom(lLoop) = lLoop - 71
                Case 48 To 57
                    ' This is the inverse of the digit rule: "0" (48) + 4 = 52.
                    cbTransFrom(lLoop) = lLoop + 4
                Case Asc("+")
                    cbTransFrom(lLoop) = 62
                Case Asc("/")
                    cbTransFrom(lLoop) = 63
            End Select
        Next
    End Sub

    Public Sub New()
        Class_Initialize_Renamed()
    End Sub

    Public Function Encode(ByRef sString As String) As String
        Dim bTrans(0 To 63) As Byte
        Dim lTwoBytes As Integer, baBuffer() As Byte, baRtnVal() As Byte
        Dim lOutputBufferLen As Integer, lLoop As Integer, lBlockCount As Integer
        Dim intLineWidth As Short, lAllDone As Integer

        Dim intExtraPaddingChars As Short
        'The output string must be padded with "=" such that its length is divisible by 4.
        intExtraPaddingChars = CShort(Len(sString) Mod 3)
        If intExtraPaddingChars <> 0 Then
            'It's 1 or 2
            intExtraPaddingChars = 3 - intExtraPaddingChars
            ' Null bytes complete the last triple. For example, "ab" (length 2) gets one null, and
            ' its final output character is later overwritten with "=".
            sString = sString & New String(ControlChars.NullChar, intExtraPaddingChars)
        End If

        baBuffer = System.Text.Encoding.GetEncoding(28591).GetBytes(StrConv(sString, VbStrConv.None))

        ' Each three input bytes yield four output characters, so 3 bytes give 4.
        lOutputBufferLen = (((UBound(baBuffer) + 1) \ 3) * 4)

        'Divide by the maximum line width to get the number of line breaks.
        lBlockCount = (lOutputBufferLen \ 72)

        'Add the number of line breaks, which is 2 bytes (CRLF) each.
        lOutputBufferLen = (lBlockCount * 2) + lOutputBufferLen - 1

        'The whole output array is returned as a string.
        ReDim baRtnVal(0 To lOutputBufferLen)
        lBlockCount = 0

        For lLoop = LBound(baBuffer) To UBound(baBuffer) Step 3
            'Get the next 3 bytes
            lTwoBytes = clPowers16(baBuffer(lLoop)) + clPowers8(baBuffer(lLoop + 1)) + baBuffer(lLoop + 2)

            intLineWidth = (lTwoBytes And clOneMask) \ cl2Exp18
            baRtnVal(lAllDone) = cbTransTo(intLineWidth)

            intLineWidth = (lTwoBytes And clTwoMask) \ cl2Exp12
            baRtnVal(lAllDone + 1) = cbTransTo(intLineWidth)

            intLineWidth = (lTwoBytes And clThreeMask) \ cl2Exp6
            baRtnVal(lAllDone + 2) = cbTransTo(intLineWidth)

            baRtnVal(lAllDone + 3) = cbTransTo(lTwoBytes And clFourMask)

            ' When 68 characters precede this group on the line, the group completes 72 characters
            ' and a CRLF pair follows it.
            If lBlockCount = 68 Then
                baRtnVal(lAllDone + 4) = 13
                baRtnVal(lAllDone + 5) = 10
                lBlockCount = 0
                lAllDone = lAllDone + 6
            Else
                lBlockCount = lBlockCount + 4 'Increments the local counter
                lAllDone = lAllDone + 4 'Increments the global counter
            End If
        Next

        ' If the output ends with a line break, stepping back over the CRLF makes the padding
        ' marks land on the last data characters.
        If lOutputBufferLen >= 0 AndAlso baRtnVal(lOutputBufferLen) = 10 Then lOutputBufferLen = lOutputBufferLen - 2

        ' A pad count of 1 or 2 replaces that many trailing characters, which encoded the added
        ' null bytes, with "=".
        If intExtraPaddingChars = 1 Then
            baRtnVal(lOutputBufferLen) = CByte(Asc("="))
        ElseIf intExtraPaddingChars = 2 Then
            baRtnVal(lOutputBufferLen) = CByte(Asc("="))
            baRtnVal(lOutputBufferLen - 1) = CByte(Asc("="))
        End If
        Return StrConv(System.Text.Encoding.GetEncoding(28591).GetString(baRtnVal), VbStrConv.None)
    End Function

    Public Function Decode(ByRef sString As String) As String
        ' The line breaks inserted by Encode are removed before the length check, which requires
        ' whole groups of four.
        sString = Replace(sString, vbCr, vbNullString)
        sString = Replace(sString, vbLf, vbNullString)

        Dim baOutput() As Byte, baInput() As Byte, lTwoBytes As Integer, lLoop As Integer
        Dim lCharCount As Integer, intPadChars As Short, lOutsideCount As Integer

        If (Len(sString) Mod 4) <> 0 Then
            Err.Raise(vbObjectError, modInternationalization.Le("MyDecode"), modInternationalization.Lt("Input string is not valid Base64."))
        End If

        ' The pad count depends on whether "==" or "=" occurs anywhere in the string, and it
        ' decides how many bytes are cut at the end.
        If InStrRev(sString, "==") <> 0 Then
            intPadChars = 2
        ElseIf InStrRev(sString, "=") <> 0 Then
            intPadChars = 1
        End If

        'String -> Byte array
        baInput = System.Text.Encoding.GetEncoding(28591).GetBytes(StrConv(sString, VbStrConv.None))
        ' Four characters yield three bytes, so "YWI=" gives indices 0 to 2.
        ReDim baOutput(0 To (((UBound(baInput) + 1) \ 4) * 3 - 1))

        For lLoop = 0 To UBound(baInput) Step 4
            ' Each character goes back to its 6-bit value, and the four values are reassembled
            ' into 24 bits.
            lTwoBytes = clPowers18(cbTransFrom(baInput(lLoop))) + clPowers12(cbTransFrom(baInput(lLoop + 1))) + clPowers6(cbTransFrom(baInput(lLoop + 2))) + cbTransFrom(baInput(lLoop + 3))

            lCharCount = (lTwoBytes And clHighMask) \ cl2Exp16
            baOutput(lOutsideCount) = CByte(lCharCount)

            lCharCount = (lTwoBytes And clMidMask) \ cl2Exp8
            baOutput(lOutsideCount + 1) = CByte(lCharCount)

            baOutput(lOutsideCount + 2) = CByte(lTwoBytes And clLowMask)

            lOutsideCount = lOutsideCount + 3
        Next

        Decode = StrConv(System.Text.Encoding.GetEncoding(28591).GetString(baOutput), VbStrConv.None)
        ' This drops the bytes produced from "=" characters, which decoded as 0.
        If intPadChars Then Decode = Left(Decode, Len(Decode) - intPadChars)
    End Function
End Class
