' Converts between VB6-style printer constants and .NET System.Drawing.Printing settings, and
' fills WinForms combo boxes with the installed printers and with one printer's paper bins. The
' lookup helpers search a PrinterSettings' PaperSizes, PaperSources or PrinterResolutions and fall
' back to a default the caller supplies. The raw-kind bin lookup goes through the bin's name, so
' GetPaperBinNameByRawKind feeds LoadPaperSource. Two module-level flags stop the combo fillers
' from re-entering while they change a selection. The rest queries WMI for a printer's driver and
' port, converts units between device pixels and VB6 scale modes, and maps paper size, bin and
' quality codes by their numeric enum values.
Imports System.Drawing.Printing
Imports System.Windows.Forms
Imports System.Management
Module modPrinting
    Public Enum ScaleModeConstants
        In2Px = 96
        ' The VB6 scale mode for inches (VB6ScaleModeConstants.vbInches), as SetScaleMode takes it.
        Inch = 5
    End Enum
    Public Enum VB6Printing
        'Constants for printing
        'Default color modes
        vbPRCMMonochrome = 1
        vbPRCMColor = 2

        'Default printer built-in paper sizes
        vbPRPSLetter = vbPRCMMonochrome
        vbPRPSLetterSmall = vbPRCMColor
        ''' <summary>
        ''' Each member from here on takes the previous value plus one, and the FindVB6PaperSize and
        ''' FindNETPaperSizeName tables depend on that numbering.
        ''' </summary>
        vbPRPSTabloid
        vbPRPSLedger
        vbPRPSLegal
        vbPRPSStatement
        vbPRPSExecutive
        vbPRPSA3
        vbPRPSA4
        vbPRPSA4Small
        vbPRPSA5
        vbPRPSB4
        vbPRPSB5
        vbPRPSFolio
        vbPRPSQuarto
        vbPRPS10x14
        vbPRPS11x17
        vbPRPSNote
        vbPRPSEnv9
        vbPRPSEnv10
        vbPRPSEnv11
        vbPRPSEnv12
        vbPRPSEnv14
        vbPRPSCSheet
        vbPRPSDSheet
        vbPRPSESheet
        vbPRPSEnvDL
        vbPRPSEnvC5
        vbPRPSEnvC3
        vbPRPSEnvC4
        vbPRPSEnvC6
        vbPRPSEnvC65
        vbPRPSEnvB4
        vbPRPSEnvB5
        vbPRPSEnvB6
        vbPRPSEnvItaly
        vbPRPSEnvMonarch
        vbPRPSEnvPersonal
        vbPRPSFanfoldUS
        vbPRPSFanfoldStdGerman
        vbPRPSFanfoldLglGerman

        'vbPRPSUser must be greater than # of Paper Sizes
        vbPRPSUser = 256

        'vbPRPQDraft, vbPRPQLow, vbPRPQMedium, vbPRPQHigh constant variables define
        'the Four systematic levels of Print Quality
        vbPRPQDraft = -1
        vbPRPQLow = -2
        vbPRPQMedium = -3
        vbPRPQHigh = -4

        'Default printing cut sheet sides
        vbPRDPSimplex = 1
        vbPRDPHorizontal
        vbPRDPVertical

        'Orientation
        vbPRORPortrait = 1
        vbPRORLandscape

        'Paper sources (bins)
        vbPRBNUpper = 1
        vbPRBNLower
        vbPRBNMiddle
        vbPRBNManual
        vbPRBNEnvelope
        vbPRBNEnvManual
        vbPRBNAuto
        vbPRBNTractor
        vbPRBNSmallFmt
        vbPRBNLargeFmt
        vbPRBNLargeCapacity
        ''' <summary>
        ''' Cassette skips 12 and 13. FindNETPrinterPaperSourceRawKind maps those two gaps to
        ''' FormSource.
        ''' </summary>
        vbPRBNCassette = 14

    End Enum

    ''' <summary>
    ''' vbUser takes 0 by default, and each later member counts up by one. The pixel conversion
    ''' functions below handle only twips, points, pixels, inches, millimeters, centimeters and
    ''' himetric; any other mode falls to their Case Else or default branch.
    ''' </summary>
    Public Enum VB6ScaleModeConstants
        'The unit of measurement for coordinates of an object are
        '         determined by this property when using graphics methods
        '         or when positioning controls.
        vbUser              '0 User-defined.
        vbTwips             '1 (Default) Twip (1440 twips per logical inch;
        '                      567 twips per logical centimeter).
        vbPoints            '2 Point (72 points per logical inch).
        vbPixels            '3 Pixel (smallest unit of monitor or
        '                             printer resolution).
        vbCharacters        '4 Character (horizontal = 120 twips per unit;
        '                             vertical = 240 twips per unit).
        vbInches            '5 Inch.
        vbMillimeters       '6 Millimeter.
        vbCentimeters       '7 Centimeter.
        vbHimetric          '8 HiMetric.
        vbContainerPosition '9 Positions in a control are determined by measuring
        '                      from inside edge of a container's border to the
        '                      outside edge of the control's border.
        vbContainerSize     '10 Scale width and height are determined by  the
        '                      internal measurements of the container's borders.

    End Enum

    ''' <summary>
    ''' Stays True while SetPrinterList refills its combo box. Selection-change handlers that call
    ''' back into SetPrinterList during the refill therefore return at once instead of recursing.
    ''' </summary>
    Private settingPrinter As Boolean = False
    ''' <summary>
    ''' The same re-entry guard as settingPrinter, for SetPaperBinList.
    ''' </summary>
    Private settingPaperSource As Boolean = False

    Public Function AnyPrinterExists() As Boolean
        Return PrinterSettings.InstalledPrinters.Count > 0
    End Function

    ''' <summary>
    ''' Compares names without regard to case or surrounding spaces, so "  office laser " matches an
    ''' installed "Office Laser". A null or empty name throws, while a name of spaces only is
    ''' compared as an empty string.
    ''' </summary>
    Public Function DoesPrinterExist(ByRef printerName As String) As Boolean

        If String.IsNullOrEmpty(printerName) Then
            Throw New ArgumentNullException("No provided printer name")
        Else
            ' Stops at the first match. False is returned only after every installed printer has
            ' been compared.
            For Each instPrinterName As String In Printing.PrinterSettings.InstalledPrinters
                If printerName.ToUpper.Trim = instPrinterName.ToUpper.Trim Then
                    Return True
                End If
            Next
        End If

        Return False
    End Function

    ''' <summary>
    ''' Sets the provided PrinterSettings.PrinterName value. It checks if the provided printer is installed
    ''' </summary>
    ''' <exception cref="ArgumentNullException">
    ''' printerName is null, empty,
    ''' </exception>
    ''' <exception cref="IndexOutOfRangeException">
    ''' printerName refers to a printer that is not installed
    ''' </exception>
    ''' <param name="printerName">Proposed printer name or UNC location</param>
    ''' <returns>PrinterSettings with the assigned PrinterName</returns>
    Public Function SetPrinterByName(ByRef printerName As String) As PrinterSettings

        ' Set once the search finds the name, and later decides whether the name is assigned or an
        ' exception is thrown.
        Dim result As Boolean = False
        ' A fresh PrinterSettings starts on the system default printer. It keeps that printer only
        ' if the caller's name fails no check.
        Dim pst As New PrinterSettings

        ' The installed-count check runs before the name check. With no printers installed, even
        ' an empty name raises IndexOutOfRangeException rather than ArgumentNullException.
        If PrinterSettings.InstalledPrinters.Count = 0 Then
            'no printers installed
            Throw New IndexOutOfRangeException("No installed printers")
        Else
            If String.IsNullOrEmpty(printerName) Then
                'no printer name
                Throw New ArgumentNullException("No provided printer name")
            Else

                'loop search for provided printer in installed printers
                For Each instPrinterName As String In Printing.PrinterSettings.InstalledPrinters
                    If instPrinterName.ToUpper.Trim = printerName.ToUpper.Trim Then
                        result = True
                        Exit For
                    End If
                Next

                If result Then
                    ' Assigns the caller's text as given, not the installed spelling. A match on "
                    ' office laser " therefore stores the untrimmed lower-case form.
                    pst.PrinterName = printerName
                Else
                    Throw New IndexOutOfRangeException("Printer name refers to a printer that is not installed.")
                End If
            End If
        End If

        Return pst

    End Function

    Public Sub SetPrinterList(ByRef cmbPrinterList As ComboBox, Optional printerName As String = "")

        ' Returns immediately when a call is already refilling the list, which is the nested call
        ' that selection-change handlers can trigger.
        If settingPrinter Then Exit Sub

        Try

            settingPrinter = True

            ' Clears the list before the printer check, so with no printers the caller is left
            ' with an empty combo box.
            cmbPrinterList.Items.Clear()

            'If no printers are installed, return Nothing.
            If Not AnyPrinterExists() Then
                ' Exiting inside the Try still runs the Finally block, so the guard flag is always
                ' reset.
                Exit Sub
            End If

            For Each prnt As String In PrinterSettings.InstalledPrinters
                cmbPrinterList.Items.Add(prnt)
            Next

            ' Items.Contains uses exact string equality, unlike the case- and space-insensitive
            ' comparison in DoesPrinterExist. "office laser" would therefore fall back to the
            ' default printer. The empty default argument also takes the fallback.
            If cmbPrinterList.Items.Contains(printerName) Then
                cmbPrinterList.SelectedItem = printerName
            Else
                'if no printer name was specified or the specified printer name is not in the list of best available printers
                'match the printer set as the default printer
                cmbPrinterList.SelectedItem = New PrinterSettings().PrinterName

            End If
            ' Assigning a SelectedItem that is not in the list leaves SelectedIndex at -1, for
            ' example when the default printer name is missing. This line then selects the first
            ' printer whenever the list has any items.
            If cmbPrinterList.Items.Count > 0 And cmbPrinterList.SelectedIndex = -1 Then cmbPrinterList.SelectedIndex = 0

        Finally
            settingPrinter = False
        End Try


    End Sub

    ''' <summary>
    ''' Fills the combo box with the SourceName of each paper source of pSettings, in PaperSources
    ''' order, and selects BinName or else the first bin. It is guarded against re-entry like
    ''' SetPrinterList.
    ''' </summary>
    Public Sub SetPaperBinList(ByRef pSettings As PrinterSettings, ByRef cmbPaperBins As ComboBox, ByRef BinName As String)

        If settingPaperSource Then Exit Sub

        Try

            settingPaperSource = True

            ' Clearing first means a Nothing pSettings leaves the combo box empty rather than
            ' showing the previous printer's bins.
            cmbPaperBins.Items.Clear()

            'If no printer is provided, return
            If pSettings Is Nothing Then
                Exit Sub
            End If

            For Each bin As PaperSource In pSettings.PaperSources
                cmbPaperBins.Items.Add(bin.SourceName)
            Next

            ' When BinName is not among the listed names, or is Nothing, nothing stays selected,
            ' and the next line falls back to index 0.
            cmbPaperBins.SelectedItem = BinName
            If cmbPaperBins.Items.Count > 0 And cmbPaperBins.SelectedIndex = -1 Then cmbPaperBins.SelectedIndex = 0

        Finally
            settingPaperSource = False
        End Try


    End Sub

    ''' <summary>
    ''' Returns the first paper size whose PaperName equals paperSizeName. An empty name skips the
    ''' scan, and a name with no match also returns defaultPaperSize, which may be Nothing.
    ''' </summary>
    Public Function LoadPaperSize(ByRef pSettings As PrinterSettings, paperSizeName As String, defaultPaperSize As PaperSize) As PaperSize
        If paperSizeName = "" Then Return defaultPaperSize

        For Each paperSize As PaperSize In pSettings.PaperSizes
            If paperSize.PaperName = paperSizeName Then
                Return paperSize
            End If
        Next

        Return defaultPaperSize
    End Function

    ''' <summary>
    ''' This overload is chosen when the caller passes a PaperSourceKind. If no bin has that raw
    ''' kind, the name is "", which matches only a source whose trimmed name is empty; otherwise the
    ''' default is returned. When two bins share a name, the first bin with that name is returned,
    ''' which may not be the bin with the requested raw kind.
    ''' </summary>
    Public Function LoadPaperSource(ByRef pSettings As PrinterSettings, rawKind As PaperSourceKind, defaultPaperSource As PaperSource) As PaperSource
        Return LoadPaperSource(pSettings, GetPaperBinNameByRawKind(pSettings, rawKind), defaultPaperSource)
    End Function

    ''' <summary>
    ''' Matches source names without regard to case or surrounding spaces and returns the first hit.
    ''' sourceName must not be Nothing, because calling ToUpper on it throws NullReferenceException.
    ''' </summary>
    Public Function LoadPaperSource(ByRef pSettings As PrinterSettings, sourceName As String, defaultPaperSource As PaperSource) As PaperSource
        For Each paperSource As PaperSource In pSettings.PaperSources
            If paperSource.SourceName.ToUpper.Trim = sourceName.ToUpper.Trim Then
                Return paperSource
            End If
        Next

        Return defaultPaperSource
    End Function

    ''' <summary>
    ''' The Integer RawKind is compared with the enum's numeric value. The first bin with that value
    ''' wins, and "" means no bin has it.
    ''' </summary>
    Public Function GetPaperBinNameByRawKind(ByRef pSettings As PrinterSettings, ByRef rawKind As PaperSourceKind) As String
        For Each pg As PaperSource In pSettings.PaperSources
            If pg.RawKind = rawKind Then
                Return pg.SourceName
            End If
        Next

        Return ""
    End Function

    Public Function GetPaperBinRawKindByName(ByRef pSettings As PrinterSettings, ByRef paperSourceName As String) As Integer
        ' Passing Nothing as the default makes a Nothing result mean "not found", which this
        ' function then reports as -1.
        Dim ps As PaperSource = LoadPaperSource(pSettings, paperSourceName, Nothing)
        If ps Is Nothing Then
            Return -1
        End If

        Return ps.RawKind
    End Function

    ''' <summary>
    ''' Returns the first listed resolution of the requested kind, or the default, with no
    ''' comparison of DPI values.
    ''' </summary>
    Public Function LoadPrinterResolution(ByRef pSettings As PrinterSettings, resolutionKind As PrinterResolutionKind, defaultPrinterResolution As PrinterResolution) As PrinterResolution

        For Each pr As PrinterResolution In pSettings.PrinterResolutions
            If pr.Kind = resolutionKind Then
                Return pr
            End If
        Next

        Return defaultPrinterResolution
    End Function

    Public Function LoadPrinterProperties(ByRef pSettings As PrinterSettings) As PrinterProperties
        Dim prtprp As New PrinterProperties

        ' Doubles backslashes and escapes single quotes so the name can sit inside the WQL string
        ' literal. For example, Office\Laser becomes Office\\Laser. A null PrinterName becomes "",
        ' which makes the pattern '%' match every printer.
        Dim printerNameWql As String = If(pSettings.PrinterName, "").Replace("\", "\\").Replace("'", "\'")
        ' The leading % makes this match any printer whose Name ends with the given text, so more
        ' than one printer can match.
        Using printerQuery = New ManagementObjectSearcher($"SELECT * FROM Win32_Printer WHERE Name LIKE '%{printerNameWql}'")
            Using prtCollection = printerQuery.Get()
                Try
                    ' Each matching printer overwrites the same three fields, so the last printer
                    ' WMI returns decides the result.
                    For Each prt As ManagementObject In prtCollection
                        For Each prop As PropertyData In prt.Properties
                            Select Case prop.Name
                                Case "Caption"
                                    prtprp.PrinterName = prop.Value.ToString
                                Case "DriverName"
                                    prtprp.DriverName = prop.Value.ToString
                                Case "PortName"
                                    prtprp.Port = prop.Value.ToString
                            End Select
                        Next prop
                    Next prt
                Catch Err As ManagementException
                End Try
            End Using
        End Using

        Return prtprp
    End Function

    ''' <summary>
    ''' Centers the text horizontally within the visible clip width, in the Graphics' page units.
    ''' For example, a clip width of 800 and a text width of 200 give x = 800/2 - 200/2 = 300. Text
    ''' wider than the clip gets a negative x.
    ''' </summary>
    Public Sub PrintCentered(ByRef g As Graphics, ByRef printFont As Font, ByRef pageBrush As Brush, text As String, y As Single)
        Dim width As Single = g.MeasureString(text, printFont).Width
        Dim x As Single = g.VisibleClipBounds.Width / 2 - width / 2
        g.DrawString(text, printFont, pageBrush, x, y)
    End Sub

    ''' <summary>
    ''' Divides by the DPI for the chosen axis to get inches, then scales to the mode. For example,
    ''' 300 pixels at a DpiX of 150 is 2 inches, giving 2880 twips, 144 points, 50.8 mm, 5.08 cm or
    ''' 5080 himetric.
    ''' </summary>
    Public Function FromPixelsVB6Graphics(ByRef g As Graphics, ByRef vb6ScaleMode As VB6ScaleModeConstants, pixels As Double, horizontal As Boolean) As Double
        Dim ppi As Single
        If horizontal Then
            ppi = g.DpiX
        Else
            ppi = g.DpiY
        End If
        Dim res As Double = pixels / ppi
        Select Case vb6ScaleMode
            Case VB6ScaleModeConstants.vbTwips
                Return res * 1440
            Case VB6ScaleModeConstants.vbPoints
                Return res * 72
            Case VB6ScaleModeConstants.vbPixels
                Return pixels
            Case VB6ScaleModeConstants.vbInches
                Return res
            Case VB6ScaleModeConstants.vbMillimeters
                Return res * 25.4
            Case VB6ScaleModeConstants.vbCentimeters
                Return res * 2.54
            Case VB6ScaleModeConstants.vbHimetric
                Return res * 2540
            ' User, character and container modes return the pixel count unchanged.
            Case Else
                Return pixels
        End Select
    End Function

    ''' <summary>
    ''' The inverse of FromPixelsVB6Graphics: it turns the units into inches, then multiplies by the
    ''' axis DPI. For example, 1440 twips at a DpiY of 300 is 1 inch, giving 300 pixels. For pixels,
    ''' dividing and then multiplying by the DPI returns the input.
    ''' </summary>
    Public Function ToPixelsVB6Graphics(ByRef g As Graphics, ByRef vb6ScaleMode As VB6ScaleModeConstants, scaleUnits As Double, horizontal As Boolean) As Double
        Dim ppi As Single
        If horizontal Then
            ppi = g.DpiX
        Else
            ppi = g.DpiY
        End If
        Dim res As Double
        Select Case vb6ScaleMode
            Case VB6ScaleModeConstants.vbTwips
                res = scaleUnits / 1440
            Case VB6ScaleModeConstants.vbPoints
                res = scaleUnits / 72
            Case VB6ScaleModeConstants.vbPixels
                res = scaleUnits / ppi
            Case VB6ScaleModeConstants.vbInches
                res = scaleUnits
            Case VB6ScaleModeConstants.vbMillimeters
                res = scaleUnits / 25.4
            Case VB6ScaleModeConstants.vbCentimeters
                res = scaleUnits / 2.54
            Case VB6ScaleModeConstants.vbHimetric
                res = scaleUnits / 2540
        End Select
        ' Modes without a case leave res at 0, so they return 0 here, whereas
        ' FromPixelsVB6Graphics returns its input unchanged for those modes.
        Return res * ppi
    End Function

    ''' <summary>
    ''' Groups the variant names (Extra, Rotated, Transverse, Plus) of a size under one VB6 size.
    ''' Unmatched names return Nothing, which for this enum is 0 and is no member.
    ''' </summary>
    Public Function FindVB6PaperSize(pageSizeName As String) As VB6Printing
        Select Case pageSizeName
            Case "A3", "A3Extra", "A3ExtraTransverse", "A3Rotated", "A3Transverse"
                Return VB6Printing.vbPRPSA3
            Case "A4", "A4Extra", "A4Plus", "A4Rotated", "A4Transverse"
                Return VB6Printing.vbPRPSA4
            Case "A4Small"
                Return VB6Printing.vbPRPSA4Small
            Case "A5", "A5Extra", "A5Rotated", "A5Transverse"
                Return VB6Printing.vbPRPSA5
            Case "B4", "B4JisRotated"
                Return VB6Printing.vbPRPSB4
            Case "B4Envelope"
                Return VB6Printing.vbPRPSEnvB4
            Case "B5", "B5Extra", "B5JisRotated", "B5Transverse"
                Return VB6Printing.vbPRPSB5
            Case "B5Envelope"
                Return VB6Printing.vbPRPSEnvB5
            Case "B6Envelope"
                Return VB6Printing.vbPRPSEnvB6
            Case "C3Envelope"
                Return VB6Printing.vbPRPSEnvC3
            Case "C4Envelope"
                Return VB6Printing.vbPRPSEnvC4
            Case "C5Envelope"
                Return VB6Printing.vbPRPSEnvC5
            Case "C65Envelope"
                Return VB6Printing.vbPRPSEnvC65
            Case "C6Envelope"
                Return VB6Printing.vbPRPSEnvC6
            Case "CSheet"
                Return VB6Printing.vbPRPSCSheet
            Case "DLEnvelope"
                Return VB6Printing.vbPRPSEnvDL
            Case "DSheet"
                Return VB6Printing.vbPRPSDSheet
            Case "ESheet"
                Return VB6Printing.vbPRPSESheet
            Case "Executive"
                Return VB6Printing.vbPRPSExecutive
            Case "Folio"
                Return VB6Printing.vbPRPSFolio
            Case "GermanLegalFanfold"
                Return VB6Printing.vbPRPSFanfoldLglGerman
            Case "GermanStandardFanfold"
                Return VB6Printing.vbPRPSFanfoldStdGerman
            Case "ItalyEnvelope"
                Return VB6Printing.vbPRPSEnvItaly
            Case "Ledger"
                Return VB6Printing.vbPRPSLedger
            Case "Legal", "LegalExtra"
                Return VB6Printing.vbPRPSLegal
            Case "Letter", "LetterExtra", "LetterExtraTransverse", "LetterPlus", "LetterRotated", "LetterTransverse"
                ' vbPRCMMonochrome has the same value, 1, as vbPRPSLetter, and vbPRCMColor below
                ' has the same value, 2, as vbPRPSLetterSmall, so these return the Letter codes.
                Return VB6Printing.vbPRCMMonochrome
            Case "LetterSmall"
                Return VB6Printing.vbPRCMColor
            Case "MonarchEnvelope"
                Return VB6Printing.vbPRPSEnvMonarch
            Case "Note"
                Return VB6Printing.vbPRPSNote
            Case "Number9Envelope"
                Return VB6Printing.vbPRPSEnv9
            Case "Number10Envelope"
                Return VB6Printing.vbPRPSEnv10
            Case "Number11Envelope"
                Return VB6Printing.vbPRPSEnv11
            Case "Number12Envelope"
                Return VB6Printing.vbPRPSEnv12
            Case "Number14Envelope"
                Return VB6Printing.vbPRPSEnv14
            Case "PersonalEnvelope"
                Return VB6Printing.vbPRPSEnvPersonal
            Case "Quarto"
                Return VB6Printing.vbPRPSQuarto
            Case "Standard10x14"
                Return VB6Printing.vbPRPS10x14
            Case "Standard11x17"
                Return VB6Printing.vbPRPS11x17
            Case "Statement"
                Return VB6Printing.vbPRPSStatement
            Case "Tabloid", "TabloidExtra"
                Return VB6Printing.vbPRPSTabloid
            Case "USStandardFanfold"
                Return VB6Printing.vbPRPSFanfoldUS
            Case Else
                Return Nothing
        End Select
    End Function

    ''' <summary>
    ''' Returns only the base name for each VB6 size, so variants do not round-trip. For example,
    ''' "A4Rotated" maps to 9, and 9 maps back to "A4". Values not listed, including 0, give "".
    ''' </summary>
    Public Function FindNETPaperSizeName(vb6PageSize As VB6Printing) As String
        Select Case vb6PageSize
            Case VB6Printing.vbPRPSA3
                Return "A3"
            Case VB6Printing.vbPRPSA4
                Return "A4"
            Case VB6Printing.vbPRPSA4Small
                Return "A4Small"
            Case VB6Printing.vbPRPSA5
                Return "A5"
            Case VB6Printing.vbPRPSB4
                Return "B4"
            Case VB6Printing.vbPRPSEnvB4
                Return "B4Envelope"
            Case VB6Printing.vbPRPSB5
                Return "B5"
            Case VB6Printing.vbPRPSEnvB5
                Return "B5Envelope"
            Case VB6Printing.vbPRPSEnvB6
                Return "B6Envelope"
            Case VB6Printing.vbPRPSEnvC3
                Return "C3Envelope"
            Case VB6Printing.vbPRPSEnvC4
                Return "C4Envelope"
            Case VB6Printing.vbPRPSEnvC5
                Return "C5Envelope"
            Case VB6Printing.vbPRPSEnvC65
                Return "C65Envelope"
            Case VB6Printing.vbPRPSEnvC6
                Return "C6Envelope"
            Case VB6Printing.vbPRPSCSheet
                Return "CSheet"
            Case VB6Printing.vbPRPSEnvDL
                Return "DLEnvelope"
            Case VB6Printing.vbPRPSDSheet
                Return "DSheet"
            Case VB6Printing.vbPRPSESheet
                Return "ESheet"
            Case VB6Printing.vbPRPSExecutive
                Return "Executive"
            Case VB6Printing.vbPRPSFolio
                Return "Folio"
            Case VB6Printing.vbPRPSFanfoldLglGerman
                Return "GermanLegalFanfold"
            Case VB6Printing.vbPRPSFanfoldStdGerman
                Return "GermanStandardFanfold"
            Case VB6Printing.vbPRPSEnvItaly
                Return "ItalyEnvelope"
            Case VB6Printing.vbPRPSLedger
                Return "Ledger"
            Case VB6Printing.vbPRPSLegal
                Return "Legal"
            ' Case 1 catches every member whose value is 1, including vbPRPSLetter, so this
            ' returns "Letter".
            Case VB6Printing.vbPRCMMonochrome
                Return "Letter"
            Case VB6Printing.vbPRCMColor
                Return "LetterSmall"
            Case VB6Printing.vbPRPSEnvMonarch
                Return "MonarchEnvelope"
            Case VB6Printing.vbPRPSNote
                Return "Note"
            Case VB6Printing.vbPRPSEnv9
                Return "Number9Envelope"
            Case VB6Printing.vbPRPSEnv10
                Return "Number10Envelope"
            Case VB6Printing.vbPRPSEnv11
                Return "Number11Envelope"
            Case VB6Printing.vbPRPSEnv12
                Return "Number12Envelope"
            Case VB6Printing.vbPRPSEnv14
                Return "Number14Envelope"
            Case VB6Printing.vbPRPSEnvPersonal
                Return "PersonalEnvelope"
            Case VB6Printing.vbPRPSQuarto
                Return "Quarto"
            Case VB6Printing.vbPRPS10x14
                Return "Standard10x14"
            Case VB6Printing.vbPRPS11x17
                Return "Standard11x17"
            Case VB6Printing.vbPRPSStatement
                Return "Statement"
            Case VB6Printing.vbPRPSTabloid
                Return "Tabloid"
            Case VB6Printing.vbPRPSFanfoldUS
                Return "USStandardFanfold"
            Case Else
                Return ""
        End Select
    End Function

    ''' <summary>
    ''' Only the four negative quality codes, -1 to -4, map to named kinds. Any other value, such as
    ''' a positive DPI, becomes Custom.
    ''' </summary>
    Public Function FindNETPrinterResolutionKind(ByVal vb6PrinterResolution As VB6Printing) As PrinterResolutionKind
        Select Case vb6PrinterResolution
            Case VB6Printing.vbPRPQDraft
                Return PrinterResolutionKind.Draft
            Case VB6Printing.vbPRPQLow
                Return PrinterResolutionKind.Low
            Case VB6Printing.vbPRPQMedium
                Return PrinterResolutionKind.Medium
            Case VB6Printing.vbPRPQHigh
                Return PrinterResolutionKind.High
            Case Else
                Return PrinterResolutionKind.Custom
        End Select
    End Function

    ''' <summary>
    ''' The numbers are the vbPRBN bin values, 1 to 11 and 14. The gaps at 12 and 13, and anything
    ''' out of range, become FormSource.
    ''' </summary>
    Public Function FindNETPrinterPaperSourceRawKind(ByVal vb6PaperBin As Integer) As PaperSourceKind
        Select Case vb6PaperBin
            Case 1
                Return PaperSourceKind.Upper
            Case 2
                Return PaperSourceKind.Lower
            Case 3
                Return PaperSourceKind.Middle
            Case 4
                Return PaperSourceKind.Manual
            Case 5
                Return PaperSourceKind.Envelope
            Case 6
                Return PaperSourceKind.ManualFeed
            Case 7
                Return PaperSourceKind.AutomaticFeed
            Case 8
                Return PaperSourceKind.TractorFeed
            Case 9
                Return PaperSourceKind.SmallFormat
            Case 10
                Return PaperSourceKind.LargeFormat
            Case 11
                Return PaperSourceKind.LargeCapacity
            Case 14
                Return PaperSourceKind.Cassette
            Case Else
                Return PaperSourceKind.FormSource
        End Select
    End Function

    ''' <summary>
    ''' The return values are chosen by number, not by name. Each paper-size member returned has the
    ''' same value as the matching vbPRBN bin; for example, TractorFeed returns vbPRPSA3, which is
    ''' 8, the value of vbPRBNTractor. Passing the result to FindNETPrinterPaperSourceRawKind gives
    ''' back the listed kind, except FormSource, which comes back as AutomaticFeed.
    ''' </summary>
    Public Function FindVB6PaperBin(ByVal psRawKind As PaperSourceKind) As VB6Printing
        Select Case psRawKind
            Case PaperSourceKind.Upper
                Return VB6Printing.vbPRCMMonochrome
            Case PaperSourceKind.Lower
                Return VB6Printing.vbPRCMColor
            Case PaperSourceKind.Middle
                Return VB6Printing.vbPRPSTabloid
            Case PaperSourceKind.Manual
                Return VB6Printing.vbPRPSLedger
            Case PaperSourceKind.Envelope
                Return VB6Printing.vbPRPSLegal
            Case PaperSourceKind.ManualFeed
                Return VB6Printing.vbPRPSStatement
            ' AutomaticFeed and FormSource both map to 7, the value of vbPRBNAuto.
            Case PaperSourceKind.AutomaticFeed, PaperSourceKind.FormSource
                Return VB6Printing.vbPRPSExecutive
            Case PaperSourceKind.TractorFeed
                Return VB6Printing.vbPRPSA3
            Case PaperSourceKind.SmallFormat
                Return VB6Printing.vbPRPSA4
            Case PaperSourceKind.LargeFormat
                Return VB6Printing.vbPRPSA4Small
            Case PaperSourceKind.LargeCapacity
                Return VB6Printing.vbPRPSA5
            Case PaperSourceKind.Cassette
                Return VB6Printing.vbPRPSFolio
            Case Else
                ' Any other kind, such as Custom, also maps to 7, the value of vbPRBNAuto.
                Return VB6Printing.vbPRPSExecutive
        End Select
    End Function

End Module
