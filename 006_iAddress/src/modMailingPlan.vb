Option Compare Text
Option Explicit On
Option Strict On

''' <summary>
''' Mail type, size, container and pallet numbers are translated here into the short codes written
''' to the postal service's files, and any unmapped value becomes an empty string.
''' </summary>
Module modMailingPlan
    Public Const BARCODE_FONT As String = "iAddCode128Small"
    Public Const BARCODE_FONT_MONOPAL As String = "iAddCode128"
    Public Const BARCODE_FONT_SIZE As Short = 20
    Public Const BARCODE_FONT_SIZE_LOW_DPI As Short = 16
    Public Const BARCODE_FONT_SIZE_MONOPAL As Short = 22
    Public Const BARCODE_FONT_SIZE_MONOPAL_300 As Short = 24

    'Service Offerings
    Private Const ST_PUBLICATION_MAIL As String = "6"
    Private Const ST_ADDRESSED_ADMAIL As String = "X"
    Private Const ST_PCT_MACHINEABLE As String = "V"
    Private Const ST_PCT_SPECIAL_HANDLING As String = "V"

    Private Const CT_A_SKID As String = "SK"
    Private Const CT_A_MONO As String = "MN"
    Private Const CT_A_FLATTUB As String = "HF"
    Private Const CT_A_LETTERFLATAINER As String = "LF"

    ''' <summary>
    ''' Types 17 and 18 both map to "V", so the offering code alone cannot tell them apart. Any
    ''' other type returns an empty string.
    ''' </summary>
    Public Function mailTypeToServiceOffering(ByRef mailType As Short) As String

        Select Case mailType
            Case 1, 15
                Return ST_ADDRESSED_ADMAIL

            Case 2
                Return ST_PUBLICATION_MAIL

            Case 17
                Return ST_PCT_MACHINEABLE

            Case 18
                Return ST_PCT_SPECIAL_HANDLING
            Case Else
                Return ""

        End Select

    End Function

    ''' <summary>
    ''' Type 7 gets a service option but no service offering above, so callers cannot assume the two
    ''' lookups succeed together.
    ''' </summary>
    Public Function mailTypeToServiceOption(ByRef mailType As Short) As String

        Select Case mailType
            Case 1, 2, 15, 17
                Return Le("LCP")
            Case 7
                Return Le("NDG")
            Case Else
                Return ""
        End Select

    End Function

    ''' <summary>
    ''' Only types 15 and 17 carry a size code. Every other type returns an empty string whatever
    ''' the size.
    ''' </summary>
    Public Function GetCanadaPostMailSize(ByRef mailType As Short, ByRef mailSize As Short) As String

        If mailType = 15 OrElse mailType = 17 Then
            Select Case mailSize
                Case 1001
                    Return "SL"
                Case 1002
                    Return "OS"
                Case 1007
                    Return "DL"
                Case Else
                    Return ""
            End Select
        End If

        Return ""

    End Function


    ''' <summary>
    '''  Return the container type parsed from the metapack xml
    ''' </summary>
    ''' <param name="ContainerType">This will normally be the numeric value of the container as captured in modMetaPack.xml</param>
    ''' <returns>
    ''' <list><item>"LF" = LETTER_FLAT_TO_SORT_MACHINE</item>
    ''' <item>"HF" = CT_A_FLATTUB</item><item>"" = not valid type</item></list>
    ''' </returns>
    Public Function GetXMLContainerTypeAlpha(ByRef ContainerType As String) As String

        ' Matching is exact text against "2005" and "2004", so a value with spaces or leading
        ' zeros returns an empty string.
        Select Case (ContainerType)
            Case CStr(2005)
                Return CT_A_LETTERFLATAINER
            Case CStr(2004)
                Return CT_A_FLATTUB
            Case Else
                Return ""
        End Select

    End Function

    ''' <summary>
    ''' Returns value defined by canada post, for the xml file, PalletCode element
    ''' </summary>
    ''' <param name="palletVal">One of the PAL_ values</param>
    ''' <returns>Monobloc = MN, Skid = SK, or empty of error / no pallet</returns>
    Public Function GetXMLPalletTypeAlpha(ByRef palletVal As Short) As String

        ' The empty default is what gets returned for any pallet value other than 3002 or 3004.
        GetXMLPalletTypeAlpha = ""
        Select Case palletVal
            Case 3002
                Return CT_A_SKID
            Case 3004
                Return CT_A_MONO
        End Select

    End Function

End Module
