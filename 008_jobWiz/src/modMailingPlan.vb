''' <summary>
''' Turns a job's numeric mail type, mail size, container and pallet values into the short codes
''' written into a mailing plan. Each function returns an empty string for any value it has no code
''' for. Private constants hold those codes, and public constants name the barcode fonts and point
''' sizes.
''' </summary>
Module modMailingPlan

    Public Const BARCODE_FONT As String = "iAddCode128Small"
    Public Const BARCODE_FONT_MONOPAL As String = "iAddCode128"
    Public Const BARCODE_FONT_SIZE As Short = 20
    Public Const BARCODE_FONT_SIZE_LOW_DPI As Short = 16
    Public Const BARCODE_FONT_SIZE_MONOPAL As Short = 22
    Public Const BARCODE_FONT_SIZE_MONOPAL_300 As Short = 24

    ''' <summary>
    ''' Both PCT offerings share the code "V", so mail types 17 and 18 produce the same service
    ''' offering.
    ''' </summary>
    Private Const ST_PUBLICATION_MAIL As String = "6"
    Private Const ST_ADDRESSED_ADMAIL As String = "X"
    Private Const ST_PCT_MACHINEABLE As String = "V"
    Private Const ST_PCT_SPECIAL_HANDLING As String = "V"

    Private Const CT_A_SKID As String = "SK"
    Private Const CT_A_MONO As String = "MN"
    Private Const CT_A_FLATTUB As String = "HF"
    Private Const CT_A_LETTERFLATAINER As String = "LF"


    ''' <summary>
    ''' Types 1 and 15 both map to the admail code. Any type not listed returns "" rather than
    ''' raising an error.
    ''' </summary>
    Public Function mailTypeToServiceOffering(ByRef mailType As Short) As String
        Select Case mailType
            Case 1, 15
                mailTypeToServiceOffering = ST_ADDRESSED_ADMAIL
            Case 2
                mailTypeToServiceOffering = ST_PUBLICATION_MAIL
            Case 17
                mailTypeToServiceOffering = ST_PCT_SPECIAL_HANDLING
            Case 18
                mailTypeToServiceOffering = ST_PCT_MACHINEABLE
            Case Else
                mailTypeToServiceOffering = ""
        End Select
    End Function

    ''' <summary>
    ''' Types 1, 2, 15 and 17 share one option and type 7 gets another; only the tag passed to Le
    ''' differs. Any other type returns "".
    ''' </summary>
    Public Function mailTypeToServiceOption(ByRef mailType As Short) As String
        Select Case mailType
            Case 1, 2, 15, 17
                mailTypeToServiceOption = Le("LCP")
            Case 7
                mailTypeToServiceOption = Le("NDG")
            Case Else
                mailTypeToServiceOption = ""
        End Select
    End Function

    ''' <summary>
    ''' Size codes exist only for mail types 15 and 17. Any other type, or an unlisted size code,
    ''' returns "".
    ''' </summary>
    Public Function GetCanadaPostMailSize(ByRef mailType As Short, ByRef mailSize As Short) As String
        Select Case mailType
            Case 15, 17
                Select Case mailSize
                    Case 1001
                        GetCanadaPostMailSize = "SL"
                    Case 1002
                        GetCanadaPostMailSize = "OS"
                    Case 1007
                        GetCanadaPostMailSize = "DL"
                    Case Else
                        GetCanadaPostMailSize = ""
                End Select
            Case Else
                GetCanadaPostMailSize = ""
        End Select
    End Function

    ''' <summary>
    ''' The container type arrives as text and is compared with CStr of a number. Only the exact
    ''' digits, such as "2005", match; padded or other text returns "".
    ''' </summary>
    Public Function GetXMLContainerTypeAlpha(ByRef ContainerType As String) As String
        Select Case ContainerType
            Case CStr(2005)
                Return CT_A_LETTERFLATAINER 'LF
            Case CStr(2004)
                Return CT_A_FLATTUB 'HF
            Case Else
                Return ""
        End Select
    End Function

    ''' <summary>
    ''' Pallet value 3004 gives the mono code and 3002 the skid code. Any other value keeps the
    ''' preset "".
    ''' </summary>
    Public Function GetXMLPalletTypeAlpha(ByRef palletVal As Short) As String
        GetXMLPalletTypeAlpha = ""
        Select Case palletVal
            Case 3004
                GetXMLPalletTypeAlpha = CT_A_MONO
            Case 3002
                GetXMLPalletTypeAlpha = CT_A_SKID
        End Select
    End Function

End Module
