' Serializable holder of the settings for one import source: which columns hold address, name and
' mailing data, how the file is delimited or laid out, and where it comes from. Setting InputFile
' records the first path in originalInputFile and refreshes the signature-based type that
' GetSConnect later consults. GetSConnect picks a connection prefix in priority order: a retry
' string, then a stored ODBC string, then a guess from the file extension. The small predicates
' report whether optional settings, such as an ODBC string, a fixed-length schema or combined
' city/province columns, have been filled in.
Option Compare Text
Option Explicit On

Imports System.IO

<Serializable()>
Public Class InputFileOptions

#Region "Class Properties"
	Dim ODBC_ConnectionString As String = String.Empty
	Public currentTableName As String
	Public seedRecordTable As Boolean
	Public originalInputFile As String = String.Empty
    Dim prvInputFile As String = String.Empty
    Public Property InputFile() As String
        Get
            Return prvInputFile
        End Get
        Set(ByVal Value As String)
            ' originalInputFile follows the value only while the current path is blank, so it
            ' keeps the first path set. If a blank value was set first, the next assignment is
            ' recorded as well.
            If String.IsNullOrWhiteSpace(prvInputFile) Then
                originalInputFile = Value
            End If
            prvInputFile = Value
            ' A blank value leaves the previous signature type in place rather than clearing it.
            If Not String.IsNullOrWhiteSpace(Value) Then
                inputFileTypeFromSignature = getFileSignature(Value)
            End If
        End Set
    End Property
    Public inputFileType As String = String.Empty
    Public inputFileTypeFromSignature As String = String.Empty
	Public ImportOrderField As String = String.Empty
	Public characterSet As String = String.Empty
	Public isHeaderRow As Boolean = False
	Public dontExpandFields As Boolean = True
	Public allFieldsAsText As Boolean = False
	Public allFieldsAsTextSetInConfig As Boolean = False

	Public tableName As String = String.Empty
	''' <summary>
	''' Both checks only test that a column name was given. The name itself is not checked against
	''' the input here.
	''' </summary>
	Public Function IsOneFieldCityProvPC() As Boolean
		Return Not String.IsNullOrEmpty(cityProvincePcColumn)
	End Function
	Public Function IsOneFieldCityProv() As Boolean
		Return Not String.IsNullOrEmpty(cityProvinceColumn)
	End Function

	''' <summary>
	''' This is a header-flag fragment for a connection string. For example, isHeaderRow True yields
	''' "HDR=yes;".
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
	Public cityProvinceColumn As String = String.Empty
	Public cityProvincePcColumn As String = String.Empty
    Public cityProvPCFormat As String = String.Empty
    Public postalCodeColumn As String = String.Empty

	Public stateColumn As String = String.Empty
	Public cityStateColumn As String = String.Empty
	Public cityStateZipColumn As String = String.Empty
	Public cityStateZipFormat As String = String.Empty

	Public zipCodeColumn As String = String.Empty

	Public fNameColumn As String = String.Empty
	Public lNameColumn As String = String.Empty
	Public name1Column As String = String.Empty
	Public name2Column As String = String.Empty
	Public name3Column As String = String.Empty

	Public bagBunColumn As String = String.Empty
	Public dmcColumn As String = String.Empty


    ' Canada
	Public CA_Thickness_mm As String = String.Empty
	Public CA_Weight_g As String = String.Empty
	Public LanguageField As String

	' US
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
	Public US_WeightMultiplyFactor As Double = 1.0
	Public US_ThicknessMultiplyFactor As Double = 1.0

	Public tabDelimited As Boolean = False
	Public fixedLengthTemplate As String = String.Empty
	Public fixedLengthTemplateList As String = String.Empty
	Public fixedLengthSchema As String = String.Empty
    Public specifyDelimiter As String = String.Empty


    ' 2013-05-29 
    ' new 
    Public textDelimiter As String = Chr(34)
    Public csvDelimited As Boolean = False


    ''' <summary>
    ''' A fixed-length layout is signalled only by a non-blank schema; a template on its own does
    ''' not make this true.
    ''' </summary>
    Public Function isFixedLength() As Boolean
		If Not String.IsNullOrWhiteSpace(fixedLengthSchema) Then
			Return True
		Else
			Return False
		End If
	End Function

	Public countryColumn As String = String.Empty
	Public languageColumn As String = String.Empty
	Public englishSymbol As String = String.Empty
	Public frenchSymbol As String = String.Empty

    Public country As String = "CA_DB"      '*** default
    Public sConnectReTry As String = String.Empty

    Public PCTFileName As String
    Public PCTFileType As String
    Public PC_List As Boolean = False
#End Region

	Public Function GetSConnect() As String
        ' A non-blank retry string overrides every other source, so it must be cleared before the
        ' ODBC string or the file extension can take effect.
        If Not String.IsNullOrWhiteSpace(sConnectReTry) Then
            Return sConnectReTry
        ElseIf Not String.IsNullOrEmpty(ODBC_ConnectionString) Then
            ' A string starting with DSN= is returned as is. Anything else gets an ODBC; prefix,
            ' so "Driver=x" becomes "ODBC;Driver=x".
            If ODBC_ConnectionString.StartsWith("DSN=") Then
                Return ODBC_ConnectionString
            Else
                Return "ODBC;" & ODBC_connectionString
            End If
        Else
            Dim retSConnect As String
            ' Without ODBC, the prefix comes from the input file's extension, lowercased so that
            ' ".DBF" and ".dbf" match the same case.
            Dim sExt As String = StripButExtension(InputFile)
            Select Case LCase(sExt)
                Case ".dbf"  ' dbase file
                    ' .dbf files are treated as FoxPro only when the signature check produced
                    ' exactly that type string; otherwise dBase is assumed.
                    If inputFileTypeFromSignature = "FoxPro 3.0;" Then
                        retSConnect = "FoxPro 3.0;"
                    Else
                        retSConnect = "Dbase 5.0;"
                    End If
                Case ".db"
                    retSConnect = "Paradox 3.X;"
                Case ".mdb", ".adm", ".accdb"
                    ' Access database extensions get an empty prefix.
                    retSConnect = ""
                Case ".xls"
                    retSConnect = "Excel 5.0;"
                Case ".xlsx", ".xlsb"
                    retSConnect = "Excel 12.0;"
                Case ".txt", ".asc", ".csb", ".csv", ".tab", ".tsv"
                    retSConnect = "Text;"
                Case ".dsn"
                    ' A file DSN embeds the full input path in the returned string.
                    retSConnect = "ODBC;FILEDSN=" & InputFile & ";"
                Case ".xxx"
                    retSConnect = "Text;"
                ' Any extension not listed falls back to the text prefix, the same as .xxx.
                Case Else
                    retSConnect = "Text;"
            End Select
            Return retSConnect
        End If
	End Function

End Class
