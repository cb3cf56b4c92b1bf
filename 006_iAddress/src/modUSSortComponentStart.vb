Option Compare Text
Option Explicit On

Imports iAddress.LCPUSLabels
Imports System.IO
Imports System.Data.OleDb
Imports iAddress.DBOLE

Module modUSSortComponentStart


#Region "Class level data"



    ''' <summary>
    ''' Pipes on both ends make the Contains test match a whole token. So "LAST" does not match
    ''' inside "FIRSTLAST", and a blank position ("||") never matches. String.Contains is ordinal
    ''' and case-sensitive whatever Option Compare says, so only upper-case positions pass.
    ''' </summary>
    Private Const VALID_OEL_POSITIONS As String = "|FIRST|LAST|FIRSTLAST|ALL|"
    Private savedBarcodeEncodingValue As Boolean
    Private savedOELValue As String = String.Empty

#End Region

#Region "Start Sort"
    Public Function StartUSSortWithOptions(ByRef soptions As USSortOptions, ByRef mdo As EFileOptions) As String

        Dim state As String = "Entry"
        Dim tempString As String = Le(state)
        Dim barcodedRecordCount As Integer = 0
        Dim res As String
        Dim reopenDb As Boolean = False
        Try
            Cursor.Current = Cursors.WaitCursor

            ' The ADO connection to the work file is closed before DBOLE opens it read-write.
            ' Finally reopens it only if it had been open.
            reopenDb = ImpFile.CloseADO()

            Using db = New DBOLE(ImpFile.WorkName, DatabaseTypeEnum.Accdb, OpenModeEnum.ReadWrite, False, "")
                ' Firm copies are inserted first, so the count below, which sizes the serial
                ' number request, includes them.
                res = GenerateFirmRecords(db)
                If Not String.IsNullOrWhiteSpace(res) Then Return res
                state = "Loading US Sort Information"
                SetPBar(Lt(state))
                SetRecordCount(GetFormMainMenu, db, iAddSettings.quietMode)
                'get the record count
                Using cmd As New OleDbCommand("SELECT count(*) as cnt FROM addlist", db.connection)
                    Using dtr As OleDbDataReader = cmd.ExecuteReader()
                        If dtr.Read Then
                            ' This is every addlist row after firm expansion. StartUSSort passes
                            ' it on as the number of serials to request.
                            barcodedRecordCount = FVI(dtr, "cnt")
                        End If
                    End Using
                End Using

                'go grab the sort info
                state = "Init Sort"
                tempString = Le(state)
                res = StartUSPreSort(db, soptions, mdo)
                If Not String.IsNullOrWhiteSpace(res) Then Return res
            End Using
            'Start the actual sort
            state = "Running Sort"
            ' The DBOLE connection above is already disposed here; the sorter gets the work file
            ' by name only.
            tempString = Le(state)
            res = StartUSSort(soptions, mdo, barcodedRecordCount)

            state = "Return from Sort = "
            tempString = Le(state) & res

            ' Post-sort always follows StartUSSort, including its "-2" failure. This is where the
            ' registry values StartUSPreSort overwrote are put back.
            res = StartUSPostSort(soptions, res)

            ' Success is an empty result, "0", or anything starting with "V". A
            ' certification-cycle or PAVE sort counts as sorted whatever the result. Everything
            ' else, ERROR results included, leaves the job unsorted.
            If String.IsNullOrWhiteSpace(res) _
                Or ("0" = res) _
                Or ("V" = Left(res, 1)) Then
                ImpFile.hasSort = True
            ElseIf soptions.UseCertificationCycle <> "" _
                            Or soptions.IsPaveSort Then
                ImpFile.hasSort = True
            ElseIf (Lt("ERROR") = Left(res, 5) Or Le("ERROR") = Left(res, 5)) Then
                ImpFile.hasSort = False
            Else
                ImpFile.hasSort = False

            End If

            Return res
        Catch ex As Exception
            ' tempString still holds the last step stored with Le(state), so the message names
            ' where the run stopped.
            state = "IADD:2244 State="
            Return Le(state) & tempString
        Finally
            If reopenDb Then
                ImpFile.OpenADO()
            End If
            ' Finally runs on early returns and exceptions too. When hasSort is False, the main
            ' menu's sort state is undone.
            If Not ImpFile.hasSort Then
                GetFormMainMenu.US_Unsort()
            End If

            UnsetPBar()
            Cursor.Current = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' Returns False as soon as one row has a ZIP_4 but no Barcode. An empty table returns True.
    ''' </summary>
    Private Function CheckZip4Barcode(ByRef rsTable As DataTable) As Boolean

        If rsTable.Rows.Count = 0 Then
            'return true to leave the barcode98 disabled
            Return True
        End If
        For Each dr As DataRow In rsTable.Rows
            If Not String.IsNullOrWhiteSpace(FVS(dr, "ZIP_4")) AndAlso String.IsNullOrWhiteSpace(FVS(dr, "Barcode")) Then
                'return false to indicate you need to enable the barcode98 setting
                Return False
            End If
        Next dr
        'return true to leave the barcode98 disabled
        Return True
    End Function

    ''' <summary>
    ''' Maps mail class and piece type to a container code: trays "12" for cards and letters, "T"
    ''' for flats, "S" for parcels. A pair with no case falls through to the EMM check, then to
    ''' "12".
    ''' </summary>
    Private Function GetDefaultContainerType(ByRef soptions As USSortOptions) As String
        'code adapted from USPrebarcoded.vb, routine PopulateContainerTypeCombo
        'BÍncoming Mail Acceptance Guide at page 76. For Bulk Mailings Only. Enter using the standard Incoming Secondary Sort containers suitable for your entry point.  
        'Refer toÊIncoming Secondary Sort guide.
        'À±1ⁿ = Standard letter tray (12 x 15 x 2.3" (or 11X15) 133" aft) = 12
        'À2ⁿ = Half tray (12X7.5X2.3") = 12
        'À3ⁿ = Flat tray (12 x 15 x 4.75") = T
        'ÀED = Box, CR (12 x 11.25 x 13.5") = S
        'ÀED = Pallet (40 x 48 x 70" t1379.69 cuf.), CR = P40
        'ÀÀÀÀÀÀ=P48
        'ÀÀÀÀÀÀ= P70
        'ÀE3 = Hamper, secure = C
        'ÀE3 = Hamper, plastic= C
        'ÀE3 = Hamper, wire = C

        Select Case soptions.MailClass
            Case LCPUSLabels.EMailClassEnum.USA_FIRST_CLASS_MAIL
                ' Option Compare Text makes these string cases case-insensitive.
                Select Case soptions.PieceType
                    Case "CARD"
                        Return "12"
                    Case "LETTER"
                        Return "12"
                    Case "FLAT"
                        Return "T"
                    Case "PARCEL"
                        Return "S"
                End Select

            Case LCPUSLabels.EMailClassEnum.USA_STANDARD_MAIL
                Select Case soptions.PieceType
                    Case "LETTER"
                        Return "12"
                    Case "FLAT"
                        Return "T"
                    Case "PARCEL"
                        Return "S"
                    Case "IRREGULARPARCEL"
                        Return "S"
                End Select

            Case LCPUSLabels.EMailClassEnum.USA_PERIODICAL_MAIL
                Select Case soptions.PieceType
                    Case "CARD"
                        ' Periodical cards return an empty code instead of the "12" fallback.
                        ' StartUSPreSort then passes that blank code through to the XML.
                        Return ""
                    Case "LETTER"
                        Return "12"
                    Case "FLAT"
                        Return "T"
                End Select

            Case LCPUSLabels.EMailClassEnum.USA_PARCELS
                Select Case soptions.PieceType
                    Case "FLAT"
                        Return "T"
                    Case "PARCEL"
                        Return "S"
                    Case "IRREGULARPARCEL"
                        Return "S"
                End Select
        End Select

        If (soptions.EmmTray1 = True) Or (soptions.EmmTray2 = True) Then
            Return "E"
        End If

        'if we get here, then something is wrong
        '       return a 1. I can see an argument for 12 or F; so pick one and move on
        '           '12', '2', 'Letter tray', 'Half Tray'
        Return "12"
    End Function

    ''' <summary>
    ''' calls USSort to do a US Sort using the input params as the sort configuration information
    ''' </summary>
    ''' <param name="soptions">The sort options</param>
    ''' <param name="mdo">Mail.dat options</param>
    ''' <returns>String</returns>
    ''' <remarks>the mdo is passed by reference, so the calling routine gets the updated instance</remarks>
    Public Function GenerateMailDatOnly(ByRef soptions As USSortOptions, ByRef mdo As EFileOptions) As String
        Using sorter As New USSort
            GenerateMailDatOnly = sorter.DoMailDatOnly(CreateXMLforSort(soptions, mdo, False, USSort.AppVersion))
        End Using
    End Function

    ''' <summary>
    ''' calls USSort to do a US Sort using the input params as the sort configuration information
    ''' </summary>
    ''' <param name="soptions">The sort options</param>
    ''' <param name="mdo">Mail.dat options</param>
    ''' <returns>String</returns>
    ''' <remarks></remarks>
    Public Function GenerateShippingServicesOnly(ByRef soptions As USSortOptions, ByRef mdo As EFileOptions) As String
        Using sorter As New USSort
            GenerateShippingServicesOnly = sorter.DoShippingServicesOnly(CreateXMLforSort(soptions, mdo, False, USSort.AppVersion))
        End Using
    End Function

    Public Function OpenPDX() As String
        Using sorter As USSort = New USSort
            OpenPDX = sorter.OpenPDX()
        End Using
    End Function

    Private Function StartUSPreSort(ByRef db As DBOLE, ByRef soptions As USSortOptions, ByRef mdo As EFileOptions) As String
        Dim tempstring As String

        ' A blank result means no label lists cover this mailing.
        tempstring = CheckPaveDates(mdo, (soptions.IsPaveSort), (soptions.MailingDate), forceUSDataPath)

        If String.IsNullOrWhiteSpace(tempstring) Then
            If soptions.IsPaveSort Then
                Return Le("F-") & Le("Label Lists at: ") & forceUSDataPath
            End If
            Return Le("F-") & Lt("Label Lists are out of date.")
        End If
        ' The result holds the start date in characters 1-10 and the end date from character 12,
        ' with one separator between them.
        soptions.PaveStartDate = GetDateFromStandardDate(Mid(tempstring, 1, 10))
        soptions.PaveEndDate = GetDateFromStandardDate(Mid(tempstring, 12, 22))

        'The USE_SORT_CERTIFICATION_CYCLE field is set from the value of the 
        '   use new certs checkbox. And must be set to true before calling FindTargetDateInCycleTable
        UseNewCerts = True

        If String.IsNullOrWhiteSpace(soptions.USContainerTypeCode) Then
            'popuate the container type code based on settings and options
            soptions.USContainerTypeCode = GetDefaultContainerType(soptions)
        End If

        'Get the mail.dat job ID, if requested
        If Not soptions.DoShippingServicesFile Then
            'Get the job ID
            If soptions.IsPaveSort Then
                ' PAVE sorts use a fixed job ID and need no counter. Shipping-services runs leave
                ' HDR_JobId as it is.
                mdo.HDR_JobId = "PAVETEST"
            Else
                'GENERATE A JOB ID
                Dim counter As String = GetCounterValue()
                ' The counter must be exactly 8 characters; anything else cancels the sort before
                ' tables or registry are touched.
                If Len(counter) <> 8 Then
                    IAddressMessage(Nothing, _
                                    MessageType.mtFatal, _
                                    Lt("Sort Cancelled because a Mail.dat ID has not been successfully acquired."), _
                                    "")
                    Return Lt("Failed to acquire Job ID")
                End If
                ' Month and day plus the counter make 12 characters. For example, 5 March with
                ' counter "00001234" gives "030500001234", which NumToAlpha turns into an
                ' 8-character job ID.
                mdo.HDR_JobId = NumToAlpha(Now.ToString("MMdd") & counter, 8)
            End If
        End If

        ' initialize service type codes
        If String.IsNullOrWhiteSpace(soptions.ServiceTypeCodeB) Then
            ' Service type codes are defaulted only when blank, so codes set by the caller
            ' survive.
            soptions.ServiceTypeCodeB = GetDefaultIMBServiceTypeIdentifier(soptions, "B")
        End If
        If String.IsNullOrWhiteSpace(soptions.ServiceTypeCodeF) Then
            soptions.ServiceTypeCodeF = GetDefaultIMBServiceTypeIdentifier(soptions, "F")
        End If

        'Create the sort tables for the addlist
        tempstring = CreateUSSortTables(db, soptions)

        If Not String.IsNullOrWhiteSpace(tempstring) Then
            Return tempstring
        End If

        'run presort
        tempstring = Presort(db)
        If Not String.IsNullOrWhiteSpace(tempstring) Then
            Return tempstring
        End If

        ' The registry writes come after every early return, so a failed presort leaves the
        ' registry as it was. The prior OEL value is kept for StartUSPostSort to restore.
        savedOELValue = Nothing
        If VALID_OEL_POSITIONS.Contains("|" & soptions.OELPosition & "|") Then
            savedOELValue = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options\us", "OELBundlePosition", "", True)
            gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options\us", "OELBundlePosition", soptions.OELPosition)
        End If

        tempstring = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", "IMB_ENCODE", "", True)
        ' Kept as a boolean, so StartUSPostSort writes it back as YES or NO.
        savedBarcodeEncodingValue = YesToBoolean(tempstring)
        If soptions.ImbEncode Then
            gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options", "IMB_ENCODE", "YES")
        Else
            gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options", "IMB_ENCODE", "NO")
        End If

        Return String.Empty

    End Function

    Private Function GetIMBSerialStart(ByRef soptions As USSortOptions, ByRef mdo As EFileOptions, barcodedRecordCount As Integer) As String

        Dim s As String
        Dim tempString As String
        Dim i As Integer

        ' PAVE sorts use no serial numbers. Both ends are zeroed so values from an earlier run
        ' don't reach the XML.
        If soptions.IsPaveSort Then
            soptions.SerialStart = 0
            soptions.SerialEnd = 0
            Return String.Empty
        End If

        ' TEST_Serial skips the counter service: "123" becomes "123|1|1", giving SerialStart 123
        ' and SerialEnd 1.
        If mdo.TEST_Serial = "" Then
            tempString = QueryIMBCounterValue(soptions.PermitHolder.USMailerID.MailerID, barcodedRecordCount)
        Else
            tempString = mdo.TEST_Serial & "|1|1"
        End If

        s = Left(tempString, 5)

        ' imbSerial:2 and imbSerial:3 get their own messages; any other ERROR reply is passed on
        ' behind a prefix.
        If s = Lt("ERROR") Then
            If UCase(tempString) = UCase("ERROR imbSerial:2") Then
                Return Lt("Failed to acquire a new serial number, out of serial numbers for mailerID") & Space(1) &
                    soptions.PermitHolder.USMailerID.MailerID &
                    "."
            ElseIf UCase(tempString) = UCase("ERROR imbSerial:3") Then
                Return Lt("ERROR Insufficient new unique serial numbers for this Mailer ID. imbSerial: 3")
            End If
            Return Lt("Unable to acquire unique serial numbers:") & tempString
        End If

        ' The reply is pipe-separated: the first field is the start serial and the second the end,
        ' so "1000|5999" gives 1000 and 5999. Later fields are read and dropped. A non-numeric
        ' field leaves the previous value in place. A number beyond Integer range makes CInt
        ' throw, which StartUSSort returns as "-2".
        i = 0
        While Len(tempString) > 0
            i += 1
            If InStr(tempString, "|") <> 0 Then
                s = Mid(tempString, 1, InStr(tempString, "|") - 1)
                tempString = Mid(tempString, InStr(tempString, "|") + 1)
            Else
                s = tempString
                tempString = ""
            End If
            Select Case i
                Case 1
                    If IsNumeric(s) Then
                        soptions.SerialStart = CInt(s)
                    End If
                Case 2
                    If IsNumeric(s) Then
                        soptions.SerialEnd = CInt(s)
                    End If
            End Select
        End While

        If mdo.HDR_JobId = "-1" Then
            If Left(tempString, 5) = Lt("ERROR") Then
                s = tempString
            Else
                s = Lt("ERROR ") & tempString
            End If
            If Le("ERROR imbSerial:3") = s Then
                s = Lt("ERROR Insufficient new unique serial numbers for this Mailer ID. imbSerial: 3")
            End If
            Return s
        End If

        Return String.Empty
    End Function

    ''' <summary>
    ''' does the actual US sort
    ''' </summary>
    ''' <param name="mdo">Mail.dat options</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function StartUSSort(ByRef soptions As USSortOptions, ByRef mdo As EFileOptions, barcodedRecordCount As Integer) As String
        Dim xmlString As String
        Dim status As String
        Dim tempString5 As String
        Try
            ' Serials must be on soptions before CreateXMLforSort runs, because it writes
            ' serialStart and serialEnd into the XML.
            tempString5 = GetIMBSerialStart(soptions, mdo, barcodedRecordCount)
            If Not String.IsNullOrWhiteSpace(tempString5) Then Return tempString5

            Using sorter As New USSort With {
                .UseIMB = soptions.UseIMB,
                .ImbEncode = soptions.ImbEncode,
                .MailClass = soptions.MailClass,
                .PieceType = soptions.PieceType,
                .Presorted = soptions.Presorted,
                .WorkName = ImpFile.WorkName
                }
                ' In OMR mode the XML names the MailDoc software instead of AppVersion.
                If iAddSettings.omrMode Then
                    xmlString = CreateXMLforSort(soptions, mdo, False, "MAILDOC")
                Else
                    xmlString = CreateXMLforSort(soptions, mdo, False, USSort.AppVersion)
                End If
                status = sorter.DoUSSort(mdo, soptions, xmlString)
                ' IMpb is copied before the sorter is disposed at End Using.
                ImpFile.IMpb = sorter.IMpb 'copy in the serial number info
            End Using
            Return status
        Catch ex As Exception
            ' Any exception becomes "-2", which StartUSSortWithOptions treats as a failed sort
            ' unless it is a certification or PAVE run.
            Return CStr(-2)
        End Try
    End Function

    Private Function StartUSPostSort(ByRef soptions As USSortOptions, SortResults As String) As String
        'at this point in the processing, we no longer need to track if we are in omr mode

        Using db As New DBOLE(ImpFile.WorkName, DatabaseTypeEnum.Accdb, OpenModeEnum.ReadWrite, False, "")
            SaveFieldGeneric("USPS_IMB_MAILERID", soptions.IMBMailerID, db)
            ImpFile.soptions.GroupOrPackage = LoadString(db, "sOptions.groupOrPackage")

            ' Certification output runs when the certification table is requested, or in
            ' automation with PAVE export on and a result not starting with "F".
            If GetDoCreateCertifcationTable() _
                OrElse (typeAutomate.Automation_ON AndAlso typeAutomate.JobFlow(0).USSortOptions.USExportPaveFile AndAlso "F" <> Left(SortResults, 1)) Then

                ' A bare "V" is not added to the error messages. Any other result, empty included,
                ' is appended on a new line.
                If SortResults <> "V" Then
                    soptions.SortErrorMessages &= Environment.NewLine & SortResults
                End If
                'run the pave test report
                If typeAutomate.JobFlow(0).automationExportOption.RegularExport.Count > 0 Then
                    CertificationTestReport(db, StripExtension(typeAutomate.JobFlow(0).automationExportOption.RegularExport(0).exportFile) & Le(".rpt"), soptions.SortErrorMessages)
                End If
                'create the pave test export file
                SortResults = CertificationExport(db, soptions)
            End If

            ' Puts back the values StartUSPreSort saved. The OEL value is written back only when a
            ' value was saved by this run, blank included.
            If savedOELValue IsNot Nothing Then
                gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options\us", "OELBundlePosition", savedOELValue)
                savedOELValue = Nothing
            End If

            If savedBarcodeEncodingValue Then
                gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options", "IMB_ENCODE", "YES")
            Else
                gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options", "IMB_ENCODE", "NO")
            End If
        End Using

        Return SortResults
    End Function

    Private Function Presort(ByRef db As DBOLE) As String
        Try
            ' Pads short ZIPs to five digits, so PR "601" becomes "00601". This runs first, and
            ' the 4-digit pass below never sees these rows.
            Using cmd As New OleDbCommand("UPDATE addlist SET ZIP = '00' + ZIP WHERE len(ZIP) = 3 AND STATE IN ('PR', 'VI')", db.connection)
                cmd.ExecuteNonQuery()
            End Using

            ' For example, CT "6103" becomes "06103". Only the listed state codes are padded; a
            ' 4-digit ZIP elsewhere is left unchanged.
            Using cmd As New OleDbCommand("UPDATE addlist SET ZIP = '0' + ZIP WHERE len(ZIP) = 4 AND STATE IN ('PR', 'VI', 'MA', 'RI', 'NH', 'ME', 'VT', 'CT', 'NJ', 'AE')", db.connection)
                cmd.ExecuteNonQuery()
            End Using
            Return String.Empty
        Catch ex As Exception
            ' Errors come back as text so StartUSPreSort can stop without throwing.
            Return ex.Message
        End Try
    End Function

#End Region

#Region "Build xml"

    ''' <summary>
    ''' creates an XML string representing the state of the component so that it can be
    '''   passed to the COM objects in a consistent state
    ''' </summary>
    ''' <param name="vbStart">passed as false from the winform start routine, 
    '''   probably passed as true from the console start</param>
    ''' <returns>the xml string</returns>
    ''' <remarks>only the mod USSort Start object (this one) and the 
    '''   Mailanalyst object (LCPMail in Delphi) can call this routine</remarks>
    Public Function CreateXMLforSort(ByRef soptions As USSortOptions, ByRef mdo As EFileOptions, ByRef vbStart As Boolean, ByRef softwareName As String) As String
        Dim s As String = String.Empty


#Region "General openning body tags"

        s &= Environment.NewLine & "<root>"
        s &= Environment.NewLine & "<jobfile>"

#End Region

#Region "General Job object information"

        s &= AddToXml("jobName", ImpFile.JOBNAME)
        ' The soptions fields set while building this XML are picked up by soptions.ToXml at the
        ' end, so they must stay before that call.
        soptions.JobName = ImpFile.JOBNAME
        '<ForceDataPath>C:\work\USDATA_iAddress</ForceDataPath>
        s &= AddToXml("ForceDataPath", forceUSDataPath)
        If forceUSDataPath <> "" AndAlso InStr(forceUSDataPath, "\") <> 0 Then
            '<ForceRootData>C:\work</ForceRootData>
            s &= AddToXml("ForceRootData", Mid(forceUSDataPath, 1, InStrRev(forceUSDataPath, "\") - 1))
        End If

        s &= AddToXml("database", ImpFile.WorkName)
        soptions.Database = ImpFile.WorkName
        soptions.Workname = ImpFile.WorkName


        If forceUSDataPath <> "" Then
            '<pavePath>C:\work\USDATA_iAddress\pave.mdb</pavePath>
            s &= AddToXml("pavePath", forceUSDataPath & "\pave.mdb")
            '<USPostagePath>C:\work\USDATA_iAddress\US_Postage.mdb</USPostagePath>
            s &= AddToXml("USPostagePath", forceUSDataPath & "\US_Postage.mdb")
            '<ZoneMatrixPath>C:\work\USDATA_iAddress\ZMFull.txt</ZoneMatrixPath>
            s &= AddToXml("ZoneMatrixPath", forceUSDataPath & "\ZMFull.txt")

            '<USSortPath>C:\work</USSortPath>
            s &= AddToXml("USSortPath", forceUSDataPath)
        Else
            '<pavePath>C:\work\USDATA_iAddress\pave.mdb</pavePath>
            s &= AddToXml("pavePath", GetUSDataCurrentPath() & "\pave.mdb")
            '<USPostagePath>C:\work\USDATA_iAddress\US_Postage.mdb</USPostagePath>
            s &= AddToXml("USPostagePath", GetUSDataCurrentPath() & "\US_Postage.mdb")
            '<ZoneMatrixPath>C:\work\USDATA_iAddress\ZMFull.txt</ZoneMatrixPath>
            s &= AddToXml("ZoneMatrixPath", GetUSDataCurrentPath() & "\ZMFull.txt")

            '<USSortPath>C:\work</USSortPath>
            s &= AddToXml("USSortPath", GetUSDataCurrentPath())
        End If
        s &= AddToXml("tablename", "addlist")
        soptions.Tablename = "addlist"
        s &= AddToXml("recordcount", ImpFile.recordcount.ToString)
        soptions.RecordCount = ImpFile.recordcount


        'The problem is that MA_Sort is a COM object, and we are creating a Type in the C# way
        'The Mailanalyst component has to set the datatypes to what they need to be
        'The MA sort is not using them as expected and they but there is no COM datatype for a DateTime
        'so, we need to convert it to a string (I could have converted it to a "cDate" and renamed the original,
        'but that would throw off the xml routines; could add that routine, but why?)
        '= this field could be cast as an "object" but that is weird too

        s &= AddToXml("mailingdate", SetStandardDate(ImpFile.soptions.MailingDate))
        ' Going through the standard date string keeps soptions.MailingDate on the same value that
        ' was written to the XML.
        soptions.MailingDate = CDate(SetStandardDate((ImpFile.soptions.MailingDate)))


        s &= AddToXml("correctiondate", SetStandardDate(ImpFile.CorrectionDate))
        soptions.CorrectionDate = CDate(SetStandardDate(ImpFile.CorrectionDate))

        s &= AddToXml("isPAVESort", BooleanToYesNo(soptions.IsPaveSort))

        s &= AddToXml("UncodedAsSinglePiece", BooleanToYesNo(soptions.UncodedAsSinglePiece))


        s &= AddToXml("inputFile", certInputFile)
        s &= AddToXml("starsOnOEL", gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", "StarsOnOEL", "", True))

        ' A blank OELPosition falls back to the registry value. An unknown value adds no oel tag.
        ' Under Option Compare Text this match ignores case.
        Select Case If(String.IsNullOrWhiteSpace(soptions.OELPosition), gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options\us", "OELBundlePosition", "", True), soptions.OELPosition)

            Case "FIRST"
                s &= AddToXml("oelFirst", "Y")
            Case "LAST"
                s &= AddToXml("oelLast", "Y")
            Case "FIRSTLAST"
                s &= AddToXml("oelFirst", "Y")
                s &= AddToXml("oelLast", "Y")
            Case "ALL"
                s &= AddToXml("oelAll", "Y")
        End Select

        If UCase(Mid(ImpFile.JOBNAME, 1, 8)) = "PAVETEST" Then
            ' A job named "PAVETEST017" sends "017" as the test number.
            s &= AddToXml("paveTestNumber", Right(ImpFile.JOBNAME, 3))
        End If

        s &= AddToXml("verifyBundles", soptions.VerifyBundles)
        s &= AddToXml("verifyContainers", soptions.VerifyContainers)
        s &= AddToXml("verifyPallets", soptions.VerifyPallets)

        s &= Environment.NewLine & "</jobfile>"

#End Region

#Region "main"

        s &= Environment.NewLine & "<main>"

        'added 1.11
        s &= AddToXml("QUIETMODE", BooleanToYesNo(iAddSettings.quietMode))

        s &= AddToXml("AUTOMATION_ON", BooleanToYesNo(typeAutomate.Automation_ON))

        'changed in 6.0 Y2017 version
        If "IADDRESS" = UCase(softwareName) Then
            soptions.SoftwareCompany = Le("Contoso Mailing")
            soptions.SoftwareName = Le("iAddress")
            soptions.SoftwareVersion = Le("version 4.0 S")
        ElseIf "MAILDOC" = UCase(softwareName) Then
            soptions.SoftwareCompany = Le("Caltetor")
            soptions.SoftwareName = Le("MailDoc US Sort")
            soptions.SoftwareVersion = Le("V4.0 S")
        ElseIf "IADDRESS2018S" = UCase(softwareName) Then
            soptions.SoftwareCompany = Le("Contoso Mailing")
            soptions.SoftwareName = Le("iAddress US Sort")
            soptions.SoftwareVersion = Le("V4.0 S")
        Else
            ' An unknown name only shows a message. The XML is still built with whatever software
            ' fields soptions already holds.
            IAddressMessage(Nothing, _
                            MessageType.mtFatal, _
                            Lt("Invalid software name value") + " '" + softwareName + "'", _
                            Lt("XML Creation"))
        End If
        s &= AddToXml("SOFTWAREVENDOR", soptions.SoftwareCompany)
        s &= AddToXml("SOFTWARENAME", soptions.SoftwareName)
        s &= AddToXml("SOFTWAREVERSION", soptions.SoftwareVersion)

        s &= AddToXml("USE_SORT_CERTIFICATION_CYCLE", soptions.UseCertificationCycle)
        s &= AddToXml("SEQUENCEOVERRIDE", soptions.SequenceOverride)
        s &= AddToXml("PRINTEDNAME", soptions.PrintedName)
        s &= AddToXml("PRINTEDTELEPHONE", soptions.PrintedTelephone)
        s &= AddToXml("USContainerTypeCode", soptions.USContainerTypeCode)

        Dim x As Short
        ' Groups must hold at least four entries. They are written twice: as four <Groups> blocks
        ' and as <Group0> to <Group3>.
        For x = 0 To 3
            s &= Environment.NewLine & "<Groups>"
            s &= AddToXml("name", soptions.Groups(x).GroupName)
            s &= AddToXml("Max", soptions.Groups(x).Max.ToString)
            s &= AddToXml("Min", soptions.Groups(x).Min.ToString)
            s &= Environment.NewLine & "</Groups>"
        Next x

        'Note: take this out if we can confirm the Groups code is clean
        Dim y As Short
        For y = 0 To 3
            s &= Environment.NewLine & "<Group" & CStr(y) & ">"
            s &= AddToXml("name", soptions.Groups(y).GroupName)
            s &= AddToXml("Max", soptions.Groups(y).Max.ToString)
            s &= AddToXml("Min", soptions.Groups(y).Min.ToString)
            s &= Environment.NewLine & "</Group" & CStr(y) & ">"
        Next y

        s &= AddToXml("palletMaxWeight", soptions.PalletMaxWeight.ToString)
        s &= AddToXml("palletMaxLinearFeet", soptions.PalletMaxLinearFeet.ToString)

        s &= AddToXml("bundleFSSMaxThickness", soptions.BundleFSSMaxThickness.ToString)
        s &= AddToXml("bundleCRMaxThickness", soptions.BundleCRMaxThickness.ToString)
        s &= AddToXml("bundleOtherMaxThickness", soptions.BundleOtherMaxThickness.ToString)

        s &= AddToXml("DPVStart", getUSDPVStartDate.ToString("MM/dd/yyyy"))
        s &= AddToXml("DPVEnd", getUSDPVEndDate.ToString("MM/dd/yyyy"))
        s &= AddToXml("recordCount", ImpFile.recordcount.ToString)
        s &= AddToXml("listOrder", soptions.ListOrder.ToString)

        'old 1.11 vs new 1.10: Origin_Zip -> OrigZip
        s &= AddToXml("OrigZip", soptions.OrigZip)
        'old 1.11 vs new 1.10: OrigName -> OrigCity
        s &= AddToXml("OrigCity", soptions.OrigCity)
        'old 1.11 vs new 1.10: OrigCtity -> OrigState
        s &= AddToXml("OrigState", soptions.OrigState)

        s &= AddToXml("mailClass", soptions.MailClass.ToString)
        s &= AddToXml("mailSplits", soptions.MailSplits)

        s &= AddToXml(Le("Automation"), BooleanToYesNo(soptions.Automation))

        'NOTE: new CODE added "mfs" to cover manifest sequence
        s &= AddToXml("manifestSequence", soptions.ManifestSequence)

        'NOTE: new CODE does codex changes; which includes "samples" 
        s &= AddToXml("simpleCoTrayed", BooleanToYesNo(soptions.SimpleCotrayed))
        s &= AddToXml("simpleCarrierRoute", BooleanToYesNo(False)) 'depreciated.
        s &= AddToXml("simpleCarrierRouteAutomation", BooleanToYesNo(soptions.SimpleCarrierRouteAutomation)) 'depreciated
        s &= AddToXml("simpleCarrierRouteMachinable", BooleanToYesNo(soptions.SimpleCarrierRouteMachinable)) 'depreciated
        s &= AddToXml("simpleCarrierRouteNonMachinable", BooleanToYesNo(soptions.SimpleCarrierRouteNonMachinable)) 'depreciated
        s &= AddToXml("simpleAutomation", BooleanToYesNo(soptions.SimpleAutomation)) 'depreciated
        s &= AddToXml("simplePresort", BooleanToYesNo(soptions.SimplePresort)) 'depreciated
        s &= AddToXml("simpleMachinable", BooleanToYesNo(soptions.SimpleMachinable)) 'confusing.
        s &= AddToXml("simpleNonMachinable", BooleanToYesNo(soptions.SimpleNonMachinable)) 'depreciated
        s &= AddToXml("simpleVariablePiece", BooleanToYesNo(soptions.SimpleVariablePiece)) 'depreciated
        s &= AddToXml("inCounty", BooleanToYesNo(soptions.UsInCounty))

        'past presort update options
        'codes examples 'eacs' '(Y)es '(N)o
        s &= AddToXml("moveUpdateACS", "N")
        s &= AddToXml("moveUpdateNCOA", BooleanToYesNo(ImpFile.hasNCOA))
        s &= AddToXml("moveUpdateFASTFORWARD", "N")
        s &= AddToXml("moveUpdateALTERNATEMETHOD", "N")
        s &= AddToXml("moveUpdateASE", "N")
        s &= AddToXml("moveUpdateONECODEACS", "N")
        s &= AddToXml("moveUpdateSOEAA", "N")

        'US Sort Options
        'machinable ¢Nonmachinable ¢Presorted ¢Ride Along ¢
        s &= AddToXml("Machinable", BooleanToYesNo(soptions.Machinable))
        'New 1.0.0.9
        s &= AddToXml("Presorted", BooleanToYesNo(soptions.Presorted))
        s &= AddToXml("OrigPresorted", BooleanToYesNo(soptions.OrigPresorted))

        s &= AddToXml("traysOnPallets", BooleanToYesNo(soptions.Pallets))
        s &= AddToXml("bundlesOnPallets", BooleanToYesNo(soptions.BundlesOnPallets))
        s &= AddToXml("piecesOnPallets", BooleanToYesNo(soptions.PiecesOnPallets))
        s &= AddToXml("makeFSFPallets", BooleanToYesNo(soptions.MakeFSFPallets))
        s &= AddToXml("palletLayerMax", soptions.PalletLayerMax) 'This is never completely implemented in the initial setup; nor in the sort

        s &= AddToXml("carrierRouteSequence", soptions.CarrierRouteSequence)
        s &= AddToXml("surpressOptional3DGPallet", soptions.SuppressOptional3DGPallet.ToString)
        s &= AddToXml("NoMinPalletMin", soptions.NoMinPalletMin.ToString)

        s &= AddToXml("ConvertSmallPalletsToSacks", BooleanToYesNo(soptions.ConvertSmallPalletsToSacks))

        'need to pass the serial numbers in the xml so that the COM gets it
        s &= AddToXml("serialStart", soptions.SerialStart.ToString)
        s &= AddToXml("serialEnd", soptions.SerialEnd.ToString)

        s &= AddToXml("firmBundleMin", soptions.FirmBundleMin.ToString)
        s &= AddToXml("pieceHeight", soptions.PieceHeight.ToString)
        s &= AddToXml("pieceLength", soptions.PieceLength.ToString)

        'set the piece weight and total thickness by adding in the pub ride along (if it exists)
        s &= AddToXml("pieceWeight", (soptions.PieceWeight + soptions.PubRAWeight).ToString)
        s &= AddToXml("pieceThickness", (soptions.PieceThickness + soptions.PubRAThickness).ToString)
        'changed in 6.0
        s &= AddToXml("piecePriceWeight", soptions.PieceWeight.ToString)
        s &= AddToXml("piecePriceThickness", soptions.PieceThickness.ToString)
        soptions.PiecePriceThickness = soptions.PieceThickness

        s &= AddToXml("pieceType", soptions.PieceType)
        s &= AddToXml("parcelType", soptions.ParcelType)
        '????????
        '   in delphi the soption has two diff fields for piece type; piecetype and parceltype
        'parceltype is set in the mail form using pieceWeight: pieceType...
        'but piecetype is only set in the OPTIONS form, and so when the smuggle happens, 
        'this is that part, so merge them for this version.
        '????????


        s &= AddToXml("flatDoesntQualifyMachinable", BooleanToYesNo(soptions.FlatDoesntQualifyMachinable))
        s &= AddToXml("allowPeriodicalSixPieceCarrierRouteTray", BooleanToYesNo(soptions.AllowPeriodicalSixPieceCarrierRouteTray))
        s &= AddToXml("allowPeriodicalPresortSixPieceTray", BooleanToYesNo(soptions.AllowPeriodicalPresortSixPieceTray))

        'pieceTypeID
        'CARD = 200
        'LETTER = 201
        'FLAT = 202
        'PARCEL = 203
        'IRREGULARPARCEL = 204 (CR_FlatThickness)
        Select Case UCase(soptions.PieceType)
            Case "CARD"
                ' A piece type not listed in this Select writes no pieceTypeID tag.
                s &= AddToXml("pieceTypeID", CStr(200))
            Case "LETTER"
                s &= AddToXml("pieceTypeID", CStr(201))
            Case "FLAT"
                s &= AddToXml("pieceTypeID", CStr(202))
            Case "PARCEL"
                s &= AddToXml("pieceTypeID", CStr(203))
            Case "IRREGULARPARCEL"
                s &= AddToXml("pieceTypeID", CStr(204))
        End Select

        s &= AddToXml("coBundling", BooleanToYesNo(soptions.CoBundling))
        s &= AddToXml("CoTraying", BooleanToYesNo(soptions.CoTraying))
        s &= AddToXml("merged", BooleanToYesNo(soptions.Merged))
        s &= AddToXml("cityState", BooleanToYesNo(soptions.CityState))
        s &= AddToXml("fivePercent", BooleanToYesNo(soptions.FivePercent))

        s &= AddToXml("metroPallets", BooleanToYesNo(soptions.MetroPallets))
        s &= AddToXml("palletReallocationToSCF", BooleanToYesNo(soptions.PalletReallocationToSCF))
        s &= AddToXml("palletReallocationToADC", BooleanToYesNo(soptions.PalletReallocationToADC))
        s &= AddToXml("palletReallocationToASFBMC", BooleanToYesNo(soptions.PalletReallocationToASFBMC))

        'profitPlus ¢Profit ¢Non-Profit.  
        s &= AddToXml("Profit_nonProfit", soptions.Profit_nonProfit)

        'Group ¢Package
        s &= AddToXml("groupOrPackage", soptions.GroupOrPackage)

        'DADC ¢DNDC ¢DSCF ¢DDU 
        s &= AddToXml("US_DADC", soptions.USDADC)
        s &= AddToXml("US_DNDC", soptions.USDNDC)
        s &= AddToXml("US_DSCF", soptions.USDSCF)
        s &= AddToXml("US_DDU", soptions.USDDU)

        s &= AddToXml("DMMRef", soptions.DMMRef)

        s &= AddToXml("priceByBundleOrTray", soptions.PriceByBundleOrTray)

        'Emm Trays
        '	Tray 1 ¢Tray 2 ¢Bundle(s)?
        s &= AddToXml("emmTray1", BooleanToYesNo(soptions.EmmTray1))
        s &= AddToXml("emmTray2", BooleanToYesNo(soptions.EmmTray2))

        'New 1.0
        s &= AddToXml("ContainerType", soptions.USContainerTypeCode)
        s &= AddToXml("allowOverFlow", BooleanToYesNo(soptions.AllowOverFlow))
        s &= AddToXml("forceSortType", soptions.ForceSortType)
        s &= AddToXml("oldDatabaseName", soptions.OldDatabaseName)

        s &= AddToXml("AADC_LabelList", soptions.AADC_LabelList)

        'OLD Stuff
        s &= AddToXml("meetsMins", BooleanToYesNo(soptions.MeetsMins))
        s &= AddToXml("postageType", soptions.PostageType)
        s &= AddToXml("stampPrice", soptions.StampPrice.ToString)
        s &= AddToXml("chargebackCode", soptions.ChargebackCode)
        s &= AddToXml("meterSerialNumber", soptions.MeterSerialNumber)
        s &= AddToXml("permitNumber", soptions.PermitHolder.USPermit.PermitNumber)
        s &= AddToXml("nonProfitNumber", soptions.NonProfitNumber)
        s &= AddToXml("combineMailing", soptions.CombineMailing.ToString)

        s &= AddToXml("UseIMB", soptions.UseIMB.ToString)
        s &= AddToXml("IMBEncode", soptions.ImbEncode.ToString)

        s &= AddToXml("DOMAILDAT", BooleanToYesNo(soptions.DoMailDat))
        s &= AddToXml("serviceTypeCodeF", soptions.ServiceTypeCodeF)
        s &= AddToXml("serviceTypeCodeB", soptions.ServiceTypeCodeB)
        'Publication	Title 
        s &= AddToXml("pubTitle", soptions.PubTitle)
        'Owner 
        s &= AddToXml("pubOwner", soptions.PubOwner)
        'Number 
        s &= AddToXml("pubNumber", soptions.PubNumber)
        'Issue Frequency 
        s &= AddToXml("pubIssueFrequency", soptions.PubIssueFrequency)
        'Edition Code 
        s &= AddToXml("pubEditionCode", soptions.PubEditionCode)
        'Issue Date 
        s &= AddToXml("pubIssueDate", soptions.PubIssueDate)
        'Newspaper/Periodical	Science of Agriculture 
        s &= AddToXml("scienceOfAgriculture", soptions.ScienceOfAgriculture)
        'Limited Circulation 
        s &= AddToXml("limitedCirculation", soptions.LimitedCirculation)
        'Classroom 
        s &= AddToXml("classroom", soptions.Classroom)
        'News 
        s &= AddToXml("News", BooleanToYesNo(soptions.News))
        s &= AddToXml("percentAdvertising", soptions.PercentAdvertising.ToString)

        'Ride Along
        s &= AddToXml("pubRideAlong", soptions.PubRideAlong.ToString)
        s &= AddToXml("pubRAWeight", soptions.PubRAWeight.ToString)
        s &= AddToXml("pubRAHeight", soptions.PubRAHeight.ToString)
        s &= AddToXml("pubRALength", soptions.PubRALength.ToString)
        s &= AddToXml("pubRAThickness", soptions.PubRAThickness.ToString)
        s &= AddToXml("pubRACopies", soptions.PubRACopies.ToString)

        s &= Environment.NewLine & "</main>"

#End Region

#Region "new MD calls"
        'instantiate the mail.dat xml from the class
        s &= Environment.NewLine & mdo.ToXml
        'instantiate the soptions xml from the info in that class
        s &= Environment.NewLine & soptions.ToXml(True)
#End Region

        ' The mdo and soptions XML sit between </main> and </root>, so they reflect the soptions
        ' values set above.
        s &= Environment.NewLine & "</root>"
        Return s

    End Function

    ''' <summary>
    ''' Attempts to set the sort options for the sort and then execute the sort
    ''' </summary>
    ''' <param name="overrideCaption">Used for logging</param>
    ''' <remarks>This code mimics the code that calls JobwizUS from the form 
    ''' and transfers the results to the interface</remarks>
    Public Sub RunAutoUSSort(ByRef overrideCaption As String, parentCentreLocation As Point)
        Dim xml As String
        Dim res As String

        '- *Set the sort options for the sort
        '    - If sort options failure, log and exit

        xml = CreateUSSortXml(overrideCaption)
        ' Cleared before the wizard so DoSort is True only when the wizard sets it during this
        ' run.
        typeAutomate.JobFlow(0).USSortOptions.DoSort = False

        ' A non-empty result is an error; it is logged and nothing else runs.
        res = DoJobWizPartUS(3, xml, parentCentreLocation)

        If Not String.IsNullOrWhiteSpace(res) Then
            LogIt(res, 2, False)
            Return
        End If

        ' The clipboard text at this point goes into the support email if the sort fails.
        Dim output As String = My.Computer.Clipboard.GetText()

        If typeAutomate.JobFlow(0).USSortOptions.DoSort Then
            'setup soptions
            If Not SetUSSortOptions(typeAutomate.JobFlow(0)) Then
                LogIt(Lt("Problem Setting up sort options. Sort Aborted"), 2, False)
                Return
            End If

            'Write the sort options to the table (this could be trimmed out now but it;s not causing any problems
            WriteSaveTable(ImpFile)

            'Run the US Sort from the data entry screen button- option G
            'Routine already determines if a test sort is allowed (and carrier route needs to be complete (100%)
            res = StartUSSortWithOptions(ImpFile.soptions, ImpFile.mdo)

            ' Success here is an empty result, "0", or exactly "V". A PAVE sort always takes the
            ' success branch.
            If Not String.IsNullOrWhiteSpace(res) _
                     AndAlso ("0" <> res) _
                     AndAlso ("V" <> res) _
                     AndAlso (Not ImpFile.soptions.IsPaveSort) Then

                'Sort is NOT successfull run
                LogIt("***************************", 2, False)
                LogIt("***************************", 2, False)
                LogIt(Lt("Problem Sorting the database. Sort Aborted"), 2, False)
                LogIt(res, 2, False)
                LogIt("***************************", 2, False)
                LogIt("***************************", 2, False)

                'pop up message that you failed the sort and give you a chance to submit it
                'if you choose to, then launch the submit for review form
                If vbYes = MsgBox(Lt("The sort has failed verification.") &
                                    Environment.NewLine &
                                    Lt("Do you want to submit this job for review by Contoso Mailing Support?"),
                                    MsgBoxStyle.Question + MsgBoxStyle.YesNo,
                                    "Submit?") Then
                    Using supemail As New FormEmailSupport2
                        supemail.LoadSpecific(GetFormMainMenu, False, False, True, False,
                                              ImpFile.soptions.MailingAgent.Email,
                                              Lt("US Sort Verification Failure"),
                                              res & Environment.NewLine &
                                              "------------" & Environment.NewLine &
                                              output,
                                              False, "")
                    End Using
                End If
            Else
                Setup_After_Sort()
                Using AftersortForm As New FormUSAfterSort
                    AftersortForm.LaunchUSAfterSort(GetFormMainMenu, 1, 1, 1, 1, 1, 1, 1, 1)
                End Using
            End If

            '   auto save
            'Evidentally we do this every time we exit the jobwiz
            Auto_Save_Job(Le("Sort"), True, False)
        End If

    End Sub

    ''' <summary>
    ''' Creates the XML needed to invoke the JobwizUS for this project
    ''' </summary>
    ''' <param name="overrideWizardCaption">the title to be used handed down from the caller</param>
    ''' <returns></returns>
    ''' <remarks>CHANGE this so it can be used by CanExport, next time you
    ''' need to do something to it</remarks>
    Private Function CreateUSSortXml(ByRef overrideWizardCaption As String) As String
        'copied from the export code; made generic as it was export specific,
        'must be refactored again next time it needs it.
        'Essentially what we want is xml to submit to the jobWiz Wizard.
        ' for the SORT section, we include none of the params

        'get a value to calibrate against

        Dim thisRecordCount As Long

        thisRecordCount = ImpFile.recordcount

        Dim rsTmp As ADODB.Recordset = Nothing
        If DoesColumnExistInRecordset(ImpFile.Rstemp, "FLGFIRMCOUNT") Then
            Try
                rsTmp = ImpFile.DbTemp.OpenRecordSet("SELECT SUM(FLGFIRMCOUNT) as total, count(*) as recs FROM [addlist] WHERE FLGFIRMCOUNT > 0")
                ' Each firm row of count N counts as N pieces. For example, 100 records with firm
                ' rows of count 3 and 2 give total 5 and recs 2, so 100 + 5 - 2 = 103 is sent.
                ' That matches the N - 1 copies GenerateFirmRecords adds per row.
                If Not rsTmp.EOF Then

                    'total number of firm pieces - 
                    '  totalrec - total records (records with firm count = 2  count as 1). 
                    '  For 3 pieces as firm count 3 -totalrec with a count value=2;
                    thisRecordCount += (FVIADODB(rsTmp.Fields("total"), 0) - FVIADODB(rsTmp.Fields("recs"), 0))
                End If
            Catch ex As Exception
                ' A failing query makes the whole wizard XML empty, not just the firm adjustment.
                Return String.Empty
            Finally
                ' rsTmp is closed on every path, including the early empty return.
                If Not rsTmp Is Nothing Then
                    rsTmp.Close()
                End If
            End Try
        End If
        Return "<MAIN>" _
                    & Environment.NewLine _
                    & "<DATABASE>" _
                    & ImpFile.WorkName _
                    & "</DATABASE>" _
                    & Environment.NewLine _
                    & "<TABLE>addlist</TABLE>" _
                    & Environment.NewLine _
                    & "<LOADFILE>" _
                    & URLEncode(ImpFile.soptions.OriginalFileName) _
                    & "</LOADFILE>" _
                    & Environment.NewLine _
                    & "<JOBNAME>" _
                    & URLEncode(ImpFile.JOBNAME) _
                    & "</JOBNAME>" _
                    & Environment.NewLine _
                    & "<CUSTOMERNAME>" _
                    & URLEncode(ImpFile.company.CustomerName) _
                    & "</CUSTOMERNAME>" _
                    & Environment.NewLine _
                    & "<JOBDATE>" _
                    & ImpFile.mailingDate.ToString("yyyy-MM-dd") _
                    & "</JOBDATE>" _
                    & Environment.NewLine _
                    & GetFieldsXML(ImpFile.Rstemp) _
                    & "<FILETYPE>MDB</FILETYPE>" _
                    & Environment.NewLine _
                    & "<RECORDCOUNT>" _
                    & thisRecordCount _
                    & "</RECORDCOUNT>" _
                    & Environment.NewLine _
                    & "<OVERRIDECAPTION>" _
                    & overrideWizardCaption _
                    & "</OVERRIDECAPTION>" _
                    & Environment.NewLine _
                    & "</MAIN>"

    End Function

#End Region

#Region "pallet labels"

    Public Sub CreateUSPalletLabels(ByRef PaperSize As Short)
        Dim labelOptions As New USLabelOptions
        Dim filename As String
        Dim reopen As Boolean = False

        Try
            ' The ADO connection is closed while labels print and reopened only if it was open.
            reopen = ImpFile.CloseADO

            labelOptions.Workname = ImpFile.WorkName
            labelOptions.JobName = ImpFile.JOBNAME
            labelOptions.ImportFileName = ImpFile.GetAllInputFilesSeperatedByASpace
            labelOptions.PDFFileName = String.Empty

            Using usLabelPrinting As New LCPUSLabels
                filename = usLabelPrinting.PrintPalletLabel(labelOptions.ToXML, PaperSize, False)
                ' An empty name or a missing file is taken to mean the mailing has no pallets.
                If Not String.IsNullOrWhiteSpace(filename) AndAlso File.Exists(filename) Then
                    ShowPDF(filename)
                Else
                    MsgBox(Lt("No pallets in mailing."), MsgBoxStyle.OkOnly, "iAddress™")
                End If
            End Using
        Catch ex As Exception
            GenericException(ex, Lt("Failed in US Pallet Labels"))
        Finally
            If reopen Then
                ImpFile.OpenADO()
            End If
        End Try
    End Sub

#End Region

#Region "FirmBreak"
    Private Function GenerateFirmRecords(ByRef db As DBOLE) As String


        Dim recs As Integer

        ' Without both firm columns there is nothing to expand, and the sort goes ahead on the
        ' table as it is.
        If Not db.DoesFieldExist("addlist", "FLGFIRMINDEX") Then
            Return String.Empty
        End If
        If Not db.DoesFieldExist("addlist", "FLGFIRMCOUNT") Then
            Return String.Empty
        End If

        Dim tr As OleDbTransaction = db.connection.BeginTransaction
        Try
            ' Only master rows match: FLGFIRMCOUNT above 1 and FLGFIRMINDEX still 0. Every row
            ' touched here ends with FLGFIRMCOUNT 0 and a nonzero index, so a second run finds
            ' nothing and adds no further copies.
            Using Cmd As OleDbCommand = New OleDbCommand("SELECT * FROM addlist where FLGFIRMCOUNT>1 and FLGFIRMINDEX=0", db.connection, tr)
                Using Rs As OleDbDataReader = Cmd.ExecuteReader
                    Dim iAddressChangesFieldsSQL As String = "INSERT INTO addlist ("
                    Dim iAddressChangesFieldsValuesSQL As String = ") VALUES ("
                    For i As Integer = 0 To Rs.FieldCount - 1 Step 1
                        ' iAddressID is left out of the INSERT, so the copies do not carry the
                        ' master row's ID.
                        If Rs.GetName(i) <> "iAddressID" Then
                            iAddressChangesFieldsSQL &= Le("[") & Rs.GetName(i) & Le("], ")
                            iAddressChangesFieldsValuesSQL &= Le("@fValue") & i.ToString & Le(", ")
                        End If
                    Next
                    ' Trims the trailing ", " the loop leaves on both lists.
                    iAddressChangesFieldsSQL = Mid(iAddressChangesFieldsSQL, 1, Len(iAddressChangesFieldsSQL) - 2)
                    iAddressChangesFieldsValuesSQL = Mid(iAddressChangesFieldsValuesSQL, 1, Len(iAddressChangesFieldsValuesSQL) - 2) & ")"
                    Dim increment As Integer = 0
                    ' OLE DB binds these parameters by position, not by name, so each Add must
                    ' follow the placeholder order. Here that is @fvalue1 then @fvalue2. For the
                    ' INSERT it is the reader's field order without iAddressID, which is the same
                    ' loop order that built the column list.
                    Using cmdSetFirm As OleDbCommand = New OleDbCommand("UPDATE addlist set FLGFIRMCOUNT=0, FLGFIRMINDEX=@fvalue1 WHERE iAddressID=@fvalue2", db.connection, tr), cmdIns As OleDbCommand = New OleDbCommand(iAddressChangesFieldsSQL & iAddressChangesFieldsValuesSQL, db.connection, tr)
                        While Rs.Read 'CheckFirmOF rows
                            increment += 1
                            If Not String.IsNullOrWhiteSpace(FVS(Rs, "FLGFIRMCOUNT")) Then
                                ' A row with FLGFIRMCOUNT 3 keeps itself and gets 2 inserted
                                ' copies. The original and both copies end with FLGFIRMCOUNT 0 and
                                ' FLGFIRMINDEX equal to this row's sequence number in the reader.
                                recs = FVI(Rs, "FLGFIRMCOUNT") - 1
                                cmdSetFirm.Parameters.Clear()
                                cmdSetFirm.Parameters.Add("@fvalue1", OleDbType.Integer).Value = increment
                                cmdSetFirm.Parameters.Add("@fvalue2", OleDbType.Integer).Value = FVI(Rs, "iAddressID")
                                cmdSetFirm.ExecuteNonQuery()
                                cmdIns.Parameters.Clear()
                                For l As Integer = 0 To Rs.FieldCount - 1
                                    If Rs.GetName(l) = Le("FLGFIRMCOUNT") Then
                                        cmdIns.Parameters.Add("@fValue" & l.ToString, OleDbType.Integer).Value = 0
                                    ElseIf Rs.GetName(l) = Le("FLGFIRMINDEX") Then
                                        cmdIns.Parameters.Add("@fValue" & l.ToString, OleDbType.Integer).Value = increment
                                    ElseIf Rs.GetName(l) <> Le("iAddressID") Then
                                        If FV(Rs, l) Is Nothing Then
                                            cmdIns.Parameters.Add("@fValue" & l.ToString, GetOleDBType(Rs.GetFieldType(l))).Value = DBNull.Value
                                        Else
                                            cmdIns.Parameters.Add("@fValue" & l.ToString, GetOleDBType(Rs.GetFieldType(l))).Value = FV(Rs, l)
                                        End If

                                    End If
                                Next
                                For a As Integer = 0 To recs - 1 Step 1
                                    cmdIns.ExecuteNonQuery()
                                Next
                            End If
                        End While
                        ' Commit happens only after every master row is handled. Any failure rolls
                        ' back all updates and copies, and the non-empty return stops
                        ' StartUSSortWithOptions before the sort.
                        tr.Commit()
                    End Using
                End Using
            End Using
            Return String.Empty
        Catch ex As Exception
            If Not tr Is Nothing Then
                tr.Rollback()
            End If
            Return Lt("Failed to duplicate firm pieces.")
        Finally
            If Not tr Is Nothing Then
                tr.Dispose()
            End If
        End Try

    End Function
#End Region

End Module
