' Builds an ECC200 Data Matrix symbol as a grid of cell values and draws it in millimetres on
' either of two printer wrappers. Set2DDataMatrixWithSize drives the build in a fixed order. It
' chooses data and check codeword counts from the symbol size, fills the module-level factors and
' log tables, walks the placement path into digitLocationsX/Y, encodes the text in C40 or X12,
' appends Reed-Solomon check codewords, then paints border and data bits into the caller's matrix.
' Those module arrays are shared state overwritten on every build, so each must be filled before
' the step that reads it. Option Compare Text makes the string comparisons here, such as the
' encoding name test and the character range tests, use case-insensitive text ordering.
Option Compare Text
Option Explicit On

Imports System.Math

Module mod2DDataMatrix

#Region "case 7014"
#Region "ECC200 specific code. Should not be tampered with"

    ''' <summary>
    ''' When True, the builder forces every codeword to 255 and the draw routines paint each cell in
    ''' a colour chosen by its stored value, so the bit position of every module can be seen; each
    ''' draw call resets it to False before building.
    ''' </summary>
    Dim rainbowTest As Boolean
    ''' <summary>
    ''' Log and antilog tables for GF(256), built by CalculateLogs: aLog(i) is 2 to the power i
    ''' reduced by 301 (x^8+x^5+x^3+x^2+1), and mLog is its inverse, so multiplication becomes
    ''' adding logs modulo 255.
    ''' </summary>
    Dim mLog(255) As Short
    Dim aLog(255) As Short
    ''' <summary>
    ''' Anchor cell of each codeword, indexed from 1, in matrix coordinates that include the
    ''' one-cell border; -1 or -2 in both arrays marks a codeword placed by a fixed corner pattern
    ''' instead. 73 slots cover the 72 codewords of size 26.
    ''' </summary>
    Dim digitLocationsX(72) As Short
    Dim digitLocationsY(72) As Short
    ''' <summary>
    ''' Generator coefficients for the current check codeword count, loaded by loadFactorsWithSize
    ''' and read per register stage by CalculateECCWithSize; up to 28 are used.
    ''' </summary>
    Dim factors(27) As Short

    ''' <summary>
    ''' Builds the symbol for inVal at size iSize and draws it with its top-left corner at (xMM,
    ''' yMM), each cell boxWidth millimetres square. iSize can be at most 26, the bound of the local
    ''' matrix.
    ''' </summary>
    Public Sub draw2DDataMatrix(ByRef pdfPrinter As PDFSharpW, ByRef encoding As String, ByRef inVal As String, ByRef boxWidth As Double, ByRef xMM As Double, ByRef yMM As Double, ByRef iSize As Short)
        rainbowTest = False
        ' Cells the builder leaves empty hold -10, and every positive value is a dark module,
        ' which is why the normal path below tests > 0 rather than = 1.
        Dim matrix(25, 25) As Short   ' Stores the data matrix 0 white, 1 black
        Dim matrixWidth As Short = iSize
        Dim matrixHeight As Short = iSize
        Dim y As Short, x As Short, startY As Short
        Set2DDataMatrixWithSize(matrix, encoding, inVal, iSize)

        ' The caller's scale mode is saved and restored at the end, so coordinates here are
        ' millimetres whatever unit the caller was using.
        Dim ScM = pdfPrinter.ScaleMode
        pdfPrinter.ScaleMode = PDFSharpW.Scale.Millimeters
        ' Debug path: one box per dark cell, coloured by stored value (1 to 8 for bit 0 to bit 7
        ' of a codeword, 9 border, 10 corner filler). For example cell (3, 2) with boxWidth 0.5 at
        ' xMM 10, yMM 20 is drawn at (11.5, 21).
        If rainbowTest = True Then
            For x = 0 To matrixWidth - 1
                For y = 0 To matrixHeight - 1

                    If matrix(x, y) = 1 Then
                        pdfPrinter.LineBoxFill(xMM + x * boxWidth, yMM + y * boxWidth, boxWidth, boxWidth, Color.Black)
                    End If
                    If matrix(x, y) = 2 Then
                        pdfPrinter.LineBoxFill(xMM + x * boxWidth, yMM + y * boxWidth, boxWidth, boxWidth, Color.Red)
                    End If
                    If matrix(x, y) = 3 Then
                        pdfPrinter.LineBoxFill(xMM + x * boxWidth, yMM + y * boxWidth, boxWidth, boxWidth, Color.Blue)
                    End If
                    If matrix(x, y) = 4 Then
                        pdfPrinter.LineBoxFill(xMM + x * boxWidth, yMM + y * boxWidth, boxWidth, boxWidth, Color.Lime)
                    End If
                    If matrix(x, y) = 5 Then
                        pdfPrinter.LineBoxFill(xMM + x * boxWidth, yMM + y * boxWidth, boxWidth, boxWidth, Color.Cyan)
                    End If
                    If matrix(x, y) = 6 Then
                        pdfPrinter.LineBoxFill(xMM + x * boxWidth, yMM + y * boxWidth, boxWidth, boxWidth, Color.Magenta)
                    End If
                    If matrix(x, y) = 7 Then
                        pdfPrinter.LineBoxFill(xMM + x * boxWidth, yMM + y * boxWidth, boxWidth, boxWidth, Color.Yellow)
                    End If
                    If matrix(x, y) = 8 Then
                        pdfPrinter.LineBoxFill(xMM + x * boxWidth, yMM + y * boxWidth, boxWidth, boxWidth, Color.FromArgb(187, 170, 221))
                    End If
                    If matrix(x, y) = 9 Then
                        pdfPrinter.LineBoxFill(xMM + x * boxWidth, yMM + y * boxWidth, boxWidth, boxWidth, Color.FromArgb(187, 0, 34))
                    End If
                    If matrix(x, y) = 10 Then
                        pdfPrinter.LineBoxFill(xMM + x * boxWidth, yMM + y * boxWidth, boxWidth, boxWidth, Color.Black)
                    End If

                Next
            Next

        Else

            ' Normal path: each column x is scanned top to bottom and every unbroken run of dark
            ' cells is drawn as one tall box, so a column costs one call per run instead of one
            ' per cell. startY holds the first row of the current run while blackFound is True.
            Dim blackFound As Boolean = False
            For x = 0 To matrixWidth - 1
                For y = 0 To matrixHeight - 1

                    If matrix(x, y) > 0 Then
                        If blackFound = False Then
                            startY = y
                        End If
                        blackFound = True
                    Else
                        If blackFound = True Then
                            ' A light cell at row y ends the run, which covers rows startY to y -
                            ' 1; for dark rows 2, 3 and 4 the box starts at row 2 and is 3 cells
                            ' high.
                            pdfPrinter.LineBoxFill(xMM + x * boxWidth, yMM + startY * boxWidth, boxWidth, (y - startY) * boxWidth, Color.Black)
                        End If
                        blackFound = False
                    End If
                Next
                ' After the For loop y is left at matrixHeight, so a run that reaches the bottom
                ' edge is closed here with height matrixHeight - startY. The bottom border row is
                ' dark in every column, so every column closes its last run here.
                If blackFound = True Then
                    pdfPrinter.LineBoxFill(xMM + x * boxWidth, yMM + startY * boxWidth, boxWidth, (y - startY) * boxWidth, Color.Black)
                End If
                ' Reset so a run never carries over into the next column.
                blackFound = False
            Next
        End If
        pdfPrinter.ScaleMode = ScM
    End Sub
    ''' <summary>
    ''' Same build and run-merged drawing as the PDFSharpW overload, for an OBJPrinter that takes
    ''' its scale mode as a number and colours as OLE colour integers, hence the
    ''' ColorTranslator.ToOle calls.
    ''' </summary>
    Public Sub draw2DDataMatrix(ByRef objprint As OBJPrinter, ByRef encoding As String, ByRef inVal As String, ByRef boxWidth As Double, ByRef xMM As Double, ByRef yMM As Double, ByRef iSize As Short)
        rainbowTest = False
        Dim matrix(25, 25) As Short   ' Stores the data matrix 0 white, 1 black
        Dim matrixWidth As Short = iSize
        Dim matrixHeight As Short = iSize
        Dim y As Short, x As Short, startY As Short
        Set2DDataMatrixWithSize(matrix, encoding, inVal, iSize)

        Dim ScM = objprint.GetScaleMode()
        ' Mode 6 is used as millimetres here; the printer is only switched, and later restored,
        ' when it is not already in that mode.
        If ScM <> 6 Then
            objprint.SetScaleMode(6)
        End If
        If rainbowTest = True Then
            For x = 0 To matrixWidth - 1
                For y = 0 To matrixHeight - 1

                    If matrix(x, y) = 1 Then
                        objprint.LineBoxFill(xMM + x * boxWidth, yMM + y * boxWidth, boxWidth, boxWidth, ColorTranslator.ToOle(Color.Black))
                    End If
                    If matrix(x, y) = 2 Then
                        objprint.LineBoxFill(xMM + x * boxWidth, yMM + y * boxWidth, boxWidth, boxWidth, ColorTranslator.ToOle(Color.Red))
                    End If
                    If matrix(x, y) = 3 Then
                        objprint.LineBoxFill(xMM + x * boxWidth, yMM + y * boxWidth, boxWidth, boxWidth, ColorTranslator.ToOle(Color.Blue))
                    End If
                    If matrix(x, y) = 4 Then
                        objprint.LineBoxFill(xMM + x * boxWidth, yMM + y * boxWidth, boxWidth, boxWidth, ColorTranslator.ToOle(Color.Lime))
                    End If
                    If matrix(x, y) = 5 Then
                        objprint.LineBoxFill(xMM + x * boxWidth, yMM + y * boxWidth, boxWidth, boxWidth, ColorTranslator.ToOle(Color.Cyan))
                    End If
                    If matrix(x, y) = 6 Then
                        objprint.LineBoxFill(xMM + x * boxWidth, yMM + y * boxWidth, boxWidth, boxWidth, ColorTranslator.ToOle(Color.Magenta))
                    End If
                    If matrix(x, y) = 7 Then
                        objprint.LineBoxFill(xMM + x * boxWidth, yMM + y * boxWidth, boxWidth, boxWidth, ColorTranslator.ToOle(Color.Yellow))
                    End If
                    If matrix(x, y) = 8 Then
                        ' The two extra debug colours are passed as literal integers rather than
                        ' through ColorTranslator.
                        objprint.LineBoxFill(xMM + x * boxWidth, yMM + y * boxWidth, boxWidth, boxWidth, &HBBAADD)
                    End If
                    If matrix(x, y) = 9 Then
                        objprint.LineBoxFill(xMM + x * boxWidth, yMM + y * boxWidth, boxWidth, boxWidth, &HBB0022)
                    End If
                    If matrix(x, y) = 10 Then
                        objprint.LineBoxFill(xMM + x * boxWidth, yMM + y * boxWidth, boxWidth, boxWidth, ColorTranslator.ToOle(Color.Black))
                    End If

                Next
            Next

        Else

            Dim blackFound As Boolean = False
            For x = 0 To matrixWidth - 1
                For y = 0 To matrixHeight - 1

                    If matrix(x, y) > 0 Then
                        If blackFound = False Then
                            startY = y
                        End If
                        blackFound = True
                    Else
                        If blackFound = True Then
                            objprint.LineBoxFill(xMM + x * boxWidth, yMM + startY * boxWidth, boxWidth, (y - startY) * boxWidth, ColorTranslator.ToOle(Color.Black))
                        End If
                        blackFound = False
                    End If
                Next
                If blackFound = True Then
                    objprint.LineBoxFill(xMM + x * boxWidth, yMM + startY * boxWidth, boxWidth, (y - startY) * boxWidth, ColorTranslator.ToOle(Color.Black))
                End If
                blackFound = False
            Next
        End If
        If ScM <> 6 Then
            objprint.SetScaleMode(ScM)
        End If
    End Sub

    ''' <summary>
    ''' Builds at the largest size, 26, so inMatrix must be at least 26 by 26.
    ''' </summary>
    Sub Set2DDataMatrix(ByRef inMatrix As Short(,), ByRef encoding As String, inVal As String)
        Set2DDataMatrixWithSize(inMatrix, encoding, inVal, 26)
    End Sub

    ''' <summary>
    ''' Fills inMatrix, indexed x first and then y and at least iSize by iSize, for inVal in the
    ''' given encoding. Each step reads what the one before wrote: factors and logs for the check
    ''' codewords, placement anchors, data codewords, check codewords, then the grid.
    ''' </summary>
    Sub Set2DDataMatrixWithSize(ByRef inMatrix As Short(,), ByRef encoding As String, inVal As String, ByRef iSize As Short)
        'iSize is the size of the matrix including the ECC and the border pattern
        Dim ECCSize As Short
        Dim dataSize As Short

        ' The data region is iSize - 2 square and each codeword takes 8 modules, so data plus
        ' check counts equal (iSize - 2)^2 \ 8: 8 x 8 = 64 gives 3 + 5 = 8 for size 10, and 24 x
        ' 24 = 576 gives 44 + 28 = 72 for size 26. A size not listed leaves both counts 0, so no
        ' codeword is placed.
        If 10 = iSize Then
            dataSize = 3
            ECCSize = 5

        ElseIf 12 = iSize Then
            dataSize = 5
            ECCSize = 7

        ElseIf 14 = iSize Then
            dataSize = 8
            ECCSize = 10

        ElseIf 16 = iSize Then
            dataSize = 12
            ECCSize = 12

        ElseIf 18 = iSize Then
            dataSize = 18
            ECCSize = 14

        ElseIf 20 = iSize Then
            dataSize = 22
            ECCSize = 18

        ElseIf 22 = iSize Then
            dataSize = 30
            ECCSize = 20

        ElseIf 24 = iSize Then
            dataSize = 36
            ECCSize = 24

        ElseIf 26 = iSize Then
            dataSize = 44
            ECCSize = 28
        End If

        ' Both tables are rebuilt on every call; they must be ready before CalculateECCWithSize
        ' reads them.
        loadFactorsWithSize((ECCSize))
        CalculateLogs()
        Dim i As Short, x As Short, y As Short
        Dim X1 As Short, Y2 As Short
        ' Anchors are computed in data-region coordinates, so the grid passed is iSize - 2 wide,
        ' and they cover every codeword, data and check alike.
        CalcDigitsLocations(iSize - 2, ECCSize + dataSize)

        ' Codewords are kept from index 1: data in 1..dataSize, then the check codewords; index 0
        ' is never placed.
        Dim data(72) As Short
        Dim Ecc(27) As Short

        ' Only the name C40 (in any case, under Option Compare Text) selects C40; X12 and every
        ' other name fall through to X12.
        If (encoding = "C40") Then
            encodeC40(data, inVal, dataSize)
        ElseIf (encoding = "X12") Then
            encodeX12(data, inVal, dataSize)
        Else
            encodeX12(data, inVal, dataSize)
        End If

        ' Check codewords come back highest-order first in Ecc(ECCSize - 1), so they are copied in
        ' reverse after the data: with 3 data and 5 check codewords, data(4) gets Ecc(4) and
        ' data(8) gets Ecc(0).
        CalculateECCWithSize(data, Ecc, (dataSize), (ECCSize))
        For i = 0 To ECCSize - 1
            data((dataSize) + 1 + i) = Ecc(ECCSize - 1 - i)
        Next i
        ' Every cell starts at -10, which both draw routines treat as light.
        For y = 0 To iSize - 1
            For x = 0 To iSize - 1
                inMatrix(y, x) = -10
            Next x
        Next y

        ' Finder and clock pattern: column 0 and the bottom row are solid, the top row is dark at
        ' even x and the right column is dark at odd y, giving the alternating timing edges. The
        ' value 9 only matters for debug colouring.
        For x = 0 To iSize - 1
            inMatrix(0, x) = 9
            inMatrix(x, iSize - 1) = 9
            If (x Mod 2 = 0) Then
                inMatrix(x, 0) = 9
            Else
                inMatrix(iSize - 1, x) = 9
            End If

        Next x

        ' All bits are set, so every module position of every codeword shows its colour.
        If rainbowTest = True Then
            For x = 0 To dataSize + ECCSize - 1
                data(x) = 255
            Next x
        End If

        ' Each codeword's 8 bits go into an L-shaped block around its anchor (X, Y): bits 7 and 6
        ' at (X-2, Y-2) and (X-1, Y-2), bits 5 to 3 at (X-2, Y-1) to (X, Y-1), bits 2 to 0 at
        ' (X-2, Y) to (X, Y). Only set bits are written; clear bits keep -10. The stored value, 8
        ' for bit 7 down to 1 for bit 0, only changes the debug colour.
        For x = 1 To ECCSize + dataSize

            If digitLocationsX(x) >= 0 Then

                'Binary 128 is 1 << 7
                'Binary 64 is 1 << 6
                'Binary 32 is 1 << 5
                'Binary 16 is 1 << 4
                'Binary 8 is 1 << 3
                'Binary 4 is 1 << 2
                'Binary 2 is 1 << 1
                'Binary 1 is 1 << 0

                If ((data(x) And (1 << 7)) > 0) Then
                    ' Offsets can fall to 0 or below at the top or left of the data region, so
                    ' ConvertCoordsXY wraps them to the opposite side; with iSize 10, an x of 0
                    ' becomes 8, the last data column.
                    ConvertCoordsXY(CShort(digitLocationsX(x) - 2), CShort(digitLocationsY(x) - 2), X1, Y2, iSize)
                    inMatrix(X1, Y2) = 8
                End If

                If ((data(x) And (1 << 6)) > 0) Then
                    ConvertCoordsXY(CShort(digitLocationsX(x) - 1), CShort(digitLocationsY(x) - 2), X1, Y2, iSize)
                    inMatrix(X1, Y2) = 7
                End If

                If ((data(x) And (1 << 5)) > 0) Then
                    ConvertCoordsXY(CShort(digitLocationsX(x) - 2), CShort(digitLocationsY(x) - 1), X1, Y2, iSize)
                    inMatrix(X1, Y2) = 6
                End If

                If ((data(x) And (1 << 4)) > 0) Then
                    ConvertCoordsXY(CShort(digitLocationsX(x) - 1), CShort(digitLocationsY(x) - 1), X1, Y2, iSize)
                    inMatrix(X1, Y2) = 5
                End If

                If ((data(x) And (1 << 3)) > 0) Then
                    ConvertCoordsXY(digitLocationsX(x), CShort(digitLocationsY(x) - 1), X1, Y2, iSize)
                    inMatrix(X1, Y2) = 4
                End If

                If ((data(x) And (1 << 2)) > 0) Then
                    ConvertCoordsXY(CShort(digitLocationsX(x) - 2), digitLocationsY(x), X1, Y2, iSize)
                    inMatrix(X1, Y2) = 3
                End If

                If ((data(x) And (1 << 1)) > 0) Then
                    ConvertCoordsXY(CShort(digitLocationsX(x) - 1), digitLocationsY(x), X1, Y2, iSize)
                    inMatrix(X1, Y2) = 2
                End If

                If ((data(x) And (1 << 0)) > 0) Then
                    ' Bit 0 sits on the anchor itself and is written without wrapping.
                    inMatrix(digitLocationsX(x), digitLocationsY(x)) = 1
                End If

            Else
                ' Marker -2, set by CalcDigitsLocations for sizes 16 and 24, places this codeword
                ' by a fixed corner pattern: bits 7 to 5 down the left data column just above the
                ' bottom border, bits 4 to 1 along the top data row at the right end, and bit 0
                ' one row lower in the rightmost data column.
                If digitLocationsX(x) = -2 Then
                    If ((data(x) And (1 << 7)) > 0) Then
                        inMatrix(1, iSize - 4) = 8
                    End If

                    If ((data(x) And (1 << 6)) > 0) Then
                        inMatrix(1, iSize - 3) = 7
                    End If

                    If ((data(x) And (1 << 5)) > 0) Then
                        inMatrix(1, iSize - 2) = 6
                    End If

                    If ((data(x) And (1 << 4)) > 0) Then
                        inMatrix(iSize - 5, 1) = 5
                    End If

                    If ((data(x) And (1 << 3)) > 0) Then
                        inMatrix(iSize - 4, 1) = 4
                    End If

                    If ((data(x) And (1 << 2)) > 0) Then
                        inMatrix(iSize - 3, 1) = 3
                    End If

                    If ((data(x) And (1 << 1)) > 0) Then
                        inMatrix(iSize - 2, 1) = 2
                    End If
                    If ((data(x) And (1 << 0)) > 0) Then
                        inMatrix(iSize - 2, 2) = 1
                    End If

                End If

                ' Marker -1, set for sizes 14 and 22: bits 7 to 5 along the bottom data row from
                ' its left end, bits 4 and 3 at the right end of the top data row, and bits 2 to 0
                ' below them down the rightmost data column.
                If digitLocationsX(x) = -1 Then
                    If ((data(x) And (1 << 7)) > 0) Then
                        inMatrix(1, iSize - 2) = 8
                    End If

                    If ((data(x) And (1 << 6)) > 0) Then
                        inMatrix(2, iSize - 2) = 7
                    End If

                    If ((data(x) And (1 << 5)) > 0) Then
                        inMatrix(3, iSize - 2) = 6
                    End If

                    If ((data(x) And (1 << 4)) > 0) Then
                        inMatrix(iSize - 3, 1) = 5
                    End If

                    If ((data(x) And (1 << 3)) > 0) Then
                        inMatrix(iSize - 2, 1) = 4
                    End If

                    If ((data(x) And (1 << 2)) > 0) Then
                        inMatrix(iSize - 2, 2) = 3
                    End If

                    If ((data(x) And (1 << 1)) > 0) Then
                        inMatrix(iSize - 2, 3) = 2
                    End If
                    If ((data(x) And (1 << 0)) > 0) Then
                        inMatrix(iSize - 2, 4) = 1
                    End If
                End If

            End If 'If digitLocationsX(x) >= 0 Then
        Next x

        ' When (iSize - 2)^2 leaves 4 modules over after whole codewords (sizes 12, 16, 20 and 24,
        ' e.g. 100 mod 8 = 4), two of the leftover bottom-right cells are set dark as a fixed
        ' pattern.
        If (4.0 = Pow(CDbl(iSize - 2), 2) Mod 8) Then
            inMatrix(iSize - 3, iSize - 3) = 10
            inMatrix(iSize - 2, iSize - 2) = 10
        End If

    End Sub

    ''' <summary>
    ''' Converts a bit position given relative to the matrix into real matrix coordinates x and y. A
    ''' coordinate at or below 0 wraps to value + iSize - 2 (0 becomes iSize - 2, -1 becomes iSize -
    ''' 3), and the other coordinate is then shifted by a size-specific amount; xPos and yPos are
    ''' ByVal, so the caller only sees x and y change.
    ''' </summary>
    Public Sub ConvertCoordsXY(ByVal xPos As Short, ByVal yPos As Short, ByRef x As Short, ByRef y As Short, ByRef iSize As Short)
        'iSize is the size of the matrix including the ECC and the border pattern
        'Writes the data as it's read, skipping over the finder pattern
        If (xPos <= 0) Then
            'special case, the data wraps around
            x = CShort((CShort(xPos + iSize)) - 2)

            Select Case iSize
                Case 13
                    'do not adjust
                    Exit Select
                Case 15
                    'do not adjust
                    Exit Select
                Case 21
                    'do not adjust
                    Exit Select
                Case 23
                    'do not adjust
                    Exit Select
                ' Wrapping x off the left edge moves y: up 2 for sizes 12 and 20, down 2 for 16
                ' and 24, down 4 for 14 and 22; sizes such as 10, 18 and 26 wrap without a shift.
                ' The shift lands in yPos before the y test below, so it can itself push y into
                ' wrapping.
                Case 12, 20
                    yPos = yPos - 2
                    Exit Select
                Case 16
                    yPos = yPos + 2
                    Exit Select
                Case 14, 22
                    yPos = yPos + 4
                    Exit Select
                Case 24
                    yPos = yPos + 2
                    Exit Select
                Case Else
                    Exit Select
            End Select
        Else
            x = xPos
        End If
        ' Same wrap for y, shifting x by the same table; x here is the value already set above, so
        ' x is always resolved first and y second.
        If (yPos <= 0) Then
            'special case, the data wraps around
            y = CShort((CShort(yPos + iSize)) - 2)
            Select Case iSize
                Case 13
                    'do not adjust
                    Exit Select
                Case 15
                    'do not adjust
                    Exit Select
                Case 21
                    'do not adjust
                    Exit Select
                Case 23
                    'do not adjust
                    Exit Select
                Case 12, 20
                    x = x - 2
                    Exit Select
                Case 16
                    x = x + 2
                    Exit Select
                Case 14, 22
                    x = x + 4
                    Exit Select
                Case 24
                    x = x + 2
                    Exit Select
                Case Else
                    Exit Select
            End Select
        Else
            y = yPos
        End If
    End Sub

    ' Refer to Table D of ECC 200
    Public Function charX12(ByRef iv As String) As Integer
        ' Maps one character to its X12 value: * is 1, > is 2, space is 3, digits 0 to 9 are 4 to
        ' 13 and letters A to Z are 14 to 39; anything else gives 0. For example 9 gives 57 - 48 +
        ' 4 = 13.
        If ((iv >= "A") And (iv <= "Z")) Then
            Return Asc(iv) - Asc("A") + 14
        End If

        If ((iv >= "0") And (iv <= "9")) Then
            Return Asc(iv) - Asc("0") + 4
        End If

        If iv = " " Then
            Return 3
        End If

        If (iv = ">") Then
            Return 2
        End If

        If (iv = "*") Then
            Return 1
        End If
        Return 0

    End Function

    ''' <summary>
    ''' Writes the X12 latch and packed triplets into inValInt(1..43), plus one ASCII codeword at
    ''' inValInt(max_cw); inVal is ByVal, so the padding stays local.
    ''' </summary>
    Public Sub encodeX12(ByRef inValInt() As Short, ByVal inVal As String, ByRef max_cw As Short)

        ' Pads with "0" to max_cw × 1.5 characters and at least 64, e.g. 66 for 44 codewords.
        Do While Len(inVal) < (max_cw / 2 * 3) Or Len(inVal) < 64
            inVal = inVal + "0"
            'now store in integer format
        Loop
        ' 238 is the X12 latch codeword.
        inValInt(1) = 238
        Dim iX12 As Integer
        Dim i As Short, j As Integer
        ' Always packs 21 triplets, characters 1 to 63, whatever max_cw is: value = 1600*c1 +
        ' 40*c2 + c3 + 1, stored as high byte at 2i and low byte at 2i+1. ABC gives 1600*14 +
        ' 40*15 + 16 + 1 = 23017, stored as 89 and 233.
        For i = 1 To 21
            iX12 = 1600 * charX12(Mid(inVal, i * 3 - 2, 1))
            iX12 = iX12 + 40 * charX12(Mid(inVal, i * 3 - 1, 1))
            j = iX12 + charX12(Mid(inVal, i * 3, 1)) + 1
            inValInt(i * 2) = CShort(j \ 256)
            inValInt((i * 2) + 1) = CShort(j Mod 256)
        Next

        ' Character 64 is sent as an ASCII codeword (character code + 1) in the last data slot;
        ' for 44 data codewords that makes latch + 42 packed + 1 = 44 exactly.
        inValInt(max_cw) = CShort(Asc(Mid(inVal, 64, 1)) + 1)

    End Sub

    ''' <summary>
    ''' Returns the C40 value of each input character as a character, so one input character becomes
    ''' one or two values, with a shift value (0, 1 or 2) first for control characters, punctuation
    ''' and codes 96 to 127. Characters matching no branch, such as codes above 127, are dropped.
    ''' </summary>
    Public Function charC40(ByRef iv As String) As String

        Dim ivChar As String = ""
        Dim c As String = ""
        Dim j As Short
        For j = 1 To Len(iv)

            c = Mid(iv, j, 1)
            ' Upper case letters are tested by code (65 to 90) and map to 14 to 39; with digits
            ' mapped below, A1 becomes values 14 and 5.
            If ((AscW(c) >= 65) And (AscW(c) <= 90)) Then
                ivChar = ivChar & Chr(Asc(c) - 65 + 14)

            ElseIf ((c >= "0") And (c <= "9")) Then
                ivChar = ivChar & Chr(Asc(c) - 48 + 4)

            ElseIf (c = " ") Then
                ivChar = ivChar & Chr(3)
            ElseIf ((c >= ChrW(0)) And (c <= ChrW(31))) Then
                ' Codes 0 to 31 are sent as shift 0 followed by the raw code.
                ivChar = ivChar & ChrW(0) & c
            ElseIf ((c >= "!") And (c <= "/")) Then
                ' After shift 1, ! to / map to 0 to 14, : to @ to 15 to 21, and [ to _ to 22 to
                ' 26.
                ivChar = ivChar & ChrW(1) & Chr(Asc(c) - Asc("!"))
            ElseIf ((c >= ":") And (c <= "@")) Then
                ivChar = ivChar & ChrW(1) & Chr(Asc(c) - 58 + 15)
            ElseIf ((c >= "[") And (c <= "_")) Then
                ivChar = ivChar & ChrW(1) & Chr(Asc(c) - 91 + 22)
            ElseIf ((AscW(c) >= 96) And (AscW(c) <= 127)) Then
                ' Codes 96 to 127 map to 0 to 31 after shift 2.
                ivChar = ivChar & ChrW(2) & Chr(Asc(c) - 96)
            End If
        Next
        Return ivChar

    End Function

    ''' <summary>
    ''' Fills inValInt(1..max_cw) with the C40 latch, packed triplets, a tail for one or two
    ''' leftover values, and pad codewords.
    ''' </summary>
    Public Sub encodeC40(ByRef inValInt() As Short, ByVal inVal As String, ByRef max_cw As Short)

        Dim i As Integer, C40 As Integer, C0 As Integer
        inValInt(1) = 230
        'go and encode the message
        Dim encoded As String = charC40(inVal)
        ' C0 is the number of whole triplets in the encoded values.
        C0 = modStandardUtils.Floor(Len(encoded) / 3)
        ' Go and calculate the integer values
        For i = 1 To C0
            ' Same packing as X12: 1600*a + 40*b + c + 1 split into two bytes at 2i and 2i+1.
            C40 = 1600 * Asc(Mid(encoded, i * 3 - 2, 1))
            C40 = C40 + 40 * Asc(Mid(encoded, i * 3 - 1, 1))
            C40 = C40 + Asc(Mid(encoded, i * 3, 1)) + 1
            inValInt(i * 2) = CShort(C40 \ 256)
            inValInt(i * 2 + 1) = CShort(C40 Mod 256)
        Next

        Dim index As Short, randomNum As Short

        ' First free codeword slot: the latch at 1 plus two per triplet.
        index = C0 * 2 + 2
        ' Two values left: they are packed as a triplet with 0 as the third value, then 254
        ' returns to ASCII. For AB: 1600*14 + 40*15 + 1 = 23001, stored as 89 and 217, then 254,
        ' leaving index at 5.
        If encoded.Length - (C0 * 3) = 2 Then
            Dim iC40 As Integer = 1600 * Asc(Mid(encoded, C0 * 3 + 1, 1)) + 40 * Asc(Mid((encoded), C0 * 3 + 2, 1)) + 1
            inValInt(index) = CShort(iC40 \ 256)
            inValInt(index + 1) = CShort(iC40 Mod 256)
            'ASCII Shift
            inValInt(index + 2) = 254
            index += 3
        ElseIf encoded.Length - (C0 * 3) = 1 Then
            ' One value left: unlatch with 254 and send the last input character as ASCII (code +
            ' 1); when only the last slot remains, the character is written first and 254 after
            ' it.
            If (index < max_cw) Then
                inValInt(index) = 254
                inValInt(index + 1) = Asc(Right(inVal, 1)) + 1
                index = index + 2
            ElseIf (index <= max_cw) Then
                inValInt(index) = Asc(Right(inVal, 1)) + 1
                inValInt(index + 1) = 254
                index = index + 2

            End If
        Else
            ' Nothing left: 254 is written only if it is not the final slot.
            If (index < max_cw) Then
                inValInt(index) = 254
                index = index + 1
            End If
        End If
        'Pad randomly
        If (index <= max_cw) Then
            ' The first pad is 129; each later slot i gets 129 plus ((149*i) mod 253) + 1, modulo
            ' 254, with 0 replaced by 254. For i = 5: 745 mod 253 = 239, + 1 = 240, and (129 +
            ' 240) mod 254 = 115.
            inValInt(index) = 129
            If index + 1 <= max_cw Then
                For i = (index + 1) To (max_cw)
                    randomNum = CShort(((149 * i) Mod 253) + 1)
                    inValInt(i) = CShort(((129 + randomNum) Mod 254))
                    If inValInt(i) = 0 Then inValInt(i) = 254
                Next
            End If
        End If

    End Sub

    ''' <summary>
    ''' Loads the coefficient list for the given check codeword count into factors(0..ECCSize-1); a
    ''' count with no branch leaves factors as it was.
    ''' </summary>
    Private Sub loadFactorsWithSize(ByRef ECCSize As Short)
        'These are needed for the ECC calculations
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
    ''' Fills aLog by repeated doubling and mLog as its inverse. mLog(0) has no true log and is
    ''' given -255; CalculateECCWithSize never reads it, because it handles a zero feedback
    ''' separately.
    ''' </summary>
    Private Sub CalculateLogs()
        'getLogarithms
        mLog(0) = -255
        aLog(0) = 1
        Dim i As Short
        For i = 1 To 255
            aLog(i) = aLog(i - 1) * 2
            If (aLog(i) >= 256) Then
                ' Doubling past 8 bits is reduced by the field polynomial: aLog(8) = 256 Xor 301 =
                ' 45.
                aLog(i) = aLog(i) Xor 301
            End If
            ' aLog(255) comes back to 1, so mLog(1) ends as 255 rather than 0; the modulo 255 in
            ' CalculateECCWithSize makes both give the same product.
            mLog(aLog(i)) = i
        Next i
    End Sub

    ''' <summary>
    ''' Computes check codewords for inVal(1..iDataSize) by polynomial division in a shift register
    ''' Ecc(0..iECCSize-1), using factors, aLog and mLog as loaded beforehand. When done,
    ''' Ecc(iECCSize-1) is the highest-order remainder, the one Set2DDataMatrixWithSize places
    ''' first.
    ''' </summary>
    Private Sub CalculateECCWithSize(ByRef inVal() As Short, ByRef Ecc() As Short, ByRef iDataSize As Short, ByRef iECCSize As Short)
        Dim i As Short, j As Short, t As Short
        Dim temp As Short
        For j = 0 To iECCSize - 1
            Ecc(j) = 0
        Next j
        t = 0

        For i = 1 To iDataSize

            ' Feedback is the next data codeword Xor the top stage; a zero feedback makes every
            ' stage's product 0.
            temp = inVal(i) Xor Ecc(iECCSize - 1)
            ' Stages go downward so each stage combines with Ecc(j - 1) before that stage is
            ' overwritten in this round; Ecc(0) keeps just its product.
            For j = iECCSize - 1 To 0 Step -1
                If (temp = 0) Then
                    Ecc(j) = 0
                Else
                    ' Field multiply by logs: product = aLog((mLog(a) + mLog(b)) mod 255); e.g. 2
                    ' times 2 is aLog(1 + 1) = 4.
                    Ecc(j) = aLog((mLog(temp) + mLog(factors(j))) Mod 255)
                End If
                If (j > 0) Then
                    Ecc(j) = Ecc(j - 1) Xor Ecc(j)
                End If
            Next j
        Next
    End Sub

    ''' <summary>
    ''' Walks the diagonal placement path across the iMaxGrid-square data region and stores the
    ''' anchor of codewords 1..digits in digitLocationsX/Y, adding 1 to each to skip the border. The
    ''' walk steps two cells along a diagonal, up-right when xInc is 1 and down-left when it is -1,
    ''' and turns with a fixed jump at each edge.
    ''' </summary>
    Private Sub CalcDigitsLocations(ByRef iMaxGrid As Short, ByRef digits As Short)
        '-v-- This is a crazy magic --v-'
        Dim xPos As Short, xInc As Short, yPos As Short

        ' Codeword 1 is anchored at x 0, y 4 of the data region, stored as (1, 5).
        xPos = 0
        yPos = 4

        xInc = 1
        digitLocationsX(1) = CShort(xPos + 1)
        digitLocationsY(1) = CShort(yPos + 1)


        For j As Short = 2 To digits

            ' For size 10 the next positions are (2, 2), (4, 0), then (6, -2), which is off the
            ' top, so the turn below moves it to (7, 1) heading down-left; they are stored as (3,
            ' 3), (5, 1) and (8, 2).
            xPos = CShort(xPos + (xInc * 2))
            yPos = CShort(yPos - (xInc * 2))
            If (xInc > 0) Then 'Special moving up and to the right
                ' Off the top: turn down-left one column right and three rows lower.
                If (yPos < 0) Then
                    xInc = CShort(-xInc)
                    xPos = CShort(xPos + 1)
                    yPos = CShort(yPos + 3)
                End If

                ' Off the right: turn down-left one column back and five rows lower.
                If (xPos >= iMaxGrid) Then 'Moving off to the right of the matrix
                    xInc = CShort(-xInc)
                    xPos = CShort(xPos - 1)
                    yPos = CShort(yPos + 5)
                End If

                'handle special cases of odd-sized data matrices
                Select Case iMaxGrid + 2
                    ' For sizes 16 and 24, reaching x = iMaxGrid - 2 on the top row already counts
                    ' as a turn.
                    Case 16
                        If iMaxGrid - 2 = xPos And yPos = 0 Then
                            xInc = CShort(-xInc)
                            xPos = CShort(xPos + 1)
                            yPos = CShort(yPos + 3)
                        End If
                        Exit Select
                    Case 24
                        If iMaxGrid - 2 = xPos And yPos = 0 Then

                            xInc = CShort(-xInc)
                            xPos = CShort(xPos + 1)
                            yPos = CShort(yPos + 3)
                        End If
                        Exit Select
                    Case Else
                        ' Do nothing
                        Exit Select
                End Select

            Else
                'special Moving down and to the left
                If (xPos < 0 And yPos >= iMaxGrid) Then
                    ' Off both the left and bottom edges at once: turn up-right seven columns over
                    ' and three rows up.
                    xInc = CShort(-xInc)
                    xPos = CShort(xPos + 7)
                    yPos = CShort(yPos - 3)

                Else
                    ' Off the left edge only: turn up-right one column right and three rows lower,
                    ' then apply the size-specific corner handling.
                    If (xPos < 0) Then
                        xInc = CShort(-xInc)
                        xPos = CShort(xPos + 1)
                        yPos = CShort(yPos + 3)
                        ' Specially enhanced Corners
                        Select Case iMaxGrid + 2
                            Case 13
                                'Do nothing
                                Exit Select
                            Case 15
                                'Do nothing
                                Exit Select
                            Case 21
                                'Do nothing
                                Exit Select
                            Case 23
                                'Do nothing
                                Exit Select
                            ' Sizes 12 and 20 move the turn point four columns right and four rows
                            ' up when it lands in the last two rows.
                            Case 12, 20
                                If iMaxGrid - 2 <= yPos Then
                                    xPos = CShort(xPos + 4)
                                    yPos = CShort(yPos - 4)
                                End If
                                Exit Select
                            ' Size 16 writes a -2 marker at slot j and advances j, so the stepped
                            ' position goes to the next slot and the For loop continues after it;
                            ' Set2DDataMatrixWithSize then places the marked codeword by its
                            ' corner pattern.
                            Case 16
                                digitLocationsX(j) = -2
                                digitLocationsY(j) = -2
                                j += 1
                                xPos = CShort(xPos + 2)
                                yPos = CShort(yPos - 2)
                                Exit Select
                            Case 14, 22
                                ' Sizes 14 and 22 insert a -1 marker the same way, but only when
                                ' the turn lands below the grid.
                                If yPos >= iMaxGrid Then
                                    digitLocationsX(j) = -1
                                    digitLocationsY(j) = -1
                                    j += 1
                                    xPos = CShort(xPos + 2)
                                    yPos = CShort(yPos - 2)
                                End If
                                Exit Select
                            Case 24
                                ' Size 24 inserts a -2 marker when the turn lands in the last two
                                ' rows.
                                If iMaxGrid - 2 <= yPos Then
                                    digitLocationsX(j) = -2
                                    digitLocationsY(j) = -2
                                    j += 1
                                    xPos = CShort(xPos + 2)
                                    yPos = CShort(yPos - 2)
                                End If
                                Exit Select
                            Case Else
                                'Do nothing
                                Exit Select
                        End Select

                    ElseIf (yPos >= iMaxGrid) Then
                        ' Off the bottom only: turn up-right seven columns over and three rows up.
                        xInc = CShort(-xInc)
                        xPos = CShort(xPos + 7)
                        yPos = CShort(yPos - 3)
                    End If

                End If

            End If

            ' Every branch ends here, including the slot after a marker; the +1 moves data-region
            ' coordinates past the border.
            digitLocationsX(j) = CShort(xPos + 1) 'store all the valid digits
            digitLocationsY(j) = CShort(yPos + 1)
        Next j
        '-^-- End crazy magic --^-'
    End Sub

#End Region

#End Region

End Module
