' Lays out and prints mail container labels through an OBJPrinter, and supplies the helpers that
' label setup screens use to pick fields and defaults. RenderLabel draws corner marks, copies the
' row's destination, content and container code into the LabelInfo, and passes control to
' DoSectionFS for a fixed layout. DoSectionBasic instead builds a list of line descriptors from
' LabelExtraneousInformation and resolves each one through GetRSinfo, which sends free text to
' GetFieldInfo for <% %> placeholder expansion. Barcode strings come from DoBarcode,
' DoBarcodeC128C or GetPostNetBarcode and only make sense in the barcode font selected just before
' printing. The printer's current font is shared state that most helpers change, so code resets it
' with SETSTANDARD or SETNORMAL before measuring or printing more text. Routines that fail store a
' code in errorInfo and return -1, Nothing or an empty string.
Option Explicit On

Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports System.Management

Module modLabels
    ''' <summary>
    ''' Vertical offset added to RY in DoSectionBasic to give the y position of the first printed
    ''' line.
    ''' </summary>
    Private Const LABELTOPSPACE As Short = 180
    ''' <summary>
    ''' Placeholder delimiters: AddFieldName wraps a chosen field name in them, and GetFieldInfo
    ''' expands each &lt;%NAME%&gt; from the data row.
    ''' </summary>
    Private Const ENDDELIMITER As String = "%>"
    Private Const STARTDELIMITER As String = "<%"

    Declare Function GetDeviceCaps Lib "gdi32" (ByVal hdc As Integer, ByVal nIndex As Integer) As Integer


    ''' <summary>
    ''' Holds the optional extra text and spacing flags that DoSectionBasic turns into label lines
    ''' around the three required lines; text values may contain &lt;%NAME%&gt; placeholders.
    ''' </summary>
    Public Class LabelExtraneousInformation
        Property AboveLine1 As String
        Property BetweenLine2and3 As String
        Property BesideLine3 As String
        Property BelowLine3 As String
        Property AddSpaceBetweenLine1and2 As Boolean
        Property AddSpaceBetweenLine2and3 As Boolean

        Public Sub New()
            Reset()
        End Sub

        ''' <summary>
        ''' Clears every slot except BelowLine3, which gets a default placeholder template. In tray
        ''' mode it expands through GetFieldInfo to a line like "T#&lt;pallet&gt;-&lt;tray&gt;
        ''' &lt;pieces&gt; Pc"; otherwise the line also carries the bundle count.
        ''' </summary>
        Public Sub Reset()
            AboveLine1 = String.Empty
            BetweenLine2and3 = String.Empty
            BesideLine3 = String.Empty
            AddSpaceBetweenLine1and2 = False
            AddSpaceBetweenLine2and3 = False

            If ISTRAY Then
                BelowLine3 = "T#<%Pallet_ID%>-<%TRAY_NUM%> <%PRESORT_PIECES%> Pc"
            Else
                BelowLine3 = "S#<%Pallet_ID%>-<%TRAY_NUM%> <%PRESORT_PIECES%> Pc <%Bundles_Per_Tray%> Pk"
            End If
        End Sub
    End Class

    Public ImpFile As New Compaibility

    ''' <summary>
    ''' Draws a small plus mark at each corner of the label rectangle; each mark is two strokes of
    ''' length 2 * Armlength centred on the corner.
    ''' </summary>
    Public Sub DrawCornerCrosses(ByRef obj As OBJPrinter, leftX As Double, topY As Double, rightX As Double, bottomY As Double)
        Dim Armlength As Double = 0.06944
        Dim Padding As Double = 0.010416666666666666

        ' Only the right and bottom edges move inward by Padding, so the crosses sit just inside
        ' the far edges of the label.
        rightX -= Padding
        bottomY -= Padding

        obj.PenWidth(leftX - Armlength, topY, leftX + Armlength, topY, 1, 0)        ''Left
        obj.PenWidth(leftX, topY - Armlength, leftX, topY + Armlength, 1, 0)

        obj.PenWidth(rightX - Armlength, topY, rightX + Armlength, topY, 1, 0)      ''Right
        obj.PenWidth(rightX, topY - Armlength, rightX, topY + Armlength, 1, 0)

        obj.PenWidth(leftX - Armlength, bottomY, leftX + Armlength, bottomY, 1, 0)        ''Bottom Left
        obj.PenWidth(leftX, bottomY - Armlength, leftX, bottomY + Armlength, 1, 0)

        obj.PenWidth(rightX - Armlength, bottomY, rightX + Armlength, bottomY, 1, 0)        ''Bottom Right
        obj.PenWidth(rightX, bottomY - Armlength, rightX, bottomY + Armlength, 1, 0)
    End Sub
    ''' <summary>
    ''' Draws the crosses, stores the row's destination, content and container type on info (ByRef,
    ''' so the caller keeps them), applies the standard font and prints the fixed layout. Returns 0
    ''' on success and -1 on failure, with the error code in errorInfo.
    ''' </summary>
    Public Function RenderLabel(ByRef obj As OBJPrinter, ByRef info As LabelInfo, ByRef row As DataRow, ByRef RX As Double, ByRef RY As Double, extraInformation As LabelExtraneousInformation) As Short
        Try
            DrawCornerCrosses(obj, RX, RY, RX + info.Labelwidth, RY + info.Labelheight)
            info.DestinationLine = FVS(row, "TRAY_LINE1")
            info.ContentLine = FVS(row, "CIN_Verbiage")
            info.ContainerTypeCode = FVS(row, "CONTAINER_TYPE")
            SETSTANDARD(obj, info)
            ' The Short result is used as a Boolean, so any nonzero value from DoSectionFS counts
            ' as failure.
            If DoSectionFS(obj, row, info, RX, RY) Then
                Return -1
            End If
            Return (0)
        Catch ex As Exception
            ' Error number 482 does not count as failure: printing is switched off on info and the
            ' label reports 0.
            If Err.Number = 482 Then
                info.PrintDoPrint = False
                Return (0)
            End If
            errorInfo = SETERRORCODE(Err.Number)
            Return (-1)
        End Try
    End Function
    ''' <summary>
    ''' Prints the fixed layout. A 6pt summary line, the destination and content lines and the
    ''' origin line run down the left side. The right-hand column, 0.875 wide, holds the package
    ''' destination and an AUTO flag. A barcode with its readable text goes below. Positions are
    ''' offsets from the box corners, which sit 0.0625 inside the label.
    ''' </summary>
    Private Function DoSectionFS(ByRef obj As OBJPrinter, ByRef row As DataRow, ByRef info As LabelInfo,
                               ByRef RX As Double, ByRef RY As Double) As Short
        Dim BOXX As Double, BOXY As Double, RBOXX As Double, BBOXY As Double, MBOXX As Double, curry As Double
        Dim OUTPUT As String
        Dim FONTSIZE As String

        ' Inner box edges: left, right, top and bottom, each inset 0.0625 from the label rectangle
        ' passed in as RX/RY plus width and height.
        BOXX = RX + 0.0625
        RBOXX = RX + info.Labelwidth - 0.0625
        BOXY = RY + 0.0625
        BBOXY = RY - 0.0625 + info.Labelheight
        ' Barcode left margin of ten X-dimensions; the Code 128 branch below doubles it.
        MBOXX = RX + XDIM * 10
        curry = XDIM * 10
        FONTSIZE = "Arial"
        obj.Setfont(FONTSIZE, 6, False, False)
        ''first line
        OUTPUT = FVS(row, "Pallet_ID") & "-" & FVS(row, "TRAY_NUM") & Space(1) & FVS(row, "PRESORT_PIECES") & Le(" Pcs ") & FVS(row, "BUNDLES_PER_TRAY") & Space(1) & Lt("Bdls") & Space(1) & Lt("Type") & Space(1) & FVS(row, "CONTAINER_TYPE")
        ' Cuts the summary by printed width (2.1875) in the current 6pt font, not by character
        ' count.
        OUTPUT = TruncI(OUTPUT, 2.1875, obj)
        obj.PrintText(OUTPUT, BOXX, BOXY)
        obj.Setfont(FONTSIZE, 8, False, False)

        ''second line
        OUTPUT = FVS(row, "TRAY_LINE1")
        ' Destination and content lines are limited to 30 characters at 8pt, at fixed offsets of
        ' 0.0833 and 0.195 below the box top.
        OUTPUT = TruncC(OUTPUT, 30)
        obj.PrintText(OUTPUT, BOXX, BOXY + 0.0833)

        ''third line
        obj.Setfont(FONTSIZE, 8, False, False)
        OUTPUT = FVS(row, "CIN_Verbiage")
        OUTPUT = TruncC(OUTPUT, 30)
        obj.PrintText(OUTPUT, BOXX, BOXY + 0.195)

        ''fourth line
        obj.Setfont(FONTSIZE, 6, False, False)
        OUTPUT = soptions.OrigCity & Space(1) & soptions.OrigState
        OUTPUT = TruncC(OUTPUT, 30)
        obj.PrintText(OUTPUT, BOXX, BOXY + 0.306)

        obj.Setfont(FONTSIZE, 6, False, False)
        OUTPUT = soptions.PermitHolder.USMailerID.MailerID
        OUTPUT = TruncC(OUTPUT, 9)
        ' Right-aligns the mailer ID, cut to 9 characters, so that it ends where the right-hand
        ' 0.875 column begins.
        obj.PrintText(OUTPUT, RBOXX - 0.875 - obj.TEXTWIDTH(OUTPUT), BOXY + 0.306)

        obj.Setfont(FONTSIZE, 18, False, False)
        OUTPUT = FVS(row, "PKG_DEST")
        OUTPUT = TruncC(OUTPUT, 5)
        ' Centres the 18pt destination, at most 5 characters, between the start of the right-hand
        ' column and the right box edge.
        obj.PrintText(OUTPUT, GetCentreStart(OUTPUT, RBOXX - 0.875, RBOXX, obj), BOXY)

        obj.Setfont(FONTSIZE, 12, False, False)
        ' Only rows whose Automation_or_Presort value matches Le("AUTOMATION") get the AUTO flag;
        ' other rows print an empty string at the same spot.
        If (FVS(row, "Automation_or_Presort") = Le("AUTOMATION")) Then
            OUTPUT = "AUTO"
            OUTPUT = TruncC(OUTPUT, 4)
        Else
            OUTPUT = String.Empty
            OUTPUT = TruncC(OUTPUT, 4)
        End If

        obj.PrintText(OUTPUT, GetCentreStart(OUTPUT, RBOXX - 0.875, RBOXX, obj), BOXY + 0.2502)


        ''BARCODE.
        Dim DOC128 As String
        ' Reads the US_Tray_Labels_Barcode_Code_128 registry option; a value of YES or a blank
        ' value both select Code 128 below.
        DOC128 = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", "US_Tray_Labels_Barcode_Code_128", "", True)
        If Not String.IsNullOrWhiteSpace(FVS(row, "Barcode")) Then
            ' Rows with a blank Barcode column get neither barcode nor readable text. Otherwise
            ' the font must be chosen before encoding, because each encoder's output only makes
            ' sense in its matching barcode font.
            If DOC128 = "YES" OrElse String.IsNullOrWhiteSpace(DOC128) Then
                obj.Setfont("iAddCode128USPS", CType(BARCODEHEIGHTC128, Short), False, False)
                OUTPUT = DoBarcodeC128C(FVS(row, "Barcode"))
                ' Code 128 starts at twice the normal quiet-zone margin from the label's left
                ' edge.
                MBOXX = RX + ((XDIM * 10) * 2)
                obj.PrintText(OUTPUT, MBOXX, BOXY + 0.4169 + XDIM * 10)
            Else
                obj.Setfont("iAddCodeIT25", CType(BARCODEHEIGHT, Short), False, False)
                OUTPUT = DoBarcode(FVS(row, "Barcode"))
                obj.PrintText(OUTPUT, MBOXX, BOXY + 0.4169 + XDIM * 10)
            End If
            obj.Setfont(FONTSIZE, 6, False, False)
            OUTPUT = FVS(row, "Barcode")
            OUTPUT = TruncC(OUTPUT, 24)
            ' Readable barcode digits, cut to 24 characters and centred across the full box width,
            ' 0.3 above the bottom edge.
            obj.PrintText(OUTPUT, GetCentreStart(OUTPUT, BOXX, RBOXX, obj), BBOXY - 0.3)

        End If
        obj.Setfont(FONTSIZE, 12, False, False)
        OUTPUT = String.Empty

        ' Prints an empty 12pt string near the bottom edge, so the printer's current position and
        ' font end there.
        OUTPUT = TruncI(OUTPUT, info.Labelwidth, obj)
        obj.PrintText(OUTPUT, BOXX, BBOXY - 0.1667)
        Return (0)
    End Function
    ''' <summary>
    ''' Fills a PackageLabel with defaults for the current job, creating one when inlabel is
    ''' Nothing. The printer must be the target printer name held in ZebraName; the name is compared
    ''' case-insensitively. If that printer cannot be found, the result is Nothing.
    ''' </summary>
    Public Function LoadDefaults(inlabel As PackageLabel, ByRef printer As PrinterProperties, labelheight As Double, labelwidth As Double, recordCount As Integer, ByRef info As LabelInfo) As PackageLabel
        If inlabel Is Nothing Then
            inlabel = New PackageLabel
        End If

        ' Searches the installed printers through WMI Win32_Printer and takes the first exact name
        ' match (ignoring case), copying its real name and port into the ByRef printer.
        If Not (printer.PrinterName.ToUpper = ZebraName.ToUpper) Then
            Using wmiClass As New ManagementClass("Win32_Printer"), instances As ManagementObjectCollection = wmiClass.GetInstances()
                For Each prt As ManagementObject In instances
                    If (prt("name").ToString.ToUpper = ZebraName.ToUpper) Then
                        printer.PrinterName = prt("name").ToString
                        printer.Port = prt("PortName").ToString
                        Exit For
                    End If
                Next
            End Using
        End If
        ' Checked again so that the result is Nothing both when no installed printer matched and
        ' when the name already differed.
        If Not (printer.PrinterName.ToUpper = ZebraName.ToUpper) Then
            Return Nothing
        End If

        ' A zero start or end means "not set": for example, start 0, end 0 and 250 records gives
        ' labels 1 to 250, while start 5, end 0 gives 5 to 250.
        inlabel.PrintStart = If(info.PrintLabelStart <> 0, info.PrintLabelStart, 1)
        inlabel.PrintEnd = If(info.PrintLabelEnd <> 0, info.PrintLabelEnd, recordCount)
        inlabel.LabelHeight = labelheight
        inlabel.LabelWidth = labelwidth
        inlabel.PrintReverse = Le("N")
        inlabel.DeliveryAddress = Le("<<NAME1>>|<<ADD>>|<<ADD2>>|<<CITY>> <<STATE>> <<ZIP>>")
        inlabel.ReturnAddress = SetDefaultReturnAddress()
        inlabel.EndorsementHeight = 0
        Return inlabel
    End Function

    ''' <summary>
    ''' Builds a pipe-separated return address from soptions.PreparedFor; each pipe marks a line
    ''' break for the label.
    ''' </summary>
    Public Function SetDefaultReturnAddress() As String
        Dim rtnAddress As String = String.Empty

        With soptions.PreparedFor
            If Not String.IsNullOrWhiteSpace(.ContactName) Then
                rtnAddress &= .ContactName & "|"
            End If

            If Not String.IsNullOrWhiteSpace(.CustomerName) Then
                rtnAddress &= .CustomerName & "|"
            End If

            ' The street and city/state/zip lines are added only when all four parts are
            ' non-blank. For example, a contact name with no customer and a full address gives
            ' "contact|street|city state zip", while a contact name alone gives "contact|" with
            ' its trailing pipe.
            If Not String.IsNullOrWhiteSpace(.Address) AndAlso Not String.IsNullOrWhiteSpace(.City) AndAlso Not String.IsNullOrWhiteSpace(.ProvState) AndAlso Not String.IsNullOrWhiteSpace(.PCZip) Then
                rtnAddress &= soptions.PreparedFor.Address & "|"
                rtnAddress &= soptions.PreparedFor.City & Space(1) & soptions.PreparedFor.ProvState & Space(1) & soptions.PreparedFor.PCZip
            End If
        End With

        Return rtnAddress
    End Function

    Private Function DoSectionBasic(ByRef obj As OBJPrinter, ByVal curry As Double, ByVal currx As Double, ByRef row As DataRow, ByVal info As LabelInfo, ByVal RX As Double, ByVal RY As Double, barcode As Boolean, extraInformation As LabelExtraneousInformation, recordCount As Integer) As Short
        Dim FIELDNAMES As New List(Of String)
        Dim spaceWidth As Short
        Dim LINE1 As Boolean = False
        Dim cityState As String = String.Empty
        Dim zipCode As String = String.Empty
        Dim reqLine3index As Integer
        Dim x As Integer

        Try
            info.FontSize = 12

            With extraInformation
                ' A non-blank AboveLine1 or tray mode adds the container type line, which prints
                ' the expanded container code rather than the AboveLine1 text itself.
                If Not String.IsNullOrWhiteSpace(.AboveLine1) OrElse ISTRAY Then
                    FIELDNAMES.Add("CONTAINER TYPE LINE")
                End If
                FIELDNAMES.Add("REQUIRED LINE 1")

                If .AddSpaceBetweenLine1and2 Then
                    FIELDNAMES.Add(String.Empty)
                End If
                FIELDNAMES.Add("REQUIRED LINE 2")

                ' The between-line slot is used when it has text, or when a spacer is asked for
                ' without a barcode. If the spacer flag is set, a blank entry wins over the text,
                ' and text is checked for zip-like numbers with a warning shown to the user.
                If (Not String.IsNullOrWhiteSpace(.BetweenLine2and3)) OrElse (.AddSpaceBetweenLine2and3 = True And Not barcode) Then
                    If .AddSpaceBetweenLine2and3 Then
                        FIELDNAMES.Add(String.Empty)

                    Else
                        FIELDNAMES.Add(.BetweenLine2and3)

                        If DoNumericCheck(.BetweenLine2and3) Then
                            MsgBox(Lt("USPS does not allow numbers to be placed between line 2 and 3 that resemble a zip code."), MsgBoxStyle.Information, Le("iAddress"))
                        End If
                    End If
                End If

                reqLine3index = FIELDNAMES.Count

                ' Beside-line-3 text is joined to the marker with ";" so that GetRSinfo can split
                ' it off; with a barcode it is dropped.
                If Not String.IsNullOrWhiteSpace(.BesideLine3) And Not barcode Then
                    FIELDNAMES.Add("REQUIRED LINE 3" & ";" & .BesideLine3)
                Else
                    FIELDNAMES.Add("REQUIRED LINE 3")
                End If

                If Not String.IsNullOrWhiteSpace(.BelowLine3) Then
                    FIELDNAMES.Add(.BelowLine3)
                End If
            End With

            ' Positions restart from the label top here; the curry value passed in is not used.
            curry = RY + LABELTOPSPACE

            For x = 0 To FIELDNAMES.Count - 1
                If FIELDNAMES(x) = "REQUIRED LINE 1" Then
                    LINE1 = True
                Else
                    LINE1 = False
                End If
                ' Each line starts from the standard font, and the width of two spaces is measured
                ' in it to use as the left indent.
                SETSTANDARD(obj, info)
                spaceWidth = CType(obj.TEXTWIDTH(Space(2)), Short)
                ' Only the first entry in the list prints at 6pt.
                If x = 0 Then
                    obj.Setfont("", 6, False, False)
                End If

                ' Replaces the descriptor with its printable text, trimmed, so that the width
                ' checks below measure the real output.
                FIELDNAMES(x) = GetRSinfo(FIELDNAMES(x), row, info, True, obj, barcode, recordCount)

                currx = RX + spaceWidth

                If barcode Then

                    If (x = reqLine3index) Then
                        If ISTRAY = True Or SACKSIZE = 2 Then
                            currx = currx + 2730
                            curry = curry + 1289
                            If PrintBarcodeBasic(obj, row, info, RX + 0.25, RY, info.Labelheight) Then
                                Return -1
                            End If

                            SETNORMAL(obj, info)
                            obj.Setfont(String.Empty, 6, False, False)
                            curry += obj.TEXTHEIGHT("X")
                            ' Centres the text in the space between the shifted x and the label's
                            ' right edge.
                            currx += (((info.Labelwidth - currx) + RX - obj.TEXTWIDTH(FIELDNAMES(x))) / 2)
                        Else
                            If PrintBarcodeBasic(obj, row, info, RX + 0.25, RY, info.Labelheight) Then
                                Return -1
                            End If

                            SETNORMAL(obj, info)
                            obj.Setfont(String.Empty, 6, False, False)

                            If Not (FIELDNAMES.Count - 1 > x) Then
                                curry = RY + info.Labelheight - (obj.TEXTWIDTH("X") * 2)
                            End If
                        End If
                    End If

                    If (x > reqLine3index) Then
                        curry = RY + info.Labelheight - (obj.TEXTWIDTH("X") * 2)

                    End If

                    If (SACKSIZE = 1) Then
                        currx = currx + SACKSPACE
                    End If
                End If

                obj.SetCurrentX(currx)
                obj.SetCurrentY(curry)

                ' Placeholder error texts from GetFieldInfo print in bold.
                If FIELDNAMES(x) = "INVALID ENTRY ON THIS LINE" OrElse InStr(FIELDNAMES(x), "FIELD DOESN'T EXIST") <> 0 Then
                    obj.Setfont(String.Empty, 0, True, False)
                End If

                If (currx + obj.TEXTWIDTH(FIELDNAMES(x)) > RX + info.Labelwidth) And Not LINE1 Then
                    If InStr(FIELDNAMES(x), "<%%>") = 0 Then
                        FIELDNAMES(x) = Trunc(FIELDNAMES(x), CInt(Math.Round(info.Labelwidth, 0) - (currx - RX)), obj)
                    End If

                End If

                If LINE1 Then
                    SplitLine1(FIELDNAMES(x), cityState, zipCode)

                    cityState = ShortenCityState(cityState, zipCode, currx, RX + info.Labelwidth, obj)

                    obj.Setfont(String.Empty, CShort(TRAYLINE1SIZE), False, False)
                    obj.PrintText(cityState, -1, -1)
                    obj.Setfont(String.Empty, CShort(ZIPCODESIZE), True, False)

                    ' The zip's x is taken from the label's right edge minus the zip's width in
                    ' the bold zip font, which is still current from the line above.
                    currx = RX + info.Labelwidth - obj.TEXTWIDTH(zipCode)
                    obj.SetCurrentX(currx)
                    obj.SetCurrentY(curry)
                    obj.PrintText(zipCode, -1, -1)
                    SETSTANDARD(obj, info)
                Else
                    obj.PrintText(FIELDNAMES(x), -1, -1)
                End If

                ' Advances by the height of "X" in whatever font the line ended with, so line
                ' spacing follows the last font set.
                curry += obj.TEXTHEIGHT("X")
            Next

            Return 0
        Catch ex As Exception
            errorInfo = SETERRORCODE(Err.Number)
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Fits city/state plus zip between startx and maxx. The last three characters of city/state
    ''' (for example " IL" in "SPRINGFIELD IL") are kept, and the city part loses one character from
    ''' its end per pass until the combined measured width fits. The bold zip font is left current.
    ''' </summary>
    Public Function ShortenCityState(ByRef cityState As String, ByRef zipCode As String, ByRef startx As Double, ByRef maxx As Double, obj As OBJPrinter) As String
        obj.Setfont(String.Empty, CShort(TRAYLINE1SIZE), False, False)
        Dim width As Double = obj.TEXTWIDTH(cityState)

        obj.Setfont(String.Empty, CShort(ZIPCODESIZE), True, False)
        width += obj.TEXTWIDTH(zipCode)

        ' cs2 is the last three characters; cs1 is everything before them.
        Dim cs1 As String = Mid(cityState, 1, Len(cityState) - 3)
        Dim cs2 As String = Mid(cityState, Len(cityState) - 2)

        ' Each pass measures the pieces in their own fonts, because city/state and zip print at
        ' different sizes and weights.
        While startx + width > maxx
            cs1 = Mid(cs1, 1, Len(cs1) - 1)
            obj.Setfont(String.Empty, CShort(TRAYLINE1SIZE), False, False)
            width = obj.TEXTWIDTH(cs1 & cs2)

            obj.Setfont(String.Empty, CShort(ZIPCODESIZE), True, False)
            width += obj.TEXTWIDTH(zipCode)
        End While

        Return cs1 & cs2
    End Function

    ''' <summary>
    ''' Returns "city, state" from the first Job_Sort_Details row, or an empty string when there are
    ''' no rows or the query fails.
    ''' </summary>
    Public Function GetInfoLine(ByRef db As DBOLE) As String
        Try
            Using cmd As New OleDbCommand("SELECT OriginCity, OriginState FROM Job_Sort_Details", db.connection)
                Using rs As OleDbDataReader = cmd.ExecuteReader
                    If rs.Read Then
                        Return FVS(rs, "OriginCity") & Le(", ") & FVS(rs, "OriginState")
                    End If
                End Using
            End Using
        Catch ex As Exception
            ' An error code already in errorInfo is kept, so the first failure is the one
            ' reported.
            If String.IsNullOrWhiteSpace(errorInfo) Then
                errorInfo = SETERRORCODE(Err.Number)
            End If
        End Try

        Return String.Empty
    End Function

    Private Function GetRSinfo(lineText As String, ByRef row As DataRow, ByRef Info As LabelInfo, doTrim As Boolean, ByRef obj As OBJPrinter, ByVal barcode As Boolean, recordCount As Integer) As String
        Dim OUTPUT As String

        Dim REQLINE3 As Integer

        REQLINE3 = InStr(lineText, "REQUIRED LINE 3")

        If String.IsNullOrWhiteSpace(lineText) Then
            Return String.Empty
        End If

        If lineText = "CONTAINER TYPE LINE" Then
            OUTPUT = ExpandContainerTypeCode(Info.ContainerTypeCode)
        ElseIf lineText = "REQUIRED LINE 1" Then
            OUTPUT = JustifyLine1(Info.DestinationLine, Info, obj, barcode)
        ElseIf lineText = "REQUIRED LINE 2" Then
            OUTPUT = Info.ContentLine
        ElseIf (REQLINE3 <> 0) Then
            OUTPUT = GetRSinfo(Mid(lineText, REQLINE3 + 16), row, Info, False, obj, barcode, recordCount)

            If DoNumericCheck(OUTPUT) Then
                MsgBox(Lt("USPS does not permit any numerical values beside Required Line 3 that resemble a zip code."), MsgBoxStyle.Information, "iAddress")
            End If
            ' The beside-text is appended directly after InformationLine with no separator of its
            ' own.
            OUTPUT = Info.InformationLine + OUTPUT
        Else
            OUTPUT = GetFieldInfo(lineText, row, recordCount)
        End If

        If doTrim Then
            Return OUTPUT.Trim
        Else
            Return OUTPUT
        End If
    End Function

    ''' <summary>
    ''' Expands a template made of literal text and &lt;%NAME%&gt; placeholders from the row. For
    ''' example, "T#&lt;%Pallet_ID%&gt;-&lt;%TRAY_NUM%&gt; Pc" splits at each %&gt; into
    ''' "T#&lt;%Pallet_ID" and "-&lt;%TRAY_NUM" and gives "T#" + pallet + "-" + tray, and the
    ''' trailing " Pc" without %&gt; is kept as-is.
    ''' </summary>
    Private Function GetFieldInfo(lineText As String, ByRef row As DataRow, recordCount As Integer) As String
        Dim totalLine As List(Of String) = New List(Of String)
        Dim FIELD As String
        Dim OUTPUT As String
        Dim SEPARATOR As Integer

        While Not String.IsNullOrWhiteSpace(lineText)
            SEPARATOR = InStr(lineText, ENDDELIMITER)

            ' Text with no end delimiter is kept literally and ends the scan.
            If SEPARATOR = 0 Then
                ''misconstructed field name.
                totalLine.Add(lineText)
                lineText = String.Empty
            Else
                FIELD = Mid(lineText, 1, SEPARATOR - 1)
                lineText = Mid(lineText, SEPARATOR + 2)
                SEPARATOR = InStr(FIELD, STARTDELIMITER)
                ' A %> with no <% before it replaces the whole line with an error text; the other
                ' pieces are discarded.
                If SEPARATOR = 0 Then
                    ''field is a constant...close enough, kind of.
                    totalLine.Clear()
                    totalLine.Add("INVALID ENTRY ON THIS LINE")
                    lineText = String.Empty
                ElseIf SEPARATOR = 1 Then
                    ''field is a name.
                    OUTPUT = FVS(row, Mid(FIELD, SEPARATOR + 2))

                    ' A value equal to <%%> is treated as a missing column. Only RECORDCOUNT, JOB
                    ' NAME and TRAY COUNT have fallbacks, and any other name prints "FIELD DOESN'T
                    ' EXIST".
                    If OUTPUT = "<%%>" Then
                        Select Case Mid(FIELD, SEPARATOR + 2)
                            Case "RECORDCOUNT"
                                totalLine.Add(recordCount.ToString)
                            Case "JOB NAME"
                                totalLine.Add(JOBNAME)
                            Case "TRAY COUNT"
                                totalLine.Add(FVS(row, "PRESORT_PIECES"))
                            Case Else
                                totalLine.Add("FIELD DOESN'T EXIST")
                        End Select
                    Else
                        totalLine.Add(OUTPUT)
                    End If
                Else
                    ''field has some text before the field name.
                    totalLine.Add(Mid(FIELD, 1, SEPARATOR - 1))
                    ' When literal text comes before the placeholder, only RECORDCOUNT has a
                    ' fallback for a missing column.
                    OUTPUT = FVS(row, Mid(FIELD, SEPARATOR + 2))

                    If OUTPUT = "<%%>" Then
                        Select Case Mid(FIELD, SEPARATOR + 2)
                            Case "RECORDCOUNT"
                                totalLine.Add(recordCount.ToString)
                            Case Else
                                totalLine.Add("FIELD DOESN'T EXIST")
                        End Select
                    Else
                        totalLine.Add(OUTPUT)
                    End If
                End If
            End If
        End While

        ' Joins the pieces in order with no separators; an empty or blank template gives an empty
        ' string.
        FIELD = String.Empty
        For SEPARATOR = 0 To totalLine.Count - 1
            FIELD &= totalLine(SEPARATOR)
        Next

        Return FIELD
    End Function

    ''' <summary>
    ''' Restores the label's own font, size and style from Info; called after special fonts so that
    ''' later measurements use the normal text font.
    ''' </summary>
    Public Sub SETSTANDARD(ByRef obj As OBJPrinter, ByRef Info As LabelInfo)
        obj.Setfont(Info.FontName, Info.FontSize, Info.FontBold, Info.FontItalic)
    End Sub

    ''' <summary>
    ''' Stores NAME, wrapped in placeholder delimiters, in the extra-information slot chosen by the
    ''' button's name. Any other button name changes nothing, and each call replaces the slot's
    ''' earlier text.
    ''' </summary>
    Public Sub AddFieldName(ByRef NAME As String, ByRef btn As Button, ByRef extraInformation As LabelExtraneousInformation)

        With extraInformation
            Select Case btn.Name
                Case "cmdAddField0" ''top
                    .AboveLine1 = STARTDELIMITER & NAME & ENDDELIMITER
                Case "cmdAddField1" ''between 2 and 3
                    .BetweenLine2and3 = STARTDELIMITER & NAME & ENDDELIMITER
                Case "cmdAddField2" ''beside 3
                    .BesideLine3 = STARTDELIMITER & NAME & ENDDELIMITER
                Case "cmdAddField3" ''below 3
                    .BelowLine3 = STARTDELIMITER & NAME & ENDDELIMITER
            End Select
        End With
    End Sub

    ''' <summary>
    ''' Builds the field-choice list: a cancel entry, the special names GetFieldInfo resolves
    ''' without a column (TRAY COUNT only in tray mode), then column names returned by fieldSQL.
    ''' Returns Nothing on error.
    ''' </summary>
    Public Function LoadAddFieldList(dbPath As String, fieldSQL As String) As List(Of String)
        Dim fieldList As New List(Of String)
        Try
            fieldList.Add("--Cancel--")
            fieldList.Add("RECORDCOUNT")
            fieldList.Add("JOB NAME")
            If ISTRAY = True Then
                fieldList.Add("TRAY COUNT")
            End If

            Using db As New DBOLE(dbPath, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READ, False, "")
                Using cmd As New OleDbCommand(fieldSQL, db.connection)
                    Using rs As OleDbDataReader = cmd.ExecuteReader
                        ' Column names are read only when the query returns at least one row; an
                        ' empty result leaves just the fixed entries.
                        If rs.Read Then
                            For x As Integer = 0 To rs.FieldCount - 1
                                ' Internal columns in these two lists are left out, compared
                                ' case-insensitively; every other column name is added as
                                ' returned.
                                Select Case rs.GetName(x).ToUpper
                                    Case "DF", "CITYC", "DCF", "FCP", "ADD_LOCALE", "SORTEDID", "ADDTYPE",
                                         "BUNTYPE", "IADDRESSID", "DUPES", "ISDUPE", "LANG", "MERGEFILE", "RDF",
                                         "ISCOMMON", "PUBLEVEL"
                                        'Do Nothing with these fields
                                    Case "VALID", "USER_LANG", "PALLET", "CORRECT"
                                        'Do Nothing with these fields
                                    Case Else
                                        fieldList.Add(rs.GetName(x))
                                End Select
                            Next
                        End If
                    End Using
                End Using
            End Using

            Return fieldList
        Catch ex As Exception
            errorInfo = SETERRORCODE(Err.Number)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Shows the field-list popup sized to its items and returns the chosen name, "--Cancel--" when
    ''' nothing was chosen, or an empty string on error. With DoSetup False the popup keeps its own
    ''' size and position.
    ''' </summary>
    Public Function AddField(ByRef f As Form, Optional ByRef DoSetup As Boolean = True) As String
        Dim width As Integer
        Dim height As Integer
        Dim fontSize As SizeF
        Dim l As Integer
        Dim newColCount As Integer
        Dim columns As Integer = 4
        Try
            Using popup = New FormFieldList
                If DoSetup Then
                    columns = 4
                    ' Column width in characters: the longest item, but never less than 11.
                    width = 11
                    For l = 0 To popup.lstFields.Items.Count - 1
                        If width < popup.lstFields.Items(l).ToString.Length Then
                            width = popup.lstFields.Items(l).ToString.Length
                        End If
                    Next
                    ' Rows shown: item count plus 5, capped at 40.
                    If popup.lstFields.Items.Count + columns < 40 Then
                        height = popup.lstFields.Items.Count + columns + 1
                    Else
                        height = 40
                    End If
                    ' Number of list columns. For example, 50 items gives CInt(55 / 40 + 1) =
                    ' CInt(2.375) = 2, and 20 items gives CInt(1.625) = 2, because CInt rounds.
                    newColCount = CInt(((popup.lstFields.Items.Count + columns + 1) / 40) + 1)
                    Using g As System.Drawing.Graphics = popup.lstFields.CreateGraphics
                        fontSize = g.MeasureString("X", popup.lstFields.Font)
                    End Using
                    popup.Height = CInt((fontSize.Height * height) + (popup.Padding.Top + popup.Padding.Bottom) * height)
                    popup.lstFields.ColumnWidth = CInt(fontSize.Width * width)
                    popup.Width = (popup.lstFields.ColumnWidth + popup.lstFields.Padding.Left + popup.lstFields.Padding.Right) * newColCount
                    ' Places the popup to the left of the owner form, but never left of x = 500,
                    ' and moves it up if its bottom would pass the height of the screen's working
                    ' area.
                    popup.Left = f.Left - popup.Width
                    If popup.Left < 500 Then
                        popup.Left = 500
                    End If
                    popup.Top = f.Top
                    If popup.Top + popup.Height > Screen.GetWorkingArea(New Drawing.Point(popup.Left, popup.Top)).Height Then
                        popup.Top = Screen.GetWorkingArea(New Drawing.Point(popup.Left, popup.Top)).Height - popup.Height
                    End If
                End If
                popup.ShowDialog(f)
                ' A blank selection, such as closing the dialog, is reported as the cancel entry.
                If String.IsNullOrWhiteSpace(popup.selectedItem) Then
                    Return "--Cancel--"
                Else
                    Return popup.selectedItem
                End If
            End Using
        Catch ex As Exception
            errorInfo = SETERRORCODE(Err.Number)
            Return String.Empty
        End Try
    End Function

    ''' <summary>
    ''' Splits a destination line into city/state and zip. If the last 5 characters are numeric they
    ''' form the zip, otherwise the last 3 do. For example, "DENVER CO 80202" gives "DENVER CO" and
    ''' "80202", and "DENVER CO 802" gives "DENVER CO" and "802".
    ''' </summary>
    Private Sub SplitLine1(ByVal Line1 As String, ByRef cityState As String, ByRef zipCode As String)
        If IsNumeric(Mid(Line1, Len(Line1) - 4)) Then
            cityState = Trim(Mid(Line1, 1, Len(Line1) - 5))
            zipCode = Trim(Mid(Line1, Len(Line1) - 4))
        Else
            cityState = Trim(Mid(Line1, 1, Len(Line1) - 3))
            zipCode = Trim(Mid(Line1, Len(Line1) - 2))
        End If
    End Sub

    ''' <summary>
    ''' Pads a destination line with spaces between city and code so that the code sits near the
    ''' right edge. The code is the last 6 (numeric) or last 4 characters, trimmed. The non-bold
    ''' ZIPCODESIZE font is left current.
    ''' </summary>
    Private Function JustifyLine1(ByRef lineText As String, ByRef info As LabelInfo, ByRef obj As OBJPrinter, ByRef barcode As Boolean) As String
        Dim ace As String
        Dim city As String
        Dim spaces As String
        Dim sackOffset As Double
        Dim testspace As Double

        ' The sack offset narrows the usable width only for non-tray, sack-size-1 labels that
        ' carry a barcode.
        If (Not ISTRAY And SACKSIZE = 1) And barcode = True Then
            sackOffset = SACKSPACE
        Else
            sackOffset = 0
        End If


        ' IsNumeric accepts the leading space in a tail like " 80202", so a 5-digit zip after a
        ' space takes the 6-character branch.
        If IsNumeric(Mid(lineText, Len(lineText) - 5)) Then
            ace = Trim(Mid(lineText, Len(lineText) - 5))
            city = Trim(Mid(lineText, 1, Len(lineText) - 6))
        Else
            ace = Trim(Mid(lineText, Len(lineText) - 3))
            city = Trim(Mid(lineText, 1, Len(lineText) - 4))
        End If

        spaces = String.Empty

        ' Adds one space per pass while the city plus padding, measured upright, stays narrower
        ' than the label width minus the code and three spaces, measured in italic, and minus the
        ' sack offset.
        While True
            obj.Setfont(String.Empty, CShort(ZIPCODESIZE), info.FontBold, False)
            testspace = obj.TEXTWIDTH(spaces & city)
            obj.Setfont(String.Empty, CShort(ZIPCODESIZE), info.FontBold, True)

            If (testspace < info.Labelwidth - obj.TEXTWIDTH(ace & Space(3)) - sackOffset) Then
                spaces = spaces & Space(1)
            Else
                Exit While
            End If
        End While

        obj.Setfont(String.Empty, CShort(ZIPCODESIZE), info.FontBold, False)

        Return (city & spaces & ace)
    End Function

    ''' <summary>
    ''' Prints the numeric barcode for a basic label with its readable digits centred underneath.
    ''' Both are placed up from topPos + height, raised further by addGap in tray or sack-size-2
    ''' layouts. Returns -1 with errorInfo set on error.
    ''' </summary>
    Private Function PrintBarcodeBasic(ByRef obj As OBJPrinter, ByRef row As DataRow, ByRef Info As LabelInfo, ByRef leftPos As Double, ByRef topPos As Double, ByRef height As Double) As Short
        Dim MBOXX As Double

        Dim ZIP As String
        Dim POSTNET As String
        Dim CODED As String
        Try
            MBOXX = (XDIM * 10) ''margin

            obj.Setfont(String.Empty, 6, False, False)
            Dim FONTHEIGHT = obj.TEXTHEIGHT("X")
            Dim addGap As Double

            ' In tray or sack-size-2 layouts the barcode is lifted by the label height minus 1.62,
            ' keeping it at the same distance from the top on taller labels.
            If ISTRAY Or SACKSIZE = 2 Then
                addGap = Info.Labelheight - 1.62
            Else
                addGap = 0
            End If

            SETNORMAL(obj, Info)
            obj.Setfont("iAddCodeIT25", CType(BARCODEHEIGHT, Short), False, False)
            obj.SetCurrentX(leftPos + MBOXX)
            ' FONTHEIGHT was measured at 6pt before the barcode font was chosen. The barcode goes
            ' 1.1 barcode-font text heights above the readable line, which itself sits one 6pt
            ' height above the bottom.
            obj.SetCurrentY(topPos + height - addGap - FONTHEIGHT - (obj.TEXTHEIGHT("X") * 1.1))
            ZIP = FVS(row, "PKG_DEST").Trim()
            POSTNET = FVS(row, "Cin_Code").Trim()
            Dim QPID As String = FVS(row, "tray_process_code").Trim()
            ' Tray and sack-size-2 labels append the tray process code to the content code before
            ' encoding.
            If ISTRAY Or SACKSIZE = 2 Then
                POSTNET &= QPID
            End If
            ' A 3-character destination is extended with Le("00"), and anything longer than 5 is
            ' cut to 5. For example, "802" becomes "80200" and "802021234" becomes "80202".
            If Len(ZIP) = 3 Then ZIP = ZIP & Le("00")
            If Len(ZIP) > 5 Then ZIP = Mid(ZIP, 1, 5)
            CODED = DoBarcode(ZIP & POSTNET)
            obj.PrintText(CODED, -1, -1)
            Dim BWIDTH = obj.TEXTWIDTH(CODED)
            SETNORMAL(obj, Info)

            obj.Setfont(String.Empty, 6, False, False)
            obj.SetCurrentX(leftPos + MBOXX)
            obj.SetCurrentY(topPos + height - addGap - FONTHEIGHT)
            ' The readable digits are centred under the barcode by using the barcode's printed
            ' width, measured just after printing it.
            obj.SetCurrentX(leftPos + MBOXX + (BWIDTH - obj.TEXTWIDTH(ZIP & POSTNET)) / 2)
            obj.PrintText(ZIP & POSTNET, -1, -1)
            SETSTANDARD(obj, Info)

            Return 0
        Catch ex As Exception
            errorInfo = SETERRORCODE(Err.Number)
            Return -1
        End Try
    End Function
    ''' <summary>
    ''' Encodes a digit string two digits at a time for the barcode font, one character per pair
    ''' between fixed start and end characters. An empty input gives an empty string.
    ''' </summary>
    Public Function DoBarcode(ByVal src As String) As String
        Dim checkdigit As Integer
        Dim Ctr As Integer

        ' An odd-length input gets a leading zero so that the digits pair up; for example, "123"
        ' becomes "0123".
        If 1 = (src.Length Mod 2) Then src = "0" & src

        If 0 = src.Length Then Return String.Empty
        Dim tmp As String = src
        DoBarcode = Chr(198) ''NUMERIC ONLY.
        ' Each pair is read as a value from 0 to 99. Values under 94 map to character code value +
        ' 33 and the rest to value + 98, so "1234" gives codes 45 and 67 inside the frame.
        For Ctr = 1 To src.Length - 1 Step 2
            checkdigit = Asc(Mid(tmp, Ctr, 1)) - 48
            checkdigit = 10 * checkdigit + Asc(Mid(tmp, Ctr + 1, 1)) - 48

            If checkdigit < 94 Then
                DoBarcode = DoBarcode & Chr(checkdigit + 33)
            Else
                DoBarcode = DoBarcode & Chr(checkdigit + 98)
            End If
        Next Ctr

        DoBarcode = DoBarcode & Chr(199)
    End Function

    ''' <summary>
    ''' Computes the Code 128 check value. The sum starts at 105, skips the first character, and
    ''' adds each later symbol's value times its position (1, 2, ...), then takes the total mod 103.
    ''' A string shorter than two characters yields 2.
    ''' </summary>
    Private Function CalculateCheckCharC128C(ByRef toEncode As String) As Short
        Dim idx As Integer
        Dim chksum As Integer = 105

        If toEncode.Length < 2 Then Return 2

        ' Symbol values are recovered by reversing DoBarcodeC128C's mapping: codes from 195 up
        ' subtract 100, and other codes subtract 32. Code 194 stands for value 0 and so adds
        ' nothing.
        For idx = 2 To toEncode.Length
            Dim adj = idx - 1

            If Asc(Mid(toEncode, idx, 1)) >= 195 Then
                chksum = chksum + (Asc(Mid(toEncode, idx, 1)) - 100) * adj
            Else
                If Asc(Mid(toEncode, idx, 1)) = 194 Then
                    Continue For
                End If
                chksum = chksum + (Asc(Mid(toEncode, idx, 1)) - 32) * adj
            End If
        Next idx

        Return CShort(chksum Mod 103)

    End Function

    ''' <summary>
    ''' Encodes digit pairs as Code 128 characters, then adds a start character, a check character
    ''' and a stop character. An odd final digit is encoded on its own as that single-digit value.
    ''' </summary>
    Public Function DoBarcodeC128C(ByVal toEncode As String) As String
        Dim idx As Integer
        Dim chksum As Short
        Dim toAppend As String, working As String = String.Empty

        ' Pairs of 95 or more map to value + 100, "00" maps to code 194, and the rest map to value
        ' + 32; for example, "12" gives code 44 and "34" gives code 66.
        For idx = 1 To toEncode.Length Step 2
            toAppend = Mid(toEncode, idx, 2)

            If Val(toAppend) >= 95 Then
                working = working & Chr(GetAnyInteger(toAppend) + 100)
            ElseIf Val(toAppend) = 0 Then
                working = working & Chr(194)
            Else
                working = working & Chr(GetAnyInteger(toAppend) + 32)
            End If
        Next idx

        ' For "1234" the check is 105 + 12 * 1 + 34 * 2 = 185, and 185 mod 103 = 82, which is
        ' appended as code 114 before the stop character.
        toAppend = Chr(205) & working
        chksum = CalculateCheckCharC128C(toAppend)

        ' The check value uses the same character mapping as the data pairs.
        If chksum >= 95 Then
            Return toAppend & Chr(chksum + 100) & Chr(206)
        ElseIf chksum = 0 Then
            Return toAppend & Chr(194) & Chr(206)
        Else
            Return toAppend & Chr(chksum + 32) & Chr(206)
        End If

    End Function
    ''' <summary>
    ''' Sets the printer font from optional string settings. A blank name falls back to
    ''' Info.FontName and then to arial, and a non-numeric size means 10. Blank bold or italic means
    ''' False, and other values are converted with CType.
    ''' </summary>
    Public Sub SETSPECIFIC(ByRef obj As OBJPrinter, ByRef Info As LabelInfo, ByRef FontName As String, ByRef FontSize As String, ByRef FontBold As String, ByRef FontItalic As String)
        Dim NAME, TSIZE As String
        Dim SIZE As Short
        Dim BOLD As Boolean
        Dim ITALIC As Boolean

        If FontName <> "" Then
            NAME = FontName
        ElseIf Info.FontName <> "" Then
            NAME = Info.FontName
        Else
            NAME = "arial"
        End If

        TSIZE = FontSize
        ' A size that is numeric but not a whole Short, such as "10.5", makes TryParse fail and
        ' leaves SIZE at 0.
        If IsNumeric(TSIZE) Then
            Short.TryParse(TSIZE, SIZE)
        Else
            SIZE = 10
        End If
        If FontBold <> "" Then
            BOLD = CType(FontBold, Boolean)
        Else
            BOLD = False
        End If

        If FontItalic <> "" Then
            ITALIC = CType(FontItalic, Boolean)
        Else
            ITALIC = False
        End If
        obj.Setfont(NAME, SIZE, BOLD, ITALIC)
    End Sub

    ''' <summary>
    ''' Selects 10pt regular in the label's font, or arial when none is set; used before barcode
    ''' fonts and for small text.
    ''' </summary>
    Public Sub SETNORMAL(ByRef obj As OBJPrinter, ByRef Info As LabelInfo)
        If Info.FontName <> "" Then
            obj.Setfont(Info.FontName, 10, False, False)
        Else : obj.Setfont("arial", 10, False, False)
        End If
    End Sub

    ''' <summary>
    ''' Fills a list box with a fixed set of US field names between a cancel entry and a show-all
    ''' entry.
    ''' </summary>
    Public Sub LoadAddFieldUS(ByRef fieldList As ListBox)

        With fieldList
            .Items.Add("--Cancel--")

            .Items.Add("RECORDCOUNT")
            .Items.Add("FIRST NAME")
            .Items.Add("LAST NAME")
            .Items.Add("NAME1")
            .Items.Add("NAME2")
            .Items.Add("NAME3")
            .Items.Add("PRIVATE MAIL BOX")
            .Items.Add("URBANIZATION")
            .Items.Add("ADDRESS")
            .Items.Add("CITY")
            .Items.Add("STATE")
            .Items.Add("COUNTRY")
            .Items.Add("ZIP")
            .Items.Add("ZIP + 4")
            .Items.Add("TRAY NUMBER")
            .Items.Add("BUNDLE NUMBER")
            .Items.Add("BARCODE")
            .Items.Add("--SHOW ALL--")
        End With
    End Sub

    ''' <summary>
    ''' Returns a framed barcode string for a zip with or without a check digit, or an empty string
    ''' for any other length. With doCheck the input must have 9 or 11 digits and a check digit is
    ''' appended; without it the input must have 10 or 12 digits.
    ''' </summary>
    Public Function GetPostNetBarcode(ByVal BarcodeText As String, ByRef doCheck As Boolean) As String

        'IF IT ALREADY HAS A CHECK DIGIT, STRIP THE FRAME CHARACTERS.
        If (((11 = BarcodeText.Length) Or (13 = BarcodeText.Length)) And (doCheck = True) Or
                                ((12 = BarcodeText.Length) Or (14 = BarcodeText.Length)) And (doCheck = False)) AndAlso
                                Not Char.IsDigit(BarcodeText, 0) AndAlso Not Char.IsDigit(BarcodeText, BarcodeText.Length - 1) Then
            ' An input that is two characters too long and starts and ends with non-digits is
            ' taken as already framed, so the first and last characters are removed.
            BarcodeText = Mid(BarcodeText, 2, Len(BarcodeText) - 2)
        End If
        'GET CHECK DIGIT
        If ((9 = BarcodeText.Length) Or (11 = BarcodeText.Length)) And (doCheck = True) Or
                                ((10 = BarcodeText.Length) Or (12 = BarcodeText.Length)) And (doCheck = False) Then
            ' For example, "123456789" with doCheck becomes "1234567895", since its digits sum to
            ' 45.
            If doCheck Then
                BarcodeText = BarcodeText & CalculateCheckDigit(BarcodeText)
            End If

            ' The digits are wrapped in fixed start and end characters for the barcode font.
            Return Chr(33) & BarcodeText & Chr(124)
        End If

        Return String.Empty

    End Function

    ''' <summary>
    ''' Sums the digits, skipping other characters, and returns 10 minus the last digit of the sum.
    ''' A result of 10 becomes zero, so a sum of 45 gives "5" and a sum of 40 gives "0".
    ''' </summary>
    Public Function CalculateCheckDigit(ByRef zipCode As String) As String
        Dim checkDigit As Integer = 0
        Dim iThisDigit As Integer

        For idx As Integer = 1 To zipCode.Length
            If IsNumeric(Mid(zipCode, idx, 1)) Then
                iThisDigit = GetAnyInteger(Mid(zipCode, idx, 1))
                checkDigit = checkDigit + iThisDigit
            End If
        Next idx

        ' Only the last digit of the sum matters, so sums of 15 and 25 give the same check digit.
        Dim sCheckDigit As String = CStr(10 - CDbl(Right(checkDigit.ToString, 1)))

        If GetAnyNumber(sCheckDigit) = 10 Then
            Return Le("0")
        Else
            Return sCheckDigit
        End If

    End Function

    ''' <summary>
    ''' Turns a container type code into a caption of the form "(code) description" for the
    ''' container type line; matching is exact and case-sensitive.
    ''' </summary>
    Public Function ExpandContainerTypeCode(ByRef code As String) As String
        Select Case code
            Case "1"
                Return Le("(1) ") & Lt("One Foot MM Tray")
            Case "2"
                Return Le("(2) ") & Lt("Two Foot MM Tray")
            Case "E"
                Return Le("(E) ") & Lt("EMM Tray")
            Case "T"
                Return Le("(T) ") & Lt("Flat Tray")
            Case "R"
                Return Le("(R) ") & Lt("Sacks (10 lb minimum)")
            Case "S"
                Return Le("(S) ") & Lt("Sacks (15 lb/125-piece minimum)")
            Case "P"
                Return Le("(P) ") & Lt("Pallets (Bundles)")
            Case "P1"
                Return Le("(P1) ") & Lt("Pallets (1-ft Trays)")
            Case "P2"
                Return Le("(P2) ") & Lt("Pallets (2-ft or EMM Trays)")
            Case "PT"
                Return Le("(PT) ") & Lt("Pallets (Flat Tubs)")
            Case "M"
                Return Le("(M) ") & Lt("MLOCR Tray Group")
            ' Unknown codes give an empty caption, so the container type line prints blank.
            Case Else
                Return String.Empty
        End Select
    End Function
End Module
