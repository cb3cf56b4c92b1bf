' Holds serializable option sets for processing address and name data: gender labelling, geocoding
' choices, a description of the input source, and international correction settings.
' InputFileOptions is the central type. Assigning InputFile remembers the first non-blank path in
' originalInputFile and refreshes inputFileTypeFromSignature from getFileSignature. GetSConnect
' then picks a connection prefix from, in order, the retry string, the private ODBC string, or the
' file extension. Most column fields name an input column, and an empty string means that column
' is absent.
Imports System.IO
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports System.Security.Cryptography

''' <summary>
''' Names the column to read and the column to update, plus the label text written for each outcome
''' in each language. Nothing in this class stops allEnglish, allFrench and basedonAddress from all
''' being set at once.
''' </summary>
<Serializable()> Public Class GenderOptions
    Public Property genderize As Boolean = False
    Public Property columntoGenderize As String = ""
    Public Property columnUpdatedWithValue As String = ""
    Public Property allEnglish As Boolean = False
    Public Property allFrench As Boolean = False
    Public Property basedonAddress As Boolean = True
    Public Property englishMasculin As String = ""
    Public Property frenchMasculin As String = ""
    Public Property englishFeminine As String = ""
    Public Property frenchFeminine As String = ""
    Public Property englishAndrogynous As String = ""
    Public Property frenchAndrogynous As String = ""
    Public Property englishNoMatch As String = ""
    Public Property frenchNoMatch As String = ""
End Class

''' <summary>
''' All flags start off and all counts start at zero, so geocoding does nothing until geoDoGeocode
''' and the related fields are set.
''' </summary>
<Serializable()> Public Class GeocodingOptions
    Public Property geoDoGeocode As Boolean = False 'so user will include geocoding decisions
    Public Property geoAlphaDegrees As Boolean = False  'flag that user will want to see (NS or EW) for their direction option - like 45NE
    Public Property geoNumericDegrees As Boolean = False    'flag that user will want to see (N/S or E/W) for their direction option - like 45E
    Public Property geoPCCompareList As String = ""     'coma delimited list of postal code severals sites to lookup
    Public Property geoCloserThan As Integer = 0        'do they just want closer or same as compare Kms instead of comparing to0.min distances
    Public Property geoFartherThan As Integer = 0
    Public Property geoNumberOfPieces As Integer = 0        'will fill the feature geoPieceIndex  - how many columns will be returned
    Public Property geoFarthestClosest As Boolean = False 'will fill the feature  geoFarthest and geoClosest columns
    Public Property geoExcludeUncoded As Boolean = False 'just keep what they want - no other postal codes not on list -lose them
End Class

<Serializable()> Public Class InputFileOptions

    ''' <summary>
    ''' Private, so it can only be set through SetODBC. IsODBC and GetSConnect both read it.
    ''' </summary>
    Private ODBC_ConnectionString As String = String.Empty
    Public currentTableName As String
    Public seedRecordTable As Boolean
    Public originalInputFile As String = String.Empty
    Private prvInputFile As String
    Public Property InputFile As String
        Get
            Return prvInputFile
        End Get
        Set(value As String)
            ' The original path is captured only while the current value is blank. For example,
            ' New assigns "", so originalInputFile becomes "". A later "a.csv" then becomes the
            ' original, and a further "b.dbf" leaves it as "a.csv".
            If String.IsNullOrWhiteSpace(prvInputFile) Then
                originalInputFile = value
            End If
            prvInputFile = value
            ' A blank assignment skips the signature lookup, so the previous
            ' inputFileTypeFromSignature value stays in place.
            If Not String.IsNullOrWhiteSpace(value) Then
                inputFileTypeFromSignature = getFileSignature(value)
            End If
        End Set
    End Property

    ''' <summary>
    ''' True when one combined city+province+postal code column is named instead of separate
    ''' columns.
    ''' </summary>
    Public Function IsOneFieldCityProvPC() As Boolean
        Return Not String.IsNullOrEmpty(cityProvincePcColumn)
    End Function

    Public Function IsOneFieldCityProv() As Boolean
        Return Not String.IsNullOrEmpty(cityProvinceColumn)
    End Function

    Public inputFileType As String = String.Empty
    Public inputFileTypeFromSignature As String = String.Empty
    Public ImportOrderField As String = String.Empty
    Public characterSet As String = String.Empty
    Public isHeaderRow As Boolean = False
    ''' <summary>
    ''' Returns the header flag in connection-string syntax, including the trailing semicolon, so it
    ''' can be joined directly to other settings.
    ''' </summary>
    Public Function GetHeaderString() As String
        If isHeaderRow Then
            Return "HDR=yes;"
        Else
            Return "HDR=no;"
        End If
    End Function
    Public Sub SetODBC(ByVal connectionString As String)
        ODBC_ConnectionString = connectionString
    End Sub
    Public dontExpandFields As Boolean = True
    Public allFieldsAsText As Boolean = False
    Public allFieldsAsTextSetInConfig As Boolean = False
    Public tableName As String = String.Empty   'alternate name for in case of an access database
    ''' <summary>
    ''' Any non-whitespace ODBC string counts as ODBC input, whatever the file extension.
    ''' </summary>
    Public Function IsODBC() As Boolean
        If Not String.IsNullOrWhiteSpace(ODBC_ConnectionString) Then
            Return True
        Else
            Return False
        End If
    End Function

    Public allInputFieldsPiped As String
    Public add1Column As String = String.Empty
    Public add2Column As String = String.Empty
    Public cityColumn As String = String.Empty
    Public provinceColumn As String = String.Empty
    Public cityProvinceColumn As String = String.Empty 'some have em in one field
    Public cityProvincePcColumn As String = String.Empty 'or one field city+prov+PC
    Public cityProvPCFormat As String = String.Empty
    Public postalCodeColumn As String = String.Empty

    Public stateColumn As String = String.Empty
    Public cityStateColumn As String = String.Empty     'some have em in one field
    Public cityStateZipColumn As String = String.Empty 'or one field city+state+ZIP
    Public cityStateZipFormat As String = String.Empty
    Public zipCodeColumn As String = String.Empty

    Public fNameColumn As String = String.Empty
    Public lNameColumn As String = String.Empty
    Public name1Column As String = String.Empty      ' holds the lastname firstname
    Public name2Column As String = String.Empty
    Public name3Column As String = String.Empty
    Public bagBunColumn As String    'Will be the dependant on the carrier - either 8 or 16
    Public dmcColumn As String    'will be DIV/RTE/AREA (17 characters: 000-00-000-000-00-000)

    Public CA_Thickness_mm As String = String.Empty ' Input field. Thickness of the input file, in mm
    Public CA_Weight_g As String = String.Empty ' Input field. Weight of the file, in grams
    Public LanguageField As String

    Public US_FirmName As String = String.Empty
    Public US_FirmCount As String = String.Empty
    Public US_AddressUrbanizationColumn As String = String.Empty
    Public US_Urbanization As String = String.Empty
    Public US_ZipPlus4 As String = String.Empty
    Public US_DeliveryPoint As String = String.Empty
    Public US_CarrierRoute As String = String.Empty
    Public US_CarrierRouteSequence As String = String.Empty
    Public US_SurpressOptional3DGPallet As Boolean = True
    Public US_ELOT As String = String.Empty
    Public US_Walk As String = String.Empty
    Public US_ResBus As String = String.Empty
    Public US_CountyCode As String = String.Empty
    Public US_Thickness_In As String = String.Empty
    Public US_Weight_Oz As String = String.Empty
    Public US_WeightMultiplyFactor As Double = 1
    Public US_ThicknessMultiplyFactor As Double = 1

    Public tabDelimited As Boolean = False

    Public fixedLengthTemplate As String = String.Empty
    Public fixedLengthTemplateList As String = String.Empty
    Public fixedLengthSchema As String = String.Empty
    ''' <summary>
    ''' Fixed-length mode depends only on the schema being set. A template or template list alone
    ''' does not turn it on.
    ''' </summary>
    Public Function isFixedLength() As Boolean
        If Not String.IsNullOrWhiteSpace(fixedLengthSchema) Then
            Return True
        Else
            Return False
        End If
    End Function
    Public specifyDelimiter As String = String.Empty
    ''' <summary>
    ''' The default text qualifier is a single double-quote character.
    ''' </summary>
    Public textDelimiter As String = """"
    Public csvDelimited As Boolean = False
    Public countryColumn As String = String.Empty
    Public languageColumn As String = String.Empty
    Public englishSymbol As String = String.Empty
    Public frenchSymbol As String = String.Empty
    Public sConnectReTry As String = String.Empty

    ''' <summary>
    ''' New instances default to this country code until configuration changes it.
    ''' </summary>
    Public country As String = "CA_DB"

    Public PCTFileName As String
    Public PCTFileType As String
    Public PC_List As Boolean = False

    ''' <summary>
    ''' Going through the InputFile property (not the private field) sets originalInputFile to "".
    ''' bagBunColumn and dmcColumn have no initializers, so they are set to "" here.
    ''' </summary>
    Public Sub New()
        InputFile = String.Empty
        bagBunColumn = String.Empty
        dmcColumn = String.Empty
    End Sub

    ''' <summary>
    ''' Precedence is retry string first, then ODBC string, then file extension. An ODBC string of
    ''' "DSN=abc" is returned unchanged. "Driver=x;" becomes "ODBC;Driver=x;".
    ''' </summary>
    Public Function GetSConnect() As String
        If Not String.IsNullOrWhiteSpace(sConnectReTry) = True Then
            Return sConnectReTry
        Else
            If Not String.IsNullOrEmpty(ODBC_ConnectionString) Then
                If ODBC_ConnectionString.StartsWith("DSN=") Then
                    Return ODBC_ConnectionString
                Else
                    Return "ODBC;" & ODBC_ConnectionString
                End If
            Else
                ' The extension is lowercased, so "DATA.DBF" matches the ".dbf" case.
                Select Case LCase(StripButExtension(InputFile))
                    Case ".dbf"
                        ' .dbf is the only extension whose result depends on the stored signature.
                        ' Any signature value other than "FoxPro 3.0;" yields the dBase prefix.
                        If inputFileTypeFromSignature = "FoxPro 3.0;" Then
                            Return "FoxPro 3.0;"
                        Else
                            Return "Dbase 5.0;"
                        End If
                    Case ".db"
                        Return "Paradox 3.X;"
                    ' Access database files get an empty prefix rather than a driver string.
                    Case ".mdb", ".adm", ".accdb"
                        Return ""

                    Case ".xls" 'could be xls or xlb
                        Return "Excel 5.0;"
                    Case ".xlsx", ".xlsb"
                        Return "Excel 12.0;"
                    Case ".txt", ".asc", ".csb", ".csv", ".tab", ".tsv"
                        Return "Text;"
                    ' The whole InputFile path is embedded as the file DSN, not just its
                    ' extension.
                    Case ".dsn"
                        Return "ODBC;FILEDSN=" & InputFile & ";"
                    Case ".xxx"
                        Return "Text;"
                    ' Unknown extensions, and a blank InputFile, fall back to the text prefix, the
                    ' same as ".xxx".
                    Case Else
                        Return "Text;"
                End Select
            End If
        End If
    End Function

End Class

''' <summary>
''' Correction and case conversion both default to off, and ReportFile starts empty.
''' </summary>
<Serializable()> Public Class InternationalOptions
    Public Property DoCorrection As Boolean = False
    Public Property UpperLowerCase As Boolean = False
    Public Property ReportFile As String = ""

End Class
