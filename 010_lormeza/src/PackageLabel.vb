' Holds the layout settings for a package label drawn on a PdfSharp page: the paper and grid, the
' label size, the fonts, which sections to draw, and where each section sits. Label width and
' height are saved with WriteToINI and reloaded in the constructor. Each change to either one
' recomputes the private LabelSize key ("4X6", "6X3", "4X4" or "0X0"). Nearly every Do* flag and
' placement property branches on that key and on CustomsLabel. Placements are computed on each
' read and build on one another, so setting ReturnAddressHeight or EndorsementHeight moves the
' later sections down.
Imports lormeza.modStandardUtils

''' <summary>
''' Sizes and offsets are plain Doubles in the same units as the label dimensions, whose default is
''' 4 by 6.
''' </summary>
Public Class PackageLabel
    Public Property PaperType As PdfSharp.PageSize
    Public Property PaperOrientation As PdfSharp.PageOrientation
    Public Property Rows As Integer
    Public Property Columns As Integer
    Public Property PageTopMargin As Double
    Public Property PageLeftMargin As Double
    Public Property SpaceBetweenRows As Double
    Public Property SpaceBetweenColumns As Double
    ''' <summary>
    ''' Font sizes are kept as strings. LoadSettings sets "10" here and "6" for the return address.
    ''' </summary>
    Public Property DeliveryAddressFontSize As String
    Public Property ReturnAddressFontSize As String
    ''' <summary>
    ''' Switches many fonts, margins and block sizes to their customs variants, and is read live by
    ''' every dependent property.
    ''' </summary>
    Public Property CustomsLabel As Boolean
    ''' <summary>
    ''' The getter returns the in-memory value when it is not blank. Otherwise it falls back to
    ''' ReadFromINI under PKG_DELIVERY_ADDRESS with an empty default. The setter always writes
    ''' through, so assigning a blank value also stores it, and later reads fall back to the stored
    ''' value.
    ''' </summary>
    Public Property DeliveryAddress As String
        Get
            If String.IsNullOrWhiteSpace(_DeliveryAddress) Then
                Return ReadFromINI(PKG_DELIVERY_ADDRESS, String.Empty)
            Else
                Return _DeliveryAddress
            End If
        End Get
        Set(value As String)
            _DeliveryAddress = value
            WriteToINI(PKG_DELIVERY_ADDRESS, _DeliveryAddress)
        End Set
    End Property
    ''' <summary>
    ''' Works like DeliveryAddress, using the PKG_RETURN_ADDRESS key.
    ''' </summary>
    Public Property ReturnAddress As String
        Get
            If String.IsNullOrWhiteSpace(_ReturnAddress) Then
                Return ReadFromINI(PKG_RETURN_ADDRESS, String.Empty)
            Else
                Return _ReturnAddress
            End If
        End Get
        Set(value As String)
            _ReturnAddress = value
            WriteToINI(PKG_RETURN_ADDRESS, _ReturnAddress)
        End Set
    End Property
    Public Property LabelHeight As Double
        Get
            Return _LabelHeight
        End Get
        Set(value As Double)
            ' Assigning the height writes it back under PKG_LABEL_HEIGHT and then re-derives
            ' LabelSize from the current width. Setting width and height one after another
            ' therefore leaves a correct key only after the second call.
            _LabelHeight = value
            If value < 100 Then
                _LabelHeight = value
            End If
            WriteToINI(PKG_LABEL_HEIGHT, CStr(_LabelHeight))
            SetLabelSize()
        End Set
    End Property
    Public Property LabelWidth As Double
        Get
            Return _LabelWidth
        End Get
        Set(value As Double)
            ' Assigning the width saves it under PKG_LABEL_WIDTH and then re-derives LabelSize
            ' from the current height.
            _LabelWidth = value
            If value < 100 Then
                _LabelWidth = value
            End If
            WriteToINI(PKG_LABEL_WIDTH, CStr(_LabelWidth))
            SetLabelSize()
        End Set
    End Property
    ''' <summary>
    ''' Builds "&lt;width&gt;X&lt;height&gt;" from the two Doubles and keeps it only if it exactly
    ''' matches a supported size. For example, width 4 and height 6 give "4X6", and width 6 and
    ''' height 3 give "6X3". Width 4.5 gives "4.5X6", which falls to "0X0", and every section flag
    ''' then returns False.
    ''' </summary>
    Private Sub SetLabelSize()
        Dim x = LabelWidth.ToString & "X" & LabelHeight.ToString
        Select Case x
            Case LABEL_SIZE_4X6
                LabelSize = LABEL_SIZE_4X6
            Case LABEL_SIZE_6X3
                LabelSize = LABEL_SIZE_6X3
            Case LABEL_SIZE_4X4
                LabelSize = LABEL_SIZE_4X4
            Case Else
                LabelSize = LABEL_SIZE_UNKNOWN
        End Select
    End Sub
    Private _DeliveryAddress As String
    Private _ReturnAddress As String
    ''' <summary>
    ''' The size key that all the size-dependent properties switch on. It is only ever one of the
    ''' four LABEL_SIZE constants.
    ''' </summary>
    Private LabelSize As String
    Private _LabelHeight As Double
    Private _LabelWidth As Double
    ''' <summary>
    ''' Measured heights that callers can set. They are added into ENDORSEMENT_MARGIN_TOP and
    ''' ROUTE_CODE_MARGIN_TOP, and LoadSettings resets both to 0.
    ''' </summary>
    Public Property ReturnAddressHeight As Double
    Public Property EndorsementHeight As Double
    Public Property PrintStart As Integer
    Public Property PrintEnd As Integer
    Public Property PrintReverse As String

    Const LABEL_SIZE_4X6 = "4X6"
    Const LABEL_SIZE_6X3 = "6X3"
    Const LABEL_SIZE_4X4 = "4X4"
    Const LABEL_SIZE_UNKNOWN = "0X0"

    Const PKG_LABEL_HEIGHT = "PKG_LABEL_HEIGHT"
    Const PKG_LABEL_WIDTH = "PKG_LABEL_WIDTH"
    Const PKG_DELIVERY_ADDRESS = "PKG_DELIVERY_ADDRESS"
    Const PKG_RETURN_ADDRESS = "PKG_RETURN_ADDRESS"

    ''' <summary>
    ''' The grid and margin defaults are fixed here, but the label size comes from stored settings.
    ''' Constructing an instance therefore reads, and through the setters rewrites, the width and
    ''' height keys.
    ''' </summary>
    Public Sub New()
        'set defaults
        PaperType = PdfSharp.PageSize.Letter
        PaperOrientation = PdfSharp.PageOrientation.Portrait
        Rows = 1
        Columns = 1
        PageTopMargin = 0.0
        PageLeftMargin = 0.0
        SpaceBetweenRows = 0.0
        SpaceBetweenColumns = 0.0
        LoadSettings()
    End Sub
    ''' <summary>
    ''' A spacing value that depends on the label type: 1/32 (0.03125) for customs labels and 1/16
    ''' (0.0625) otherwise.
    ''' </summary>
    Public ReadOnly Property CLEARSPACE As Double
        Get
            If CustomsLabel Then
                Return 1 / 32
            Else
                Return 1 / 16
            End If
        End Get
    End Property
    Private Sub LoadSettings()
        ' While the width is assigned, _LabelHeight is still 0, so LabelSize is briefly "0X0"
        ' until the next line sets the height.
        LabelWidth = GetAnyNumber(ReadFromINI(PKG_LABEL_WIDTH, 4))
        LabelHeight = GetAnyNumber(ReadFromINI(PKG_LABEL_HEIGHT, 6))
        ' A zero in either dimension, such as one produced by an unreadable stored value, resets
        ' the label to 4 by 6 and saves that pair. The 4x6 layout is then used.
        If LabelWidth = 0 OrElse LabelHeight = 0 Then
            LabelWidth = 4
            LabelHeight = 6
            WriteToINI(PKG_LABEL_WIDTH, 4)
            WriteToINI(PKG_LABEL_HEIGHT, 6)
        End If
        ReturnAddressHeight = 0
        EndorsementHeight = 0
        ' Recomputes the key once both dimensions are final.
        SetLabelSize()
        DeliveryAddressFontSize = "10"
        ReturnAddressFontSize = "6"
    End Sub
    Public ReadOnly Property FONT As String
        Get
            If CustomsLabel Then
                Return "arial"
            Else
                Return "helvetica"
            End If
        End Get
    End Property
    Public ReadOnly Property FontBold As String
        Get
            If CustomsLabel Then
                Return "arialbd"
            Else
                Return "helvetica"
            End If
        End Get
    End Property
    ''' <summary>
    ''' Mail class 103 gets 14. Every other value, whether listed with a body, listed with an empty
    ''' body, or not listed at all, reaches a return of 20.
    ''' </summary>
    Public Function SERVICE_BANNER_FONT_SIZE(MAILCLASS As Integer) As Integer
        Select Case MAILCLASS
            Case 106
                Return 20
            Case 100
                Return 20
            Case 111
                Return 20
            Case 101
                Return 20
            Case 108
                Return 20
            Case 103
                Return 14
            Case 102
            Case 104
            Case 105
            Case 107
        End Select
        Return 20
    End Function
    Public ReadOnly Property SupportedLabelSizes As String
        Get
            ' A pipe-delimited list in lower case with a trailing separator. Splitting it on "|"
            ' gives an empty last element.
            Return "4x6|6x3|4x4|"
        End Get
    End Property
    ''' <summary>
    ''' Only the 4x6 size draws the service icon block. The other section flags follow the same
    ''' pattern: 4x6 enables everything, 4x4 and 6x3 enable a subset, and "0X0" enables nothing.
    ''' </summary>
    Public ReadOnly Property DoServiceIconBlock As Boolean
        Get
            Select Case LabelSize
                Case LABEL_SIZE_4X6
                    Return True
                Case LABEL_SIZE_4X4
                    Return False
                Case LABEL_SIZE_6X3
                    Return False
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property DoServiceBanner As Boolean
        Get
            Select Case LabelSize
                Case LABEL_SIZE_4X6
                    Return True
                Case LABEL_SIZE_4X4
                    Return False
                Case LABEL_SIZE_6X3
                    Return False
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property DoReturnAddress As Boolean
        Get
            Select Case LabelSize
                Case LABEL_SIZE_4X6
                    Return True
                Case LABEL_SIZE_4X4
                    Return True
                Case LABEL_SIZE_6X3
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property DoRouteCode As Boolean
        Get
            Select Case LabelSize
                Case LABEL_SIZE_4X6
                    Return True
                Case LABEL_SIZE_4X4
                    Return False
                Case LABEL_SIZE_6X3
                    Return False
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property DoEndorsement As Boolean
        Get
            Select Case LabelSize
                Case LABEL_SIZE_4X6
                    Return True
                Case LABEL_SIZE_4X4
                    Return True
                Case LABEL_SIZE_6X3
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property DoDeliveryAddress As Boolean
        Get
            Select Case LabelSize
                Case LABEL_SIZE_4X6
                    Return True
                Case LABEL_SIZE_4X4
                    Return True
                Case LABEL_SIZE_6X3
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The 6x3 size keeps the user segment but the 4x4 size does not.
    ''' </summary>
    Public ReadOnly Property DoUserSegment As Boolean
        Get
            Select Case LabelSize
                Case LABEL_SIZE_4X6
                    Return True
                Case LABEL_SIZE_4X4
                    Return False
                Case LABEL_SIZE_6X3
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#Region "4x6 placements"
    Public ReadOnly Property CUSTOMS_WIDTH As Double = 2.8125
    Public ReadOnly Property CUSTOMS_FROM_WIDTH As Double = 0.15625
    Public ReadOnly Property CUSTOMS_TO_WIDTH As Double = 0.4375
    Public ReadOnly Property CUSTOMS_DECLARATION_HEIGHT As Double = 0.25
    Public ReadOnly Property CUSTOMS_ORIGIN_WIDTH As Double = 0.8125
    ''' <summary>
    ''' These tops stack down the customs form from the declaration. They come to 0.4375 for item
    ''' category, 0.59375 for exemptions, 0.75 for description, 1.75 for the chart, 3.0 for legal
    ''' text and 3.5625 for the signature.
    ''' </summary>
    Public ReadOnly Property CUSTOMS_ITEMCATEGORY_TOP As Double
        Get
            Return CUSTOMS_DECLARATION_HEIGHT + 3 / 16
        End Get
    End Property
    Public ReadOnly Property CUSTOMS_EXEMPTIONS_TOP As Double
        Get
            Return CUSTOMS_ITEMCATEGORY_TOP + 5 / 32
        End Get
    End Property
    Public ReadOnly Property CUSTOMS_DESCRIPTION_TOP As Double
        Get
            Return CUSTOMS_EXEMPTIONS_TOP + 5 / 32
        End Get
    End Property
    Public ReadOnly Property CUSTOMS_DESCRIPTION_TITLE_HEIGHT As Double = 0.09375
    Public ReadOnly Property CUSTOMS_CHART_TOP As Double
        Get
            Return CUSTOMS_DESCRIPTION_TOP + 1
        End Get
    End Property
    Public ReadOnly Property CUSTOMS_LEGAL_TOP As Double
        Get
            Return CUSTOMS_CHART_TOP + 1.25
        End Get
    End Property
    Public ReadOnly Property CUSTOMS_SIGNATURE As Double
        Get
            Return CUSTOMS_LEGAL_TOP + 9 / 16
        End Get
    End Property
    ''' <summary>
    ''' This width depends on the label size through BARCODE_HEIGHT. For a 4x6 customs label it is
    ''' 2.8125 - 1.1875 = 1.625.
    ''' </summary>
    Public ReadOnly Property CUSTOMS_DECLARATION_WIDTH As Double
        Get
            Return CUSTOMS_WIDTH - BARCODE_HEIGHT
        End Get
    End Property
    Public ReadOnly Property CUSTOMS_CHART_QTY_WIDTH As Double = 0.25
    Public ReadOnly Property CUSTOMS_CHART_WGT_WIDTH As Double = 0.4375
    Public ReadOnly Property CUSTOMS_CHART_VALUE_WIDTH As Double = 0.3125
    Public ReadOnly Property CUSTOMS_CHART_TARIFF_WIDTH As Double = 0.625
    Public ReadOnly Property NUDGE As Double = 0.03125
    ''' <summary>
    ''' The customs variant shrinks the icon block from 1 by 1 to 0.5 wide by 0.875 high.
    ''' </summary>
    Public ReadOnly Property SERVICE_ICON_BLOCK_WIDTH As Double
        Get
            If CustomsLabel Then
                Return 0.5
            Else
                Return 1
            End If
        End Get
    End Property
    Public ReadOnly Property SERVICE_ICON_BLOCK_HEIGHT As Double
        Get
            If CustomsLabel Then
                Return 0.875
            Else
                Return 1
            End If
        End Get
    End Property
    Public ReadOnly Property SERVICE_ICON_MARGIN_LEFT As Double = 0.1875
    Public ReadOnly Property SERVICE_ICON_MARGIN_TOP As Double = 0.0
    ''' <summary>
    ''' This margin is 3/8 for a non-customs 4x6 label, 1/16 for a customs one, 1/8 for 4x4 and 6x3,
    ''' and 0 for an unknown size.
    ''' </summary>
    Public ReadOnly Property POSTAGE_PAYMENT_MARGIN_RIGHT As Double
        Get
            Select Case LabelSize
                Case LABEL_SIZE_4X6
                    If CustomsLabel Then
                        Return 1 / 16
                    Else
                        Return 3 / 8
                    End If
                Case LABEL_SIZE_4X4
                    Return 1 / 8
                Case LABEL_SIZE_6X3
                    Return 1 / 8
                Case Else
                    Return 0
            End Select
        End Get
    End Property
    Public ReadOnly Property POSTAGE_PAYMENT_MARGIN_TOP As Double
        Get
            Select Case LabelSize
                Case LABEL_SIZE_4X6
                    If CustomsLabel Then
                        Return 1 / 16
                    Else
                        Return 1 / 8
                    End If
                Case LABEL_SIZE_4X4
                    Return 1 / 8
                Case LABEL_SIZE_6X3
                    Return 1 / 8
                Case Else
                    Return 0
            End Select
        End Get
    End Property
    Public ReadOnly Property SERVICE_BANNER_MARGIN_TOP As Double = 1.0
    Public ReadOnly Property SERVICE_BANNER_CLEARANCE As Double = 1 / 16
    ''' <summary>
    ''' The banner has height only on 4x6, at 5/16. All other sizes return 0, which also removes it
    ''' from RETURN_ADDRESS_MARGIN_TOP.
    ''' </summary>
    Public ReadOnly Property SERVICE_BANNER_HEIGHT As Double
        Get
            Select Case LabelSize
                Case LABEL_SIZE_4X6
                    Return 5 / 16
            End Select
            Return 0
        End Get
    End Property
    Public ReadOnly Property ADDRESS_DELIVERY_SEGMENT_HEIGHT As Double
        Get
            ' Sizes other than 4x6 and 4x4 leave retVal at its default of 0.
            Dim retVal As Double
            Select Case LabelSize
                Case LABEL_SIZE_4X6
                    retVal = 2.6875
                Case LABEL_SIZE_4X4
                    retVal = 1
            End Select
            Return retVal
        End Get
    End Property
    ''' <summary>
    ''' For customs labels the return address starts to the right of the customs column and its
    ''' "from" strip: 2.8125 + 0.15625 + 0.03125 = 3.0.
    ''' </summary>
    Public ReadOnly Property RETURN_ADDRESS_MARGIN_LEFT As Double
        Get
            If CustomsLabel Then
                Return CUSTOMS_WIDTH + CUSTOMS_FROM_WIDTH + NUDGE
            Else
                Return 1 / 8
            End If
        End Get
    End Property
    ''' <summary>
    ''' For a non-customs 4x6 label the banner height, banner margin and a 6/64 gap add up to 0.3125
    ''' + 1.0 + 0.09375 = 1.40625. Customs 4x6 labels use a fixed 0.25.
    ''' </summary>
    Public ReadOnly Property RETURN_ADDRESS_MARGIN_TOP As Double
        Get
            Select Case LabelSize
                Case LABEL_SIZE_4X6
                    If CustomsLabel Then
                        Return 0.25
                    Else
                        Return SERVICE_BANNER_HEIGHT + SERVICE_BANNER_MARGIN_TOP + 6 / 64
                    End If
                Case LABEL_SIZE_4X4
                    Return 6 / 64
                Case LABEL_SIZE_6X3
                    Return 6 / 64
            End Select
            Return 0
        End Get
    End Property
    Public ReadOnly Property ENDORSEMENT_MARGIN_LEFT As Double = 0.125
    Public ReadOnly Property ENDORSEMENT_MARGIN_TOP As Double
        Get
            ' This adds a quarter step plus the measured return address height to the return
            ' address top. For a non-customs 4x6 label with both heights at 0, the result is
            ' 1.65625.
            Return RETURN_ADDRESS_MARGIN_TOP + 1 / 4 + ReturnAddressHeight
        End Get
    End Property
    ''' <summary>
    ''' For customs labels on 4x6 or 4x4 the address starts at 2.8125 + 0.4375 = 3.25. On 6x3 it
    ''' starts past the barcode section: 0.125 + 4 = 4.125, or 0.125 + 3.90625 = 4.03125 for
    ''' customs.
    ''' </summary>
    Public ReadOnly Property DELIVERY_ADDRESS_MARGIN_LEFT As Double
        Get
            Select Case LabelSize
                Case LABEL_SIZE_4X6
                    If CustomsLabel Then
                        Return CUSTOMS_WIDTH + CUSTOMS_TO_WIDTH
                    End If
                    Return 1 / 2
                Case LABEL_SIZE_4X4
                    If CustomsLabel Then
                        Return CUSTOMS_WIDTH + CUSTOMS_TO_WIDTH
                    End If
                    Return 1 / 2
                Case LABEL_SIZE_6X3
                    Return 1 / 8 + BARCODE_SECTION_WIDTH
                Case Else
                    Return 0
            End Select
        End Get
    End Property
    Public ReadOnly Property DELIVERY_ADDRESS_MARGIN_TOP As Double
        Get
            ' representative of the address area
            Dim retVal As Double
            ' Non-customs 4x6 and 4x4 labels place the address a quarter below the route code top,
            ' which is 1.90625 on 4x6 with zero measured heights. The 6x3 size measures up from
            ' BARCODE_TOP: 3.0 - (1/3 + 1.5) gives about 1.1667 without customs. Unknown sizes
            ' stay at 0.
            Select Case LabelSize
                Case LABEL_SIZE_4X6
                    If CustomsLabel Then
                        retVal = SERVICE_ICON_BLOCK_HEIGHT
                    Else
                        retVal = ROUTE_CODE_MARGIN_TOP + 0.25
                    End If
                Case LABEL_SIZE_4X4
                    If CustomsLabel Then
                        retVal = SERVICE_ICON_BLOCK_HEIGHT
                    Else
                        retVal = ROUTE_CODE_MARGIN_TOP + 0.25
                    End If
                Case LABEL_SIZE_6X3
                    retVal = 3.0 - BARCODE_TOP
            End Select
            Return retVal
        End Get
    End Property
    Public ReadOnly Property DELIVERY_ADDRESS_HEIGHT As Double
        Get
            If CustomsLabel Then
                Return 1.125
            Else
                Return 1 + 5 / 16
            End If
        End Get
    End Property
    Public ReadOnly Property DELIVERY_ADDRESS_WIDTH As Double = 2.5625
    Public ReadOnly Property ROUTE_CODE_MARGIN_LEFT As Double
        Get
            Select Case LabelSize
                Case LABEL_SIZE_4X6
                    Return 2.875
            End Select
            Return 0
        End Get
    End Property
    ''' <summary>
    ''' This is the return address top plus a quarter and both measured heights, so the delivery
    ''' address moves with any change to ReturnAddressHeight or EndorsementHeight.
    ''' </summary>
    Public ReadOnly Property ROUTE_CODE_MARGIN_TOP As Double
        Get
            Return RETURN_ADDRESS_MARGIN_TOP + 0.25 + ReturnAddressHeight + EndorsementHeight
        End Get
    End Property
    Public ReadOnly Property ROUTE_CODE_CLEAR_ZONE As Double = 1 / 16
    Public ReadOnly Property MILITARY_MAIL_DECLARATION_HEIGHT As Double = 1.4375
    Public ReadOnly Property BARCODE_BAR_HEIGHT As Double
        Get
            If CustomsLabel Then
                Return 800
            Else
                Return 1100
            End If
        End Get
    End Property
    Public ReadOnly Property BARCODE_HEIGHT As Double
        Get
            ' The 4x4 size adds the identification bar width to the non-customs height, giving
            ' 1.53125 whatever CustomsLabel is. The 4x6 and 6x3 sizes give 1.1875 for customs and
            ' 1.5 otherwise.
            Select Case LabelSize
                Case LABEL_SIZE_4X6, LABEL_SIZE_6X3
                    If CustomsLabel Then
                        Return 1 + 3 / 16
                    Else
                        Return 1.5
                    End If
                Case LABEL_SIZE_4X4
                    Return 1.5 + IDENTIFICATION_BAR_WIDTH
                Case Else
                    Return 0
            End Select
        End Get
    End Property
    Public ReadOnly Property BARCODE_TOP As Double
        Get
            ' This sums the user section and barcode heights. For a non-customs 4x6 label it is
            ' 0.5 + 1.5 = 2.0.
            Return USER_SECTION_HEIGHT + BARCODE_HEIGHT
        End Get
    End Property
    Public ReadOnly Property IDENTIFICATION_BAR_WIDTH_PEN As Double = 4
    Public ReadOnly Property IDENTIFICATION_BAR_WIDTH As Double = 0.03125 '1/32 inch as per USPS
    Public ReadOnly Property BARCODE_SECTION_WIDTH As Double
        Get
            ' Customs labels narrow the section by the waiver height: 4 - 0.09375 = 3.90625.
            If CustomsLabel Then
                Return 4 - WAIVER_HEIGHT
            Else
                Return 4
            End If
        End Get
    End Property
    ''' <summary>
    ''' These three offsets step back from the barcode top. For a non-customs 4x6 label they are
    ''' 1.9375 for the banner, 1.6875 for the barcode and 0.75 for the readable text.
    ''' </summary>
    Public ReadOnly Property BARCODE_BANNER_MARGIN_TOP As Double
        Get
            Return USER_SECTION_HEIGHT + BARCODE_HEIGHT - 1 / 16
        End Get
    End Property
    Public ReadOnly Property BARCODE_BARCODE_MARGIN_TOP As Double
        Get
            Return BARCODE_BANNER_MARGIN_TOP - 0.25
        End Get
    End Property
    Public ReadOnly Property BARCODE_READABLE_MARGIN_TOP As Double
        Get
            Return BARCODE_BARCODE_MARGIN_TOP - 15 / 16
        End Get
    End Property
    Public ReadOnly Property BARCODE_CLEAR_SPACE_Y As Double
        Get
            If CustomsLabel Then
                Return 0.25
            Else
                Return 3 / 16
            End If
        End Get
    End Property
    Public ReadOnly Property BARCODE_CLEAR_SPACE_X As Double = 0.25
    Public ReadOnly Property BARCODE_FONT_OFFSET As Double = 0.15625
    Public ReadOnly Property WAIVER_HEIGHT As Double = 0.09375
    ''' <summary>
    ''' The 4x6 size uses 0.5 and the 4x4 size uses half the identification bar width, 0.015625. The
    ''' 6x3 size and unknown sizes fall through to 1/3.
    ''' </summary>
    Public ReadOnly Property USER_SECTION_HEIGHT As Double
        Get
            Dim h As Double = 1 / 3
            Select Case LabelSize
                Case LABEL_SIZE_4X6
                    Return 0.5
                Case LABEL_SIZE_4X4
                    Return IDENTIFICATION_BAR_WIDTH / 2
            End Select
            Return h
        End Get
    End Property
#End Region
End Class
