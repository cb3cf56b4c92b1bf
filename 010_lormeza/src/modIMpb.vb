Module modIMpb

    Private barcodeMatrix() As String

    ''' <summary>
    ''' Holds one bar/space width pattern per symbol value, indexed by value. Each pattern totals 11
    ''' modules, except the last, which has seven widths totalling 13. DrawBarcode's width formula
    ''' relies on those totals.
    ''' </summary>
    Private Const elements = "212222|222122|222221|121223|121322|131222|122213|122312|132212|221213|221312|231212|" & _
          "112232|122132|122231|113222|123122|123221|223211|221132|221231|213212|223112|312131|311222|321122|" & _
          "321221|312212|322112|322211|212123|212321|232121|111323|131123|131321|112313|132113|132311|211313|" & _
          "231113|231311|112133|112331|132131|113123|113321|133121|313121|211331|231131|213113|213311|213131|" & _
          "311123|311321|331121|312113|312311|332111|314111|221411|431111|111224|111422|121124|121421|141122|" & _
          "141221|112214|112412|122114|122411|142112|142211|241211|221114|413111|241112|134111|111242|121142|" & _
          "121241|114212|124112|124211|411212|421112|421211|212141|214121|412121|111143|111341|131141|114113|" & _
          "114311|411113|411311|113141|114131|311141|411131|211412|211214|211232|2331112"

    'LITERALTERALS
    Private Const XWIDTHTWIPS As Short = 20 '0.25 pt is 5 twips * 4 modules
    Private Const XWIDTHINCHES As Double = 0.015 '1/72 pt (twip) is 0.001389 in * 11 modules
    Private Const YHEIGHTTWIPS As Short = 1100
    Private Const YHEIGHTINCHES As Double = 0.65

    'Modifications for custom labels
    Private Const YHEIGHTTWIPSCUSTOMS As Short = 800
    Private Const YHEIGHTINCHESCUSTOMS As Double = 0.55


    'IN: zip = 9 digit zip code (numeric only)
    'OUT: Nothing for failure, otherwise the encoded values
    Public Function EncodeIMpbParts(ByVal zipcode As String, ByVal secondPart As String) As Int16()

        Dim i As Short = 1
        Dim dest As Short
        Dim checkChar As Short

        ' With the three-digit prefix, zipcode needs an odd digit count: 5 digits give 8 and 9
        ' give 12. An odd total returns Nothing.
        zipcode = "420" & zipcode 'In this charset, 420 denotes subset B

        'Code B can only encode even-numbers of numeric digits.
        If Len(zipcode) Mod 2 <> 0 Or Len(secondPart) Mod 2 <> 0 Then Return Nothing

        ' Array layout: start, FNC1, first-part pairs, FNC1, second-part pairs, check value, stop.
        Dim e() As Short
        ReDim e(i)
        e(0) = 105 'Start Code
        e(1) = 102 'Function Character FNC1
        i += 1

        ' Each pair of digits becomes one value from 0 to 99, so "42" gives 42.
        For j As Integer = 1 To Len(zipcode) Step 2
            dest = GetAnyShort(Mid(zipcode, j, 2))
            ReDim Preserve e(i)
            e(i) = dest
            i += 1
        Next

        ReDim Preserve e(i)
        e(i) = 102 'Function Character FNC1
        i += 1
        For j As Integer = 1 To Len(secondPart) Step 2
            dest = GetAnyShort(Mid(secondPart, j, 2))
            ReDim Preserve e(i)
            e(i) = dest
            i += 1
        Next

        'Next calculate the checksum and append it, then show the end code.
        checkChar = CalculateCheckCharC128B(e)
        ReDim Preserve e(i)
        e(i) = checkChar
        i += 1
        ReDim Preserve e(i)
        e(i) = 106 'Stop Code
        Return e

    End Function

    'This is the same as the above function, but it returns a string
    'containing the correct character values
    Public Function EncodeIMpbPartsStr(ByVal firstPart As String, ByVal secondPart As String) As String

        ' Same layout as EncodeIMpbParts, but as characters. Values of 95 and up add 100, zero
        ' uses 194, and the rest add 32. firstPart gets no prefix here. Odd-length input returns
        ' an empty string.
        Dim i, j As Short
        Dim dest, checkChar As Short
        Dim e As String

        If Len(firstPart) Mod 2 <> 0 Or Len(secondPart) Mod 2 <> 0 Then Return String.Empty

        e = Chr(205) 'Start Code
        e += Chr(202) 'Rather than put in FNC1 -- which is no longer supported, use 202 code command


        For j = 1 To Len(firstPart) Step 2

            dest = GetAnyShort(Mid(firstPart, j, 2))

            If dest >= 95 Then
                e = e & Chr(dest + 100)
            ElseIf dest = 0 Then '// Only way to encode value 0 is FNC4
                e = e & Chr(194)
            Else
                e = e & Chr(dest + 32)
            End If
        Next
        e += Chr(202) 'Rather than put in FNC1 -- which is no longer supported, use 202 code command

        For j = 1 To Len(secondPart) Step 2
            dest = GetAnyShort(Mid(secondPart, j, 2))

            If dest >= 95 Then
                e = e & Chr(dest + 100)
            ElseIf dest = 0 Then '// Only way to encode value 0 is FNC4
                e = e & Chr(194)
            Else
                e = e & Chr(dest + 32)
            End If
        Next

        'Calculate the checksum and store it temporarily in the next cell of the array
        checkChar = CalculateCheckCharC128Bstr(e)

        ' The check value is mapped with the same rule as the data characters.
        If checkChar >= 95 Then
            Return e & Chr(checkChar + 100) & Chr(206)
        ElseIf checkChar = 0 Then '// Only way to encode value 0 is FNC4
            Return e & Chr(194) & Chr(206)
        Else
            Return e & Chr(checkChar + 32) & Chr(206)
        End If

    End Function


    'This part calculates the checksum
    Private Function CalculateCheckCharC128B(ByRef toEncode() As Short) As Short

        ' 207 folds in the start value 105 and the FNC1 value 102 at position 1. The loop weights
        ' each later value by its index. Example: {105, 102, 42, 0} gives 207 + 84 = 291, and 291
        ' Mod 103 = 85.
        Dim checksum As Integer = 207 'addition of start code value
        For i As Integer = 2 To toEncode.Length - 1
            checksum += toEncode(i) * i
        Next
        CalculateCheckCharC128B = checksum Mod 103
    End Function

    Private Function CalculateCheckCharC128Bstr(ByRef toEncode As String) As Short

        Dim checksum As Integer = 207 'addition of start code value
        Dim temp As Integer
        ' Characters map back to values by reversing the encoding. 194 stands for value 0 and adds
        ' nothing, so it is skipped. Character 3 gets weight 2, matching the array version.
        For i As Integer = 3 To Len(toEncode) 'the first two characters are code commands
            temp = i - 1
            If Asc(Mid(toEncode, i, 1)) >= 195 Then
                checksum += (Asc(Mid(toEncode, i, 1)) - 100) * (temp)
            ElseIf Asc(Mid(toEncode, i, 1)) = 194 Then
                Continue For
            Else
                checksum += (Asc(Mid(toEncode, i, 1)) - 32) * (temp)
            End If

        Next
        CalculateCheckCharC128Bstr = checksum Mod 103
    End Function

    'This draws the barcode onto specified object
    Public Function DrawBarcode(ByRef obj As OBJPrinter, ByRef encodedBarcode() As Int16, ByRef centrex As Double, ByRef topY As Double, ByRef rotate90 As Boolean) As Double

        ' DrawBarSection reads barcodeMatrix, so one of the DrawBarcode functions must run first.
        barcodeMatrix = Split(elements, "|")

        Dim barcodeWidth As Integer
        Dim xwidth As Short
        Dim xwidthoffs As Integer
        Dim sa As Double

        ' Scale Dimensions
        If obj.GetObjType = OBJPrinter.PICTURE_PRINTER OrElse obj.GetObjType = OBJPrinter.PDF_SHARP Then
            ' Only printer object types 3 and 7 are drawn. Any other type draws nothing and
            ' returns 0.
            xwidth = XWIDTHTWIPS
            sa = 1
        Else
            Return 0
        End If

        'Get the full width
        barcodeWidth = (UBound(encodedBarcode) * 11 * xwidth) + (13 * xwidth)
        ' The width is (UBound * 11 + 13) modules. For example, 10 entries at 20 twips give
        ' (9 * 11 + 13) * 20 = 2240.
        xwidthoffs = 0

        'Draw each section
        For i As Integer = 0 To UBound(encodedBarcode)
            If rotate90 = True Then
                ' When rotated, sections run from the far end back toward the start. Each returned
                ' width advances the next section.
                xwidthoffs += DrawBarSection(obj, encodedBarcode(i), modStandardUtils.Floor(centrex * sa + (barcodeWidth / 2) + (90 * sa) - xwidthoffs), topY * sa, xwidth, sa, rotate90)
            Else
                xwidthoffs += DrawBarSection(obj, encodedBarcode(i), modStandardUtils.Floor(centrex * sa - (barcodeWidth / 2) - (90 * sa) + xwidthoffs), topY * sa, xwidth, sa, rotate90)
            End If
        Next

        Return barcodeWidth

    End Function

    'totally revamped from the first version
    Public Function DrawBarSection(ByRef obj As OBJPrinter, ByRef section As Int16, ByRef pointLeft As Double, ByRef pointTop As Double, ByRef pixelsPerBarX As Short, ByRef sa As Double, ByRef rotate90 As Boolean) As Integer

        Dim length As Double
        Dim offset As Double

        offset = 0


        ' Odd positions in a pattern are bars and are filled. Even positions are spaces and only
        ' advance the offset. Rotated bars are 800 high and upright ones 1100, both times sa.
        For i As Integer = 1 To Len(barcodeMatrix(section))
            length = GetAnyNumber(Mid(barcodeMatrix(section), i, 1)) * pixelsPerBarX

            If i Mod 2 <> 0 Then
                If rotate90 Then
                    obj.LineBoxFill(pointTop, pointLeft - offset, 800 * sa, -1 * length, 0)
                Else
                    obj.LineBoxFill(pointLeft + offset, pointTop, length, (1100 * sa), 0)
                End If
            End If

            offset += length

        Next

        ' Example: pattern 212222 at 20 twips returns 220.
        Return CInt(Math.Ceiling(offset))

    End Function


    'This draws the barcode onto specified object
    Public Function DrawBarcodeInches(ByRef obj As OBJPrinter, ByRef encodedBarcode() As Int16, ByRef centreXin As Double, ByRef topYin As Double, ByRef rotate90 As Boolean) As Double

        barcodeMatrix = Split(elements, "|")

        Dim barcodeWidth As Double
        Dim inchesPerBarX As Double
        Dim xwidthoffs As Double
        Dim sa As Double

        ' The inch version has no object-type check. A module is 0.015 in, so one 11-module symbol
        ' is 0.165 in wide.
        inchesPerBarX = XWIDTHINCHES
        sa = 1

        'Get the full width
        barcodeWidth = (UBound(encodedBarcode) * 11 * inchesPerBarX) + (13 * inchesPerBarX)
        xwidthoffs = 0

        'Draw each section
        For i As Integer = 0 To encodedBarcode.Length - 1
            If rotate90 = True Then
                xwidthoffs += DrawBarSectionInches(obj, encodedBarcode(i), centreXin * sa + (barcodeWidth / 2) - xwidthoffs, topYin * sa, inchesPerBarX, sa, rotate90)
            Else
                xwidthoffs += DrawBarSectionInches(obj, encodedBarcode(i), centreXin * sa - (barcodeWidth / 2) + xwidthoffs, topYin * sa, inchesPerBarX, sa, rotate90)
            End If
        Next

        Return barcodeWidth

    End Function

    'totally revamped from the first version
    Public Function DrawBarSectionInches(ByRef obj As OBJPrinter, ByRef section As Int16, ByRef pointLeft As Double, ByRef pointTop As Double, ByRef inchesPerBarX As Double, ByRef sa As Double, ByRef rotate90 As Boolean) As Double

        Dim length As Double
        Dim offset As Double

        offset = 0

        For i As Integer = 1 To barcodeMatrix(section).Length
            length = GetAnyNumber(Mid(barcodeMatrix(section), i, 1)) * inchesPerBarX

            If i Mod 2 <> 0 Then

                If rotate90 Then
                    ' Rotated bars use the 0.55 in height and upright ones use 0.65 in.
                    obj.LineBoxFill(pointTop, pointLeft - offset, YHEIGHTINCHESCUSTOMS * sa, -1 * length, 0)
                Else
                    obj.LineBoxFill(pointLeft + offset, pointTop, length, (YHEIGHTINCHES * sa), 0)
                End If

            End If

            offset += length

        Next

        Return offset

    End Function

End Module
