' Keeps a job's option values, package content entries and segments in one serializable object,
' and converts them to and from a flat XML string whose root is MDO, with one mvar-prefixed
' element per field. ToXml appends every field, then each content entry and segment named by its
' list position, and escapes ampersands and double quotes over the finished text. FromXml works in
' a fixed order: it rebuilds the content and segment lists by probing positions 0, 1, 2 and onward
' against the whole text, then parses the document again to copy leaf elements directly under MDO
' into the backing fields. Clone produces an independent copy through binary serialization.
Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Xml
''' <summary>
''' The Serializable attribute is what lets Clone pass this object to BinaryFormatter, which rejects
''' types without it.
''' </summary>
<Serializable()> _
Public Class EFileOptions
    Implements ICloneable

    Public Property DoMailDat As Boolean
    Public Property MailDatPath As String
    Public Property DelStatDate As Date
    Public Property SEG_MoveUpdateMethod As Short
    Public Property UniqueCode As Short
    Public Property HDR_JobId As String
    Public Property CPT_Description As String
    Public Property CSAAgreementID As String
    Public Property CSM_TransportationCarrierID As String
    Public Property FAST_SchedulerID As String
    Public Property FAST_ContentID As String
    Public Property FAST_ReservationNumber As String
    Public Property FAST_InductionDate As String
    Public Property FAST_InductionTime As String
    Public Property HDR_LicensedUserEmail As String
    Public Property HDR_SegmentingCriteria As String
    Public Property HDR_LicensedUsersJobNumber As String
    Public Property HDR_ZapAgentCode As String
    Public Property TransactionID As String
    Public Property Mail_Owner_Identifier As String
    Public Property MPA_PaymentMethod As String
    Public Property MPU_Descriptor As String
    Public Property PostagePaymentMethod As String
    Public Property SEG_Description As String
    Public Property Truck_DispatchNumber As String
    Public Property Dat_Submision_Description As String
    Public Property SEG_FullService As String
    Public Property PDR_MachineID As String
    Public Property DoSSF As Boolean
    Public Property SsfPath As String
    Public Property IncludePreparedForMailerInformation As Boolean
    Public Property FourthPartyCustomerName As String
    Public Property FourthPartyMailerID As String
    Public Property DoInternationalCustoms As Boolean
    Public Property ExportLicense As String
    Public Property ImportersReferenceType As String
    Public Property ImportersReference As String
    Public Property ImportersTelephoneNumber As String
    Public Property ImportersFaxNumber As String
    Public Property ImportersEmailAddress As String
    Public Property TotalPackageValue As String
    Public Property DescriptionOfPackage As String
    Public Property ContentComments As String
    Public Property PackageRestrictions As String
    Public Property PackageRestrictionComments As String
    Public Property CertificateNumber As String
    Public Property InvoiceNumber As String
    Public Property PFC As String
    Public Property SenderCustomsReferenceNumber As String
    ''' <summary>
    ''' Positions in this list become the name attribute in ToXml and are probed from 0 upward by
    ''' FromXml, so the order carries meaning on reload.
    ''' </summary>
    Public Property PackageContent As List(Of ParcelContent)
    Public Property SegmentList As List(Of Segment)
    Public Property Path As String
    Public Property TEST_Serial As String

    ''' <summary>
    ''' Only the two lists are created here, so ToXml can count them on a fresh instance. String
    ''' fields start as Nothing, which the &amp; operator writes as an empty element.
    ''' </summary>
    Public Sub New()
        PackageContent = New List(Of ParcelContent)
        SegmentList = New List(Of Segment)
    End Sub

    ''' <summary>
    ''' Serializing and then deserializing copies the whole reachable object graph, so the clone
    ''' gets its own lists and segments. Every object reachable from these fields must be
    ''' serializable or Serialize throws.
    ''' </summary>
    Function Clone() As Object Implements ICloneable.Clone
        Dim objMemStream As New MemoryStream()
        Dim objBinaryFormatter As New BinaryFormatter()
        objBinaryFormatter.Serialize(objMemStream, Me)
        ' Serialize leaves the stream positioned at its end, so it must be rewound before
        ' Deserialize can read the bytes back.
        objMemStream.Seek(0, SeekOrigin.Begin)
        Return objBinaryFormatter.Deserialize(objMemStream)
    End Function

    Public Function ToXml() As String
        ' The function name serves as the accumulator. Values are inserted as they stand, and
        ' escaping happens once at the end in FixXml.
        ToXml = "<MDO>" & Environment.NewLine
        ToXml &= "<mvarpath>" & _Path & "</mvarpath>" & Environment.NewLine
        ToXml &= "<mvarssfPath>" & _SsfPath & "</mvarssfPath>" & Environment.NewLine
        ToXml &= "<mvarmailDatPath>" & _MailDatPath & "</mvarmailDatPath>" & Environment.NewLine

        ToXml &= "<mvarJobId>" & _HDR_JobId & "</mvarJobId>" & Environment.NewLine
        ToXml &= "<mvarSegmentDescription>" & _SEG_Description & "</mvarSegmentDescription>" & Environment.NewLine
        ' A Short joined with & becomes its decimal text, for example 2 becomes "2", which
        ' Load_Node reads back with CShort.
        ToXml &= "<mvarMoveUpdateMethod>" & _SEG_MoveUpdateMethod & "</mvarMoveUpdateMethod>" & Environment.NewLine


        ' Load_Node reads this element with Date.ParseExact and the pattern "yyyy-MM-dd", so
        ' whatever SetStandardDate writes must match that pattern or FromXml throws a
        ' FormatException.
        ToXml &= "<mvarDelStatDate>" & SetStandardDate(DelStatDate) & "</mvarDelStatDate>" & Environment.NewLine

        ToXml &= "<mvarMPU_Descriptor>" & _MPU_Descriptor & "</mvarMPU_Descriptor>" & Environment.NewLine
        ToXml &= "<mvarPostagePaymentMethod>" & _PostagePaymentMethod & "</mvarPostagePaymentMethod>" & Environment.NewLine
        ToXml &= "<mvarMPA_PaymentMethod>" & _MPA_PaymentMethod & "</mvarMPA_PaymentMethod>" & Environment.NewLine
        ToXml &= "<mvarTransactionID>" & _TransactionID & "</mvarTransactionID>" & Environment.NewLine
        ToXml &= "<mvarCPT_Description>" & _CPT_Description & "</mvarCPT_Description>" & Environment.NewLine
        ToXml &= "<mvarMail_Owner_Identifier>" & _Mail_Owner_Identifier & "</mvarMail_Owner_Identifier>" & Environment.NewLine
        ToXml &= "<mvarTruck_DispatchNumber>" & _Truck_DispatchNumber & "</mvarTruck_DispatchNumber>" & Environment.NewLine
        ToXml &= "<mvarCSM_TransportationCarrierID>" & _CSM_TransportationCarrierID & "</mvarCSM_TransportationCarrierID>" & Environment.NewLine
        ToXml &= "<mvarFAST_ContentID>" & _FAST_ContentID & "</mvarFAST_ContentID>" & Environment.NewLine
        ToXml &= "<mvarFAST_SchedulerID>" & _FAST_SchedulerID & "</mvarFAST_SchedulerID>" & Environment.NewLine
        ToXml &= "<mvarFAST_ReservationNumber>" & _FAST_ReservationNumber & "</mvarFAST_ReservationNumber>" & Environment.NewLine
        ToXml &= "<mvarFAST_InductionDate>" & _FAST_InductionDate & "</mvarFAST_InductionDate>" & Environment.NewLine
        ToXml &= "<mvarFAST_InductionTime>" & _FAST_InductionTime & "</mvarFAST_InductionTime>" & Environment.NewLine

        ToXml &= "<mvarCSAAgreementID>" & _CSAAgreementID & "</mvarCSAAgreementID>" & Environment.NewLine
        ToXml &= "<mvarHDR_ZapAgentCode>" & _HDR_ZapAgentCode & "</mvarHDR_ZapAgentCode>" & Environment.NewLine
        ToXml &= "<mvarHDR_LicensedUsersJobNumber>" & _HDR_LicensedUsersJobNumber & "</mvarHDR_LicensedUsersJobNumber>" & Environment.NewLine
        ToXml &= "<mvarHDR_SegmentingCriteria>" & _HDR_SegmentingCriteria & "</mvarHDR_SegmentingCriteria>" & Environment.NewLine
        ToXml &= "<mvarHDR_LicensedUserEmail>" & _HDR_LicensedUserEmail & "</mvarHDR_LicensedUserEmail>" & Environment.NewLine
        ToXml &= "<mvarUniqueCode>" & UniqueCode & "</mvarUniqueCode>" & Environment.NewLine
        ToXml &= "<mvarDat_Submision_Description>" & _Dat_Submision_Description & "</mvarDat_Submision_Description>" & Environment.NewLine


        ToXml &= "<mvarPDR_MachineID>" & _PDR_MachineID & "</mvarPDR_MachineID>" & Environment.NewLine
        ToXml &= "<mvarSEG_FullService>" & _SEG_FullService & "</mvarSEG_FullService>" & Environment.NewLine

        ' This element and the next three have no line break after them. Line breaks are cosmetic
        ' here, because the parser reads adjacent elements the same way.
        ToXml &= "<mvarIncludePreparedForMailerInformation>" & BooleanToYesNo(IncludePreparedForMailerInformation) & "</mvarIncludePreparedForMailerInformation>"


        ToXml &= "<mvarDoInternationalCustoms>" & BooleanToYesNo(DoInternationalCustoms) & "</mvarDoInternationalCustoms>"

        ToXml &= "<mvarFourthPartyCustomerName>" & _FourthPartyCustomerName & "</mvarFourthPartyCustomerName>"
        ToXml &= "<mvarFourthPartyMailerID>" & _FourthPartyMailerID & "</mvarFourthPartyMailerID>"
        ToXml &= "<mvarTESTserial>" & _TEST_Serial & "</mvarTESTserial>" & Environment.NewLine
        ' The tag is spelled Licence, not License, and Load_Node matches MVAREXPORTLICENCE.
        ' Renaming only one side would make the value silently drop on reload.
        ToXml &= "<mvarExportLicence>" & ExportLicense & "</mvarExportLicence>" & Environment.NewLine
        ToXml &= "<mvarImportersReferenceType>" & _ImportersReferenceType & "</mvarImportersReferenceType>" & Environment.NewLine
        ToXml &= "<mvarImportersReference>" & _ImportersReference & "</mvarImportersReference>" & Environment.NewLine
        ToXml &= "<mvarImportersTelephoneNumber>" & _ImportersTelephoneNumber & "</mvarImportersTelephoneNumber>" & Environment.NewLine
        ToXml &= "<mvarImportersFaxNumber>" & _ImportersFaxNumber & "</mvarImportersFaxNumber>" & Environment.NewLine
        ToXml &= "<mvarImportersEmailAddress>" & _ImportersEmailAddress & "</mvarImportersEmailAddress>" & Environment.NewLine
        ToXml &= "<mvarTotalPackageValue>" & _TotalPackageValue & "</mvarTotalPackageValue>" & Environment.NewLine
        ToXml &= "<mvarDescriptionOfPackage>" & _DescriptionOfPackage & "</mvarDescriptionOfPackage>" & Environment.NewLine
        ToXml &= "<mvarContentComments>" & _ContentComments & "</mvarContentComments>" & Environment.NewLine
        ToXml &= "<mvarPackageRestrictions>" & _PackageRestrictions & "</mvarPackageRestrictions>" & Environment.NewLine
        ToXml &= "<mvarPackageRestrictionComments>" & _PackageRestrictionComments & "</mvarPackageRestrictionComments>" & Environment.NewLine
        ToXml &= "<mvarCertificateNumber>" & _CertificateNumber & "</mvarCertificateNumber>" & Environment.NewLine
        ToXml &= "<mvarInvoiceNumber>" & _InvoiceNumber & "</mvarInvoiceNumber>" & Environment.NewLine
        ToXml &= "<mvarPFC>" & _PFC & "</mvarPFC>" & Environment.NewLine
        ToXml &= "<mvarSenderCustomsReferenceNumber>" & _SenderCustomsReferenceNumber & "</mvarSenderCustomsReferenceNumber>" & Environment.NewLine


        ' Each entry is named by its zero-based position, so three entries get the names "0", "1"
        ' and "2". FromXml stops at the first missing name, so the names must run without gaps
        ' from 0.
        For i As Integer = 0 To _PackageContent.Count - 1
            ToXml &= _PackageContent(i).ToXml(i.ToString) & Environment.NewLine
        Next
        ' The name written is the list position, not the segment's ID. FromXml gives each loaded
        ' segment ID = position + 1.
        For i As Integer = 0 To SegmentList.Count - 1
            ToXml &= SegmentList(i).ToXml(i.ToString) & Environment.NewLine
        Next



        ToXml &= "</MDO>"
        ' Escaping runs after all tags are in place. Tags written here contain neither & nor ", so
        ' only values change: a value A&B becomes A&amp;B.
        ToXml = FixXml(ToXml)


    End Function
    ''' <summary>
    ''' The &amp; replacement must run first. Reversing the order would turn the &amp; inside a
    ''' freshly made &amp;quot; into &amp;amp;quot;.
    ''' </summary>
    Private Function FixXml(ByRef xml As String) As String
        FixXml = Replace(Replace(xml, "&", "&amp;"), """"c, "&quot;")
    End Function
    ''' <summary>
    ''' The text is parsed 2 + C + S times, where C and S are the numbers of content entries and
    ''' segments loaded. The function returns False only for XmlException. A non-numeric UniqueCode
    ''' or a badly formatted date throws out of the method instead. Only the two lists are reset, so
    ''' fields whose elements are absent keep their current values.
    ''' </summary>
    Public Function FromXml(ByRef xml As String) As Boolean

        Dim i As Integer = 0
        Dim newcontent As ParcelContent
        ' The list is replaced before probing, so entries from an earlier load cannot linger past
        ' the new count.
        _PackageContent = New List(Of ParcelContent)
        Do
            newcontent = New ParcelContent
            ' Each probe hands the entire text and the position as a string to the entry. The
            ' first False ends the loop, so if the names are 0, 1 and 3, only 0 and 1 load.
            If newcontent.fromXml(xml, CStr(i)) Then
                ' Because i rises from 0 one step at a time, SetPackageContent appends here rather
                ' than padding.
                SetPackageContent(newcontent, i)
            Else
                Exit Do
            End If
            i += 1
        Loop


        i = 0
        _SegmentList = New List(Of Segment)
        Do
            ' The ID is one more than the probed name, so the segment named '0' gets ID 1. Each
            ' probe makes Segment.FromXml parse the whole document again.
            Dim n As New Segment(i + 1)
            If n.FromXml(xml, CStr(i)) Then
                _SegmentList.Add(n)
            Else
                Exit Do
            End If
            i += 1
        Loop

        ' This last parse fills the scalar fields. If the text is not well formed, both probing
        ' loops above already ended at once with empty lists.
        Try
            With New System.Xml.XmlDocument
                .LoadXml(xml)
                Examine_Node(.DocumentElement)
            End With
            Return True
        Catch ex As System.Xml.XmlException
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Elements with more than one child are descended into, and all others go to Load_Node, which
    ''' filters by parent name. An element with exactly one child element is therefore treated as a
    ''' leaf and is not descended.
    ''' </summary>
    Private Sub Examine_Node(ByRef parentNode As System.Xml.XmlElement)
        'recursive sub which searches each node
        Dim node As System.Xml.XmlElement

        For Each node In parentNode.ChildNodes
            If node.ChildNodes.Count > 1 Then
                'This node has child nodes so it cannot be a data node
                Examine_Node(node)
            Else
                Load_Node(node)
            End If
        Next
    End Sub
    Private Sub Load_Node(ByRef node As System.Xml.XmlElement)
        ' Only direct children of the MDO root count as fields. Leaves inside content or segment
        ' wrappers have a different parent and fall through. Both names are compared after UCase,
        ' so case does not matter, and unknown element names are ignored.
        If UCase(node.ParentNode.Name) = "MDO" Then
            'Load node with field data
            Select Case UCase(node.Name)
                Case "MVARPATH"
                    _Path = URLDecode(node.InnerText)
                Case "MVARSSFPATH"
                    _SsfPath = URLDecode(node.InnerText)
                Case "MVARMAILDATPATH"
                    _MailDatPath = URLDecode(node.InnerText)

                Case "MVARJOBID"
                    ' Unlike most fields, the job id is taken without URLDecode, and If(..., "")
                    ' turns Nothing into an empty string.
                    _HDR_JobId = If(node.InnerText, "")
                Case "MVARSEGMENTDESCRIPTION"
                    _SEG_Description = URLDecode(node.InnerText)
                Case "MVARMOVEUPDATEMETHOD"
                    ' CShort throws on empty or non-numeric text, and throws OverflowException on
                    ' "70000". FromXml does not catch either error.
                    _SEG_MoveUpdateMethod = CShort(node.InnerText)

                Case "MVARDELSTATDATE"
                    ' A Nothing provider makes ParseExact use the current culture. The text must
                    ' match the pattern exactly, with four-digit year, two-digit month and
                    ' two-digit day separated by hyphens.
                    _DelStatDate = Date.ParseExact(node.InnerText, "yyyy-MM-dd", Nothing)

                Case "MVARMPU_DESCRIPTOR"
                    ' This field, the two fourth-party fields and ExportLicense are stored
                    ' verbatim, after only the parser's own entity decoding and no URLDecode.
                    _MPU_Descriptor = node.InnerText
                Case "MVARPOSTAGEPAYMENTMETHOD"
                    _PostagePaymentMethod = URLDecode(node.InnerText)
                Case "MVARMPA_PAYMENTMETHOD"
                    _MPA_PaymentMethod = URLDecode(node.InnerText)
                Case "MVARTRANSACTIONID"
                    _TransactionID = URLDecode(node.InnerText)
                Case "MVARCPT_DESCRIPTION"
                    _CPT_Description = URLDecode(node.InnerText)
                Case "MVARMAIL_OWNER_IDENTIFIER"
                    _Mail_Owner_Identifier = URLDecode(node.InnerText)
                Case "MVARTRUCK_DISPATCHNUMBER"
                    _Truck_DispatchNumber = URLDecode(node.InnerText)
                Case "MVARCSM_TRANSPORTATIONCARRIERID"
                    _CSM_TransportationCarrierID = URLDecode(node.InnerText)
                Case "MVARFAST_CONTENTID"
                    _FAST_ContentID = URLDecode(node.InnerText)
                Case "MVARFAST_SCHEDULERID"
                    _FAST_SchedulerID = URLDecode(node.InnerText)
                Case "MVARFAST_RESERVATIONNUMBER"
                    _FAST_ReservationNumber = URLDecode(node.InnerText)
                Case "MVARFAST_INDUCTIONDATE"
                    _FAST_InductionDate = URLDecode(node.InnerText)
                Case "MVARFAST_INDUCTIONTIME"
                    _FAST_InductionTime = URLDecode(node.InnerText)

                Case "MVARCSAAGREEMENTID"
                    _CSAAgreementID = URLDecode(node.InnerText)
                Case "MVARHDR_ZAPAGENTCODE"
                    _HDR_ZapAgentCode = URLDecode(node.InnerText)
                Case "MVARHDR_LICENSEDUSERSJOBNUMBER"
                    _HDR_LicensedUsersJobNumber = URLDecode(node.InnerText)


                Case "MVARHDR_SEGMENTINGCRITERIA"
                    _HDR_SegmentingCriteria = URLDecode(node.InnerText)
                Case "MVARHDR_LICENSEDUSEREMAIL"
                    _HDR_LicensedUserEmail = URLDecode(node.InnerText)
                Case "MVARUNIQUECODE"
                    _UniqueCode = CShort(node.InnerText)
                Case "MVARDAT_SUBMISION_DESCRIPTION"
                    _Dat_Submision_Description = URLDecode(node.InnerText)


                Case "MVARPDR_MACHINEID"
                    _PDR_MachineID = URLDecode(node.InnerText)
                Case "MVARSEG_FULLSERVICE"
                    _SEG_FullService = URLDecode(node.InnerText)

                Case "MVARINCLUDEPREPAREDFORMAILERINFORMATION"
                    ' YesToBoolean reads the text produced by BooleanToYesNo in ToXml; the two
                    ' must agree for the flag to survive a round trip.
                    _IncludePreparedForMailerInformation = YesToBoolean(node.InnerText)

                Case "MVARDOINTERNATIONALCUSTOMS"
                    _DoInternationalCustoms = YesToBoolean(node.InnerText)

                Case "MVARFOURTHPARTYCUSTOMERNAME"
                    _FourthPartyCustomerName = node.InnerText
                Case "MVARFOURTHPARTYMAILERID"
                    _FourthPartyMailerID = node.InnerText

                Case "MVAREXPORTLICENCE"
                    ExportLicense = node.InnerText
                Case "MVARIMPORTERSREFERENCETYPE"
                    _ImportersReferenceType = URLDecode(node.InnerText)
                Case "MVARIMPORTERSREFERENCE"
                    _ImportersReference = URLDecode(node.InnerText)
                Case "MVARIMPORTERSTELEPHONENUMBER"
                    _ImportersTelephoneNumber = URLDecode(node.InnerText)
                Case "MVARIMPORTERSFAXNUMBER"
                    _ImportersFaxNumber = URLDecode(node.InnerText)
                Case "MVARIMPORTERSEMAILADDRESS"
                    _ImportersEmailAddress = URLDecode(node.InnerText)
                Case "MVARTOTALPACKAGEVALUE"
                    _TotalPackageValue = URLDecode(node.InnerText)
                Case "MVARDESCRIPTIONOFPACKAGE"
                    _DescriptionOfPackage = URLDecode(node.InnerText)
                Case "MVARCONTENTCOMMENTS"
                    _ContentComments = URLDecode(node.InnerText)
                Case "MVARPACKAGERESTRICTIONS"
                    _PackageRestrictions = URLDecode(node.InnerText)
                Case "MVARPACKAGERESTRICTIONCOMMENTS"
                    _PackageRestrictionComments = URLDecode(node.InnerText)
                Case "MVARCERTIFICATENUMBER"
                    _CertificateNumber = URLDecode(node.InnerText)
                Case "MVARINVOICENUMBER"
                    _InvoiceNumber = URLDecode(node.InnerText)
                Case "MVARPFC"
                    _PFC = URLDecode(node.InnerText)

                Case "MVARSENDERCUSTOMSREFERENCENUMBER"
                    _SenderCustomsReferenceNumber = URLDecode(node.InnerText)

                Case "MVARTESTSERIAL"
                    _TEST_Serial = URLDecode(node.InnerText)
            End Select
        End If
    End Sub

#Region " MVARDELSTATDATE "

    ''' <summary>
    ''' Two layouts are parsed by position: eight digits, or ten characters with hyphens at
    ''' positions 5 and 8. Anything else is left to VB's string-to-Date conversion, and any
    ''' exception results in a fixed fallback date.
    ''' </summary>
    Public Sub SetDelStatDate(ByRef value As String)
        'this variable can have only been saved as yyyymmdd or in ISO 8601 yyyy-mm-dd
        Try
            ' In the eight-digit form, characters 1–4 are the year, 5–6 the month and 7–8 the day.
            ' DateSerial rolls over out-of-range parts instead of failing, so month digits 13
            ' become January of the following year.
            If Len(value) = 8 And IsNumeric(value) Then
                DelStatDate = DateSerial(CShort(Mid(value, 1, 4)), CShort(Mid(value, 5, 2)), CShort(Mid(value, 7)))
            ElseIf Len(value) = 10 And Mid(value, 5, 1) = "-" And Mid(value, 8, 1) = "-" Then
                ' The hyphenated form does not check that its parts are digits. A letter makes
                ' CShort throw, which lands in the Catch.
                DelStatDate = DateSerial(CShort(Mid(value, 1, 4)), CShort(Mid(value, 6, 2)), CShort(Mid(value, 9)))
            Else
                ' The implicit String-to-Date conversion follows the current culture and throws on
                ' text it cannot recognise.
                DelStatDate = value
            End If
        Catch ex As Exception
            DelStatDate = DateSerial(1985, 10, 25)
        End Try
    End Sub
#End Region
    ''' <summary>
    ''' This returns the highest index, not the count: three entries give 2, and an empty list gives
    ''' -1.
    ''' </summary>
    Public Function PackageContentSize() As Integer
        Return _PackageContent.Count - 1
    End Function

    ''' <summary>
    ''' The list is padded with new empty entries until the index exists. With one entry and index
    ''' 3, three entries are added, the last is replaced, and the count becomes 4.
    ''' </summary>
    Public Sub SetPackageContent(vData As ParcelContent, index As Integer)
        If index < 0 Then
            Throw New IndexOutOfRangeException(Lt("A negative package index was in the xml."))
        End If
        Do While index > _PackageContent.Count - 1
            _PackageContent.Add(New ParcelContent)
        Loop
        ' The list holds the result of vData.Clone, not the vData reference passed in.
        _PackageContent(index) = vData.Clone
    End Sub

    ''' <summary>
    ''' Segment must be serializable too, or Clone of the outer object would fail once the list
    ''' holds any segment.
    ''' </summary>
    <Serializable()> _
    Public Class Segment
        Public ReadOnly Property ID As Integer
        Public Property MailingDate As Date
        Public Property PalletList As List(Of Integer)


        ''' <summary>
        ''' This constructor leaves PalletList as Nothing, MailingDate at the Date default and ID at
        ''' 0.
        ''' </summary>
        Public Sub New()

        End Sub
        ''' <summary>
        ''' ID is read-only, so this constructor is the only place that sets it, through the backing
        ''' field. MailingDate starts at the current time and is kept if the loaded XML has no
        ''' mailing date for this segment.
        ''' </summary>
        Public Sub New(ID As Integer)
            _ID = ID
            MailingDate = Now
            Me.PalletList = New List(Of Integer)

        End Sub

        ''' <summary>
        ''' If objectName is empty, no name attribute is written, and FromXml, which compares the
        ''' first attribute, cannot match such a segment. The attribute uses single quotes, so the
        ''' final " replacement leaves it intact.
        ''' </summary>
        Public Function ToXml(ByRef objectName As String) As String
            If "" <> objectName Then
                ToXml = "<SEGMENT name='" & objectName & "'>" & Environment.NewLine
            Else
                ToXml = "<SEGMENT>" & Environment.NewLine
            End If

            ' The custom format has literal hyphens, which pairs with the ParseExact call in
            ' Load_Node.
            ToXml &= "<Segment_MailingDate>" & Me.MailingDate.ToString("yyyy-MM-dd") & "</Segment_MailingDate>"

            ' A list holding 3, 7 and 12 becomes "3,7,12", and an empty list gives an empty
            ' element.
            ToXml &= "<Segment_PalletList>" & String.Join(",", Me.PalletList) & "</Segment_PalletList>" & Environment.NewLine


            ToXml &= "</SEGMENT>"

            ToXml = Replace(Replace(ToXml, "&", "&amp;"), """"c, "&quot;")


        End Function
        ''' <summary>
        ''' This receives the whole document, not just one segment. It returns True if any leaf
        ''' under a SEGMENT whose first attribute equals index was visited, and False for text that
        ''' is not well formed.
        ''' </summary>
        Public Function FromXml(ByRef xml As String, ByRef index As String) As Boolean
            Try
                With New System.Xml.XmlDocument
                    .LoadXml(xml)
                    Return Examine_Node(.DocumentElement, index)
                End With
            Catch ex As System.Xml.XmlException
                Return False
            End Try
        End Function
        ''' <summary>
        ''' VB's Or evaluates both operands, so every subtree is still walked after a match. A match
        ''' anywhere sets the result.
        ''' </summary>
        Private Function Examine_Node(ByRef parentNode As System.Xml.XmlElement, ByRef index As String) As Boolean
            'recursive sub which searches each node
            Dim node As System.Xml.XmlElement
            Dim result As Boolean = False
            For Each node In parentNode.ChildNodes
                If node.ChildNodes.Count > 1 Then
                    'This node has child nodes so it cannot be a data node
                    result = result Or Examine_Node(node, index)
                Else
                    result = result Or Load_Node(node, index)
                End If
            Next
            Return result
        End Function
        ''' <summary>
        ''' Nodes that fail either test reach End Function and return the default False.
        ''' </summary>
        Private Function Load_Node(ByRef node As System.Xml.XmlElement, ByRef index As String) As Boolean
            If UCase(node.ParentNode.Name) = "SEGMENT" Then
                ' The first attribute is the name ToXml wrote. The comparison is exact text, so
                ' "0" and "00" do not match.
                If node.ParentNode.Attributes(0).InnerText = index Then
                    'Load node with field data
                    Select Case UCase(node.Name)

                        Case "SEGMENT_MAILINGDATE"
                            ' DefaultThreadCurrentCulture is Nothing unless set elsewhere, in
                            ' which case ParseExact falls back to the current culture.
                            _MailingDate = Date.ParseExact(URLDecode(node.InnerText), "yyyy-MM-dd", System.Globalization.CultureInfo.DefaultThreadCurrentCulture)

                        Case "SEGMENT_PALLETLIST"
                            LoadPalletList(URLDecode(node.InnerText))

                    End Select
                    ' True is returned for any leaf of the matching segment, even one with an
                    ' unrecognised name, so the segment's presence alone counts as found.
                    Return True
                End If
            End If
        End Function

        ''' <summary>
        ''' The list is replaced, not appended to. Entries that are not integers are dropped, so "
        ''' 3, x ,7" yields 3 and 7, and blank input yields an empty list.
        ''' </summary>
        Private Sub LoadPalletList(input As String)
            _PalletList = New List(Of Integer)

            If Not String.IsNullOrWhiteSpace(input) Then
                ' Split the input string by ",", trim each item, and convert it to an integer
                Dim items As String() = input.Split(","c)
                For Each item As String In items
                    Dim number As Integer
                    If Integer.TryParse(item.Trim, number) Then
                        ' Add the number to the PalletList if the item is a valid integer
                        _PalletList.Add(number)
                    End If
                Next
            End If

        End Sub
    End Class
End Class
