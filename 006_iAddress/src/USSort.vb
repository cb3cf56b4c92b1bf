' Runs the US presort pipeline for one job and the separate report, Mail.Dat, shipping-services,
' PDX, drop-point and drop-ship steps around it. DoUSSort runs the steps in order: the sort
' engine, then PostSortFixup on the work's addlist table, then IMB barcode writing for PAVE sorts,
' then verification, then reports. Each step runs only while the status string is still empty, so
' the first failure message skips everything after it. Progress goes to the bar through SetPBar
' and MovePBar. Option Compare Text makes every = and <> string test in this file
' case-insensitive, so "v", "flat" or an environment value of "y" all match.
Option Compare Text

Imports System.Data.OleDb
Imports iAddress.USPS
Imports System.IO
Imports CANLCPRPT64

''' <summary>
''' Per-job settings plus the pipeline entry points; Dispose here only records that it was called.
''' </summary>
Public Class USSort
    Implements IDisposable

    ''' <summary>
    ''' Set once by Dispose(Boolean) and never reset.
    ''' </summary>
    Private disposedValue As Boolean = False 'To detect redundant calls
    ''' <summary>
    ''' Shared, so every instance reports the same version string through AppVersion.
    ''' </summary>
    Private Shared _AppVersion As String = "IADDRESS2018S"
    ''' <summary>
    ''' Database name that DoUSSort hands to DBOLE for the barcode step; PostSortFixup opens
    ''' ImpFile.WorkName instead.
    ''' </summary>
    Private _WorkName As String
    Private _UseIMB As Boolean
    ''' <summary>
    ''' DoUSSort sets this to True right after WriteIMBField returns, whatever that call reported.
    ''' </summary>
    Private _IMpb As Boolean 'Imb encoded set to true after DCS encode
    Private _MailClass As Short
    Private _PieceType As String
    ''' <summary>
    ''' Passed to WriteIMBField as its encode flag.
    ''' </summary>
    Private _ImbEncode As Boolean  'IMB encoding requested
    Private _Presorted As Boolean

    ''' <summary>
    ''' Signature matching DelegatePBarSub, for engines that report progress as a fraction.
    ''' </summary>
    Public Delegate Sub delegatePBar(ByVal position As Double)

    ''' <summary>
    ''' Converts a 0-to-1 fraction into the percent MovePBar takes; for example 0.42 becomes 42.0.
    ''' </summary>
    Public Sub DelegatePBarSub(ByVal position As Double)
        Call MovePBar(100.0 * position)
    End Sub

    'Basic info common to all reports
    Public Shared ReadOnly Property AppVersion() As String
        Get
            AppVersion = _AppVersion
        End Get
    End Property
    Public Property WorkName() As String
        Get
            WorkName = _WorkName
        End Get
        Set(value As String)
            _WorkName = value
        End Set
    End Property
    Public Property UseIMB() As Boolean
        Get
            UseIMB = _UseIMB
        End Get
        Set(value As Boolean)
            _UseIMB = value
        End Set
    End Property
    Public Property IMpb() As Boolean
        Get
            IMpb = _IMpb
        End Get
        Set(value As Boolean)
            _IMpb = value
        End Set
    End Property
    Public Property MailClass() As Short
        Get
            MailClass = _MailClass
        End Get
        Set(value As Short)
            _MailClass = value
        End Set
    End Property
    Public Property PieceType() As String
        Get
            PieceType = _PieceType
        End Get
        Set(value As String)
            _PieceType = value
        End Set
    End Property
    Public Property ImbEncode() As Boolean
        Get
            ImbEncode = _ImbEncode
        End Get
        Set(value As Boolean)
            _ImbEncode = value
        End Set
    End Property
    Public Property Presorted() As Boolean
        Get
            Presorted = _Presorted
        End Get
        Set(value As Boolean)
            _Presorted = value
        End Set
    End Property

    ''' <summary>
    ''' Returns "V" when sort, fixups, barcodes, verification and reports all succeed, and a failure
    ''' message otherwise. A PAVE sort still produces reports after a verifier failure, and then
    ''' returns the verifier message. mdo and soptions are passed by reference straight through to
    ''' the sort and verify engines.
    ''' </summary>
    Public Function DoUSSort(ByRef mdo As EFileOptions, ByRef soptions As USSortOptions, xmlString As String) As String

        ' An empty value means no step has failed yet; every later stage checks it before running.
        Dim returnValue = String.Empty
        Dim LogString = String.Empty
        Dim destName As String : Dim instring As String : Dim outString As String

        instring = "SORT"
        ' LogString holds the stage name (SORT, VERIFY, REPORTS) so the outer Catch can say which
        ' stage threw.
        LogString = Le(instring)

        Dim PercentRemaining As Double = -Math.Log(0.1) / (ImpFile.recordcount / 1000) 'Number of seconds to sort one thousand items
        Dim updatefreq As Long = 0

        Try
            instring = "Sorting"
            Call SetPBar(Lt(instring))
            Application.DoEvents()

            ' The sort engine gets this instance and returns an empty string on success; any other
            ' text sends control to the Sort Module Failed branch.
            Using PaveSort As USPaveVB = New USPaveVB(Me)
                returnValue = PaveSort.doExecute(xmlString, soptions, mdo)
            End Using

            ' Moves the bar to 100% after the engine, whether it succeeded or not.
            Call MovePBarCaption(100, Lt("Post sort updates") & Space(1) & Le("100%"))

            If "" = returnValue Then
                LogIt(Lt("US Sorted") & " :" & Today & " " & TimeOfDay, 2, False)
                Application.DoEvents()
                ' A fixup failure makes returnValue non-empty, which skips barcode writing and
                ' verification below.
                If Not PostSortFixup() Then
                    If "F" <> Left(returnValue, 1) Then returnValue = Le("F ") & Lt("Post Sort Fixup")
                End If

                ''Generate IMB just before verifying-it is required in CASS/MASS CERT report
                If soptions.IsPaveSort Then
                    ' The work database is opened read-write because both branches below change
                    ' addlist.
                    Using db As DBOLE = New DBOLE(WorkName, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READWRITE, False, "")

                        ''Determine whether this work should have an imb and only then generate it
                        If (returnValue = "" Or returnValue = "0" Or returnValue = "V") _
                            And Not ((soptions.MailClass = 103 Or soptions.MailClass = 102) _
                            And soptions.PieceType = "FLAT" And soptions.PieceWeight > 20.0) Then
                            ' Reached when no failure has been recorded and the job is not class
                            ' 102 or 103 FLAT over 20.0 in weight; for example class 103 FLAT at
                            ' 24 clears barcodes instead, while weight 20 exactly still gets them.
                            Dim imb As String
                            ' Picks whose mailer ID seeds the barcodes; any other UseWhichIMB
                            ' value passes an empty ID to WriteIMBField.
                            If soptions.UseWhichIMB = "MAILING_AGENT" Then
                                imb = soptions.MailingAgent.USMailerID.MailerID
                            ElseIf soptions.UseWhichIMB = "PERPARED_FOR" Then
                                imb = soptions.PreparedFor.USMailerID.MailerID
                            ElseIf soptions.UseWhichIMB = "PERMIT_HOLDER" Then
                                imb = soptions.PermitHolder.USMailerID.MailerID
                            Else
                                imb = ""
                            End If
                            ' WriteIMBField returns empty on success; any text it returns becomes
                            ' an F-prefixed failure, so verification is skipped.
                            imb = WriteIMBField(db, soptions, mdo, imb, ImbEncode)
                            If imb <> "" Then returnValue = "F" & imb
                            IMpb = True
                        Else 'Very important to remove the CCC as the format is different
                            ' Blanks BARCODE on every addlist row, not only the sorted ones.
                            db.Execute("UPDATE addlist SET BARCODE=''")
                        End If
                    End Using

                End If

                ' Runs only if the sort, fixup and barcode steps all left returnValue empty.
                If "" = returnValue Then
                    instring = "Verifying Sort Integrity"
                    Call SetPBar(Lt(instring))
                    Application.DoEvents()
                    instring = "VERIFY"
                    LogString = Le(instring)
                    'Bypass Verification for Load Table
                    If Environ("FLAGSHIP_SKIP_US_VERIFICATION") = "Y" Then
                        ' The skip-verification environment variable set to Y makes the job count
                        ' as verified without running the verifier.
                        returnValue = "V"
                    Else
                        Try
                            Dim TargetDir As String = ""
                            ' An explicit forceUSDataPath wins unless it is blank or whitespace;
                            ' otherwise the current US data path is used, each with a trailing
                            ' separator.
                            If String.IsNullOrWhiteSpace(forceUSDataPath) Then
                                TargetDir = AddDirSep(GetUSDataCurrentPath)
                            Else
                                TargetDir = AddDirSep(forceUSDataPath)
                            End If

                            ' The verifier returns "V" on success. An exception is caught here and
                            ' turned into an "Error:" message, so it does not reach the outer
                            ' Catch and the report step can still run for PAVE sorts.
                            Using Shape As USPaveVerifyVB = New USPaveVerifyVB(Me)
                                returnValue = Shape.DoExecute(xmlString, soptions, mdo)
                            End Using
                        Catch ex As Exception
                            instring = "Error:"
                            returnValue = Le(instring) & Space(1) & ex.Message
                        End Try
                        Call MovePBarCaption(100, Lt("Sort verification complete") & Space(1) & Le("100%"))
                    End If

                    ' Reports run when verification passed, or for any PAVE sort. For example, a
                    ' PAVE sort whose verifier returned "Error: x" becomes "US Verifier Failure -
                    ' Error: x", is logged, and still gets reports.
                    If "V" = returnValue Or soptions.IsPaveSort Then
                        If soptions.IsPaveSort And "V" <> returnValue Then
                            instring = "US Verifier Failure - "
                            returnValue = Lt(instring) & returnValue

                            LogIt(returnValue, 2, False)
                        Else
                            LogIt(Lt("US Verified") & " :" & Today & " " & TimeOfDay, 2, False)
                        End If

                        instring = "REPORTS"
                        LogString = Le(instring)
                        instring = "Generating Reports"
                        Call SetPBar(Lt(instring))
                        ' Doit returns empty or whitespace on success, otherwise the error detail.
                        Using Report As LCPUSReports = New LCPUSReports
                            destName = Report.Doit(xmlString)
                        End Using
                        If Not String.IsNullOrWhiteSpace(destName) Then
                            ' Keeps an earlier verifier failure but drops "V". A verified job
                            ' whose reports fail therefore returns only the report failure text,
                            ' not "V".
                            instring = If(returnValue = "V", "", returnValue)
                            returnValue = instring & Lt("Failure in reports.") & System.Environment.NewLine & destName
                        End If
                        LogIt(Lt("US Reported") & " :" & Today & " " & TimeOfDay, 2, False)
                    Else
                        LogIt(Lt("US Failed to Verify") & " :" & Today & " " & TimeOfDay, 2, False)
                    End If
                End If
            Else
                ' The engine's own text is kept after a "(Sort Module Failed)" prefix so the
                ' caller sees both.
                LogIt(Lt("US Sort failed") & " :" & Today & " " & TimeOfDay, 2, False)
                instring = "F - ("
                returnValue = Le(instring) & Lt("Sort Module Failed") & ") " & returnValue

            End If

            ' On full success this is "V"; with verification skipped by the environment variable
            ' it is also "V".
            DoUSSort = returnValue

        Catch ex As Exception
            instring = "FAILURE - "
            ' LogString names the last stage entered, for example REPORTS if Doit throws.
            DoUSSort = Lt(instring) & LogString & " - " & ex.Message

        End Try
    End Function

    ''' <summary>
    ''' Returns an empty string on success. On failure the generator's detail goes only to the log
    ''' and the caller gets a fixed message.
    ''' </summary>
    Public Function DoMailDatOnly(ByRef xmlString As String) As String

        Dim returnValue As String

        Dim instring As String = "Generating Mail.Dat"
        Call SetPBar(Lt(instring))

        Using Report As LCPUSReports = New LCPUSReports
            returnValue = Report.DoOnlyMailDat(xmlString)
            If Not String.IsNullOrWhiteSpace(returnValue) Then
                LogIt(returnValue & Space(1) & Le(":") & Today & Space(1) & TimeOfDay, 2, False)
                instring = "FAILURE generating Mail.Dat"
                DoMailDatOnly = Lt(instring)
                ' Leaving from inside Using still disposes Report before the function returns.
                Exit Function
            End If
        End Using

        LogIt(Lt("US Mail.Dat Creation Finished") & Space(1) & Le(":") & Today & Space(1) & TimeOfDay, 2, False)

        DoMailDatOnly = String.Empty
    End Function

    ''' <summary>
    ''' Returns what Doit returned (empty or whitespace on success) or a "Failure in reports."
    ''' message with the detail. "US Reported" is logged in both cases.
    ''' </summary>
    Public Function DoReportsOnly(ByRef xmlString As String) As String

        Dim instring As String
        Dim destName As String
        Dim errMessage As String

        Try
            instring = "Generating Reports"
            Call SetPBar(Lt(instring))

            Using Report As LCPUSReports = New LCPUSReports
                destName = Report.Doit(xmlString)
            End Using
            If Not String.IsNullOrWhiteSpace(destName) Then
                instring = "Failure in reports."
                destName = Lt(instring) & System.Environment.NewLine & destName
            End If
            LogIt(Lt("US Reported") & " :" & Today & " " & TimeOfDay, 2, False)

            DoReportsOnly = destName
        Catch ex As Exception
            ' Err.Description is filled from the exception caught by this Catch.
            errMessage = Err.Description
            instring = "FAILURE - Reports"
            DoReportsOnly = Lt(instring) & " - " & errMessage
        End Try

    End Function

    ''' <summary>
    ''' Same pattern as DoMailDatOnly: the detail is logged, a fixed message is returned, and an
    ''' empty string means success.
    ''' </summary>
    Public Function DoShippingServicesOnly(ByRef xmlString As String) As String

        Dim returnValue As String

        Dim instring As String = "Generating Shipping Services"
        Call SetPBar(Lt(instring))

        Using Report As LCPUSReports = New LCPUSReports
            returnValue = Report.DoShippingServicesOnly(xmlString)
            If Not String.IsNullOrWhiteSpace(returnValue) Then
                LogIt(returnValue & Space(1) & Le(":") & Today & Space(1) & TimeOfDay, 2, False)
                instring = "FAILURE generating Shipping Services"
                DoShippingServicesOnly = Lt(instring)
                Exit Function
            End If
        End Using

        LogIt(Lt("US Shipping Services Creation Finished") & " :" & Today & " " & TimeOfDay, 2, False)

        DoShippingServicesOnly = String.Empty
    End Function

    ''' <summary>
    ''' Passes through whatever the report object's OpenPDX returns; an exception becomes an
    ''' "Unexpected error (number): description" string.
    ''' </summary>
    Public Function OpenPDX() As String

        Try
            Using Report As LCPUSReports = New LCPUSReports

                OpenPDX = Report.OpenPDX
            End Using
        Catch exError As Exception
            ' Err.Number and Err.Description are set from the caught exception.
            Dim ErrorNumber As Integer = Err.Number
            Dim ErrorDescription As String = Err.Description
            OpenPDX = Lt("Unexpected error ") & Le("(") & ErrorNumber.ToString & Le("): ") & ErrorDescription
        End Try

    End Function

    ''' <summary>
    '''   Handle any code required after the US sort completes but before calling the verification module.
    ''' </summary>
    ''' <returns>True if post sort fixup has no errors. Otherwise, false</returns>
    Private Function PostSortFixup() As Boolean
        ' Reads the job from ImpFile (WorkName and soptions), not from this instance's properties.
        ' Any exception returns False, and updates already run by this method stay in place.
        Try

            ' Opened read-write because price and break-mark updates both write to addlist.
            Using pfDb As DBOLE = New DBOLE(ImpFile.WorkName, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READWRITE, False, "")
                ' Condition: Is the mail class Presort First-Class Letter/Postcard
                If (ImpFile.soptions.MailClass = 100 And
                        (ImpFile.soptions.PieceType = "LETTER" Or ImpFile.soptions.PieceType = "CARD")) Then
                    Dim tempValue As Double = Floor(ImpFile.soptions.PieceWeight) + 1

                    ' Condition: Retrieve the current price for one piece of presort first-class letters.
                    Dim noDiscount As Boolean = False
                    ' Counts the rows the sort placed (ListOrder set) at the PRESORT rate.
                    Using countCmd As OleDbCommand = New OleDbCommand
                        countCmd.Connection = pfDb.connection

                        countCmd.CommandText = "SELECT count(*) as cnt FROM addlist WHERE ListOrder is not null AND RATE_CODE='PRESORT'"
                        Using countRdr As OleDbDataReader = countCmd.ExecuteReader
                            If (countRdr.Read()) Then
                                ' Fewer than 500 such pieces, for example 499, triggers the
                                ' repricing below; 500 or more leaves prices unchanged.
                                If FVI(countRdr, "cnt") < 500 Then
                                    noDiscount = True
                                End If
                            End If
                        End Using
                    End Using
                    If noDiscount Then
                        ' The price table comes from US_Postage.mdb in the current US data folder,
                        ' opened read-only.
                        Using dDb As DBOLE = New DBOLE(GetUSDataCurrentPath & "\US_Postage.mdb", DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ, False, "")
                            ' Ordering by weight and reading only the first row picks the lowest
                            ' weight break above the piece weight that is valid on the mailing
                            ' date. With breaks 1, 2 and 3.5 and a piece weight of 1.2, the 2 row
                            ' wins. Dates are compared as yyyy-MM-dd text.
                            Using findPriceCmd As OleDbCommand = New OleDbCommand("SELECT price FROM FirstClass_K WHERE Auto_PreSort = 'Nonautomation' and Sort_Level='SP' and PieceType='LETTER' and Weight > " & ImpFile.soptions.PieceWeight & " and validFrom <= '" & ImpFile.soptions.MailingDate.ToString("yyyy-MM-dd") & "' and validTo >= '" & ImpFile.soptions.MailingDate.ToString("yyyy-MM-dd") & "' ORDER BY weight", dDb.connection)
                                Using findPriceRdr As OleDbDataReader = findPriceCmd.ExecuteReader()
                                    If findPriceRdr.Read() Then
                                        Dim presortFirstClassLetterPrice As Double = FVD(findPriceRdr, "price")
                                        ' Every PRESORT row gets that single price, written as a
                                        ' quoted text value.
                                        pfDb.Execute("UPDATE addlist set price='" & presortFirstClassLetterPrice & "' where RATE_CODE='PRESORT'")
                                    End If
                                End Using
                            End Using
                        End Using
                    End If
                End If
                ' Start Break Mark Last/First Processing
                If Trim(gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", "BREAK_MARK_BUNDLE", "", True) & gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", "BREAK_MARK_CONTAINER", "", True) & gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", "BREAK_MARK_PALLET", "", True)) <> "" Then
                    ' Each string collects a comma list of ListOrder values that mark where a
                    ' bundle, container or pallet starts or ends. The whole block runs only if at
                    ' least one of the three break marks is set in the registry.
                    Dim CurrentBundle As String = "" : Dim CurrentContainer As String = "" : Dim CurrentPallet As String = ""
                    ' Bundles are the rows whose bagbun contains "/", grouped by bagbun; MIN gives
                    ' the first piece of each when StarsFirstUS is "1".
                    If Trim(gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", "BREAK_MARK_BUNDLE", "", True)) <> "" And gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", "StarsFirstUS", "", True) = "1" Then
                        Using command As OleDbCommand = New OleDbCommand("select min(listorder) as myorder FROM addlist WHERE not listorder is null and instr(bagbun,'/') <> 0 GROUP BY bagbun", pfDb.connection)
                            Using rdr As OleDbDataReader = command.ExecuteReader()
                                Do While rdr.Read
                                    CurrentBundle = CurrentBundle & FVS(rdr, "myorder") & ", "
                                Loop
                            End Using
                        End Using
                    End If
                    ' MAX adds the last piece of each bundle; with both StarsFirstUS and
                    ' StarsLastUS set to "1", the list holds both ends.
                    If Trim(gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", "BREAK_MARK_BUNDLE", "", True)) <> "" And gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", "StarsLastUS", "", True) = "1" Then
                        Using command As OleDbCommand = New OleDbCommand("select max(listorder) as myorder FROM addlist WHERE not listorder is null and instr(bagbun,'/') <> 0 group by bagbun", pfDb.connection)
                            Using rdr As OleDbDataReader = command.ExecuteReader()
                                Do While rdr.Read
                                    CurrentBundle = CurrentBundle & FVS(rdr, "myorder") & ", "
                                Loop
                            End Using
                        End Using
                    End If
                    ' Removes the trailing ", "; for example "12, 40, " becomes "12, 40".
                    If Trim(CurrentBundle) <> "" Then CurrentBundle = Mid(CurrentBundle, 1, CurrentBundle.Length - 2)

                    ' A container is the bagbun text before the first "/", or the whole bagbun if
                    ' there is none; for example "C12/B3" groups under "C12".
                    If Trim(gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", "BREAK_MARK_CONTAINER", "", True)) <> "" And gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", "StarsFirstUS", "", True) = "1" Then
                        Using command As OleDbCommand = New OleDbCommand("SELECT min(listorder) as myorder" & " FROM addlist WHERE not listorder is null GROUP BY IIf(instr(bagbun,'/') = 0,bagbun,mid(bagbun,1,instr(bagbun,'/')-1))", pfDb.connection)
                            Using rdr As OleDbDataReader = command.ExecuteReader()
                                Do While rdr.Read
                                    CurrentContainer = CurrentContainer & FVS(rdr, "myorder") & ", "
                                Loop
                            End Using
                        End Using
                    End If
                    If Trim(gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", "BREAK_MARK_CONTAINER", "", True)) <> "" And gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", "StarsLastUS", "", True) = "1" Then
                        Using command As OleDbCommand = New OleDbCommand("SELECT max(listorder) as myorder" & " FROM addlist WHERE not listorder is null GROUP BY IIf(instr(bagbun,'/') = 0,bagbun,mid(bagbun,1,instr(bagbun,'/')-1))", pfDb.connection)
                            Using rdr As OleDbDataReader = command.ExecuteReader()
                                Do While rdr.Read
                                    CurrentContainer = CurrentContainer & FVS(rdr, "myorder") & ", "
                                Loop
                            End Using
                        End Using
                    End If
                    If Trim(CurrentContainer) <> "" Then CurrentContainer = Mid(CurrentContainer, 1, CurrentContainer.Length - 2)

                    ' A pallet is the bagbun text before the first "-"; for example "P1-C12/B3"
                    ' groups under "P1".
                    If Trim(gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", "BREAK_MARK_PALLET", "", True)) <> "" And gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", "StarsFirstUS", "", True) = "1" Then
                        Using command As OleDbCommand = New OleDbCommand("SELECT min(listorder) as myorder" & " FROM addlist WHERE Not listorder Is null GROUP BY IIf(instr(bagbun,'-') = 0,bagbun,mid(bagbun,1,instr(bagbun,'-')-1))", pfDb.connection)
                            Using rdr As OleDbDataReader = command.ExecuteReader()
                                Do While rdr.Read
                                    CurrentPallet = CurrentPallet & FVS(rdr, "myorder") & ", "
                                Loop
                            End Using
                        End Using
                    End If
                    If Trim(gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", "BREAK_MARK_PALLET", "", True)) <> "" And gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", "StarsLastUS", "", True) = "1" Then
                        Using command As OleDbCommand = New OleDbCommand("SELECT max(listorder) as myorder" & " FROM addlist WHERE Not listorder Is null GROUP BY IIf(instr(bagbun,'-') = 0,bagbun,mid(bagbun,1,instr(bagbun,'-')-1))", pfDb.connection)
                            Using rdr As OleDbDataReader = command.ExecuteReader()
                                Do While rdr.Read
                                    CurrentPallet = CurrentPallet & FVS(rdr, "myorder") & ", "
                                Loop
                            End Using
                        End Using
                    End If
                    If Trim(CurrentPallet) <> "" Then CurrentPallet = Mid(CurrentPallet, 1, CurrentPallet.Length - 2)

                    ' All three lists were built before any update, so prefixes added here do not
                    ' change the grouping. The mark, with quotes doubled for the SQL literal, is
                    ' prepended to bagbun and also to BREAKS when that column exists; for example
                    ' "*" turns "C12/B3" into "*C12/B3".
                    If Trim(gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", "BREAK_MARK_BUNDLE", "", True)) <> "" And CurrentBundle <> "" Then
                        If pfDb.DoesFieldExist("addlist", "BREAKS") Then
                            pfDb.Execute("UPDATE addlist SET BREAKS = '" & Replace(Trim(gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", "BREAK_MARK_BUNDLE", "", True)), "'", "''") & "' & BREAKS, bagbun = '" & Replace(Trim(gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", "BREAK_MARK_BUNDLE", "", True)), "'", "''") & "' & BagBun WHERE listorder in (" & CurrentBundle & ")")
                        Else
                            pfDb.Execute("UPDATE addlist SET bagbun = '" & Replace(Trim(gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", "BREAK_MARK_BUNDLE", "", True)), "'", "''") & "' & BagBun WHERE listorder in (" & CurrentBundle & ")")
                        End If
                    End If

                    ' Applied after the bundle mark, so a row that starts both gets the container
                    ' mark outside it; for example "@*C12/B3".
                    If Trim(gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", "BREAK_MARK_CONTAINER", "", True)) <> "" And CurrentContainer <> "" Then
                        If pfDb.DoesFieldExist("addlist", "BREAKS") Then
                            pfDb.Execute("UPDATE addlist SET BREAKS = '" & Replace(Trim(gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", "BREAK_MARK_CONTAINER", "", True)), "'", "''") & "' & BREAKS, bagbun = '" & Replace(Trim(gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", "BREAK_MARK_CONTAINER", "", True)), "'", "''") & "' & BagBun WHERE listorder in (" & CurrentContainer & ")")
                        Else
                            pfDb.Execute("UPDATE addlist SET bagbun = '" & Replace(Trim(gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", "BREAK_MARK_CONTAINER", "", True)), "'", "''") & "' & BagBun WHERE listorder in (" & CurrentContainer & ")")
                        End If
                    End If

                    ' Applied last, so the pallet mark ends up outermost; for example "#@*C12/B3".
                    If Trim(gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", "BREAK_MARK_PALLET", "", True)) <> "" And CurrentPallet <> "" Then
                        If pfDb.DoesFieldExist("addlist", "BREAKS") Then
                            pfDb.Execute("UPDATE addlist SET BREAKS = '" & Replace(Trim(gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", "BREAK_MARK_PALLET", "", True)), "'", "''") & "' & BREAKS, bagbun = '" & Replace(Trim(gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", "BREAK_MARK_PALLET", "", True)), "'", "''") & "' & BagBun WHERE listorder in (" & CurrentPallet & ")")
                        Else
                            pfDb.Execute("UPDATE addlist SET bagbun = '" & Replace(Trim(gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", "BREAK_MARK_PALLET", "", True)), "'", "''") & "' & BagBun WHERE listorder in (" & CurrentPallet & ")")
                        End If
                    End If
                    'End Stars Break Markup.
                End If
            End Using
            ' Reached only after the price and break-mark steps finish without an exception.
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns the drop-point engine's result string, or an "F - Unable to evaluate drop points:"
    ''' message if it throws.
    ''' </summary>
    Public Function DropPointEvaluation(xmlString As String) As String

        Dim poCaptionEx As String
        Dim USPaveShape = New USPaveCLI.USPave
        Try

            ' vbCallback is set through the type, so this callback replaces any earlier one for
            ' every USPave user; the fraction it receives goes to DelegatePBarSub.
            USPaveCLI.USPave.vbCallback =
                Sub(x As Single)
                    Call DelegatePBarSub(x)
                End Sub
            DropPointEvaluation = USPaveShape.doExecute(xmlString)
        Catch ex As Exception
            Dim ErrorDescription As String = Err.Description
            poCaptionEx = "F - Unable to evaluate drop points: " & ErrorDescription
            DropPointEvaluation = Lt(poCaptionEx)
        End Try

    End Function


    ''' <summary>
    ''' Counts drop-ship pieces by ZIP in ADDLIST. An exception from the count is treated as no data
    ''' and returns False with no file written. Otherwise the HTML report replaces any existing file
    ''' at filename.
    ''' </summary>
    Public Function CreateDropShipEvalutationReports(ByRef db As DBOLE, ByRef soptions As USSortOptions, filename As String) As Boolean
        Dim log As String = String.Empty
        Dim dropShip As DropShip = New DropShip()

        Try
            log = dropShip.CountDropShip(db, "ZIP", "ADDLIST", soptions)
        Catch ex As Exception
            log = String.Empty
        End Try

        If Not String.IsNullOrWhiteSpace(log) Then
            ' Only generate html when there is information to show
            File.WriteAllText(filename, GenerateHTMLReport(log))
            Return True
        Else
            Return False
        End If
    End Function

#Region " IDisposable Support "
    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        ' Only records that disposal happened; this class releases nothing here.
        If Not disposedValue Then
            disposedValue = True
        End If
    End Sub

#End Region

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Standard IDisposable entry point.
        Dispose(True)
        GC.SuppressFinalize(Me) ' Take this object off the finalization queue and prevent finalization code for this object from executing a second time.
    End Sub

End Class
