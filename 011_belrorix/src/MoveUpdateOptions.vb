''' <summary>
''' Serialized through the compiler-generated backing fields of these auto-properties, so renaming a
''' property changes the stored field name and stops previously serialized data from filling it.
''' </summary>
<Serializable()> _
Public Class MoveUpdateOptions
#Region " NCOA and National CASS Options "
  ''' <summary>
  ''' Every Boolean option in this region starts False, so a freshly constructed instance has no
  ''' step switched on until a caller sets it.
  ''' </summary>
  Public Property NcoaDoNcoa As Boolean = False
  Public Property NcoaDoNcoaTest As Boolean = False
  Public Property NcoaForceTous As Boolean = False
  ''' <summary>
  ''' Strings here start as String.Empty rather than Nothing, so code reading a new instance can
  ''' call string members on them without a null check.
  ''' </summary>
  Public Property NcoaServerOverride As String = String.Empty
  Public Property NcoaApplyMatches As Boolean = False
  Public Property NcoaPurgeNixies As Boolean = False
  Public Property NcoaEstatePurge As Boolean = False
  Public Property NcoaReturnAll As Boolean = False
  Public Property NcoaEndUserCustomer As String = String.Empty
  Public Property NcoaEndUserTous As String = String.Empty

  Public Property NcoaServiceProviderTous As String = String.Empty

  Public Property NcoaReportDateTime As Boolean = False
  Public Property NcoaRunCassFirst As Boolean = False
  Public Property NcoaUSCustomerName As String = String.Empty
  Public Property NcoaUSPAFID As String = String.Empty
  Public Property NcoaMatchIndividual As Boolean = False
  Public Property NcoaMatchFamily As Boolean = False
  Public Property NcoaMatchBusiness As Boolean = False
  Public Property NcoaFieldsCombined As Boolean = False
  Public Property NcoaCombinedText As String = String.Empty
  Public Property NcoaFirstName As String = String.Empty
  Public Property NcoaMiddleName As String = String.Empty
  Public Property NcoaLastName As String = String.Empty
  Public Property NcoaNameSuffix As String = String.Empty
  ''' <summary>
  ''' This has no initializer, so unlike the other strings it starts as Nothing, and readers must
  ''' allow for that.
  ''' </summary>
  Public Property NcoaCompanyName As String
  ''' <summary>
  ''' The numeric selectors start at zero, and this one is Integer while the bin, export and CMA
  ''' selectors are Short, so copying a value between them needs a narrowing conversion that can
  ''' overflow above 32767.
  ''' </summary>
  Public Property NcoaPrintTransactionReport As Integer = 0
  Public Property NcoaPrintPrinterName As String = String.Empty
  Public Property NcoaPrintBinNumber As Short = 0
  Public Property NcoaPrintTransactionFilename As String = String.Empty
  Public Property NcoaExportWhichExport As Short = 0
  ''' <summary>
  ''' The four export value flags are independent Booleans, so any combination of them, including
  ''' none, can be set at once.
  ''' </summary>
  Public Property NcoaExportNCOAvalues As Boolean = False
  Public Property NcoaExportORIGvalues As Boolean = False
  Public Property NcoaExportCORRvalues As Boolean = False
  Public Property NcoaExportCMAvalues As Boolean = False
  Public Property NcoaExportFilename As String = String.Empty
  Public Property NcoaExportType As String = String.Empty
  Public Property NcoaExportHeaderRow As Boolean = False
  Public Property NcoaExportQuotes As Boolean = False
  Public Property NcoaExportDelimiter As String = String.Empty
  Public Property NcoaExportFixedLengthTemplate As String = String.Empty
  ''' <summary>
  ''' The CMA and CDL groups each have run, purge and only flags that nothing in this class ties
  ''' together, so a combination such as only without run is not rejected here.
  ''' </summary>
  Public Property NcoaRunCMA As Boolean = False
  Public Property NcoaPurgeCMA As Boolean = False
  Public Property NcoaCMAMatch As Short = 0
  Public Property NcoaOnlyCMA As Boolean = False
  Public Property NcoaRunCDL As Boolean = False
  Public Property NcoaPurgeCDL As Boolean = False
  Public Property NcoaOnlyCDL As Boolean = False
#End Region

End Class
