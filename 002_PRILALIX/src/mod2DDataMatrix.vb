' Builds a square Data Matrix style symbol for a text into a Short grid and draws it as filled
' boxes on one of two printer objects. Set2DDataMatrixWithSize drives the work: it takes data and
' error-correction codeword counts from the symbol size, loads the generator factors and GF(256)
' log tables, computes each codeword's position, encodes the text as C40 or X12, appends
' Reed-Solomon codewords and paints their bits into the grid. These module-level arrays are
' refilled on every call, in that order, before the ECC step or the placement step reads them.
' Each draw2DDataMatrix overload builds the grid, then draws boxes for its positive cells.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic
Module mod2DDataMatrix

    ''' <summary>
    ''' When True, each grid marker value is drawn in its own colour and every codeword is forced to
    ''' 255, so all bit cells are filled. Both draw2DDataMatrix overloads set it to False before
    ''' building the grid.
    ''' </summary>
    Private rainbowTest As Boolean
    'Everything should be 'Blue' when completed
    Private mLog(255) As Short
    ''' <summary>
    ''' GF(256) lookup tables filled by CalculateLogs: aLog(k) holds 2 raised to k in the field and
    ''' mLog is its inverse, so a product of a and b is aLog((mLog(a) + mLog(b)) Mod 255).
    ''' </summary>
    Private aLog(255) As Short
    ''' <summary>
    ''' Per-codeword anchor positions, indexed from 1 to the data plus ECC count (at most 72),
    ''' filled by CalcDigitsLocations. A non-negative pair is the 1-based cell of the codeword's
    ''' lowest bit. X values of -1 or -2 mark codewords that go into fixed corner cells instead.
    ''' </summary>
    Private digitLocationsX(72) As Short
    Private digitLocationsY(72) As Short
    ''' <summary>
    ''' Reed-Solomon generator coefficients for the current ECC count, up to 28. Only entries 0 to
    ''' ECCSize-1 are rewritten by loadFactorsWithSize and read by CalculateECCWithSize.
    ''' </summary>
    Private factors(27) As Short

    ''' <summary>
    ''' Renders text as a symbol on a PDFSharpW page at (xMM, yMM), with square cells boxWidth wide.
    ''' The grid's first index is added to xMM and the second to yMM. iSize must be one of the sizes
    ''' Set2DDataMatrixWithSize recognises and no larger than the 26x26 local grid. The page's scale
    ''' mode is switched to millimetres for drawing and put back afterwards.
    ''' </summary>
    Public Sub draw2DDataMatrix(ByRef pdfPrinter As PDFSharpW, ByRef encoding As String, ByRef inVal As String, ByRef boxWidth As Double, ByRef xMM As Double, ByRef yMM As Double, ByRef iSize As Short)
        Dim x As Short
        Dim y As Short
        Dim yStart As Short
        Dim boolBoxFill As Boolean

        'Method only good for Square 'symbIn' Matrixes
        rainbowTest = False
        ' Fixed 26x26 buffer, enough for the largest recognised size; only the first iSize by
        ' iSize cells are filled and drawn.
        Dim window(25, 25) As Short
        Dim width As Short
        Dim height As Short

        width = iSize
        height = iSize
        Set2DDataMatrixWithSize(window, encoding, inVal, iSize)

        Dim saveMode As PDFSharpW.Scale
        saveMode = pdfPrinter.ScaleMode
        'Switching scale mode
        pdfPrinter.ScaleMode = PDFSharpW.Scale.Millimeters
        ''================================================================================================
        'Sample Ascii Output For Viewing
        If rainbowTest Then
            ' Colour path: draws one box per cell, coloured by the marker value
            ' Set2DDataMatrixWithSize stored, so the border (9), each bit position (1 to 8) and
            ' the corner fill (10) can be told apart. Cells still at -10 stay blank.
            For y = 0 To width - 1
                For x = 0 To height - 1
                    If window(y, x) = 1 Then
                        pdfPrinter.LineBoxFill(xMM + y * boxWidth, yMM + x * boxWidth, boxWidth, boxWidth, Color.Black)
                    End If
                    If window(y, x) = 2 Then 'Red
                        pdfPrinter.LineBoxFill(xMM + y * boxWidth, yMM + x * boxWidth, boxWidth, boxWidth, Color.Red)
                    End If
                    If window(y, x) = 3 Then 'Blue
                        pdfPrinter.LineBoxFill(xMM + y * boxWidth, yMM + x * boxWidth, boxWidth, boxWidth, Color.Blue)
                    End If
                    If window(y, x) = 4 Then 'Green
                        pdfPrinter.LineBoxFill(xMM + y * boxWidth, yMM + x * boxWidth, boxWidth, boxWidth, Color.Lime)
                    End If
                    If window(y, x) = 5 Then 'Aqua
                        pdfPrinter.LineBoxFill(xMM + y * boxWidth, yMM + x * boxWidth, boxWidth, boxWidth, Color.Cyan)
                    End If
                    If window(y, x) = 6 Then 'Purple
                        pdfPrinter.LineBoxFill(xMM + y * boxWidth, yMM + x * boxWidth, boxWidth, boxWidth, Color.Magenta)
                    End If
                    If window(y, x) = 7 Then 'Yellow
                        pdfPrinter.LineBoxFill(xMM + y * boxWidth, yMM + x * boxWidth, boxWidth, boxWidth, Color.Yellow)
                    End If
                    If window(y, x) = 8 Then
                        pdfPrinter.LineBoxFill(xMM + y * boxWidth, yMM + x * boxWidth, boxWidth, boxWidth, Color.FromArgb(187, 170, 221))
                    End If
                    If window(y, x) = 9 Then
                        pdfPrinter.LineBoxFill(xMM + y * boxWidth, yMM + x * boxWidth, boxWidth, boxWidth, Color.FromArgb(187, 0, 34))
                    End If
                    If window(y, x) = 10 Then 'Print Color (Black typically)
                        pdfPrinter.LineBoxFill(xMM + y * boxWidth, yMM + x * boxWidth, boxWidth, boxWidth, Color.Black)
                    End If
                Next x
            Next y
        Else
            'This will run the code a little faster by connecting the lines
            '================================================================================================
            boolBoxFill = False
            ' Fast path: each column is scanned in order of y, and consecutive cells with any
            ' positive marker are merged into one tall black box. For example, if cells 3, 4 and 5
            ' of a column are set and cell 6 is not, the run starts with yStart 3 and, when y
            ' reaches 6, is drawn 3 cells high.
            For x = 0 To width - 1
                For y = 0 To height - 1
                    If window(x, y) > 0 Then
                        'Turn On
                        If Not boolBoxFill Then yStart = y
                        boolBoxFill = True
                    Else
                        'Else was Off
                        If boolBoxFill Then pdfPrinter.LineBoxFill(xMM + x * boxWidth, yMM + yStart * boxWidth, boxWidth, CDbl(y - yStart) * boxWidth, Color.Black)
                        boolBoxFill = False
                    End If
                Next y
                'Last Element on Row is Print Value
                If boolBoxFill Then
                    ' Once the For loop ends, y equals height, so a run reaching the last cell is
                    ' closed here with height minus yStart cells. boolBoxFill is then cleared so
                    ' the next column starts fresh.
                    pdfPrinter.LineBoxFill(xMM + x * boxWidth, yMM + yStart * boxWidth, boxWidth, CDbl(y - yStart) * boxWidth, Color.Black)
                End If
                boolBoxFill = False
            Next x
        End If
        '================================================================================================
        'Reset to saved Scale Mode
        pdfPrinter.ScaleMode = saveMode
    End Sub

    ''' <summary>
    ''' Same rendering as the PDFSharpW overload, but for an OBJPrinter, with colours passed as OLE
    ''' colour integers. The scale mode is set to 6 only when it differs, and restored under the
    ''' same test, so a caller already in that mode sees no change.
    ''' </summary>
    Public Sub draw2DDataMatrix(ByRef objprint As OBJPrinter, ByRef encoding As String, ByRef inVal As String, ByRef boxWidth As Double, ByRef xMM As Double, ByRef yMM As Double, ByRef iSize As Short)
        Dim x As Short
        Dim y As Short
        Dim yStart As Short
        Dim boolBoxFill As Boolean

        'Method only good for Square 'symbIn' Matrixes
        rainbowTest = False
        Dim window(25, 25) As Short
        Dim width As Short
        Dim height As Short

        width = iSize
        height = iSize
        Set2DDataMatrixWithSize(window, encoding, inVal, iSize)

        Dim OriginalScaleMode As Short
        OriginalScaleMode = objprint.GetScaleMode()  'Save Current Scale Mode
        'Switching scale mode
        If OriginalScaleMode <> 6 Then objprint.SetScaleMode(6)
        '================================================================================================
        'Sample Ascii Output For Viewing
        If rainbowTest Then
            For x = 0 To width - 1
                For y = 0 To height - 1
                    If window(x, y) = 1 Then
                        objprint.LineBoxFill(xMM + x * boxWidth, yMM + y * boxWidth, boxWidth, boxWidth, System.Drawing.ColorTranslator.ToOle(System.Drawing.Color.Black))
                    End If
                    If window(x, y) = 2 Then 'Red
                        objprint.LineBoxFill(xMM + x * boxWidth, yMM + y * boxWidth, boxWidth, boxWidth, System.Drawing.ColorTranslator.ToOle(System.Drawing.Color.Red))
                    End If
                    If window(x, y) = 3 Then 'Blue
                        objprint.LineBoxFill(xMM + x * boxWidth, yMM + y * boxWidth, boxWidth, boxWidth, System.Drawing.ColorTranslator.ToOle(System.Drawing.Color.Blue))
                    End If
                    If window(x, y) = 4 Then 'Green
                        objprint.LineBoxFill(xMM + x * boxWidth, yMM + y * boxWidth, boxWidth, boxWidth, System.Drawing.ColorTranslator.ToOle(System.Drawing.Color.Lime))
                    End If
                    If window(x, y) = 5 Then 'Aqua
                        objprint.LineBoxFill(xMM + x * boxWidth, yMM + y * boxWidth, boxWidth, boxWidth, System.Drawing.ColorTranslator.ToOle(System.Drawing.Color.Cyan))
                    End If
                    If window(x, y) = 6 Then 'Purple
                        objprint.LineBoxFill(xMM + x * boxWidth, yMM + y * boxWidth, boxWidth, boxWidth, System.Drawing.ColorTranslator.ToOle(System.Drawing.Color.Magenta))
                    End If
                    If window(x, y) = 7 Then 'Yellow
                        objprint.LineBoxFill(xMM + x * boxWidth, yMM + y * boxWidth, boxWidth, boxWidth, System.Drawing.ColorTranslator.ToOle(System.Drawing.Color.Yellow))
                    End If
                    If window(x, y) = 8 Then
                        objprint.LineBoxFill(xMM + x * boxWidth, yMM + y * boxWidth, boxWidth, boxWidth, 12298973)
                    End If
                    If window(x, y) = 9 Then
                        objprint.LineBoxFill(xMM + x * boxWidth, yMM + y * boxWidth, boxWidth, boxWidth, 12255266)
                    End If
                    If window(x, y) = 10 Then 'Print Color (Black typically)
                        objprint.LineBoxFill(xMM + x * boxWidth, yMM + y * boxWidth, boxWidth, boxWidth, System.Drawing.ColorTranslator.ToOle(System.Drawing.Color.Black))
                    End If
                Next y
            Next x
        Else
            'This will run the code a little faster by connecting the lines
            '================================================================================================
            boolBoxFill = False
            ' Run merging as in the PDFSharpW overload: one box per vertical run of positive
            ' cells, with the loop's final y value closing a run that touches the last cell.
            For x = 0 To width - 1
                For y = 0 To height - 1
                    If window(x, y) > 0 Then
                        'Turn On
                        If Not boolBoxFill Then yStart = y
                        boolBoxFill = True
                    Else
                        'Else was Off
                        If boolBoxFill Then objprint.LineBoxFill(xMM + x * boxWidth, yMM + yStart * boxWidth, boxWidth, CDbl(y - yStart) * boxWidth, System.Drawing.ColorTranslator.ToOle(System.Drawing.Color.Black))
                        boolBoxFill = False
                    End If
                Next y
                'Last Element on Row is Print Value
                If boolBoxFill Then objprint.LineBoxFill(xMM + x * boxWidth, yMM + yStart * boxWidth, boxWidth, CDbl(y - yStart) * boxWidth, System.Drawing.ColorTranslator.ToOle(System.Drawing.Color.Black))
                boolBoxFill = False
            Next x
        End If
        '================================================================================================
        'Reset to saved Scale Mode
        If OriginalScaleMode <> 6 Then objprint.SetScaleMode(OriginalScaleMode)
    End Sub

    ''' <summary>
    ''' Builds the largest recognised symbol, 26x26 with 44 data and 28 ECC codewords, so inMatrix
    ''' must have room for 26x26 cells.
    ''' </summary>
    Public Sub Set2DDataMatrix(ByRef inMatrix(,) As Short, ByRef encoding As String, ByVal inVal As String)
        'If Not Filled in. Default to Full nxn Data Matrix (Data and ECC).
        Set2DDataMatrixWithSize(inMatrix, encoding, inVal, 26)
    End Sub

    ''' <summary>
    ''' Fills inMatrix with an iSize square symbol for inVal. Unset cells hold -10 and the border
    ''' holds 9. A set bit of a codeword holds 1 to 8, where 8 marks the most significant bit, and
    ''' the fixed corner fill holds 10. Normal drawing only checks whether a value is positive. Only
    ''' even sizes 10 to 26 are recognised; any other size leaves both codeword counts at zero.
    ''' </summary>
    Public Sub Set2DDataMatrixWithSize(ByRef inMatrix(,) As Short, ByRef encoding As String, ByVal inVal As String, ByRef iSize As Short)
        Dim ECCSize As Short
        Dim Y As Short
        Dim X As Short
        Dim xCoord As Short
        Dim yCoord As Short
        Dim Digits As Short
        Dim Ecc() As Short
        Dim DataList() As Short

        'Set up proper Parameters
        'Size = symbolSize As String = (5-11) 1-5 x 2-3 shapes
        'symbolSize(10) = 3x5
        '20x20
        'symbolSize(12) = 5x7
        '24x24
        'symbolSize(14) = 8x10
        '26x26
        'symbolSize(16) = 12x12
        '32x32
        'symbolSize(18) = 18x14
        '36x36
        'symbolSize(20) = 22x18
        '40x40
        'symbolSize(22) = 30x20
        '44x44
        'symbolSize(24) = 36x24
        '48x48
        'symbolSize(26) = 44x28
        '52x52

        If 10 = iSize Then
            ' Data plus ECC codewords, at 8 cells each, fill the (iSize-2) squared interior
            ' exactly or leave 4 cells over. Size 10 gives 3 + 5 = 8 codewords for 64 cells, and
            ' size 12 gives 5 + 7 = 12 codewords, 96 cells, out of 100.
            Digits = 3 '5
            ECCSize = 5
        ElseIf 12 = iSize Then
            Digits = 5 '7
            ECCSize = 7
        ElseIf 14 = iSize Then
            Digits = 8 '10
            ECCSize = 10
        ElseIf 16 = iSize Then
            Digits = 12 '12
            ECCSize = 12
        ElseIf 18 = iSize Then
            Digits = 18 '14
            ECCSize = 14
        ElseIf 20 = iSize Then
            Digits = 22 '18
            ECCSize = 18
        ElseIf 22 = iSize Then
            Digits = 30 '20
            ECCSize = 20
        ElseIf 24 = iSize Then
            Digits = 36 '24
            ECCSize = 24
        ElseIf 26 = iSize Then
            Digits = 44 '28
            ECCSize = 28
        End If

        ' Setup order matters: factors and log tables must be loaded before CalculateECCWithSize,
        ' and positions must be computed before the placement loop, since all of these use
        ' module-level arrays.
        loadFactorsWithSize(ECCSize)

        'Setup Tables.
        CalculateLogs()

        'Size is the listing of the symbol size
        'CountSerialsWithSize -2 for the 2 registration dots
        CalcDigitsLocations((iSize - 2), Digits + ECCSize)
        ' Ecc holds codewords 1-based up to 72, the largest data plus ECC count; DataList takes up
        ' to 28 ECC values at indexes 0 to 27.
        ReDim Ecc(72)
        ReDim DataList(27)

        ' C40 is used only for the exact string C40; anything else, including X12, goes to
        ' encodeX12. Only codewords 1 to Digits feed the ECC calculation.
        If encoding = "C40" Then
            encodeC40(Ecc, inVal, Digits)
        ElseIf encoding = "X12" Then
            encodeX12(Ecc, inVal, Digits)
        Else
            encodeX12(Ecc, inVal, Digits)
        End If

        'Calculate ECC
        CalculateECCWithSize(Ecc, DataList, Digits, ECCSize)
        'Replace all but Datas
        For Y = 0 To ECCSize - 1
            ' CalculateECCWithSize leaves the highest-order remainder term at the top index, so
            ' the ECC is copied in reverse after the data. With Digits 44 and ECCSize 28, Ecc(45)
            ' gets DataList(27) and Ecc(72) gets DataList(0), overwriting whatever the encoder
            ' left there.
            Ecc((Digits) + 1 + Y) = DataList(ECCSize - 1 - Y)
        Next Y

        'Initalize Everything to -10
        For Y = 0 To iSize - 1
            For X = 0 To iSize - 1
                ' -10 marks an unset cell; it is not positive, so it draws as a light module.
                inMatrix(Y, X) = -10
            Next X
        Next Y
        'Fill in Registration Dots
        For Y = 0 To iSize - 1
            ' Border: a solid line along first index 0 and along second index iSize-1, plus
            ' alternating cells along second index 0 (even first indexes) and along first index
            ' iSize-1 (odd second indexes). For size 10 the alternating cells are (0,0), (2,0)
            ' through (8,0) and (9,1), (9,3) through (9,9).
            inMatrix(0, Y) = 9 'Background NIC
            inMatrix(Y, iSize - 1) = 9
            If Y Mod 2 = 0 Then
                inMatrix(Y, 0) = 9
            Else
                inMatrix(iSize - 1, Y) = 9
            End If
        Next Y
        'Test all White
        If rainbowTest Then
            ' Forces every codeword to 255 so each placed bit position shows its colour.
            For Y = 0 To (Digits + ECCSize) - 1
                Ecc(Y) = 255
            Next Y
        End If
        'Add Coords all But
        For Y = 1 To (ECCSize + Digits)
            ' Each codeword's 8 bits fill a 3x3 block minus cell (X, Y-2), anchored at its listed
            ' position (X, Y). Bits 0x80 and 0x40 go at Y-2, bits 0x20, 0x10 and 0x08 at Y-1, and
            ' bits 0x04, 0x02 and 0x01 at Y, in columns X-2 to X. Cells at index 0 or below are
            ' wrapped by ConvertCoordsXY. For example, codeword 0xA5 sets the cells marked 8, 6, 3
            ' and 1.
            If digitLocationsX(Y) >= 0 Then
                'Here Just fix the color location in thie Loop
                'Turn On one of the Digit Bits
                If (Ecc(Y) And &H80) > 0 Then
                    ConvertCoordsXY(CShort(digitLocationsX(Y) - 2), CShort(digitLocationsY(Y) - 2), xCoord, yCoord, iSize)
                    inMatrix(xCoord, yCoord) = 8 'White units
                End If
                If (Ecc(Y) And &H40) > 0 Then
                    ConvertCoordsXY(CShort(digitLocationsX(Y) - 1), CShort(digitLocationsY(Y) - 2), xCoord, yCoord, iSize)
                    inMatrix(xCoord, yCoord) = 7
                End If
                If (Ecc(Y) And &H20) > 0 Then
                    ConvertCoordsXY(CShort(digitLocationsX(Y) - 2), CShort(digitLocationsY(Y) - 1), xCoord, yCoord, iSize)
                    inMatrix(xCoord, yCoord) = 6
                End If
                If (Ecc(Y) And &H10) > 0 Then
                    ConvertCoordsXY(CShort(digitLocationsX(Y) - 1), CShort(digitLocationsY(Y) - 1), xCoord, yCoord, iSize)
                    inMatrix(xCoord, yCoord) = 5
                End If
                If (Ecc(Y) And &H8) > 0 Then
                    ConvertCoordsXY(digitLocationsX(Y), CShort(digitLocationsY(Y) - 1), xCoord, yCoord, iSize)
                    inMatrix(xCoord, yCoord) = 4
                End If
                If (Ecc(Y) And &H4) > 0 Then
                    ConvertCoordsXY(CShort(digitLocationsX(Y) - 2), digitLocationsY(Y), xCoord, yCoord, iSize)
                    inMatrix(xCoord, yCoord) = 3
                End If
                If (Ecc(Y) And &H2) > 0 Then
                    ConvertCoordsXY(CShort(digitLocationsX(Y) - 1), digitLocationsY(Y), xCoord, yCoord, iSize)
                    inMatrix(xCoord, yCoord) = 2
                End If
                If (Ecc(Y) And &H1) > 0 Then
                    inMatrix(digitLocationsX(Y), digitLocationsY(Y)) = 1
                End If
            Else
                ' Negative markers from CalcDigitsLocations put a whole codeword into fixed cells
                ' instead of the usual block. Three bits go near (1, iSize-2) and five go near
                ' (iSize-2, 1). -1 is produced for sizes 14 and 22, and -2 for sizes 16 and 24. -3
                ' and -4 place nothing.
                Select Case digitLocationsX(Y)
                    Case -1
                        If (Ecc(Y) And &H80) > 0 Then inMatrix(1, iSize - 2) = 8
                        If (Ecc(Y) And &H40) > 0 Then inMatrix(2, iSize - 2) = 7
                        If (Ecc(Y) And &H20) > 0 Then inMatrix(3, iSize - 2) = 6
                        If (Ecc(Y) And &H10) > 0 Then inMatrix(iSize - 3, 1) = 5
                        If (Ecc(Y) And &H8) > 0 Then inMatrix(iSize - 2, 1) = 4
                        If (Ecc(Y) And &H4) > 0 Then inMatrix(iSize - 2, 2) = 3
                        If (Ecc(Y) And &H2) > 0 Then inMatrix(iSize - 2, 3) = 2
                        If (Ecc(Y) And &H1) > 0 Then inMatrix(iSize - 2, 4) = 1
                    Case -2
                        If (Ecc(Y) And &H80) > 0 Then inMatrix(1, iSize - 4) = 8
                        If (Ecc(Y) And &H40) > 0 Then inMatrix(1, iSize - 3) = 7
                        If (Ecc(Y) And &H20) > 0 Then inMatrix(1, iSize - 2) = 6
                        If (Ecc(Y) And &H10) > 0 Then inMatrix(iSize - 5, 1) = 5
                        If (Ecc(Y) And &H8) > 0 Then inMatrix(iSize - 4, 1) = 4
                        If (Ecc(Y) And &H4) > 0 Then inMatrix(iSize - 3, 1) = 3
                        If (Ecc(Y) And &H2) > 0 Then inMatrix(iSize - 2, 1) = 2
                        If (Ecc(Y) And &H1) > 0 Then inMatrix(iSize - 2, 2) = 1
                    Case -3
                    Case -4
                End Select
            End If
        Next Y
        '0-17 need 5 bits
        '18-43 need 6 bits
        '44-68 need 7 bits
        If 4 = (iSize - 2) ^ 2 Mod 8 Then
            'Is Four? Solution Put a NIC in.
            inMatrix(iSize - 3, iSize - 3) = 10
            ' Runs when (iSize-2) squared Mod 8 is 4, meaning the interior has 4 cells more than
            ' the codewords fill. That is true for sizes 12, 16, 20 and 24 (size 12 has 100 cells
            ' and 100 Mod 8 = 4). It is false for 10, 14, 18, 22 and 26, whose 64, 144, 256, 400
            ' and 576 cells all divide by 8. Two diagonal cells of that leftover 2x2 block are set
            ' to 10, and the other two stay unset.
            inMatrix(iSize - 2, iSize - 2) = 10
        Else
            'Else do nothing.
        End If
    End Sub


    ''' <summary>
    ''' Maps a 1-based interior position to a grid cell and returns it through the ByRef x and y.
    ''' Values of 0 or less wrap to the far side by adding iSize-2. When x wraps, yPos is also
    ''' shifted by an amount that depends on the size (12 or 20: -2; 16 or 24: +2; 14 or 22: +4;
    ''' others none), and when y wraps, x is shifted the same way. For size 10, (-1, 3) becomes (7,
    ''' 3).
    ''' </summary>
    Public Sub ConvertCoordsXY(ByVal xPos As Short, ByVal yPos As Short, ByRef x As Short, ByRef y As Short, ByRef iSize As Short)
        If xPos > 0 Then
            x = xPos
        Else
            x = xPos + iSize - 2
            Select Case iSize
                Case 12, 20
                    yPos = yPos - 2
                Case 16
                    yPos = yPos + 2
                Case 14, 22
                    yPos = yPos + 4
                Case 24
                    yPos = yPos + 2
                Case 13
                Case 15
                Case 21
                Case 23
            End Select
        End If
        ' yPos is tested after any shift from the x wrap above, so that shift can decide whether y
        ' wraps. For size 16, (0, -1) gives x 14 and yPos 1, so y stays 1.
        If yPos > 0 Then
            y = yPos
        Else
            y = yPos + iSize - 2
            Select Case iSize
                Case 12, 20
                    x = x - 2
                Case 16
                    x = x + 2
                Case 14, 22
                    x = x + 4
                Case 24
                    x = x + 2
                Case 13
                Case 15
                Case 21
                Case 23
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Returns the X12 value of the first character of iv; any character outside the table,
    ''' lowercase letters included, gives 0. For example, K gives 75 - 65 + 14 = 24, and 7 gives 55
    ''' - 48 + 4 = 11.
    ''' </summary>
    Public Function charX12(ByRef iv As String) As Integer
        '======================================================================
        '
        '                   Character Set                     Value
        '<Spacebar>                       (Space)             3
        '0 1 2 3 4 5 6 7 8 9              (Zero One...)       4..13
        'A B C D E F G H I J K L M        (Alpha...)          14..26
        'N O P Q R S T U V Q X Y Z        (November...)       27..39
        '*                                (Asterisk)          1
        '>                                (Greater Than)      2
        'Default                                              0
        '======================================================================
        If iv >= "A" And iv <= "Z" Then
            Return Asc(iv) - Asc("A") + 14
        ElseIf iv >= "0" And iv <= "9" Then
            Return Asc(iv) - Asc("0") + 4
        ElseIf " " = iv Then
            Return 3
        ElseIf ">" = iv Then
            Return 2
        ElseIf "*" = iv Then
            Return 1
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Writes an X12 codeword sequence into inValInt starting at index 1. Index 1 gets a latch
    ''' value, characters 1 to 63 become 21 triplets of two codewords each, and character 64 is
    ''' stored as a plain value at index max_cw. Characters past 64 are ignored.
    ''' </summary>
    Public Sub encodeX12(ByRef inValInt() As Short, ByVal inVal As String, ByRef max_cw As Short)
        Dim i As Short
        Dim loc100 As Integer
        Dim loc40 As Integer
        Dim tripletValue As Integer
        '2400 = 1600 * 3 - 2 * x12
        '40 * 3 *x12
        '1       * 3*x12
        '===
        While Len(inVal) < max_cw / 2 * 3 OrElse Len(inVal) < 64
            ' Pads with "0" to at least max_cw/2*3 characters and at least 64, so position 64 is always present.
            inVal = inVal & "0"
        End While
        'First is a 238 as 238 is the 'default' mode. So doesn't need to be explicitly called. (Sec 5.2.10)
        inValInt(1) = 238
        ' Each triplet packs three X12 values as 1600a + 40b + c + 1 and splits the result into a
        ' high and a low byte. For ABC that is 1600*14 + 40*15 + 16 + 1 = 23017, stored as 89 and
        ' 233 at indexes 2i and 2i+1. The count is fixed at 21, so indexes 2 to 43 are written
        ' whatever max_cw is.
        For i = 1 To 21
            loc100 = 1600
            tripletValue = loc100 * charX12(Mid(inVal, i * 3 - 2, 1))
            loc40 = 40
            tripletValue = tripletValue + loc40 * charX12(Mid(inVal, i * 3 - 1, 1))
            tripletValue = tripletValue + charX12(Mid(inVal, i * 3, 1)) + 1
            inValInt(i * 2) = tripletValue \ 256
            inValInt(i * 2 + 1) = tripletValue Mod 256
        Next i
        ' Character 64 is stored as its character code plus one at the last data position; with
        ' max_cw 44 it lands right after the triplets, at index 44.
        inValInt(max_cw) = Asc(Mid(inVal, 64, 1)) + 1
    End Sub

    ''' <summary>
    ''' Converts text to a string of C40 values, one Chr per value. Uppercase letters, digits and
    ''' space map to one value each. Other characters up to code 127 become a shift value (0, 1 or
    ''' 2) followed by an index within that set. Characters above 127 are dropped.
    ''' </summary>
    Public Function charC40(ByRef iv As String) As String
        'A 3-digit TEXT triplet represents a repertoire of 
        '27 uppercase LATIN characters, shift 2 values, and the SPACE character.
        '40 values are represented: 
        '3 elements of 0-9, 14 elements of A-Z, 19 FNC values
        Dim cTemp As String
        Dim temp As String
        Dim i As Short
        temp = ""
        For i = 1 To Len(iv)
            cTemp = Mid(iv, i, 1)
            ' Shift sets: control codes 0 to 31 follow Chr(0) as themselves; ! to / follow Chr(1)
            ' as 0 to 14; : to @ follow it as 15 to 21; and [ to _ as 22 to 26. Characters from `
            ' to code 127 follow Chr(2) as 0 to 31. For example, A-b gives 14, then 1 and 12, then
            ' 2 and 2.
            If cTemp >= "A" And cTemp <= "Z" Then
                temp = temp & Chr(Asc(cTemp) - 65 + 14)
            ElseIf cTemp >= "0" And cTemp <= "9" Then
                temp = temp & Chr(Asc(cTemp) - 48 + 4)
            ElseIf " " = cTemp Then
                temp = temp & Chr(3)
            ElseIf cTemp >= Chr(0) And cTemp <= Chr(31) Then
                'Add the other Stuff (FNC)
                temp = temp & Chr(0) & cTemp
            ElseIf cTemp >= "!" And cTemp <= "/" Then
                'Add the other Stuff (FNC)
                temp = temp & Chr(1) & Chr(Asc(cTemp) - Asc("!"))
            ElseIf cTemp >= ":" And cTemp <= "@" Then
                'Add the other Stuff (FNC)
                temp = temp & Chr(1) & Chr(Asc(cTemp) - Asc(":") + 15)
            ElseIf cTemp >= "[" And cTemp <= "_" Then
                'Add the other Stuff (FNC)
                temp = temp & Chr(1) & Chr(Asc(cTemp) - Asc("[") + 15 + 7)
            ElseIf cTemp >= "`" And cTemp <= Chr(127) Then
                'Add the other Stuff (FNC)
                temp = temp & Chr(2) & Chr(Asc(cTemp) - Asc("`"))
            End If
        Next i
        Return temp
    End Function

    ''' <summary>
    ''' Writes a C40 codeword sequence into inValInt starting at index 1. It holds the latch value
    ''' 230, two codewords per full triplet of C40 values, a tail for one or two leftover values,
    ''' usually the value 254, and padding up to index max_cw, the data codeword count.
    ''' </summary>
    Public Sub encodeC40(ByRef inValInt() As Short, ByVal inVal As String, ByRef max_cw As Short)
        Dim i As Integer
        Dim tripletValue As Integer
        Dim numTriplets As Integer
        Dim iv As String
        Dim lastCwStart As Short
        'Add Latch (Set to C40)
        inValInt(1) = 230
        iv = charC40(inVal)
        ' Only whole triplets go through the loop; the one or two values left over are handled
        ' after it.
        numTriplets = Floor(Len(iv) / 3)
        For i = 1 To numTriplets
            '2400 = 1600 * 3 - 2 * x12
            '40 * 3 *x12
            '1       * 3*x12
            '===
            tripletValue = 1600 * Asc(Mid(iv, i * 3 - 2, 1)) + 40 * Asc(Mid(iv, i * 3 - 1, 1)) + Asc(Mid(iv, i * 3, 1)) + 1
            inValInt(i * 2) = tripletValue \ 256
            inValInt(i * 2 + 1) = tripletValue Mod 256
        Next i
        ' Next free index, after the latch at 1 and two codewords per triplet. With 4 triplets,
        ' indexes 2 to 9 are used and lastCwStart is 10.
        lastCwStart = (numTriplets * 2 + 2)
        ' Two leftover values are packed as a triplet whose third value is 0, giving two
        ' codewords, followed by 254. For AB: 1600*14 + 40*15 + 1 = 23001, stored as 89 and 217 at
        ' indexes 2 and 3, with 254 at 4, and padding starts at 5.
        If iv.Length - numTriplets * 3 = 2 Then
            tripletValue = 1600 * Asc(Mid(iv, numTriplets * 3 + 1, 1)) + 40 * Asc(Mid(iv, numTriplets * 3 + 2, 1)) + 1
            inValInt(lastCwStart) = tripletValue \ 256
            inValInt(lastCwStart + 1) = tripletValue Mod 256
            'Unlatch
            inValInt(lastCwStart + 2) = 254
            lastCwStart = lastCwStart + 3
        ElseIf iv.Length - numTriplets * 3 = 1 Then
            ' One leftover value: with at least two free positions, 254 is written first and then
            ' the last character of inVal as its code plus one. With only index max_cw left, the
            ' order is reversed. The byte comes from the original text, not from the C40 value.
            If lastCwStart < max_cw Then
                'Shift
                inValInt(lastCwStart) = 254
                inValInt(lastCwStart + 1) = Asc(Right(inVal, 1)) + 1
                'Unlatch
                lastCwStart = lastCwStart + 2
            ElseIf lastCwStart <= max_cw Then
                inValInt(lastCwStart) = Asc(Right(inVal, 1)) + 1
                'Unlatch
                inValInt(lastCwStart + 1) = 254
                lastCwStart = lastCwStart + 2
            End If
        Else
            'Unlatch
            If lastCwStart < max_cw Then
                inValInt(lastCwStart) = 254
                lastCwStart = lastCwStart + 1
            Else
                Debug.Print("Error: Not Writing Latch ")
            End If
        End If
        Dim pseudoRandom As Short
        Dim j As Integer
        ' Padding: index lastCwStart gets 129, and each later index j up to max_cw gets (129 +
        ' (j*149 Mod 253) + 1) Mod 254, with 0 turned into 254. For j = 10: 1490 Mod 253 = 225,
        ' plus 1 is 226, and (129 + 226) Mod 254 = 101.
        If lastCwStart <= max_cw Then
            'Add Padding length (Sec 5.2.10)
            inValInt(lastCwStart) = 129
            If lastCwStart + 1 <= max_cw Then
                For j = lastCwStart + 1 To max_cw
                    pseudoRandom = ((j * 149 Mod 253) + 1)
                    inValInt(j) = (129 + pseudoRandom) Mod 254
                    If inValInt(j) = 0 Then inValInt(j) = 254
                Next j
            End If
        End If
        'Latch back to Default Mode
        'Acording to Standard 'DataMatrix-Barcode-Teacher-Guide.pdf' you should latch back to ascii?
    End Sub

    ''' <summary>
    ''' Loads the generator coefficients for the given ECC count into factors(0) upward. Counts 5,
    ''' 7, 10, 11, 12, 14, 18, 20, 24 and 28 are recognised; any other count leaves factors as the
    ''' previous call set them.
    ''' </summary>
    Private Sub loadFactorsWithSize(ByRef ECCSize As Short)
        If (ECCSize = 5) Then
            factors(0) = 228
            factors(1) = 48
            factors(2) = 15
            factors(3) = 111
            factors(4) = 62
        ElseIf (ECCSize = 7) Then
            factors(0) = 23
            factors(1) = 68
            factors(2) = 144
            factors(3) = 134
            factors(4) = 240
            factors(5) = 92
            factors(6) = 254
        ElseIf (ECCSize = 10) Then

            factors(0) = 28
            factors(1) = 24
            factors(2) = 185
            factors(3) = 166
            factors(4) = 223
            factors(5) = 248
            factors(6) = 116
            factors(7) = 255
            factors(8) = 110
            factors(9) = 61

        ElseIf (ECCSize = 11) Then

            factors(0) = 175
            factors(1) = 138
            factors(2) = 205
            factors(3) = 12
            factors(4) = 194
            factors(5) = 168
            factors(6) = 39
            factors(7) = 245
            factors(8) = 60
            factors(9) = 97
            factors(10) = 120

        ElseIf (ECCSize = 12) Then

            factors(0) = 41
            factors(1) = 153
            factors(2) = 158
            factors(3) = 91
            factors(4) = 61
            factors(5) = 42
            factors(6) = 142
            factors(7) = 213
            factors(8) = 97
            factors(9) = 178
            factors(10) = 100
            factors(11) = 242

        ElseIf (ECCSize = 14) Then
            factors(0) = 156
            factors(1) = 97
            factors(2) = 192
            factors(3) = 252
            factors(4) = 95
            factors(5) = 9
            factors(6) = 157
            factors(7) = 119
            factors(8) = 138
            factors(9) = 45
            factors(10) = 18
            factors(11) = 186
            factors(12) = 83
            factors(13) = 185

        ElseIf (ECCSize = 18) Then

            factors(0) = 83
            factors(1) = 195
            factors(2) = 100
            factors(3) = 39
            factors(4) = 188
            factors(5) = 75
            factors(6) = 66
            factors(7) = 61
            factors(8) = 241
            factors(9) = 213
            factors(10) = 109
            factors(11) = 129
            factors(12) = 94
            factors(13) = 254
            factors(14) = 225
            factors(15) = 48
            factors(16) = 90
            factors(17) = 188

        ElseIf (ECCSize = 20) Then

            factors(0) = 15
            factors(1) = 195
            factors(2) = 244
            factors(3) = 9
            factors(4) = 233
            factors(5) = 71
            factors(6) = 168
            factors(7) = 2
            factors(8) = 188
            factors(9) = 160
            factors(10) = 153
            factors(11) = 145
            factors(12) = 253
            factors(13) = 79
            factors(14) = 108
            factors(15) = 82
            factors(16) = 27
            factors(17) = 174
            factors(18) = 186
            factors(19) = 172

        ElseIf (ECCSize = 24) Then
            factors(0) = 52
            factors(1) = 190
            factors(2) = 88
            factors(3) = 205
            factors(4) = 109
            factors(5) = 39
            factors(6) = 176
            factors(7) = 21
            factors(8) = 155
            factors(9) = 197
            factors(10) = 251
            factors(11) = 223
            factors(12) = 155
            factors(13) = 21
            factors(14) = 5
            factors(15) = 172
            factors(16) = 254
            factors(17) = 124
            factors(18) = 12
            factors(19) = 181
            factors(20) = 184
            factors(21) = 96
            factors(22) = 50
            factors(23) = 193

        ElseIf (ECCSize = 28) Then
            factors(0) = 211
            factors(1) = 231
            factors(2) = 43
            factors(3) = 97
            factors(4) = 71
            factors(5) = 96
            factors(6) = 103
            factors(7) = 174
            factors(8) = 37
            factors(9) = 151
            factors(10) = 170
            factors(11) = 53
            factors(12) = 75
            factors(13) = 34
            factors(14) = 249
            factors(15) = 121
            factors(16) = 17
            factors(17) = 138
            factors(18) = 110
            factors(19) = 213
            factors(20) = 141
            factors(21) = 136
            factors(22) = 120
            factors(23) = 151
            factors(24) = 233
            factors(25) = 168
            factors(26) = 93
            factors(27) = 255

        End If
    End Sub

    ''' <summary>
    ''' Builds the GF(256) tables by doubling and reducing with 301 whenever the result reaches 256.
    ''' For example, aLog(7) = 128 doubles to 256, and 256 Xor 301 = 45, so aLog(8) = 45 and
    ''' mLog(45) = 8. At k = 255 the sequence returns to 1, so mLog(1) ends as 255, which acts as 0
    ''' under the Mod 255 used by the caller. mLog(0) is a placeholder; CalculateECCWithSize checks
    ''' for a zero feedback before any lookup.
    ''' </summary>
    Private Sub CalculateLogs()
        Dim k As Short
        mLog(0) = -255
        aLog(0) = 1
        For k = 1 To 255
            aLog(k) = aLog(k - 1) * 2
            'p(x) = x^8 + x^5 + x^3 + x^2 + 1 =
            ' = 100101101
            If aLog(k) >= 256 Then aLog(k) = aLog(k) Xor 301
            'x = D +1 (Power = Index)
            mLog(aLog(k)) = k
        Next k
    End Sub

    ''' <summary>
    ''' Computes the Reed-Solomon remainder of data codewords inVal(1) to inVal(iDataSize) into
    ''' Ecc(0) to Ecc(iECCSize-1) as a shift register. For each codeword, the feedback fB is the
    ''' codeword Xor the top cell. Every cell j then becomes fB times factors(j), Xor the old value
    ''' of the cell below it, and Ecc(0) takes just the product. Walking j downward keeps Ecc(j-1)
    ''' unchanged until it has been used. Factors and log tables must already be loaded.
    ''' </summary>
    Private Sub CalculateECCWithSize(ByRef inVal() As Short, ByRef Ecc() As Short, ByRef iDataSize As Short, ByRef iECCSize As Short)
        Dim Idx As Short
        Dim j As Short
        Dim fB As Short
        'First Clear the Ecc Array
        For j = 0 To iECCSize - 1
            Ecc(j) = 0
        Next j
        fB = 0
        For Idx = 1 To iDataSize
            '(in)
            fB = inVal(Idx) Xor Ecc(iECCSize - 1)
            '(Ecc+1)
            For j = iECCSize - 1 To 0 Step -1
                ' LogB = ((mLog(fB) + Log(factorial)) Mod 255)
                If fB = 0 Then
                    Ecc(j) = 0
                Else
                    ' GF multiply through the log tables; a zero feedback is handled above because
                    ' zero has no logarithm. Log sums reach at most 510, and Mod 255 folds them
                    ' back into the table's range.
                    Ecc(j) = aLog((mLog(fB) + mLog(factors(j))) Mod 255)
                End If
                'If there is a next Ecc Cell..Skip the last cell
                If j > 0 Then
                    'Is This wrong? Reversed?
                    'ANSWER:This was intentional
                    '(Ecc(j)+1) = (Ecc(j)) Xor (newEcc(j))
                    Ecc(j) = Ecc(j - 1) Xor Ecc(j)

                End If
            Next j
        Next Idx
    End Sub

    ''' <summary>
    ''' Lists the anchor of each codeword, 1 to digits, in diagonal zigzag order over an iMaxGrid
    ''' square interior (symbol size minus 2). Each codeword moves two cells diagonally, and when a
    ''' position leaves the grid the direction flips and it jumps to the next diagonal. For size 10
    ''' (iMaxGrid 8), the anchors are (1,5), (3,3), (5,1), (8,2), (6,4), (4,6), (2,8) and (7,7).
    ''' Some sizes also insert -1 or -2 corner markers, each taking one codeword index.
    ''' </summary>
    Private Sub CalcDigitsLocations(ByRef iMaxGrid As Short, ByRef digits As Short)
        Dim x As Short
        Dim y As Short
        Dim i As Short
        Dim direction As Short
        Dim go_down As Boolean
        x = 0
        y = 4
        direction = 1
        ' The first anchor is fixed at interior position (0,4), stored as (1,5).
        digitLocationsX(1) = x + 1
        digitLocationsY(1) = y + 1
        i = 2
        go_down = False
        Do
            If (i > digits) Then Exit Do                                                            'Exit Loop if done all Codewords
            go_down = False
            ' Direction 1 adds 2 to x and takes 2 from y; direction -1 does the opposite.
            x = x + direction * 2
            y = y - direction * 2
            If direction > 0 Then
                ' Passing y 0 flips the direction and moves to the next diagonal; in the size-10
                ' trace, (6,-2) becomes (7,1).
                If y < 0 Then
                    go_down = True
                    direction = -direction                                                          'Turn Direction Upside Down
                    x = x + 1                                                                       'Jump to the right 1
                    y = y + 3
                End If
                ' Running past the x edge instead steps back one column and five cells along y.
                If Not (x < iMaxGrid) Then
                    go_down = True
                    direction = -direction                                                          'Turn Direction Upside Down
                    x = x - 1
                    y = y + 5
                End If
                ' For sizes 16 and 24, a position landing exactly on (iMaxGrid-2, 0) is turned the
                ' same way as a y underflow.
                Select Case iMaxGrid + 2
                    Case 16 'iMaxGrid = 14
                        If (x = iMaxGrid - 2) And (y = 0) Then
                            go_down = True
                            direction = -direction                                                  'Turn Direction Upside Down
                            x = x + 1                                                               'Jump to the right 1
                            y = y + 3
                        End If
                    Case 24 'iMaxGrid = 22
                        If (x = iMaxGrid - 2) And (y = 0) Then
                            go_down = True
                            direction = -direction                                                  'Turn Direction Upside Down
                            x = x + 1                                                               'Jump to the right 1
                            y = y + 3
                        End If
                End Select
            Else
                ' Moving in direction -1 past both x 0 and the y edge, the position jumps 7 along
                ' x and 3 back along y, as in the size-10 trace, where (-1,9) becomes (6,6).
                If x < 0 And y >= iMaxGrid Then
                    'Avoid the top right corner.
                    go_down = True
                    direction = -direction                                                          'Turn Direction Upside Down
                    x = x + 7
                    y = y - 3
                ElseIf x < 0 Then
                    go_down = True
                    direction = -direction                                                          'Turn Direction Upside Down
                    x = x + 1                                                                       'Jump to the right 1
                    y = y + 3
                    ' Size-dependent corner handling after an x underflow. Sizes 12 and 20 only
                    ' shift the position when y is too deep. Sizes 14 and 22 record a -1 marker
                    ' once y reaches the edge, size 24 records -2 under a similar test, and size
                    ' 16 always records -2. Each marker uses up a codeword index and moves the
                    ' position 2 on.
                    Select Case iMaxGrid + 2
                        Case 12, 20
                            If Not (y < iMaxGrid - 2) Then
                                x = x + 4
                                y = y - 4
                            End If
                        Case 16
                            digitLocationsX(i) = -2
                            digitLocationsY(i) = -2
                            i = i + 1
                            x = x + 2
                            y = y - 2
                        Case 14, 22
                            If Not (y < iMaxGrid) Then
                                digitLocationsX(i) = -1
                                digitLocationsY(i) = -1
                                i = i + 1
                                x = x + 2
                                y = y - 2
                            End If
                        Case 24
                            If Not (y < iMaxGrid - 2) Then
                                digitLocationsX(i) = -2
                                digitLocationsY(i) = -2
                                i = i + 1
                                x = x + 2
                                y = y - 2
                            End If
                        Case 13
                        Case 15
                        Case 21
                        Case 23
                    End Select
                ElseIf Not (y < iMaxGrid) Then
                    go_down = True
                    direction = -direction                                                          'Turn Direction Upside Down
                    x = x + 7
                    y = y - 3
                End If
            End If
            ' Anchors are stored 1-based because grid index 0 is border; ConvertCoordsXY wraps
            ' stored values of 0 or less to the far side.
            digitLocationsX(i) = x + 1
            digitLocationsY(i) = y + 1
            i = i + 1
        Loop

    End Sub

End Module
