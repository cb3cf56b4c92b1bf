' Holds one job's settings as flat properties, plus a list of ParcelContent entries and a list of
' nested Segment objects. ToXml writes them all inside one MDO element, and each parcel and
' segment is tagged with its list index as a name. FromXml rebuilds both lists by asking fresh
' objects to parse index 0, 1, 2 and so on until one reports no match. It then walks the whole
' document again to set the flat fields. Clone makes a deep copy through binary serialization, so
' this class, Segment and everything they hold must stay serializable. Option Compare Text makes
' the string comparisons and Select Case matches below case-insensitive.
Option Compare Text
<System.Serializable()> _
Public Class EFileOptions
    Implements ICloneable
    ''' <summary>
    ''' Only the two lists are created here. String properties start as Nothing, which the &amp;
    ''' operator in ToXml writes as an empty string.
    ''' </summary>
    Sub New()
        _PackageContent = New List(Of ParcelContent)
        _SegmentList = New List(Of EFileOptions.Segment)
    End Sub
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
    Public Property PackageContent As List(Of ParcelContent)
    Public Property SegmentList As List(Of EFileOptions.Segment)
    Public Property Path As String
    Public Property TEST_Serial As String
    ''' <summary>
    ''' Deep copy: the whole object graph, including both lists and each Segment, is written to a
    ''' memory stream and read back. Any non-serializable member makes Serialize throw.
    ''' </summary>
    Public Function Clone() As Object Implements System.ICloneable.Clone
        Dim iStream As New IO.MemoryStream()
        Dim iFormatter As New Runtime.Serialization.Formatters.Binary.BinaryFormatter()
        iFormatter.Serialize(iStream, Me)
        ' The stream must be rewound to the start, or Deserialize would begin reading at the end
        ' of the data just written.
        iStream.Seek(0, IO.SeekOrigin.Begin)

        Return iFormatter.Deserialize(iStream)
    End Function
    Public Function ToXml() As String
        ' Builds the document by plain string concatenation, and FixXml escapes it as a whole at
        ' the end. Tag names must match the Case labels in Load_Node, compared in upper case, or
        ' the value is silently dropped on reload.
        Dim builder As String = "<MDO>" & System.Environment.NewLine
        builder &= "<mvarpath>" & _Path & "</mvarpath>" & System.Environment.NewLine
        builder &= "<mvarssfPath>" & _SsfPath & "</mvarssfPath>" & System.Environment.NewLine
        builder &= "<mvarmailDatPath>" & _MailDatPath & "</mvarmailDatPath>" & System.Environment.NewLine
        builder &= "<mvarJobId>" & _HDR_JobId & "</mvarJobId>" & System.Environment.NewLine
        builder &= "<mvarSegmentDescription>" & _SEG_Description & "</mvarSegmentDescription>" & System.Environment.NewLine
        builder &= "<mvarMoveUpdateMethod>" & CStr(_SEG_MoveUpdateMethod) & "</mvarMoveUpdateMethod>" & System.Environment.NewLine
        ' Load_Node reads this element back with ParseExact in the yyyy-MM-dd form.
        builder &= "<mvarDelStatDate>" & SetStandardDate(DelStatDate) & "</mvarDelStatDate>" & System.Environment.NewLine
        builder &= "<mvarMPU_Descriptor>" & _MPU_Descriptor & "</mvarMPU_Descriptor>" & System.Environment.NewLine
        builder &= "<mvarPostagePaymentMethod>" & _PostagePaymentMethod & "</mvarPostagePaymentMethod>" & System.Environment.NewLine
        builder &= "<mvarMPA_PaymentMethod>" & _MPA_PaymentMethod & "</mvarMPA_PaymentMethod>" & System.Environment.NewLine
        builder &= "<mvarTransactionID>" & _TransactionID & "</mvarTransactionID>" & System.Environment.NewLine
        builder &= "<mvarCPT_Description>" & _CPT_Description & "</mvarCPT_Description>" & System.Environment.NewLine
        builder &= "<mvarMail_Owner_Identifier>" & _Mail_Owner_Identifier & "</mvarMail_Owner_Identifier>" & System.Environment.NewLine
        builder &= "<mvarTruck_DispatchNumber>" & _Truck_DispatchNumber & "</mvarTruck_DispatchNumber>" & System.Environment.NewLine
        builder &= "<mvarCSM_TransportationCarrierID>" & _CSM_TransportationCarrierID & "</mvarCSM_TransportationCarrierID>" & System.Environment.NewLine
        builder &= "<mvarFAST_ContentID>" & _FAST_ContentID & "</mvarFAST_ContentID>" & System.Environment.NewLine
        builder &= "<mvarFAST_SchedulerID>" & _FAST_SchedulerID & "</mvarFAST_SchedulerID>" & System.Environment.NewLine
        builder &= "<mvarFAST_ReservationNumber>" & _FAST_ReservationNumber & "</mvarFAST_ReservationNumber>" & System.Environment.NewLine
        builder &= "<mvarFAST_InductionDate>" & _FAST_InductionDate & "</mvarFAST_InductionDate>" & System.Environment.NewLine
        builder &= "<mvarFAST_InductionTime>" & _FAST_InductionTime & "</mvarFAST_InductionTime>" & System.Environment.NewLine
        builder &= "<mvarCSAAgreementID>" & _CSAAgreementID & "</mvarCSAAgreementID>" & System.Environment.NewLine
        builder &= "<mvarHDR_ZapAgentCode>" & _HDR_ZapAgentCode & "</mvarHDR_ZapAgentCode>" & System.Environment.NewLine
        builder &= "<mvarHDR_LicensedUsersJobNumber>" & _HDR_LicensedUsersJobNumber & "</mvarHDR_LicensedUsersJobNumber>" & System.Environment.NewLine
        builder &= "<mvarHDR_SegmentingCriteria>" & _HDR_SegmentingCriteria & "</mvarHDR_SegmentingCriteria>" & System.Environment.NewLine
        builder &= "<mvarHDR_LicensedUserEmail>" & _HDR_LicensedUserEmail & "</mvarHDR_LicensedUserEmail>" & System.Environment.NewLine
        builder &= "<mvarUniqueCode>" & CStr(UniqueCode) & "</mvarUniqueCode>" & System.Environment.NewLine
        builder &= "<mvarDat_Submision_Description>" & _Dat_Submision_Description & "</mvarDat_Submision_Description>" & System.Environment.NewLine
        builder &= "<mvarPDR_MachineID>" & _PDR_MachineID & "</mvarPDR_MachineID>" & System.Environment.NewLine
        builder &= "<mvarSEG_FullService>" & _SEG_FullService & "</mvarSEG_FullService>" & System.Environment.NewLine
        ' The yes/no text is read back through YesToBoolean in Load_Node.
        builder &= "<mvarIncludePreparedForMailerInformation>" & BooleanToYesNo(IncludePreparedForMailerInformation) & "</mvarIncludePreparedForMailerInformation>"
        builder &= "<mvarDoInternationalCustoms>" & BooleanToYesNo(DoInternationalCustoms) & "</mvarDoInternationalCustoms>"

        builder &= "<mvarFourthPartyCustomerName>" & _FourthPartyCustomerName & "</mvarFourthPartyCustomerName>"
        builder &= "<mvarFourthPartyMailerID>" & _FourthPartyMailerID & "</mvarFourthPartyMailerID>"
        builder &= "<mvarTESTserial>" & _TEST_Serial & "</mvarTESTserial>" & System.Environment.NewLine

        ' The tag spelling here is the one Load_Node matches, so renaming it on one side breaks
        ' the round trip.
        builder &= "<mvarExportLicence>" & ExportLicense & "</mvarExportLicence>" & System.Environment.NewLine
        builder &= "<mvarImportersReferenceType>" & _ImportersReferenceType & "</mvarImportersReferenceType>" & System.Environment.NewLine
        builder &= "<mvarImportersReference>" & _ImportersReference & "</mvarImportersReference>" & System.Environment.NewLine
        builder &= "<mvarImportersTelephoneNumber>" & _ImportersTelephoneNumber & "</mvarImportersTelephoneNumber>" & System.Environment.NewLine
        builder &= "<mvarImportersFaxNumber>" & _ImportersFaxNumber & "</mvarImportersFaxNumber>" & System.Environment.NewLine
        builder &= "<mvarImportersEmailAddress>" & _ImportersEmailAddress & "</mvarImportersEmailAddress>" & System.Environment.NewLine
        builder &= "<mvarTotalPackageValue>" & _TotalPackageValue & "</mvarTotalPackageValue>" & System.Environment.NewLine
        builder &= "<mvarDescriptionOfPackage>" & _DescriptionOfPackage & "</mvarDescriptionOfPackage>" & System.Environment.NewLine
        builder &= "<mvarContentComments>" & _ContentComments & "</mvarContentComments>" & System.Environment.NewLine
        builder &= "<mvarPackageRestrictions>" & _PackageRestrictions & "</mvarPackageRestrictions>" & System.Environment.NewLine
        builder &= "<mvarPackageRestrictionComments>" & _PackageRestrictionComments & "</mvarPackageRestrictionComments>" & System.Environment.NewLine
        builder &= "<mvarCertificateNumber>" & _CertificateNumber & "</mvarCertificateNumber>" & System.Environment.NewLine
        builder &= "<mvarInvoiceNumber>" & _InvoiceNumber & "</mvarInvoiceNumber>" & System.Environment.NewLine
        builder &= "<mvarPFC>" & _PFC & "</mvarPFC>" & System.Environment.NewLine
        builder &= "<mvarSenderCustomsReferenceNumber>" & _SenderCustomsReferenceNumber & "</mvarSenderCustomsReferenceNumber>" & System.Environment.NewLine
        ' Each parcel is written with its index as its name, which ParcelContent.fromXml later
        ' uses to find the matching entry.
        For i = 0 To _PackageContent.Count - 1
            builder &= _PackageContent(i).ToXml(i.ToString) & System.Environment.NewLine
        Next
        ' Segments are named 0, 1, 2 and so on. Segment.FromXml selects a SEGMENT element by
        ' comparing this name with the index it is given.
        For i = 0 To SegmentList.Count - 1
            builder &= SegmentList(i).ToXml(i.ToString) & System.Environment.NewLine
        Next
        builder &= "</MDO>"
        Return FixXml(builder)
    End Function
    ''' <summary>
    ''' The ampersand must be replaced first; otherwise the &amp;quot; produced by the second
    ''' Replace would itself become &amp;amp;quot;.
    ''' </summary>
    Private Function FixXml(ByRef xml As String) As String
        Return Replace(Replace(xml, "&", "&amp;"), Chr(34), "&quot;")
    End Function
    ''' <summary>
    ''' Lists are replaced, but flat fields whose tags are missing from the xml keep their earlier
    ''' values. Each probe below parses the full xml again, so the work grows with the square of the
    ''' entry count. A CShort or ParseExact failure in Load_Node is not an XmlException, so it
    ''' propagates to the caller.
    ''' </summary>
    Public Function FromXml(ByRef xml As String) As Boolean
        '//find all the package Content
        Dim i = 0
        Dim tmp As ParcelContent
        _PackageContent = New List(Of ParcelContent)
        ' Stops at the first index that fails to load, so a gap in the numbering hides every later
        ' parcel.
        Do
            tmp = New ParcelContent
            If (tmp.fromXml(xml, CStr(i)) = False) Then
                Exit Do
            Else
                ' Because i rises from 0 one step at a time, SetPackageContent only ever appends
                ' one entry per pass.
                SetPackageContent(tmp, i)
            End If
            i += 1
        Loop
        i = 0
        ' The segment list is rebuilt from scratch, as the package list was above.
        _SegmentList = New List(Of EFileOptions.Segment)
        Dim tmpSeg As EFileOptions.Segment
        Do
            ' IDs are one-based while the xml names are zero-based: the element named 0 becomes
            ' the segment with ID 1.
            tmpSeg = New EFileOptions.Segment(i + 1)
            ' Segment.FromXml catches XmlException itself and returns False, so malformed xml
            ' leaves the segment list empty before the parse below fails.
            If (tmpSeg.FromXml(xml, CStr(i)) = False) Then
                Exit Do
            Else
                _SegmentList.Add(tmpSeg)
            End If
            i += 1
        Loop

        Try
            Dim document As New System.Xml.XmlDocument()
            ' LoadXml drops whitespace-only text by default, so the root's children are elements
            ' and the typed For Each in Examine_Node can cast them.
            document.LoadXml(xml)
            '// Examine every element in the document.
            '// Then call the Load_Node function for each one.
            Examine_Node(document.DocumentElement)
            ' Only the final parse decides the return value; a document with no parcels or
            ' segments still returns True.
            Return True
        Catch ex As Xml.XmlException
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Depth-first walk: an element with more than one child node is descended into, and any
    ''' element with zero or one child goes to Load_Node. A text-only field and an empty tag both
    ''' count as leaves.
    ''' </summary>
    Private Sub Examine_Node(ByRef parentNode As System.Xml.XmlElement)
        Dim currentElement As System.Xml.XmlElement
        For Each currentElement In parentNode.ChildNodes
            If (currentElement.ChildNodes.Count > 1) Then
                Examine_Node(currentElement)
            Else
                Load_Node(currentElement)
            End If
        Next
    End Sub
    Private Sub Load_Node(ByRef node As System.Xml.XmlElement)
        ' Only direct children of MDO are read here. Parcel and segment fields sit under their own
        ' elements, so they fall through and are left to their classes' parsers.
        Select Case UCase(node.ParentNode.Name)
            Case "MDO"
                ' Unknown tags are ignored without error.
                Select Case UCase(node.Name)
                    Case "MVARPATH"
                        _Path = URLDecode(node.InnerText)
                    Case "MVARSSFPATH"
                        _SsfPath = URLDecode(node.InnerText)
                    Case "MVARMAILDATPATH"
                        _MailDatPath = URLDecode(node.InnerText)
                    Case "MVARJOBID"
                        ' The job id is stored as written, without URL decoding.
                        If IsNothing(node.InnerText) Then
                            _HDR_JobId = ""
                        Else
                            _HDR_JobId = node.InnerText
                        End If
                    Case "MVARSEGMENTDESCRIPTION"
                        _SEG_Description = URLDecode(node.InnerText)
                    Case "MVARMOVEUPDATEMETHOD"
                        ' CShort throws on empty or non-numeric text.
                        _SEG_MoveUpdateMethod = CShort(node.InnerText)
                    Case "MVARDELSTATDATE"
                        ' A Nothing provider means the current culture is used. Text in any other
                        ' layout throws FormatException.
                        _DelStatDate = Date.ParseExact(node.InnerText, "yyyy-MM-dd", Nothing)
                    Case "MVARMPU_DESCRIPTOR"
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
                        _IncludePreparedForMailerInformation = YesToBoolean(node.InnerText)
                    Case "MVARDOINTERNATIONALCUSTOMS"
                        _DoInternationalCustoms = YesToBoolean(node.InnerText)
                    Case "MVARFOURTHPARTYCUSTOMERNAME"
                        _FourthPartyCustomerName = node.InnerText 'No URLEncode on this.  It's a raw user value.
                    Case "MVARFOURTHPARTYMAILERID"
                        _FourthPartyMailerID = node.InnerText 'No URLEncode on this.  It's a raw user value.
                    Case "MVAREXPORTLICENCE"
                        ' Set through the property rather than its backing field; the effect is
                        ' the same.
                        ExportLicense = node.InnerText 'No URLEncode on this.  It's a raw user value.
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

        End Select
    End Sub
    ''' <summary>
    ''' Accepts three input forms and never throws. Any failure in parsing or conversion stores a
    ''' fixed fallback date instead.
    ''' </summary>
    Public Sub SetDelStatDate(ByRef value As String)
        Try
            ' And does not short-circuit, so IsNumeric is evaluated even when the length test
            ' fails. That is harmless here because both calls accept any string.
            If Len(value) = 8 And IsNumeric(value) Then
                'If you send the database a string of 19900828 it doesn't know how
                'to compute that to 1990-08-28.  therefore we convert it first.
                DelStatDate = DateSerial(CShort(Mid(value, 1, 4)), CShort(Mid(value, 5, 2)), CShort(Mid(value, 7)))
            ElseIf Len(value) = 10 And Mid(value, 5, 1) = "-" And Mid(value, 8, 1) = "-" Then
                ' Dashed form: for 1990-08-28, Mid(value, 6, 2) is 08 and Mid(value, 9) is 28,
                ' giving DateSerial(1990, 8, 28).
                DelStatDate = DateSerial(CShort(Mid(value, 1, 4)), CShort(Mid(value, 6, 2)), CShort(Mid(value, 9)))
            Else
                ' Any other text is left to CDate, which follows the current culture's date rules.
                DelStatDate = CDate(value)
            End If
        Catch ex As Exception
            DelStatDate = DateSerial(1985, 10, 25)
        End Try
    End Sub
    ''' <summary>
    ''' Returns the highest valid index, not the count: two parcels give 1, and an empty list gives
    ''' -1.
    ''' </summary>
    Public Function PackageContentSize() As Integer
        Return _PackageContent.Count - 1
    End Function
    ''' <summary>
    ''' Places the clone at the given index, growing the list first if needed. With two entries and
    ''' index 4, blank parcels are added at 2, 3 and 4, and then 4 is replaced.
    ''' </summary>
    Public Sub SetPackageContent(ByVal vData As ParcelContent, ByVal index As Integer)
        If (index < 0) Then
            Throw New IndexOutOfRangeException(Lt("A negative package index was in the xml."))
        End If
        While index > _PackageContent.Count - 1
            '// add packages until index makes sense
            _PackageContent.Add(New ParcelContent)
        End While

        ' Stores the result of vData.Clone rather than vData itself.
        _PackageContent(index) = CType(vData.Clone, ParcelContent)
    End Sub
    ''' <summary>
    ''' Marked serializable so that EFileOptions.Clone can copy segment lists.
    ''' </summary>
    <System.Serializable()>
    Public Class Segment
        ''' <summary>
        ''' Set only by the numbered constructor; after creation no code path in this file changes
        ''' it.
        ''' </summary>
        Public ReadOnly Property ID As Integer
        Public Property MailingDate As Date
        Public Property PalletList As List(Of Integer)

        ''' <summary>
        ''' Leaves PalletList as Nothing and MailingDate at its default until FromXml loads values.
        ''' </summary>
        Public Sub New()
            ' Default constructor for deserialization
        End Sub

        Public Sub New(ByVal ID As Integer)
            _ID = ID
            ' A new segment's mailing date defaults to the current moment until xml overrides it.
            Me.MailingDate = Now()
            Me.PalletList = New List(Of Integer)
        End Sub

        Public Function ToXml(ByRef objectName As String) As String
            Dim builder As String
            If "" <> objectName Then
                ' The name is single-quoted, so the double-quote escaping below does not touch it.
                builder = "<SEGMENT name='" & objectName & "'>" & System.Environment.NewLine
            Else
                ' Without a name, Segment.FromXml has no attribute to compare with an index.
                builder = "<SEGMENT>" & System.Environment.NewLine
            End If
            builder &= "<Segment_MailingDate>" & MailingDate.ToString("yyyy-MM-dd") & "</Segment_MailingDate>"
            ' Pallet numbers are comma-joined, for example 3 and 7 become 3,7, and LoadPalletList
            ' splits them back.
            builder &= "<Segment_PalletList>" & String.Join(",", PalletList) & "</Segment_PalletList>" & System.Environment.NewLine
            builder &= "</SEGMENT>"
            Return Replace(Replace(builder, "&", "&amp;"), Chr(34), "&quot;")
        End Function

        ''' <summary>
        ''' Parses the entire document on each call and returns True only if some SEGMENT element
        ''' named with this index was found. That return value is what ends the loop in
        ''' EFileOptions.FromXml.
        ''' </summary>
        Public Function FromXml(ByRef xml As String, ByRef index As String) As Boolean
            Try
                Dim document As New System.Xml.XmlDocument()
                document.LoadXml(xml)
                Return Examine_Node(document.DocumentElement, index)
            Catch ex As Xml.XmlException
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Uses the same leaf rule as the outer class's walker. A SEGMENT element with its two
        ''' fields has more than one child, so it is descended into, and its fields become leaves.
        ''' </summary>
        Private Function Examine_Node(ByRef parentNode As System.Xml.XmlElement, ByRef index As String) As Boolean
            Dim currentElement As System.Xml.XmlElement
            Dim match As Boolean = False
            For Each currentElement In parentNode.ChildNodes
                If (currentElement.ChildNodes.Count > 1) Then
                    ' Or, not OrElse, so the recursive call still runs after a match. With
                    ' short-circuiting, the second field of a segment would never load.
                    match = match Or Examine_Node(currentElement, index)
                Else
                    match = match Or Load_Node(currentElement, index)
                End If
            Next
            Return match
        End Function

        Private Function Load_Node(ByRef node As System.Xml.XmlElement, ByRef index As String) As Boolean
            ' The first attribute is taken as the name and compared as text with the wanted index.
            ' Any child of the matching segment counts as a match, even an unrecognised tag.
            If UCase(node.ParentNode.Name) = "SEGMENT" AndAlso node.ParentNode.Attributes(0).InnerText = index Then
                Select Case UCase(node.Name)
                    Case "SEGMENT_MAILINGDATE"
                        ' DefaultThreadCurrentCulture is Nothing unless set, and then ParseExact
                        ' falls back to the current culture. The text must be in yyyy-MM-dd form
                        ' or FormatException is thrown.
                        _MailingDate = Date.ParseExact(URLDecode(node.InnerText), "yyyy-MM-dd", System.Globalization.CultureInfo.DefaultThreadCurrentCulture)
                    Case "SEGMENT_PALLETLIST"
                        LoadPalletList(URLDecode(node.InnerText))
                End Select
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Always replaces the list. Empty or whitespace input yields an empty list rather than
        ''' Nothing.
        ''' </summary>
        Private Sub LoadPalletList(ByVal input As String)
            _PalletList = New List(Of Integer)

            If Not String.IsNullOrWhiteSpace(input) Then
                Dim palletStrings As String() = input.Split(New Char() {","c})

                For Each palletString As String In palletStrings
                    Dim palletNumber As Integer
                    ' Entries that do not parse are skipped silently, and duplicates are kept: 3,
                    ' x,7,3 gives 3, 7, 3.
                    If Integer.TryParse(palletString.Trim(), palletNumber) Then
                        _PalletList.Add(palletNumber)
                    End If
                Next
            End If
        End Sub
    End Class
End Class
