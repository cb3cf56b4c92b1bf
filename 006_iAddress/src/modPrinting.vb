' Connects System.Drawing.Printing settings to combo boxes and to VB6-style printer constants.
' Printers, paper sources, paper sizes and resolutions are looked up by name or kind on a
' PrinterSettings, and when nothing matches the caller's default is returned. The combo-box
' fillers set module-level flags so that the selection events they raise cannot re-enter them.
' Translation functions map VB6 paper-size, bin and quality codes to and from .NET names and
' kinds, and two scale functions convert between pixels and VB6 ScaleMode units using a Graphics
' object's DPI. Option Compare Text makes each = and Select Case string comparison here
' case-insensitive, which includes the paper-size name matching.
Option Compare Text
Imports System.Drawing.Printing
Imports System.Management

Module modPrinting
    ''' <summary>
    ''' The print-progress window's stop request (PrintProgressForm sets it to "1" on Cancel or
    ''' close) and its closing flag.
    ''' </summary>
    Public CancelPrint As String = String.Empty
    Public FormIsUnloading As Boolean
#Region " Printing Functions related to properties, size (type) and string formats "
    ''' <summary>
    ''' Re-entrancy guard for SetPrinterList. It lives at module level, so one flag serves every
    ''' combo box: while one printer list is being filled, a call for any other printer list is
    ''' skipped as well.
    ''' </summary>
    Private settingPrinter As Boolean = False
    ''' <summary>
    ''' The same kind of guard for SetPaperBinList, likewise shared by all bin combo boxes.
    ''' </summary>
    Private settingPaperSource As Boolean = False
    Public Enum ScaleModeConstants
        In2Px = 96
    End Enum
    ''' <summary>
    ''' Numeric ScaleMode codes. FromPixelsVB6Graphics and ToPixelsVB6Graphics convert only twips,
    ''' points, pixels, inches, millimetres, centimetres and himetric; the other codes fall to their
    ''' Case Else.
    ''' </summary>
    Public Enum VB6ScaleModeConstants
        vbUser = 0
        vbTwips = 1
        vbPoints = 2
        vbPixels = 3
        vbCharacters = 4
        vbInches = 5
        vbMillimeters = 6
        vbCentimeters = 7
        vbHimetric = 8
        vbContainerPosition = 9
        vbContainerSize = 10
    End Enum
    ''' <summary>
    ''' Members from different groups share numbers. For example, vbPRCMMonochrome, vbPRPSLetter,
    ''' vbPRDPSimplex, vbPRORPortrait and vbPRBNUpper are all 1. A value therefore does not reveal
    ''' its group, and Select Case matches by number alone.
    ''' </summary>
    Public Enum VB6Printing
        vbPRCMMonochrome = 1
        vbPRCMColor = 2
        vbPRPSLetter = 1
        vbPRPSLetterSmall = 2
        vbPRPSTabloid = 3
        vbPRPSLedger = 4
        vbPRPSLegal = 5
        vbPRPSStatement = 6
        vbPRPSExecutive = 7
        vbPRPSA3 = 8
        vbPRPSA4 = 9
        vbPRPSA4Small = 10
        vbPRPSA5 = 11
        vbPRPSB4 = 12
        vbPRPSB5 = 13
        vbPRPSFolio = 14
        vbPRPSQuarto = 15
        vbPRPS10x14 = 16
        vbPRPS11x17 = 17
        vbPRPSNote = 18
        vbPRPSEnv9 = 19
        vbPRPSEnv10 = 20
        vbPRPSEnv11 = 21
        vbPRPSEnv12 = 22
        vbPRPSEnv14 = 23
        vbPRPSCSheet = 24
        vbPRPSDSheet = 25
        vbPRPSESheet = 26
        vbPRPSEnvDL = 27
        vbPRPSEnvC5 = 28
        vbPRPSEnvC3 = 29
        vbPRPSEnvC4 = 30
        vbPRPSEnvC6 = 31
        vbPRPSEnvC65 = 32
        vbPRPSEnvB4 = 33
        vbPRPSEnvB5 = 34
        vbPRPSEnvB6 = 35
        vbPRPSEnvItaly = 36
        vbPRPSEnvMonarch = 37
        vbPRPSEnvPersonal = 38
        vbPRPSFanfoldUS = 39
        vbPRPSFanfoldStdGerman = 40
        vbPRPSFanfoldLglGerman = 41
        vbPRPSUser = 256
        vbPRPQDraft = -1
        vbPRPQLow = -2
        vbPRPQMedium = -3
        vbPRPQHigh = -4
        vbPRDPSimplex = 1
        vbPRDPHorizontal = 2
        vbPRDPVertical = 3
        vbPRORPortrait = 1
        vbPRORLandscape = 2
        vbPRBNUpper = 1
        vbPRBNLower = 2
        vbPRBNMiddle = 3
        vbPRBNManual = 4
        vbPRBNEnvelope = 5
        vbPRBNEnvManual = 6
        vbPRBNAuto = 7
        vbPRBNTractor = 8
        vbPRBNSmallFmt = 9
        vbPRBNLargeFmt = 10
        vbPRBNLargeCapacity = 11
        vbPRBNCassette = 14
    End Enum
    Function AnyPrinterExists() As Boolean
        Return (PrinterSettings.InstalledPrinters.Count > 0)
    End Function
    ''' <summary>
    ''' The printer's measurement Graphics. Mono makes none (NotImplementedException): the screen's
    ''' then, as the printer's page is laid out in hundredths of an inch whatever its resolution.
    ''' </summary>
    Function MeasurementGraphics(ByVal settings As PrinterSettings) As Graphics
        Try
            Return settings.CreateMeasurementGraphics()
        Catch ex As NotImplementedException
            Return Graphics.FromImage(New Bitmap(1, 1))
        End Try
    End Function
    ''' <summary>
    ''' Case and surrounding spaces are ignored on both sides, so " hp laser " matches an installed
    ''' "HP Laser". A null or empty name throws before the scan, and the argument is never changed.
    ''' </summary>
    Function DoesPrinterExist(ByRef printerName As String) As Boolean
        If String.IsNullOrEmpty(printerName) Then
            Throw New ArgumentNullException("No provided printer name")
        End If
        For Each p As String In PrinterSettings.InstalledPrinters
            If printerName.ToUpper().Trim() = p.ToUpper().Trim() Then
                Return True
            End If
        Next
        Return False
    End Function
    ''' <summary>
    ''' The no-printers check runs first, so with nothing installed even an empty name raises
    ''' IndexOutOfRangeException rather than ArgumentNullException.
    ''' </summary>
    Function SetPrinterByName(ByRef printerName As String) As PrinterSettings
        Dim printerFound As Boolean = False
        Dim pSettings As New PrinterSettings
        If PrinterSettings.InstalledPrinters.Count = 0 Then Throw New IndexOutOfRangeException("No installed printers")
        If String.IsNullOrEmpty(printerName) Then
            Throw New ArgumentNullException("No provided printer name")
        End If
        For Each s As String In PrinterSettings.InstalledPrinters
            If s.ToUpper().Trim() = printerName.ToUpper().Trim() Then
                printerFound = True
                Exit For
            End If
        Next
        If Not printerFound Then Throw New IndexOutOfRangeException("Printer name refers to a printer that is not installed.")
        ' The match above ignores case and spaces, but the caller's string is assigned exactly as
        ' passed, so its spacing and case reach the PrinterSettings unchanged.
        pSettings.PrinterName = printerName
        Return pSettings
    End Function
    ''' <summary>
    ''' Refills the combo with the installed printers and selects printerName if it is listed.
    ''' Otherwise it selects the default printer, and if that also leaves nothing selected, the
    ''' first entry.
    ''' </summary>
    Sub SetPrinterList(ByRef cmbPrinterList As ComboBox, Optional ByVal printerName As String = "")
        If settingPrinter Then Exit Sub 'Already setting printers will cause more events to fire
        ' Exit Sub inside the Try still runs Finally, so the flag is cleared even when no printer
        ' is installed and the list is left empty.
        Try
            settingPrinter = True
            cmbPrinterList.Items.Clear()
            If AnyPrinterExists() = False Then Exit Sub
            For Each prtr As String In PrinterSettings.InstalledPrinters
                cmbPrinterList.Items.Add(prtr)
            Next
            'pick default printer or first item in the list if there is no default
            If cmbPrinterList.Items.Contains(printerName) Then
                cmbPrinterList.SelectedItem = printerName
            Else
                ' A new PrinterSettings starts on the system default printer, so its name picks
                ' that printer; if this leaves nothing selected, the next line falls back to item
                ' 0.
                cmbPrinterList.SelectedItem = (New PrinterSettings()).PrinterName
            End If
            If cmbPrinterList.Items.Count > 0 And cmbPrinterList.SelectedIndex = -1 Then cmbPrinterList.SelectedIndex = 0
        Finally
            settingPrinter = False
        End Try
    End Sub
    ''' <summary>
    ''' Lists the source names of pSettings in PaperSources order and selects BinName, falling back
    ''' to the first bin. A Nothing pSettings leaves the list cleared and empty. BinName is only
    ''' read.
    ''' </summary>
    Sub SetPaperBinList(ByRef pSettings As PrinterSettings, ByRef cmbPaperBins As ComboBox, ByRef BinName As String)
        If settingPaperSource Then Exit Sub 'Already setting source will cause more events to fire
        Try
            settingPaperSource = True
            cmbPaperBins.Items.Clear()
            If pSettings Is Nothing Then Exit Sub
            For Each src As PaperSource In pSettings.PaperSources
                cmbPaperBins.Items.Add(src.SourceName)
            Next
            cmbPaperBins.SelectedItem = BinName
            If cmbPaperBins.Items.Count > 0 And cmbPaperBins.SelectedIndex = -1 Then cmbPaperBins.SelectedIndex = 0
        Finally
            settingPaperSource = False
        End Try
    End Sub
    ''' <summary>
    ''' The = comparison is case-insensitive under Option Compare Text but not trimmed, unlike the
    ''' source lookups. The first match in PaperSizes order wins, and an empty name returns the
    ''' default without scanning.
    ''' </summary>
    Function LoadPaperSize(ByRef pSettings As PrinterSettings, paperSizeName As String, ByVal defaultPaperSize As PaperSize) As PaperSize
        'Verifies the prinSize name exist and returns the matching paper size object, otherwise load the PrinterSettings default
        If paperSizeName = "" Then Return defaultPaperSize
        For Each pSize As PaperSize In pSettings.PaperSizes
            If pSize.PaperName = paperSizeName Then
                Return pSize
            End If
        Next
        Return defaultPaperSize
    End Function
    ''' <summary>
    ''' Resolves in two steps: raw kind to the first source name with that kind, then that name back
    ''' to the first source bearing it. If no source has the raw kind, the name is "", so the result
    ''' is normally the default.
    ''' </summary>
    Function LoadPaperSource(ByRef pSettings As PrinterSettings, rawKind As PaperSourceKind, Optional ByVal defaultPaperSource As PaperSource = Nothing) As PaperSource
        Return LoadPaperSource(pSettings, GetPaperBinNameByRawKind(pSettings, rawKind), defaultPaperSource)
    End Function
    ''' <summary>
    ''' Names are compared trimmed and upper-cased, so " tray 1" matches "Tray 1". sourceName must
    ''' not be Nothing, and an omitted default means Nothing comes back when there is no match.
    ''' </summary>
    Function LoadPaperSource(ByRef pSettings As PrinterSettings, sourceName As String, Optional ByVal defaultPaperSource As PaperSource = Nothing) As PaperSource
        'Verifies a source name and returns the matching source object, otherwise load the PrinterSettings default
        For Each src As PaperSource In pSettings.PaperSources
            If src.SourceName.ToUpper().Trim() = sourceName.ToUpper().Trim() Then Return src
        Next
        Return defaultPaperSource
    End Function
    ''' <summary>
    ''' Returns the name of the first source whose RawKind equals rawKind, or "" when none does.
    ''' </summary>
    Function GetPaperBinNameByRawKind(ByRef pSettings As PrinterSettings, ByRef rawKind As PaperSourceKind) As String
        For Each src As PaperSource In pSettings.PaperSources
            If src.RawKind = rawKind Then Return src.SourceName
        Next
        Return ""
    End Function
    ''' <summary>
    ''' LoadPaperSource is called without a default, so an unknown name gives Nothing, which is
    ''' reported as -1.
    ''' </summary>
    Function GetPaperBinRawKindByName(ByRef pSettings As PrinterSettings, ByRef paperSourceName As String) As Integer
        Dim paperSource As PaperSource = LoadPaperSource(pSettings, paperSourceName)
        If paperSource Is Nothing Then Return -1
        Return paperSource.RawKind
    End Function
    ''' <summary>
    ''' If several entries share the requested Kind, the first in PrinterResolutions order is
    ''' returned; with no match, the default (Nothing when omitted) is returned.
    ''' </summary>
    Function LoadPrinterResolution(ByRef pSettings As PrinterSettings, resolutionKind As PrinterResolutionKind, Optional ByVal defaultPrinterResolution As PrinterResolution = Nothing) As PrinterResolution
        'Verifies a printresolutionkind exists and returns the matching printer resolution object, otherwise load the PrinterSettings default
        For Each pRes As PrinterResolution In pSettings.PrinterResolutions
            If pRes.Kind = resolutionKind Then Return pRes
        Next
        Return defaultPrinterResolution
    End Function
    ''' <summary>
    ''' Queries WMI's Win32_Printer for the printer named in pSettings and copies its caption,
    ''' driver name and port into a new PrinterProperties. Fields that are never found keep whatever
    ''' a fresh PrinterProperties holds.
    ''' </summary>
    Function LoadPrinterProperties(ByRef pSettings As PrinterSettings) As PrinterProperties
        Dim myPrinterProperties As New PrinterProperties

        ' Backslashes are doubled and quotes escaped for the WQL string literal, so "\\srv\Laser"
        ' becomes "\\\\srv\\Laser". The leading % makes LIKE a suffix match: any printer whose
        ' name ends in the given name qualifies.
        Dim w32Printer As String = String.Format("SELECT * FROM Win32_Printer WHERE Name LIKE '%{0}'", pSettings.PrinterName.Replace("\", "\\").Replace("'", "\'"))
        Using searcher As New ManagementObjectSearcher(w32Printer)
            Using printers As ManagementObjectCollection = searcher.Get()

                ' A ManagementException raised while enumerating is swallowed, and the method
                ' returns whatever fields had been filled before it.
                Try
                    ' When several printers match the suffix, each one overwrites the same three
                    ' fields, so the last one enumerated wins.
                    For Each printer As ManagementObject In printers
                        For Each aProp As PropertyData In printer.Properties
                            Select Case aProp.Name
                                Case "Caption"
                                    myPrinterProperties.PrinterName = aProp.Value.ToString()
                                Case "DriverName"
                                    myPrinterProperties.DriverName = aProp.Value.ToString()
                                Case "PortName"
                                    myPrinterProperties.Port = aProp.Value.ToString()
                            End Select
                        Next
                    Next
                Catch ex As ManagementException

                End Try
            End Using
        End Using

        Return myPrinterProperties
    End Function
    ''' <summary>
    ''' Draws text horizontally centred on the visible clip area at height y, in the Graphics
    ''' object's page units.
    ''' </summary>
    Sub PrintCentered(ByRef g As Graphics, ByRef printFont As Font, ByRef pageBrush As Brush, ByVal text As String, ByVal y As Single)
        'Measure the string
        Dim SizeOfString As Single
        ' Both the width and VisibleClipBounds are in page units. For a clip width of 800 and a
        ' string width of 200, x = 400 - 100 = 300. Text wider than the clip gets a negative x,
        ' and the centre is measured from 0, not from the clip's left edge.
        SizeOfString = g.MeasureString(text, printFont).Width
        'Find the center of the visible printer clip boundary
        'where x = center of string
        Dim x As Single = g.VisibleClipBounds.Width / 2.0F - SizeOfString / 2.0F
        'Then Print the String
        g.DrawString(text, printFont, pageBrush, x, y)
    End Sub
    ''' <summary>
    ''' Divides by the horizontal or vertical DPI to get inches, then scales to the requested unit.
    ''' For example, 192 pixels at 96 DPI gives 2 inches, which is 2880 twips, 144 points or 50.8
    ''' millimetres.
    ''' </summary>
    Function FromPixelsVB6Graphics(ByRef g As Graphics, ByRef vb6ScaleMode As VB6ScaleModeConstants, pixels As Double, horizontal As Boolean) As Double
        'Returns distance (Single) given the ScaleMode, horizontal (or vertical if False), and pixels
        'Used the same way VB6.ScaleX() and vb6.ScaleY() are used.
        Dim dpiScale As Single
        If horizontal Then dpiScale = g.DpiX Else dpiScale = g.DpiY
        Dim value As Double = pixels / dpiScale
        Select Case vb6ScaleMode
            Case VB6ScaleModeConstants.vbTwips
                Return value * 1440
            Case VB6ScaleModeConstants.vbPoints
                Return value * 72
            Case VB6ScaleModeConstants.vbPixels
                Return pixels
            Case VB6ScaleModeConstants.vbInches
                Return value
            Case VB6ScaleModeConstants.vbMillimeters
                Return value * 25.4
            Case VB6ScaleModeConstants.vbCentimeters
                Return value * 2.54
            Case VB6ScaleModeConstants.vbHimetric
                Return value * 2540.0#
            ' vbUser, vbCharacters and the container modes land here and give back the pixel count
            ' unchanged, the same result as vbPixels.
            Case Else
                'VB6 Error Invalid Procedure Call
                Return pixels
        End Select
    End Function
    ''' <summary>
    ''' The inverse of FromPixelsVB6Graphics: each unit is turned into inches and then multiplied by
    ''' the DPI. For example, 1440 twips is 1 inch, which is 96 pixels at 96 DPI.
    ''' </summary>
    Function ToPixelsVB6Graphics(ByRef g As Graphics, ByRef vb6ScaleMode As VB6ScaleModeConstants, scaleUnits As Double, horizontal As Boolean) As Double
        'Used the same way VB6.ScaleX and vb6.ScaleY are used
        Dim dpiScale As Single
        If horizontal Then dpiScale = g.DpiX Else dpiScale = g.DpiY
        Dim value As Double
        Select Case vb6ScaleMode
            Case VB6ScaleModeConstants.vbTwips
                value = scaleUnits / 1440
            Case VB6ScaleModeConstants.vbPoints
                value = scaleUnits / 72
            Case VB6ScaleModeConstants.vbPixels
                ' Dividing here and multiplying by the same DPI on return gives back the input,
                ' apart from floating-point rounding.
                value = scaleUnits / dpiScale
            Case VB6ScaleModeConstants.vbInches
                value = scaleUnits
            Case VB6ScaleModeConstants.vbMillimeters
                value = scaleUnits / 25.4
            Case VB6ScaleModeConstants.vbCentimeters
                value = scaleUnits / 2.54
            Case VB6ScaleModeConstants.vbHimetric
                value = scaleUnits / 2540.0#
        End Select
        ' For modes not listed, value stays 0, so the result is 0, unlike FromPixelsVB6Graphics,
        ' which returns its input for such modes.
        Return value * dpiScale
    End Function
    ''' <summary>
    ''' Rotated, Transverse, Extra and Plus variants collapse onto their base size, and matching is
    ''' case-insensitive under Option Compare Text. Unknown names return 0, which is no member of
    ''' VB6Printing.
    ''' </summary>
    Function FindVB6PaperSize(pageSizeName As String) As VB6Printing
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
            ' vbPRCMMonochrome has the value 1, the same as vbPRPSLetter. Likewise, vbPRCMColor
            ' below is 2, the same as vbPRPSLetterSmall.
            Case "Letter", "LetterExtra", "LetterExtraTransverse", "LetterPlus", "LetterRotated", "LetterTransverse"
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
                Return 0
        End Select
    End Function
    ''' <summary>
    ''' Maps a VB6 paper-size code to a base size name. Variants are not recovered: "A4Rotated" goes
    ''' to vbPRPSA4 and back as "A4". vbPRPSUser and unlisted codes give "".
    ''' </summary>
    Function FindNETPaperSizeName(vb6PageSize As VB6Printing) As String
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
            ' This case matches the value 1, so vbPRPSLetter gives "Letter" too; likewise,
            ' vbPRPSLetterSmall (2) gives "LetterSmall".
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
    ''' Only the four quality codes map to named kinds; any other value, including members of other
    ''' groups, yields Custom.
    ''' </summary>
    Function FindNETPrinterResolutionKind(vb6PrinterResolution As VB6Printing) As PrinterResolutionKind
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
    ''' The integer codes match the vbPRBN values. Anything unlisted, such as 0, 12, 13 or values
    ''' above 14, becomes FormSource.
    ''' </summary>
    Function FindNETPrinterPaperSourceRawKind(vb6PaperBin As Integer) As PaperSourceKind
        Select Case vb6PaperBin
            Case 1 'Upper
                Return PaperSourceKind.Upper
            Case 2 'Lower
                Return PaperSourceKind.Lower
            Case 3 'Middle
                Return PaperSourceKind.Middle
            Case 4 'Manual
                Return PaperSourceKind.Manual
            Case 5 'Envelope
                Return PaperSourceKind.Envelope
            Case 6 'Manual Envelope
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
    ''' The members returned carry other groups' names, but each one's value equals the matching
    ''' vbPRBN code: Middle yields vbPRPSTabloid (3), the value of vbPRBNMiddle, and Cassette yields
    ''' vbPRPSFolio (14), the value of vbPRBNCassette.
    ''' </summary>
    Function FindVB6PaperBin(psRawKind As PaperSourceKind) As VB6Printing
        Select Case psRawKind
            Case PaperSourceKind.Upper 'value of 1
                Return VB6Printing.vbPRCMMonochrome
            Case PaperSourceKind.Lower 'value of 2
                Return VB6Printing.vbPRCMColor
            Case PaperSourceKind.Middle 'value of 3
                Return VB6Printing.vbPRPSTabloid
            Case PaperSourceKind.Manual 'value of 4
                Return VB6Printing.vbPRPSLedger
            Case PaperSourceKind.Envelope 'value of 5
                Return VB6Printing.vbPRPSLegal
            Case PaperSourceKind.ManualFeed 'value of 6
                Return VB6Printing.vbPRPSStatement
            ' FormSource, which FindNETPrinterPaperSourceRawKind returns for unknown codes, comes
            ' back as 7. So a code such as 99 goes out as FormSource and returns as 7.
            Case PaperSourceKind.AutomaticFeed, PaperSourceKind.FormSource 'value of 7
                Return VB6Printing.vbPRPSExecutive
            Case PaperSourceKind.TractorFeed 'value of 8
                Return VB6Printing.vbPRPSA3
            Case PaperSourceKind.SmallFormat 'value of 9
                Return VB6Printing.vbPRPSA4
            Case PaperSourceKind.LargeFormat 'value of 10
                Return VB6Printing.vbPRPSA4Small
            Case PaperSourceKind.LargeCapacity 'value of 11
                Return VB6Printing.vbPRPSA5
            Case PaperSourceKind.Cassette 'value of 14
                Return VB6Printing.vbPRPSFolio
            ' Kinds with no case of their own, such as Custom, also come back as 7.
            Case Else
                Return VB6Printing.vbPRPSExecutive
        End Select
    End Function
#End Region

End Module
