''' <summary>
''' Holds the settings for one label job (source and output names, label size, margins and number
''' range, template, endorsement text and page grid layout) as get/set properties over private
''' fields, and turns them into one XML document with ToXML. ToXML writes a main root with a
''' DATABASE section for the names and a LABELINFO section for label and page values. It then
''' appends the XML produced by the soptions and mdo objects on modStartUp.ImpFile, so those must
''' exist before it is called. No property checks or converts its value; everything is written out
''' as set.
''' </summary>
Friend Class USLabelOptions

	Private _Workname As String
	Private _JobName As String
	Private _ImportFileName As String
	Private _PDFFileName As String
	Private _ZebraName As String

	''' <summary>
	''' Sizes and margins are kept exactly as assigned; this class applies no unit conversion or
	''' range check, and LabelStart may be set above LabelEnd.
	''' </summary>
	Private _LabelHeight As Double
	Private _LabelWidth As Double
	Private _LabelMarginLeft As Double
	Private _LabelMarginTop As Double
	Private _LabelStart As Integer
	Private _LabelEnd As Integer

	Private _LabelTemplate As String
	Private _LabelEndorsement As String

	''' <summary>
	''' The Short page values are written into the XML as plain numbers and do not pass through
	''' URLEncode.
	''' </summary>
	Private _PageColumns As Short
	Private _PageRows As Short
	Private _ColumnSpacing As Short
	Private _RowSpacing As Short
	Private _PageOrientation As Short
	Private _PageSize As Short

	Public Property Workname As String
		Get
			Return _Workname
		End Get
		Set(ByVal value As String)
			_Workname = value
		End Set
	End Property

	Public Property JobName As String
		Get
			Return _JobName
		End Get
		Set(ByVal value As String)
			_JobName = value
		End Set
	End Property


	Public Property ImportFileName() As String
		Get
			Return _ImportFileName
		End Get
		Set(ByVal value As String)
			_ImportFileName = value
		End Set
	End Property


	Public Property PDFFileName() As String
		Get
			Return _PDFFileName
		End Get
		Set(ByVal value As String)
			_PDFFileName = value
		End Set
	End Property

	Public Property ZebraName() As String
		Get
			Return _ZebraName
		End Get
		Set(ByVal value As String)
			_ZebraName = value
		End Set
	End Property


	Public Property LabelHeight() As Double
		Get
			Return _LabelHeight
		End Get
		Set(ByVal value As Double)
			_LabelHeight = value
		End Set
	End Property

	Public Property LabelWidth() As Double
		Get
			Return _LabelWidth
		End Get
		Set(ByVal value As Double)
			_LabelWidth = value
		End Set
	End Property

	Public Property LabelMarginLeft() As Double
		Get
			Return _LabelMarginLeft
		End Get
		Set(ByVal value As Double)
			_LabelMarginLeft = value
		End Set
	End Property

	Public Property LabelMarginTop() As Double
		Get
			Return _LabelMarginTop
		End Get
		Set(ByVal value As Double)
			_LabelMarginTop = value
		End Set
	End Property

	Public Property LabelStart() As Integer
		Get
			Return _LabelStart
		End Get
		Set(ByVal value As Integer)
			_LabelStart = value
		End Set
	End Property

	Public Property LabelEnd() As Integer
		Get
			Return _LabelEnd
		End Get
		Set(ByVal value As Integer)
			_LabelEnd = value
		End Set
	End Property


	Public Property LabelTemplate() As String
		Get
			Return _LabelTemplate
		End Get
		Set(ByVal value As String)
			_LabelTemplate = value
		End Set
	End Property

	Public Property LabelEndorsement() As String
		Get
			Return _LabelEndorsement
		End Get
		Set(ByVal value As String)
			_LabelEndorsement = value
		End Set
	End Property


	Public Property PageColumns() As Short
		Get
			Return _PageColumns
		End Get
		Set(ByVal value As Short)
			_PageColumns = value
		End Set
	End Property

	Public Property PageRows() As Short
		Get
			Return _PageRows
		End Get
		Set(ByVal value As Short)
			_PageRows = value
		End Set
	End Property

	Public Property ColumnSpacing() As Short
		Get
			Return _ColumnSpacing
		End Get
		Set(ByVal value As Short)
			_ColumnSpacing = value
		End Set
	End Property

	Public Property RowSpacing() As Short
		Get
			Return _RowSpacing
		End Get
		Set(ByVal value As Short)
			_RowSpacing = value
		End Set
	End Property

	Public Property PageOrientation() As Short
		Get
			Return _PageOrientation
		End Get
		Set(ByVal value As Short)
			_PageOrientation = value
		End Set
	End Property

	Public Property PageSize() As Short
		Get
			Return _PageSize
		End Get
		Set(ByVal value As Short)
			_PageSize = value
		End Set
	End Property

	''' <summary>
	''' Builds the text by repeated concatenation, one element per line joined with
	''' Environment.NewLine. Any exception is reported with the partial text built so far, and the
	''' method then returns an empty string, so callers should treat "" as failure.
	''' </summary>
	Public Function ToXML() As String

		' Declared before the Try so the Catch can show how far the build got.
		Dim xmlout As String = String.Empty

		Try
			xmlout = "<?xml version=""1.0""?>" & System.Environment.NewLine & "<main>" & System.Environment.NewLine

			xmlout = xmlout & "<DATABASE>" & System.Environment.NewLine
			' Tag names differ from property names: Workname goes under DATABASE1 and
			' ImportFileName under INPUT_FILE, so code reading this XML must use the tag names.
			xmlout = xmlout & "<DATABASE1>" & modStandardUtils.URLEncode(Workname) & "</DATABASE1>" & System.Environment.NewLine
			xmlout = xmlout & "<JOBNAME>" & modStandardUtils.URLEncode(JobName) & "</JOBNAME>" & System.Environment.NewLine
			xmlout = xmlout & "<INPUT_FILE>" & modStandardUtils.URLEncode(ImportFileName) & "</INPUT_FILE>" & System.Environment.NewLine
			xmlout = xmlout & "<PDFFILENAME>" & modStandardUtils.URLEncode(PDFFileName) & "</PDFFILENAME>" & System.Environment.NewLine
			xmlout = xmlout & "<ZEBRANAME>" & modStandardUtils.URLEncode(ZebraName) & "</ZEBRANAME>" & System.Environment.NewLine
			xmlout = xmlout & "</DATABASE>" & System.Environment.NewLine

			xmlout = xmlout & "<LABELINFO>" & System.Environment.NewLine
			' CStr formats the Double with the current culture, so 2.5 can become "2,5" under a
			' comma-decimal locale before it is encoded.
			xmlout = xmlout & "<LABELWIDTH>" & modStandardUtils.URLEncode(CStr(LabelWidth)) & "</LABELWIDTH>" & System.Environment.NewLine
			xmlout = xmlout & "<LABELHEIGHT>" & modStandardUtils.URLEncode(CStr(LabelHeight)) & "</LABELHEIGHT>" & System.Environment.NewLine
			xmlout = xmlout & "<LABELTEMPLATE>" & modStandardUtils.URLEncode(LabelTemplate) & "</LABELTEMPLATE>" & System.Environment.NewLine
			xmlout = xmlout & "<LABELSTART>" & modStandardUtils.URLEncode(CStr(LabelStart)) & "</LABELSTART>" & System.Environment.NewLine
			xmlout = xmlout & "<LABELEND>" & modStandardUtils.URLEncode(CStr(LabelEnd)) & "</LABELEND>" & System.Environment.NewLine
			xmlout = xmlout & "<LABELENDORSEMENT>" & modStandardUtils.URLEncode(LabelEndorsement) & "</LABELENDORSEMENT>" & System.Environment.NewLine
			' VB converts the Short to text implicitly during concatenation, for example 3 becomes
			' "3".
			xmlout = xmlout & "<PAGECOLUMNS>" & PageColumns & "</PAGECOLUMNS>" & System.Environment.NewLine
			xmlout = xmlout & "<PAGEROWS>" & PageRows & "</PAGEROWS>" & System.Environment.NewLine
			' ColumnSpacing and RowSpacing appear as PAGECOLUMNSPACING and PAGEROWSPACING, and the
			' margins below appear as PAGETOPMARGIN and PAGELEFTMARGIN.
			xmlout = xmlout & "<PAGECOLUMNSPACING>" & ColumnSpacing & "</PAGECOLUMNSPACING>" & System.Environment.NewLine
			xmlout = xmlout & "<PAGEROWSPACING>" & RowSpacing & "</PAGEROWSPACING>" & System.Environment.NewLine
			xmlout = xmlout & "<PAGETOPMARGIN>" & modStandardUtils.URLEncode(CStr(LabelMarginTop)) & "</PAGETOPMARGIN>" & System.Environment.NewLine
			xmlout = xmlout & "<PAGELEFTMARGIN>" & modStandardUtils.URLEncode(CStr(LabelMarginLeft)) & "</PAGELEFTMARGIN>"
			xmlout = xmlout & "<PAGEORIENTATION>" & PageOrientation & "</PAGEORIENTATION>"
			xmlout = xmlout & "<PAGESIZE>" & PageSize & "</PAGESIZE>" & System.Environment.NewLine
			xmlout = xmlout & "</LABELINFO>" & System.Environment.NewLine

			' The appended XML sits inside main as siblings of DATABASE and LABELINFO. If ImpFile,
			' soptions or mdo is Nothing, the exception lands in the Catch and ToXML returns "".
			xmlout += modStartUp.ImpFile.soptions.ToXml(False)
			xmlout += modStartUp.ImpFile.mdo.ToXml()

			xmlout = xmlout & "</main>"

			Return xmlout

		Catch e As Exception
			' The message carries the partially built XML, which helps locate the element that
			' failed.
			modIAddressMessage.GenericException(e, Lt("Invalid xml:") & System.Environment.NewLine & xmlout)
			Return ""
		End Try
	End Function

End Class
