' Draws mailing labels with GDI+. DoPrintLabelGlobal renders one data-table record either into a
' zoomable preview picture box or onto a printer Graphics. It walks the ten text boxes held in
' windowsPrintOptions, and for the special boxes it also draws the indicia image and its number, a
' picture, a postal barcode and a QR code. Each box position comes from its topCorner or
' topCornerZoom and is converted to device units by ToPixels, which uses dpi-based pixels for
' picture boxes and hundredths of an inch for printers. Text lines are clipped by TruncTextHeight
' and TruncTextLength, which leave their messages in the module-level trunc fields. Before
' drawing, callers must set WINDOWS_NUMROWS, formInfo and windowsPrintOptions, and
' WindowsLabelBuff must be able to hold WINDOWS_NUMROWS lines.
Option Compare Text

#Region "Imports"

Imports System.Drawing.Printing
Imports ThoughtWorks.QRCode.Codec
Imports System.Environment
#End Region

Module modWindowsPrint
#Region "Variables"
    ''' <summary>
    ''' Laid out as four integers (left, top, right, bottom), the same order as a Win32 RECT such as
    ''' the one SPI_GETWORKAREA fills.
    ''' </summary>
    Private Structure UsableWorkArea
        Dim Left_Renamed As Integer
        Dim top As Integer
        Dim Right_Renamed As Integer
        Dim bottom As Integer
    End Structure

    ''' <summary>
    ''' A position pair in double precision, used for the text-box corners in label units (inches or
    ''' millimetres).
    ''' </summary>
    Public Structure PointDbl
        Dim X As Double
        Dim Y As Double
    End Structure

    ''' <summary>
    ''' The shared layout. It holds one entry per text box plus the indicia settings, and every
    ''' drawing routine here reads it.
    ''' </summary>
    Public windowsPrintOptions As New IADD_WINDOWS_PRINT
    Public formInfo As New WindowsLabelInformation
    ''' <summary>
    ''' The number of text lines drawn per text box. DoPrintLabelGlobal sizes its buffers from it
    ''' and loops strLine from 0 to WINDOWS_NUMROWS - 1, so it must be set before any label is
    ''' drawn.
    ''' </summary>
    Public WINDOWS_NUMROWS As Integer
    ''' <summary>
    ''' With VB array bounds, tab1LabelBuff and tab2LabelBuff below get TAB_NUMROWS + 1 = 13
    ''' elements.
    ''' </summary>
    Public Const TAB_NUMROWS As Short = 12
    ''' <summary>
    ''' The highest text-box index, not the count: IADD_WINDOWS_PRINT allocates indexes 0 to 9,
    ''' matching TEXTBOX_TEXT1 through TEXTBOX_QRCODE.
    ''' </summary>
    Public Const NUM_OF_TEXT_BOXES As Short = 9
    Public indiciaFont As New IADD_FONT
    ''' <summary>
    ''' Refilled for each text box by winPrint.SetCurrentLabel and read line by line while drawing.
    ''' It needs at least WINDOWS_NUMROWS entries.
    ''' </summary>
    Public WindowsLabelBuff() As String
    ''' <summary>
    ''' Holds the most recent width-truncation message built by TruncTextLength. Nothing here clears
    ''' it, so it keeps the last message until a caller resets it.
    ''' </summary>
    Public truncWidthOccurred As String
    ''' <summary>
    ''' Holds the most recent message from TruncTextHeight when a line would fall below the label.
    ''' It is never cleared here.
    ''' </summary>
    Public truncHeightOccurred As String
    Public truncNotice As Boolean
    ''' <summary>
    ''' Indexes into windowsPrintOptions.TextBox. Boxes 0 to 4 carry plain text, and boxes 5 to 9
    ''' also trigger the indicia, picture, IMB, machineable barcode and QR drawing in
    ''' DoPrintLabelGlobal.
    ''' </summary>
    Public Const TEXTBOX_TEXT1 As Integer = 0
    Public Const TEXTBOX_TEXT2 As Integer = TEXTBOX_TEXT1 + 1
    Public Const TEXTBOX_TEXT3 As Integer = TEXTBOX_TEXT2 + 1
    Public Const TEXTBOX_TEXT4 As Integer = TEXTBOX_TEXT3 + 1
    Public Const TEXTBOX_TEXT5 As Integer = TEXTBOX_TEXT4 + 1
    Public Const TEXTBOX_INDICIA As Integer = TEXTBOX_TEXT5 + 1
    Public Const TEXTBOX_PICTURE As Integer = TEXTBOX_INDICIA + 1
    Public Const TEXTBOX_IMB As Integer = TEXTBOX_PICTURE + 1
    Public Const TEXTBOX_BARCODE As Integer = TEXTBOX_IMB + 1
    Public Const TEXTBOX_QRCODE As Integer = TEXTBOX_BARCODE + 1
#End Region

    Public tab1LabelBuff(TAB_NUMROWS) As String

    Public tab2LabelBuff(TAB_NUMROWS) As String
    ''' <summary>
    ''' Compared with picBoxOrPrinter throughout to choose between preview geometry and printer
    ''' geometry. Any other value takes the printer branches.
    ''' </summary>
    Public Const PIC_BOX As String = "Picture Box"
    Public Const G_PRINTER As String = "PRINTER"

    ''' <summary>
    ''' Index selectors for the winspool DeviceCapabilities call below: supported paper ids, paper
    ''' dimensions and paper names.
    ''' </summary>
    Private Const DC_PAPERS As Short = 2
    Private Const DC_PAPERSIZE As Short = 3
    Private Const DC_PAPERNAMES As Short = 16

    Private Declare Function DeviceCapabilities Lib "winspool.drv" Alias "DeviceCapabilitiesA" _
    (ByVal lpDeviceName As String, ByVal lpPort As String, ByVal iIndex As Integer, ByRef lpOutput As Object, ByVal dev As Integer) As Integer

    ''' <summary>
    ''' The point size of the USPSIMBStandard barcode font. It is multiplied by zoom on the preview
    ''' and used unscaled in the single-label box.
    ''' </summary>
    Private Const IMB_FONT_SIZE As Short = 16

    ''' <summary>
    ''' Maps the stored orientation code to a display name: only 2 is landscape, and every other
    ''' value, including 0, reports portrait.
    ''' </summary>
    Public Function GetOrientationName(ByRef val_Renamed As Short) As String
        If val_Renamed = 2 Then
            Return Lt("Landscape")
        Else
            Return Lt("Portrait")
        End If

    End Function

    ''' <summary>
    ''' The inverse of GetOrientationName: only text matching Lt("LANDSCAPE") gives 2, and anything
    ''' else, including an empty string, gives 1. Option Compare Text already makes this comparison
    ''' case-insensitive.
    ''' </summary>
    Public Function GetOrientationValue(ByRef orien As String) As Short
        If UCase(orien) = UCase(Lt("LANDSCAPE")) Then
            Return 2
        Else
            Return 1
        End If
    End Function

    ''' <summary>
    ''' Draws nothing unless the import has a positive QRCampaignID and val is not blank. x and y
    ''' are millimetres in label space, and they are multiplied by zoom here.
    ''' </summary>
    Public Sub DisplayQRCode(ByRef x As Double, ByRef y As Double, ByRef val As String, ByRef gph As Graphics, ByRef zoom As Double)

        If ImpFile.QRCampaignID > 0 _
            AndAlso Not String.IsNullOrWhiteSpace(val) Then

            Dim qrEncoder As QRCodeEncoder

            qrEncoder = New QRCodeEncoder
            qrEncoder.QRCodeEncodeMode = QRCodeEncoder.ENCODE_MODE.BYTE
            ' The module scale grows with zoom, so at 150% the encoder uses 6 units per module
            ' instead of 4.
            qrEncoder.QRCodeScale = zoom * 4
            qrEncoder.QRCodeVersion = 0
            qrEncoder.QRCodeErrorCorrect = QRCodeEncoder.ERROR_CORRECTION.Q
            ' Switching the page unit to millimetres makes the PointF below be read in
            ' millimetres. The unit is then set to Display, not to whatever it was before the
            ' call, so callers must expect Display afterwards.
            gph.PageUnit = GraphicsUnit.Millimeter
            Using qrImage As Image = qrEncoder.Encode(val, System.Text.Encoding.UTF8)
                gph.DrawImage(qrImage, New PointF(x * zoom, y * zoom))
            End Using
            gph.PageUnit = GraphicsUnit.Display
        End If
    End Sub

    ''' <summary>
    ''' Converts a label measurement to device units. Picture boxes use dpi: at 96 dpi, 2.5 in gives
    ''' floor(240) = 240 and 50 mm gives floor(188.98) = 188. Printers use hundredths of an inch:
    ''' 2.5 in gives 250 and 50 mm gives floor(196.85) = 196. Any system other than "Imperial" is
    ''' treated as millimetres.
    ''' </summary>
    Public Function ToPixels(ByVal measurementSystem As String, ByVal dpi As Double, ByVal picBoxOrPrinter As String, ByVal value As Double,
                             Optional ByVal measurementOverride As String = "") As Integer
        ' An empty override falls back to the caller's measurement system, so the override only
        ' matters when it is set.
        If measurementOverride = "" Then
            measurementOverride = measurementSystem
        End If

        If picBoxOrPrinter = PIC_BOX Then
            If "Imperial" = measurementOverride Then
                Return Convert.ToInt32(Math.Floor(dpi * value))
            Else
                ' 0.0393701 converts millimetres to inches before applying dpi.
                Return Convert.ToInt32(Math.Floor(dpi * 0.0393701 * value))
            End If
        Else
            If "Imperial" = measurementOverride Then
                ' A printer Graphics uses the Display page unit, one hundredth of an inch, so dpi
                ' is ignored on this branch.
                Return Convert.ToInt32(Math.Floor(100 * value))
            Else
                Return Convert.ToInt32(Math.Floor(3.93701 * value))
            End If
        End If
    End Function

    'unit used to measure values
    Public Function TwipsToPixels(ByVal dpi As Double, ByVal value As Double) As Double
        'convert twips to inches
        value = value * (1 / 1440)
        ' There are 1440 twips to an inch, so 2880 twips at 96 dpi gives 2 inches and then 192.
        ' The result is rounded down.
        Return Math.Floor(dpi * value)
    End Function
    ''' <summary>
    ''' The Single overload goes through the Double version, so both round the same way.
    ''' </summary>
    Public Function TwipsToPixels(ByVal dpi As Double, ByVal value As Single) As Single
        'convert twips to inches
        Return CSng(TwipsToPixels(dpi, CDbl(value)))
    End Function

    ''' <summary>
    ''' Declares the user32 system-parameter query. SPI_GETWORKAREA with a RECT-shaped buffer such
    ''' as UsableWorkArea asks for the desktop work area.
    ''' </summary>
    Public Declare Function SystemParametersInfo Lib "user32" Alias "SystemParametersInfoA" _
    (ByVal uAction As Integer, ByVal uParam As Integer, ByRef lpvParam As Object, ByVal fuWinIni As Integer) As Integer
    Public Const SPI_GETWORKAREA As Short = 48
    Private Const TRANSPARENT As Integer = 1
    Private Const OPAQUE As Integer = 2
    Private Declare Function SetBkMode Lib "gdi32" (ByVal hdc As Integer, ByVal nBkMode As Integer) As Integer

    ''' <summary>
    ''' Draws one record (currentIndex) at offset CurrX, CurrY on gph. For a preview it also draws
    ''' the record selected by currentSingleLabelIndex unscaled into picBoxOneLabel, offset by
    ''' oneLabelX and oneLabelY. lenX and LenY are only used for the preview outline. In preview
    ''' mode the finally block disposes gph, so the caller must not use that Graphics afterwards.
    ''' </summary>
    Public Sub DoPrintLabelGlobal(ByRef winPrint As FormWindowsLabels2, ByRef dt As DataTable,
                            currentIndex As Integer, currentSingleLabelIndex As Integer,
                            ByRef CurrX As Single, ByRef CurrY As Single, ByRef picBoxOrPrinter As String, ByRef gph As Graphics,
                            ByRef cpcPositionX As Double, ByRef cpcPositionY As Double,
                            Optional ByRef lenX As Single = 0, Optional ByRef LenY As Single = 0,
                            Optional ByRef oneLabelX As Double = 0, Optional ByRef oneLabelY As Double = 0)
        '- CurrX; offset form the left to start printing the label
        '- CurrY; offset form the top to start printing the label
        '- If PICBOX is used as printer zoom is the percentage chosen to zoom in or out; if PRINTER is used the labels zoom is equal to 1

        Dim prtX As Double
        Dim prtY As Double
        Dim zoom As Double
        Dim strField As String
        Dim heightSoFar As Double
        Dim barcodeBlank As Boolean
        Dim gphOneLabel As Graphics = Nothing  'graphics object associated with pic
        Dim y As Integer, ypl As Integer, x As Integer, xpl As Integer
        Dim imbFont As Font, regFont As Font, oneLabelFont As Font, indFont As Font
        Dim textBoxColor As Color
        Dim fntStyle As FontStyle
        Dim lenInPixels As Single
        Dim heightInPixels As Single
        Dim printObject As OBJPrinter
        Dim paramObject As OBJPrinterParam
        Dim barcodeX As Double, barcodeY As Double
        Dim indiciaWidthPixels As Double
        Dim printObject2 As OBJPrinter
        Dim paramObject2 As OBJPrinterParam
        Dim currDisplayLabels(WINDOWS_NUMROWS) As String
        Try
            If picBoxOrPrinter = PIC_BOX Then
                ' The zoom combo text such as "150%" becomes 1.5. Non-numeric text throws and ends
                ' in the catch below.
                zoom = CDbl(Trim(Replace(winPrint.cmbZoom.Text, "%", ""))) / 100
                ' The single-label preview gets its own Graphics. It is released in the finally
                ' block whether or not drawing succeeds.
                gphOneLabel = winPrint.picBoxOneLabel.CreateGraphics
            Else
                zoom = 1 'the label is in form of PICBOX already enlarged
            End If

            ' A missing Barcode column counts as blank, which suppresses both the IMB and the
            ' data-matrix drawing for every text box.
            If dt.Columns.Contains("Barcode") Then
                barcodeBlank = String.IsNullOrWhiteSpace(dt.Rows(currentIndex)("Barcode").ToString)
            Else
                barcodeBlank = True
            End If

            lenInPixels = ToPixels(winPrint.measurementSystem, gph.DpiX, picBoxOrPrinter, formInfo.labelwidth) * zoom
            heightInPixels = ToPixels(winPrint.measurementSystem, gph.DpiY, picBoxOrPrinter, formInfo.labelheight) * zoom

            winPrint.SetCurrentLabel(currDisplayLabels, WINDOWS_NUMROWS, 0, currentSingleLabelIndex)

            ' Boxes are drawn from 9 down to 0, so the QR code, barcodes, picture and indicia are
            ' drawn first and the plain text boxes 4 to 0 are painted over them.
            For i As Integer = 9 To 0 Step -1 'loops through each text box
                ' heightSoFar is reset per box because TruncTextHeight measures each box's lines
                ' from that box's own top corner.
                heightSoFar = 0
                If picBoxOrPrinter = PIC_BOX Then
                    gph.DrawRectangle(Pens.Black, CurrX, CurrY, lenX, LenY)
                    If winPrint.lblOneLabelTooBig.Visible Then
                        gphOneLabel.DrawRectangle(Pens.Black, 0, 0, winPrint.GetFormInfoVariables("Width"),
                                                       winPrint.GetFormInfoVariables("Height"))
                    End If
                End If

                With windowsPrintOptions.TextBox(i)
                    'varies based on if it is a picture box or printer that is being printed on
                    If picBoxOrPrinter = PIC_BOX Then
                        ' The preview uses the zoomed corner scaled again by zoom. The printer
                        ' uses the fixed topCorner, since zoom is 1 there.
                        y = CurrY + ToPixels(winPrint.measurementSystem, gph.DpiY, picBoxOrPrinter, .topCornerZoom.Y) * zoom
                        ' ypl starts the single-label preview at the unscaled zoomed corner. It is
                        ' advanced per drawn line further down.
                        ypl = ToPixels(winPrint.measurementSystem, gph.DpiY, picBoxOrPrinter, .topCornerZoom.Y) + oneLabelY
                    Else
                        y = CurrY + ToPixels(winPrint.measurementSystem, gph.DpiY, picBoxOrPrinter, .topCorner.Y)
                    End If

                    ' Each unset flag contributes FontStyle.Regular (0), so the Or keeps only the
                    ' styles that are switched on.
                    fntStyle = If(.font.bold, FontStyle.Bold, FontStyle.Regular) _
                                    Or If(.font.italic, FontStyle.Italic, FontStyle.Regular) _
                                    Or If(.font.strike, FontStyle.Strikeout, FontStyle.Regular) _
                                    Or If(.font.underline, FontStyle.Underline, FontStyle.Regular)
                    ' regFont is scaled for the main preview, while oneLabelFont keeps the stored
                    ' size for the unscaled single-label box. Both are disposed after the line
                    ' loop.
                    regFont = New Font(New FontFamily(.font.name), CSng(.font.fontSize * zoom), fntStyle)
                    oneLabelFont = New Font(New FontFamily(.font.name), .font.fontSize, fntStyle)
                    ' The stored colour is an OLE integer, so the default 0 gives black.
                    textBoxColor = ColorTranslator.FromOle(.font.color)

                    ' WindowsLabelBuff is refilled here for box i of this record, and the line
                    ' loop below reads it.
                    winPrint.SetCurrentLabel(WindowsLabelBuff, WINDOWS_NUMROWS, i, currentIndex)

                    ' Only strLine = 0 triggers the image, barcode and QR blocks, so each of those
                    ' is drawn at most once per box even though this loop runs WINDOWS_NUMROWS
                    ' times.
                    For strLine As Integer = 0 To WINDOWS_NUMROWS - 1    'loops through individual lines of text on the textbox
                        ' x is recomputed every line so each line starts at the box's left edge.
                        ' Only y moves down.
                        x = CurrX + ToPixels(winPrint.measurementSystem, gph.DpiX, picBoxOrPrinter, .topCornerZoom.X) * zoom
                        ' Lines that are blank after trimming are skipped and do not advance y, so
                        ' empty template rows leave no gap.
                        If WindowsLabelBuff(strLine).Trim.Length > 0 Then
                            ' Despite the names, these hold label units times zoom, not pixels.
                            ' TruncTextLength and TruncTextHeight convert them with ToPixels
                            ' themselves.
                            lenInPixels = formInfo.labelwidth * zoom
                            heightInPixels = formInfo.labelheight * zoom
                            ' Embedded line breaks are stripped so that each buffer entry draws as
                            ' exactly one row.
                            strField = Replace(WindowsLabelBuff(strLine), NewLine, "")
                            'Truncate the Text to fit the Label
                            TruncTextHeight(winPrint.measurementSystem, gph, picBoxOrPrinter, regFont, heightInPixels, strField,
                                            ToPixels(winPrint.measurementSystem, gph.DpiY, picBoxOrPrinter, .topCorner.Y), heightSoFar, zoom, currentIndex)
                            Using textBrush As New SolidBrush(textBoxColor)
                                gph.DrawString(TruncTextLength(winPrint.measurementSystem, gph, picBoxOrPrinter, regFont, lenInPixels, strField,
                                                               ToPixels(winPrint.measurementSystem, gph.DpiX, picBoxOrPrinter, .topCorner.X), zoom, currentIndex, i),
                                               regFont, textBrush, x, y)
                            End Using
                            ' The height of "|" gives one full line of this font. The spacing
                            ' factor stretches it, and y advances even when TruncTextHeight has
                            ' blanked the line.
                            y += CInt(gph.MeasureString("|", regFont).Height * GetPrintingVerticalSpacing)
                        End If
                        'Barcodes on Windows Form 
                        If currentIndex < dt.Rows.Count Then
                            If ImpFile.currentCountryMode = "US_DB" Then
                                ' The US intelligent-mail barcode is drawn only in box 7, with the
                                ' text from EncodeOneBarcode set in the USPSIMBStandard font. The
                                ' font is disposed even when the include checkbox is off.
                                If i = TEXTBOX_IMB And strLine = 0 And Not barcodeBlank Then
                                    imbFont = New Font(New FontFamily("USPSIMBStandard"),
                                                       CSng(IMB_FONT_SIZE * zoom), FontStyle.Regular)
                                    lenInPixels = formInfo.labelwidth * zoom
                                    heightInPixels = formInfo.labelheight * zoom
                                    If winPrint.chkIncludeBarcode.CheckState = CheckState.Checked Then
                                        strField = EncodeOneBarcode(dt.Rows(currentIndex)("Barcode").ToString)
                                        TruncTextHeight(winPrint.measurementSystem, gph, picBoxOrPrinter, imbFont, heightInPixels, strField,
                                                        ToPixels(winPrint.measurementSystem, gph.DpiY, picBoxOrPrinter, .topCorner.Y), heightSoFar, zoom, currentIndex)
                                        gph.DrawString(TruncTextLength(winPrint.measurementSystem, gph, picBoxOrPrinter, imbFont, lenInPixels, strField,
                                                                       ToPixels(winPrint.measurementSystem, gph.DpiX, picBoxOrPrinter, .topCorner.X), zoom, currentIndex, i),
                                                       imbFont, Brushes.Black, x, y)
                                    End If
                                    imbFont.Dispose()
                                End If
                            ElseIf ImpFile.currentCountryMode = "CA_DB" Then
                                ' In CA_DB mode the data matrix is drawn only in box 8, and only
                                ' when the machineable checkbox is ticked.
                                If i = TEXTBOX_BARCODE And strLine = 0 And Not barcodeBlank _
                                    And winPrint.chkIncludeMachineableBarcode.CheckState = CheckState.Checked Then
                                    printObject = New OBJPrinter
                                    paramObject = New OBJPrinterParam
                                    barcodeX = x
                                    barcodeY = y
                                    ' The preview binds the drawing object to picBoxPreview and
                                    ' converts pixel positions to millimetres. The printer binds
                                    ' it to gph and converts dots instead. objType 3 and 6 select
                                    ' those two targets.
                                    If picBoxOrPrinter = PIC_BOX Then
                                        paramObject.objType = 3
                                        If printObject.Constructor(paramObject) Then
                                            printObject.SetRealObject(winPrint.picBoxPreview)
                                        End If
                                        barcodeX = PixelsToMillimeters(barcodeX, gph.DpiX)
                                        barcodeY = PixelsToMillimeters(barcodeY, gph.DpiY)
                                    Else
                                        paramObject.objType = 6
                                        If printObject.Constructor(paramObject) Then
                                            printObject.SetRealObject(gph)
                                        End If
                                        barcodeX = DotsToMillimeters(barcodeX)
                                        barcodeY = DotsToMillimeters(barcodeY)
                                    End If
                                    ' The module size 0.51 is scaled by zoom so the matrix grows
                                    ' with the preview.
                                    draw2DDataMatrix(printObject, "C40", dt.Rows(currentIndex)("Barcode").ToString, 0.51 * zoom, barcodeX, barcodeY, 26)
                                    paramObject = Nothing
                                    printObject = Nothing
                                End If
                            End If
                        End If

                        ' The indicia image comes from the application resources by PictureName
                        ' and is stretched to the width and height typed on the form, both scaled
                        ' by zoom.
                        If i = TEXTBOX_INDICIA AndAlso strLine = 0 AndAlso Not String.IsNullOrWhiteSpace(windowsPrintOptions.Indicia.PictureName) Then
                            prtX = CurrX + ToPixels(winPrint.measurementSystem, gph.DpiX, picBoxOrPrinter, .topCornerZoom.X) * zoom
                            prtY = CurrY + ToPixels(winPrint.measurementSystem, gph.DpiY, picBoxOrPrinter, .topCornerZoom.Y) * zoom
                            gph.DrawImage(CType(My.Resources.ResourceManager.GetObject(windowsPrintOptions.Indicia.PictureName), Image),
                                    CSng(prtX),
                                    CSng(prtY),
                                    CSng(ToPixels(winPrint.measurementSystem, gph.DpiX, picBoxOrPrinter, GetAnyNumber(winPrint.txtIndiciaWidth.Text)) * zoom),
                                    CSng(ToPixels(winPrint.measurementSystem, gph.DpiY, picBoxOrPrinter, GetAnyNumber(winPrint.txtIndiciaHeight.Text)) * zoom))

                            'this needs to be updated with real positioning info; handled in the indicia  form.
                            fntStyle = If(indiciaFont.bold, FontStyle.Bold, FontStyle.Regular) _
                                Or If(indiciaFont.italic, FontStyle.Italic, FontStyle.Regular)
                            ' An empty font name falls back to Arial and a size of 0 falls back to
                            ' 10, both before zoom is applied.
                            indFont = New Font(New FontFamily(CStr(IIf(indiciaFont.name = "", "Arial", indiciaFont.name))),
                                               CSng(IIf(indiciaFont.fontSize = 0, 10 * zoom, indiciaFont.fontSize * zoom)), fntStyle)
                            textBoxColor = ColorTranslator.FromOle(indiciaFont.color)

                            indiciaWidthPixels = ToPixels(winPrint.measurementSystem, gph.DpiX, picBoxOrPrinter, GetAnyNumber(winPrint.txtIndiciaWidth.Text))
                            ' The number's baseline box sits cpcPositionY (times zoom) above the
                            ' bottom edge of the indicia. Subtracting the text height keeps the
                            ' text inside that edge.
                            y = prtY + zoom * (ToPixels(winPrint.measurementSystem, gph.DpiY, picBoxOrPrinter, GetAnyNumber(winPrint.txtIndiciaHeight.Text)) _
                                - cpcPositionY) _
                                - gph.MeasureString(winPrint.txtCPCNumber.Text, indFont).Height
                            ' This reduces to a centre at prtX + w·zoom·(1 + cpcPositionX)/2. With
                            ' w = 200 px and zoom 1, cpcPositionX = 0 centres the number at 100 px
                            ' (the middle), 0.5 at 150 px and 1 at the right edge.
                            x = prtX + indiciaWidthPixels * zoom * (1 - cpcPositionX) / 2 + indiciaWidthPixels * zoom * cpcPositionX _
                                - gph.MeasureString(winPrint.txtCPCNumber.Text, indFont).Width / 2
                            gph.DrawString(winPrint.txtCPCNumber.Text, indFont, Brushes.Black, x, y)
                            indFont.Dispose()

                            ' textBoxColor is restored to the box's own colour so later lines of
                            ' this box use it again.
                            textBoxColor = ColorTranslator.FromOle(.font.color)
                        End If 'Indicia

                        ' The preview and printed picture come from the image already loaded in
                        ' winPrint.tpic, sized from txtPicWidth and txtPicHeight.
                        If i = TEXTBOX_PICTURE And strLine = 0 And Trim(winPrint.pictureLocation) <> "" Then
                            prtX = CurrX + ToPixels(winPrint.measurementSystem, gph.DpiX, picBoxOrPrinter, .topCornerZoom.X) * zoom
                            prtY = CurrY + ToPixels(winPrint.measurementSystem, gph.DpiY, picBoxOrPrinter, .topCornerZoom.Y) * zoom
                            gph.DrawImage(winPrint.tpic.Image, CSng(prtX), CSng(prtY),
                                          CSng(ToPixels(winPrint.measurementSystem, gph.DpiX, picBoxOrPrinter, GetAnyNumber(winPrint.txtPicWidth.Text)) * zoom),
                                          CSng(ToPixels(winPrint.measurementSystem, gph.DpiY, picBoxOrPrinter, GetAnyNumber(winPrint.txtPicHeight.Text)) * zoom))
                        End If

                        ' The QR code is drawn once, from box 9, and reads the QR_Code column of
                        ' the current row.
                        If i = TEXTBOX_QRCODE And strLine = 0 And ImpFile.QRCampaignID > 0 _
                            And winPrint.chkIncludeQRCode.CheckState = CheckState.Checked Then
                            If picBoxOrPrinter = PIC_BOX Then
                                ' The label origin is converted to millimetres and divided by zoom
                                ' because DisplayQRCode multiplies by zoom again. With an origin
                                ' at 30 mm, zoom 2 and a left offset of 10 mm, prtX is 25 and the
                                ' code lands at 50 mm, the origin plus the doubled offset.
                                prtX = PixelsToMillimeters(CurrX, gph.DpiX) / zoom + GetAnyNumber(winPrint.txtQRCLeft.Text)
                                prtY = PixelsToMillimeters(CurrY, gph.DpiY) / zoom + GetAnyNumber(winPrint.txtQRCTop.Text)
                            Else
                                prtX = DotsToMillimeters(CurrX) / zoom + GetAnyNumber(winPrint.txtQRCLeft.Text)
                                prtY = DotsToMillimeters(CurrY) / zoom + GetAnyNumber(winPrint.txtQRCTop.Text)
                            End If
                            DisplayQRCode(prtX, prtY, dt.Rows(currentIndex)("QR_Code").ToString, gph, zoom)
                        End If

                        'All of the following code draws in the ONE LABEL ONLY picbox
                        If currentIndex = currentSingleLabelIndex AndAlso picBoxOrPrinter = PIC_BOX Then

                            If i = TEXTBOX_PICTURE And strLine = 0 And Trim(winPrint.pictureLocation) <> "" Then
                                ' This box reloads the picture from pictureLocation, and the Using
                                ' releases the file image after drawing.
                                Using pictureImage As Image = Image.FromFile(winPrint.pictureLocation)
                                gphOneLabel.DrawImage(pictureImage,
                                                                CSng(ToPixels(winPrint.measurementSystem, gph.DpiX, picBoxOrPrinter,
                                                                    .topCorner.X) + oneLabelX),
                                                                CSng(ToPixels(winPrint.measurementSystem, gph.DpiY, picBoxOrPrinter,
                                                                    .topCornerZoom.Y) + oneLabelY),
                                                                CSng(ToPixels(winPrint.measurementSystem, gph.DpiX, picBoxOrPrinter,
                                                                    GetAnyNumber(winPrint.txtPicWidth.Text))),
                                                                CSng(ToPixels(winPrint.measurementSystem, gph.DpiY, picBoxOrPrinter,
                                                                    GetAnyNumber(winPrint.txtPicHeight.Text))))
                                End Using
                            End If

                            ' The indicia is repeated at its stored size without zoom, offset by
                            ' oneLabelX and oneLabelY.
                            If i = TEXTBOX_INDICIA AndAlso strLine = 0 AndAlso Not String.IsNullOrWhiteSpace(windowsPrintOptions.Indicia.PictureName) Then
                                gphOneLabel.DrawImage(CType(My.Resources.ResourceManager.GetObject(windowsPrintOptions.Indicia.PictureName), Image),
                                                                CSng(ToPixels(winPrint.measurementSystem, gphOneLabel.DpiX, picBoxOrPrinter,
                                                                         .topCornerZoom.X) + oneLabelX),
                                                                CSng(ToPixels(winPrint.measurementSystem, gphOneLabel.DpiY, picBoxOrPrinter,
                                                                         .topCornerZoom.Y) + oneLabelY),
                                                                CSng(ToPixels(winPrint.measurementSystem, gphOneLabel.DpiX, picBoxOrPrinter,
                                                                         GetAnyNumber(winPrint.txtIndiciaWidth.Text))),
                                                                CSng(ToPixels(winPrint.measurementSystem, gphOneLabel.DpiY, picBoxOrPrinter,
                                                                         GetAnyNumber(winPrint.txtIndiciaHeight.Text))))
                                fntStyle = If(indiciaFont.bold, FontStyle.Bold, FontStyle.Regular) _
                                    Or If(indiciaFont.italic, FontStyle.Italic, FontStyle.Regular)
                                indFont = New Font(New FontFamily(CStr(IIf(indiciaFont.name = "", "Arial", indiciaFont.name))),
                                                   Convert.ToSingle(IIf(indiciaFont.fontSize = 0, 10, indiciaFont.fontSize)), fntStyle)
                                textBoxColor = ColorTranslator.FromOle(indiciaFont.color)

                                ' The number is placed cpcPositionY pixels above the unscaled
                                ' bottom of the indicia, less its own height.
                                ypl = ToPixels(winPrint.measurementSystem, gphOneLabel.DpiY, picBoxOrPrinter,
                                                     .topCornerZoom.Y) +
                                          oneLabelY + ToPixels(winPrint.measurementSystem, gphOneLabel.DpiY, picBoxOrPrinter,
                                                     GetAnyNumber(winPrint.txtIndiciaHeight.Text)) -
                                          cpcPositionY -
                                          gphOneLabel.MeasureString(winPrint.txtCPCNumber.Text, indFont).Height
                                ' Here the number is centred on half the indicia width, with no
                                ' cpcPositionX shift.
                                xpl = ToPixels(winPrint.measurementSystem, gphOneLabel.DpiX, picBoxOrPrinter,
                                                     .topCornerZoom.X) +
                                          oneLabelX + ToPixels(winPrint.measurementSystem, gphOneLabel.DpiX, picBoxOrPrinter,
                                                     GetAnyNumber(winPrint.txtIndiciaWidth.Text) / 2) -
                                          gphOneLabel.MeasureString(winPrint.txtCPCNumber.Text, indFont).Width / 2
                                gphOneLabel.DrawString(winPrint.txtCPCNumber.Text, indFont,
                                                        Brushes.Black, xpl, ypl)
                                indFont.Dispose()
                                textBoxColor = ColorTranslator.FromOle(.font.color)
                            End If

                            ' Text in the single-label box starts at the unscaled corner, and ypl
                            ' advances by one spaced line per non-blank entry.
                            xpl = CInt(ToPixels(winPrint.measurementSystem, gph.DpiX, picBoxOrPrinter, .topCornerZoom.X) + oneLabelX)
                            If WindowsLabelBuff(strLine).Trim.Length > 0 Then

                                gphOneLabel.DrawString(WindowsLabelBuff(strLine).Replace(NewLine, ""), oneLabelFont,
                                                         Brushes.Black, xpl, ypl)
                                ypl += CInt(gphOneLabel.MeasureString("|", oneLabelFont).Height * GetPrintingVerticalSpacing)
                            End If

                            'qr code
                            If i = TEXTBOX_QRCODE And strLine = 0 And ImpFile.QRCampaignID > 0 _
                                And winPrint.chkIncludeQRCode.CheckState = CheckState.Checked Then

                                ' The single-label QR code uses the typed left and top offsets
                                ' directly as millimetres at zoom 1.
                                prtX = GetAnyNumber(winPrint.txtQRCLeft.Text)
                                prtY = GetAnyNumber(winPrint.txtQRCTop.Text)
                                DisplayQRCode(prtX, prtY, dt.Rows(currentSingleLabelIndex)("QR_Code").ToString, gphOneLabel, 1)
                            End If
                            'Barcodes on Windows Form 

                            If ImpFile.currentCountryMode = "US_DB" Then
                                ' The single-label IMB uses the unscaled box corner and a 16 pt
                                ' barcode font. It copies bold and italic from the box font.
                                If i = TEXTBOX_IMB And strLine = 0 And Not barcodeBlank Then
                                    xpl = ToPixels(winPrint.measurementSystem, gph.DpiX, picBoxOrPrinter,
                                                         .topCornerZoom.X) + oneLabelX
                                    ypl = ToPixels(winPrint.measurementSystem, gph.DpiY, picBoxOrPrinter,
                                                         .topCornerZoom.Y) + oneLabelY

                                    fntStyle = If(regFont.Bold, FontStyle.Bold, FontStyle.Regular) _
                                        Or If(regFont.Italic, FontStyle.Italic, FontStyle.Regular)
                                    indFont = New Font(New FontFamily("USPSIMBStandard"),
                                                       IMB_FONT_SIZE, fntStyle)

                                    If winPrint.chkIncludeBarcode.CheckState = CheckState.Checked Then
                                        gphOneLabel.DrawString(EncodeOneBarcode(dt.Rows(currentSingleLabelIndex)("Barcode").ToString),
                                                               indFont, Brushes.Black, xpl, ypl)
                                    End If
                                    indFont.Dispose()
                                End If
                            ElseIf ImpFile.currentCountryMode = "CA_DB" Then
                                ' The single-label data matrix is bound to picBoxOneLabel and
                                ' placed at box 8's fixed corner converted from inches to
                                ' millimetres, with an unscaled module size.
                                If i = TEXTBOX_BARCODE And strLine = 0 And Not barcodeBlank _
                                    And winPrint.chkIncludeMachineableBarcode.CheckState = CheckState.Checked Then
                                    printObject2 = New OBJPrinter
                                    paramObject2 = New OBJPrinterParam
                                    paramObject2.objType = 3
                                    If printObject2.Constructor(paramObject2) Then
                                        printObject2.SetRealObject(winPrint.picBoxOneLabel)
                                    End If
                                    draw2DDataMatrix(printObject2, "C40", dt.Rows(currentIndex)("Barcode").ToString, 0.51, InchesTOmillimeters(windowsPrintOptions.TextBox(TEXTBOX_BARCODE).topCorner.X), InchesTOmillimeters(windowsPrintOptions.TextBox(TEXTBOX_BARCODE).topCorner.Y), 26)
                                    paramObject2 = Nothing
                                    printObject2 = Nothing
                                End If
                            End If
                        End If
                    Next strLine
                    regFont.Dispose()
                    oneLabelFont.Dispose()
                End With
            Next i
        Catch ex As Exception
            ' Any failure while drawing is reported under the code IADD:2219 and the rest of the
            ' label is abandoned. The finally block still runs.
            GenericError(Err(), "IADD:2219")
        Finally
            ' Only the preview Graphics objects are disposed. A printer Graphics is left for its
            ' owner.
            If picBoxOrPrinter = PIC_BOX Then
                If gph IsNot Nothing Then
                    gph.Dispose()
                End If
                If gphOneLabel IsNot Nothing Then
                    gphOneLabel.Dispose()
                End If
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Reports the full bounds of the screen that holds the form, taskbar included, since Bounds is
    ''' read rather than WorkingArea.
    ''' </summary>
    Public Sub GetUsableScreenArea(ByRef selectedForm As Form, ByRef width As Integer, ByRef height As Integer)
        Dim currentScreen As System.Windows.Forms.Screen
        currentScreen = Screen.FromControl(selectedForm)
        width = CInt(currentScreen.Bounds.Width)
        height = CInt(currentScreen.Bounds.Height)
    End Sub

    ''' <summary>
    ''' Removes one character at a time from the end until the measured width plus startingPos times
    ''' zoom fits inside the label width. Length is in label units and converted by ToPixels. An
    ''' empty string stops the loop, so the result can be "". The text box number and label number
    ''' in the message are shown one-based.
    ''' </summary>
    Private Function TruncTextLength(ByVal measurementSystem As String, ByRef gph As Graphics, ByRef picBoxOrPrinter As String,
                                     ByRef font As Font, ByRef Length As Single, ByRef str_Renamed As String,
                                     ByRef startingPos As Double, ByRef zoom As Double,
                                     CurrentPosition As Integer, WhichTextBoxTab As Integer) As String

        Dim strbuff As String

        ' The untrimmed text is kept so that the warning can show both the original and the
        ' truncated text.
        strbuff = str_Renamed
        Dim lengthTrunc = False
        While gph.MeasureString(str_Renamed, font).Width + startingPos * zoom > ToPixels(measurementSystem, gph.DpiX, picBoxOrPrinter, Length) And Len(str_Renamed) > 0
            str_Renamed = Left(str_Renamed, Len(str_Renamed) - 1)
            lengthTrunc = True
        End While

        If lengthTrunc Then     'One Text Line was hard truncated
            truncWidthOccurred =
                        Lt("Label") & Le(" ") & CStr(CurrentPosition + 1) & Le(" ") & Lt("will be truncated") & Le(".") _
                & NewLine & Lt("On Tab") & Le(" ""TEXT") & CStr(WhichTextBoxTab + 1) & Le(""" ,""") & strbuff & Le(""" ") & Lt("will be truncated to") & Le(" """) & str_Renamed & Le("""")
        End If
        Return str_Renamed
    End Function

    ''' <summary>
    ''' If this line, stacked below the box's top and the height already used, would pass the
    ''' label's bottom, the warning is stored and str_Renamed is blanked through ByRef. The caller
    ''' then draws an empty string in its place.
    ''' </summary>
    Private Sub TruncTextHeight(ByVal measurementSystem As String, ByRef gph As Graphics, ByRef picBoxOrPrinter As String,
                                ByRef font As Font, ByRef height As Single, ByRef str_Renamed As String,
                                ByRef startingPos As Double, ByRef heightSoFar As Double,
                                ByRef zoom As Double, CurrentPosition As Integer)
        If gph.MeasureString(str_Renamed, font).Height + (startingPos + heightSoFar) * zoom > ToPixels(measurementSystem, gph.DpiY, picBoxOrPrinter, height) Then
            truncHeightOccurred =
                Lt("The height of the entered text is greater than the height of the label ") & CurrentPosition.ToString & "." &
                NewLine & Lt("The line ") &
                NewLine & vbTab & str_Renamed & NewLine &
                Lt("is vertically positioned off the label.")
            str_Renamed = ""
        End If
        ' heightSoFar grows by the measured height of whatever is left, so after a blanked line
        ' only the empty string's height is added.
        heightSoFar += gph.MeasureString(str_Renamed, font).Height
    End Sub

#Region "Classes"

    ''' <summary>
    ''' Defaults to Arial 8 pt, plain, with colour 0, which ColorTranslator.FromOle reads as black.
    ''' The size is an Integer, so fractional point sizes cannot be stored.
    ''' </summary>
    Public Class IADD_FONT
        Public fontSize As Integer = 8
        Public name As String = "Arial"
        Public bold As Boolean = False
        Public italic As Boolean = False
        Public strike As Boolean = False
        Public underline As Boolean = False
        Public color As Integer = 0
    End Class

    Public Class IADD_WINDOWS_PRINT_TEXT_BOX
        Public font As New IADD_FONT
        Public topCorner As New PointDbl
        ' position in inches of an offset from the top and left of the label
        Public topCornerZoom As New PointDbl
        Public labelTemplate As String = "" '"{First_Name} {Last_Name}" template of how a particular textbox
        'is used i.e. field with variable data in it like an ID or Name.
        'only used for extensive POSTNET processing.
    End Class

    ''' <summary>
    ''' Describes one sheet of labels: the paper, the orientation and the grid of LabelsAcross by
    ''' LabelsDown labels placed from the top and left offsets.
    ''' </summary>
    Public Class IADD_LABEL_FORM
        Public Property Name As String 'name of the sheet format
        Public Property PageSize As Integer
        Public Property Orientation As Integer
        Public Property LabelsPerSheet As Integer
        Public Property Height As Double 'height of one label from form or userform object
        Public Property Width As Double 'width of one label from form or userform object
        Public Property TopOffset As Double 'offset from the top of the page in inches 0.25
        Public Property LeftOffset As Double 'offset from the left of the page in inches 0.21875
        Public Property LabelsAcross As Integer 'number of labels across
        Public Property LabelsDown As Integer   'number of labels down
    End Class
    ''' <summary>
    ''' PictureName is a resource key. When it is blank, no indicia image or number is drawn.
    ''' </summary>
    Public Class IADD_WINDOWS_PRINT_INDICIA
        Public Property PictureName As String = ""
    End Class
    Public Class IADD_WINDOWS_PRINT
        Public Property Indicia As New IADD_WINDOWS_PRINT_INDICIA
        Public Property PrinterSettings As New PrinterSettings
        Public Property LabelForm As New IADD_LABEL_FORM
        Public Property TextBox As IADD_WINDOWS_PRINT_TEXT_BOX()
        ' this text box also holds TOP CORNER and TOP CORNER ZOOM.
        ' these variables hold the LOCATION in inches from the top left of the page to begin
        ' printing the ith text box.  These values are taken from the PRINT OFFSET preferences form.
        ' the zoom is applied during the printing process of the ith variables using TOP CORNER * zoom.
        ' Therefore, the ith TOP CORNER values are constant, while the ith TOP CORNER ZOOM values
        ' are changed when the printing process occurs.

        Public Sub New()
            ' The upper bound NUM_OF_TEXT_BOXES gives ten slots, 0 to 9. Each slot is filled so
            ' that TextBox(i) is never Nothing when DoPrintLabelGlobal reads it.
            _TextBox = New IADD_WINDOWS_PRINT_TEXT_BOX(NUM_OF_TEXT_BOXES) {}
            For a As Integer = 0 To NUM_OF_TEXT_BOXES
                _TextBox(a) = New IADD_WINDOWS_PRINT_TEXT_BOX
            Next
        End Sub
    End Class

#End Region

End Module
