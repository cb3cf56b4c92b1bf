' Runs the Canadian mail sort for the current job and handles the work around it: getting a
' mailing plan ID, pricing, uploading pallet totals, producing the statement and reports, and
' undoing a sort. DoCASort is the entry point. It gets an 8-character ID through GetCounterValue,
' which draws from a local reserve table that PopulateSOMReservTable refills from a server. It
' then calls DoCASortAndUpdateState, which runs CallCASortOCX, prices the result and calls
' UploadSortData. When a step fails, CA_Unsort drops the sort tables and resets the job screens
' from ImpFile.PreviousState. State is shared through ImpFile and the global Automation_ON flag,
' and Option Compare Text makes every string "=" and "<>" test in this module case-insensitive.
Option Compare Text

Imports System.Data.OleDb
Imports System.Globalization
Imports System.IO
Imports iAddress.DBADO
Imports System.Net
Imports System.Threading

Module modLCPOCX


    ''' <summary>
    ''' Returns True only when DoSort returns blank or "1"; in that case the results are loaded into
    ''' the work database and the price table is copied in. Codes "-2", "-3" and any other non-blank
    ''' value show a fatal message and return False, and so does any exception.
    ''' </summary>
    Public Function CallCASortOCX(ByRef sortDetails As CASortDetails,
                                  ByRef progBar As ProgressBar,
                                  ByRef progTitle As Label) As Boolean

        Dim result As String
        ' Updated after each step so that the exception handler can report the last step reached.
        Dim location = "start"
        Dim SortSuccessful = False

        Try
            ' The sort component is created only after the thread is set to single-threaded
            ' apartment; if this call throws, the catch below reports it and the sort is not
            ' attempted.
            System.Threading.Thread.CurrentThread.SetApartmentState(ApartmentState.STA)
            ImpFile.jobLoaded = False

            location = Lt("setting CAsort")

            Dim oLCPSort As New CASort

            ' The margin offsets are filled in before DoSort, so the component receives them with
            ' the rest of the sort details.
            sortDetails.containerTopMarginOffset = GetContainerTopMarginOffset()
            sortDetails.containerLeftMarginOffset = GetContainerLeftMarginOffset()

            location = Lt("doing sort:0:")
            result = oLCPSort.DoSort(sortDetails, progBar, progTitle)

            ' Waits 500 ms after DoSort returns and before the work database is opened below.
            System.Threading.Thread.Sleep(500)

            location = Lt("done sort:1:")
            ' Blank and "1" both count as success. The message branches below also exclude these
            ' two values, so after a successful sort only the allUncoded check can still show a
            ' message.
            If result = "" Or result = "1" Then
                SortSuccessful = True
                ' The work file is held open read-write only while results load and the price
                ' table is copied; Using closes it even if either call throws.
                Using db As New DBOLE(ImpFile.WorkName, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READWRITE, False, "")

                    LoadSortResultsFromSaveTable(db)
                    ' Copies the CDNPriceList table from the database at GetDMDSMFullFilePath()
                    ' into the work file under the same name, passing DBADO.DBPWD for the source.
                    db.CopyTableFromMDB(GetDMDSMFullFilePath(), "CDNPriceList", DBADO.DBPWD, "CDNPriceList")
                    location = Lt("done sort:6:")
                End Using

            End If

            location = Lt("done sort:10:")
            ' Branch order matters: "-2" and "-3" get their own messages, and any other non-blank
            ' code except "1" falls to the generic one, so "-7" shows "Sort failed:-7".
            If result = "-2" Then
                location = Lt("done sort:11:")
                Dim res = IAddressMessage(Nothing, MessageType.mtFatal, Lt("The Canada Post sort installed on this machine has expired. Please update your iAddress software to complete this sort.") & Environment.NewLine &
                                          Lt("Code: ") & SortSuccessful, Lt("Canadian Sort Expired"))
            ElseIf result = "-3" Then
                location = Lt("done sort:12:")
                Dim res = IAddressMessage(Nothing, MessageType.mtFatal, Lt("There was an error loading the sort OCX. Please ensure your software is installed correctly and up to date.") & Environment.NewLine &
                                          Lt("Code: ") & SortSuccessful, Lt("Canadian Sort Missing"))
            ElseIf result <> "1" And Not String.IsNullOrWhiteSpace(result) Then
                'sort failed
                location = Lt("done sort:13:")
                Dim res = IAddressMessage(Nothing, MessageType.mtFatal, Lt("Sort failed:") + result, Lt("Sort Failed"))
            ElseIf ImpFile.allUncoded Then
                location = Lt("done sort:14:")
                Dim res = IAddressMessage(Nothing, MessageType.mtFatal, Lt("Sort did not contain any sorted records.") + Lt("Please confirm that your addresses contain valid Canadian Postal Codes"), Lt("No Sorted Addresses"))
            End If

            location = Lt("done")

            Return SortSuccessful   'return true will let the calling doCASORT sub proceed.

        Catch ex As Exception
            ' On any exception the location tag is included in the report and the caller sees
            ' False, which makes DoCASortAndUpdateState unsort.
            GenericException(ex, "location:  " & location & Environment.NewLine &
                                 "IADD:2243")
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Maps the descriptive sortType in CASortOptions to a short code. Because of Option Compare
    ''' Text, "address admail ndg" also yields "ADMAIL NDG". Any unlisted value falls through to
    ''' Le("LCP").
    ''' </summary>
    Public Function GetSortType() As String
        If ImpFile.CASortOptions.sortType = "Address Admail NDG" Then
            Return "ADMAIL NDG"
        ElseIf ImpFile.CASortOptions.sortType = "Publications Mail NDG" Then
            Return "PUBMAIL NDG"
        ElseIf ImpFile.CASortOptions.sortType = "Address Admail LCP" Then
            Return "ADMAIL LCP"
        ElseIf ImpFile.CASortOptions.sortType = "Publications Mail LCP" Then
            Return "PUBMAIL LCP"
        ElseIf ImpFile.CASortOptions.sortType = "Catalogue Mail NDG" Then
            Return "CATMAIL NDG"
        Else
            Return Le("LCP")
        End If
    End Function

    ''' <summary>
    ''' True only when the StarsFirst option string read from the registry is exactly "1"; any other
    ''' string gives False.
    ''' </summary>
    Function useStarsFirst() As Boolean
        Dim s = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", "StarsFirst", "", True)
        If s = "1" Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Same rule as useStarsFirst, applied to the StarsLast value.
    ''' </summary>
    Function useStarsLast() As Boolean
        Dim s = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", "StarsLast", "", True)
        If s = "1" Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Entry point for a sort. It acquires or keeps the mailing plan ID, rejects any ID that is not
    ''' 8 characters, runs the sort, then generates the statement and prints reports. The job
    ''' database handle is reopened in Finally on every exit path.
    ''' </summary>
    Public Function DoCASort(ByRef sortDetails As CASortDetails, ByRef caSortOptions As CASortOptions,
                             ByRef caCorrectionOption As CACorrectionOptions, ByRef progBar As ProgressBar, ByRef progTitle As Label) As Boolean
        Dim iReopenHandle As Boolean
        Try
            ' Closes the job's database handle so that the sort steps can open the work file
            ' themselves; Finally reopens it only if this call returned True.
            iReopenHandle = ImpFile.CloseCurrentJobDBHandle()
            sortDetails.SpaceInPC = True
            'If IAddressSOM based the Mailing plan would have already been assigned.
            If Not sortDetails.hasIAddressSOMID Then
                ' GetCounterValue returns "0" when no ID could be reserved, and the length check
                ' below catches that.
                sortDetails.mailingPlanID = GetCounterValue()
            End If

            ' The length check stops the sort before any table is changed; "0" or a pre-assigned
            ' ID of the wrong length both end here with False.
            If sortDetails.mailingPlanID.Length <> 8 Then
                Dim result = IAddressMessage(Nothing, MessageType.mtFatal, Lt("Sort Cancelled because a Mailing Plan ID has not been successfully acquired."), "")
                Return False
            End If
            ImpFile.CASortOptions.mailingPlanID = sortDetails.mailingPlanID  'Assign this to IMPFILE object variable
            Dim result2 As Boolean = DoCASortAndUpdateState(sortDetails, progBar, progTitle)
            If result2 Then
                ' An empty string from GenerateSOMReport means no errors. With variableThickness
                ' set, an error is fatal and returns False after the sort itself succeeded;
                ' otherwise it is only a warning and reports still print.
                Dim somErrors As String = GenerateSOMReport(sortDetails)
                If somErrors <> "" Then
                    If (ImpFile.CASortOptions.variableThickness = True) Then
                        Dim result = IAddressMessage(Nothing, MessageType.mtFatal, Lt("An error occurred while generating the Statement of Mailing.") + Environment.NewLine + somErrors,
                                                     Lt("Error Generating SOM"))
                        Return False
                    Else
                        Dim result = IAddressMessage(Nothing, MessageType.mtWarningOKOnly, Lt("An error occurred while generating the Statement of Mailing.") + Environment.NewLine + somErrors,
                                                     Lt("Error Generating SOM"))
                    End If


                End If
                Dim backupAutomate = Automation_ON
                Automation_ON = True 'Turns off the Thank you message
                ' The second argument is True when correction or validation-only was requested;
                ' Automation_ON is restored to its earlier value right after this call.
                PrintCAReports(caSortOptions, caCorrectionOption.DoCorrection Or caCorrectionOption.DoValidationOnly, True)
                Automation_ON = backupAutomate
                ' hasSort is set only after reports print, and only when DoCASortAndUpdateState
                ' returned True.
                ImpFile.hasSort = True
            End If

            Return result2
        Finally
            If iReopenHandle Then
                 ImpFile.OpenCurrentJobDBHandle()
            End If
        End Try

    End Function

    ''' <summary>
    ''' Returns True when the caller already flagged a failure. It returns False when every record
    ''' was uncoded. Otherwise it returns True only if BAG has no rows and brick-pile mode is off;
    ''' for example, an empty BAG with doBrickPile set gives False.
    ''' </summary>
    Public Function OCX_LCPFailed(ByRef sortFailedResults As Boolean) As Boolean
        If sortFailedResults Then
            Return True
        ElseIf ImpFile.allUncoded Then
            Return False 'All were uncoded
        End If

        'This check just ensures a bagbun is assigned, otherwise sort did not produce any results
        Dim rs = ImpFile.DbTemp.OpenRecordSet("select * from BAG")
        If rs.EOF And Not ImpFile.CASortOptions.doBrickPile Then
            rs.Close()
            'No Tray information added to BAG, didn't sort correctly
            Return True
        End If
        rs.Close()
        Return False
    End Function

    ''' <summary>
    ''' Runs the sort, then pricing by mail type, then the upload; True only if all three succeed.
    ''' When the sort fails, PreviousState is set from LastState before CA_Unsort, because CA_Unsort
    ''' picks the screen setup from PreviousState.
    ''' </summary>
    Public Function DoCASortAndUpdateState(ByRef sortDetails As CASortDetails,
                                           ByRef progBar As ProgressBar,
                                           ByRef progTitle As Label) As Boolean
        Dim CAresult As String = String.Empty

        Try 'Trap uknown exceptions (made Access crash)
            If Not CallCASortOCX(sortDetails, progBar, progTitle) Then
                ImpFile.PreviousState = ImpFile.LastState
                CA_Unsort(True)
                Dim result = IAddressMessage(Nothing, MessageType.mtFatal, Lt("The sort Failed"), Lt("Sort Failed"))
                Return False
            End If
            ' SAVED is cleared once the sort has changed the job.
            SAVED = False
            ' Catalogue-like types skip pricing; pubMail calls PricePubNDG(False) and admailLCP
            ' calls PricePubNDG(True). Any other mailType leaves CAresult empty and goes straight
            ' to the upload.
            Select Case sortDetails.mailType
                Case CanadianMailDesc.catalogue, CanadianMailDesc.admailCard, CanadianMailDesc.samplesDoorOff, CanadianMailDesc.addressedBusinessTickets
                    CAresult = String.Empty 'Catalogue
                Case CanadianMailDesc.pubMail
                    CAresult = PricePubNDG(False)
                Case CanadianMailDesc.admailLCP
                    CAresult = PricePubNDG(True)
            End Select

            ' A non-blank pricing result is error text; the sort is undone before the text is
            ' shown.
            If Not String.IsNullOrWhiteSpace(CAresult) Then
                'Undo Sort because of price publication exception
                CA_Unsort(True)
                MsgBox(CAresult)
                Return False
            End If

            ' The final result now depends on the upload, which returns True when no
            ' wlAccountingID2 is set.
            Return UploadSortData()

        Catch ex As Exception
            ' Exceptions are reported and fall through to return False; no unsort happens on this
            ' path.
            GenericException(ex, "IADD:2090")
        End Try

        Return False
    End Function

    ''' <summary>
    ''' Builds a JOB_INFO XML document with credentials, job and deposit office details, and one
    ''' PALLET element per PALLET row, then posts it to the server. It returns True without
    ''' uploading when wlAccountingID2 is blank. It returns False if reading fails or the server
    ''' sends back any text, which is shown as a warning.
    ''' </summary>
    Private Function UploadSortData() As Boolean
        Dim result As String = ""
        If String.IsNullOrWhiteSpace(ImpFile.wlAccountingID2) Then
            Return True
        End If

        Dim strXML As String = "<?xml version=""1.0"" encoding=""UTF-8"" ?>"
        strXML += "<JOB_INFO>"
        strXML += "<SERIAL>" & GetSerial() & "</SERIAL>"
        strXML += "<PASSWORD>" & GetPassword() & "</PASSWORD>"
        strXML += "<SCODE>" & GetSoftwareCodeString() & "</SCODE>"
        ' JOBNAME is HTML-encoded so that characters such as "&" or "<" in the job name do not
        ' break the XML.
        strXML += "<JOBNAME>" & WebUtility.HtmlEncode(ImpFile.JOBNAME) & "</JOBNAME>"
        strXML += "<OODLOCATION>" & ImpFile.CASortOptions.officeOfDeposit & "</OODLOCATION>"
        strXML += "<OODSITENUMBER>" & ImpFile.CASortOptions.officeOfDepositSiteNumber & "</OODSITENUMBER>"
        strXML += "<OODPC>" & ImpFile.CASortOptions.officeOfDepositPC & "</OODPC>"
        strXML += "<WLID>" & ImpFile.wlAccountingID2 & "</WLID>"


        Try
            ' Rows are ordered by MONOPAL, so PALLET elements appear in that order.
            Using db As New DBOLE(ImpFile.WorkName, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READ, False, ""), cmd As New Data.OleDb.OleDbCommand("Select MONOPAL, PC, TotalPieces, TotalBundles, TotalContainers FROM PALLET ORDER BY MONOPAL", db.connection)
                Using rs = cmd.ExecuteReader
                    While rs.Read
                        strXML += "<PALLET ID=""" & FVS(rs, "MONOPAL") & """>"
                        strXML += "<PC>" & FVS(rs, "PC") & "</PC>"
                        strXML += "<PIECES>" & FVS(rs, "TotalPieces") & "</PIECES>"
                        strXML += "<BUNDLES>" & FVS(rs, "TotalBundles") & "</BUNDLES>"
                        strXML += "<CONTAINERS>" & FVS(rs, "TotalContainers") & "</CONTAINERS>"
                        ' Weight is TotalPieces times pieceWeight, formatted with the invariant
                        ' culture so the decimal separator is always a period; for example, 3
                        ' pieces at 1.5 give "4.5" even on a comma locale.
                        strXML += "<WEIGHT>" & (FVL(rs, "TotalPieces") * ImpFile.CASortOptions.pieceWeight).ToString(CultureInfo.InvariantCulture) & "</WEIGHT>"
                        strXML += "</PALLET>"
                    End While
                End Using
            End Using
        Catch
            ' A read failure abandons the upload silently and returns False.
            Return False
        End Try

        strXML += "</JOB_INFO>"

        Using client As WebClientEx = New WebClientEx
            ' The whole document is URL-encoded into a single "data=" parameter.
            client.AddParameters(New String() {"data=" & WebUtility.UrlEncode(strXML)})
            result = client.Post(C.SERVER_SASWL_URL, "UploadJobData", client.GetParameters, False)
        End Using

        ' Any non-empty response is treated as an error message from the server.
        If Not String.IsNullOrEmpty(result) Then
            IAddressMessage(Nothing, MessageType.mtWarningOKOnly, result, "Server Upload Error")
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    '''     This function returns a mailing plan to run the mail job
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetCounterValue() As String
        ' Only an 8-character value passes through; anything else, including QueryCounterValue's
        ' failure value, becomes "0".
        Dim val = QueryCounterValue()

        If val.Length <> 8 Then
            Return "0"
        End If

        Return val

    End Function

    ''' <summary>
    ''' Reserves a mailing plan ID from a local table. Each pass counts this software code's
    ''' unexpired IDs, lets PopulateSOMReservTable top up from the server with that count, reads the
    ''' entry with the latest expiry (highest SOM first), and deletes it to claim it. Passes repeat
    ''' while the delete removes no rows, up to maxRetry times.
    ''' </summary>
    Function QueryCounterValue() As String
        Dim SOM_ID As String = String.Empty
        Dim l As Integer
        Dim reserveCount As Integer
        Dim maxRetry As Short = 10 'We retry 10 time in case we don't get a unique id
        Dim createdDB As Boolean = False
        Dim rs As Data.OleDb.OleDbDataReader
        Dim SOM As String
        Dim deletedCount As Integer

        Try
            ' The reserve database is created from the EmptyMDB resource on first use, and the
            ' table is created only in that case.
            If (Not File.Exists(GetSOMReserveFile)) Then
                DBOLE.CreateDatabase(GetSOMReserveFile, My.Resources.EmptyMDB)
                createdDB = True
            End If
            Using db As New DBOLE(GetSOMReserveFile, DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READWRITE, False, "")
                If createdDB Then CreateSOMReserveTable(db)
                l = 0
                Do
                    Using cmd As New Data.OleDb.OleDbCommand("Select count(*) as cc FROM " & C.TABLE_SOM_RESERVE & " WHERE HKEY=? AND EXPIRE >= ?", db.connection)
                        cmd.Parameters.AddWithValue("@hkey", GetSoftwareCodeString())
                        ' EXPIRE is a varchar column, so ">=" compares the stored text with
                        ' SetStandardDate(Now()) as strings.
                        cmd.Parameters.AddWithValue("@expire", SetStandardDate(Now()))
                        Using rst As Data.OleDb.OleDbDataReader = cmd.ExecuteReader
                            If rst.Read Then
                                rs = rst
                                reserveCount = modSTDRecordSetUtils.FVI(rs, "cc")
                            End If
                        End Using
                    End Using

                    ' SOM_ID receives the refill call's return value: blank after a refill,
                    ' otherwise server text or "NOT REGISTERED". It is used only in the failure
                    ' message below.
                    SOM_ID = PopulateSOMReservTable(db, reserveCount)

                    Using cmd2 As Data.OleDb.OleDbCommand = New Data.OleDb.OleDbCommand("Select * FROM " & C.TABLE_SOM_RESERVE & " WHERE HKEY=? AND EXPIRE >= ? ORDER BY expire DESC, som DESC;", db.connection)
                        cmd2.Parameters.AddWithValue("@hkey", GetSoftwareCodeString())
                        cmd2.Parameters.AddWithValue("@expire", SetStandardDate(Now()))
                        Using rst As Data.OleDb.OleDbDataReader = cmd2.ExecuteReader
                            If rst.Read Then
                                rs = rst
                                SOM = modSTDRecordSetUtils.FVS(rs, "som")
                            Else
                                If Not Automation_ON Then
                                    Dim result = MsgBox(Lt("Failed to acquire a unique SOM ID.") & Environment.NewLine & SOM_ID)
                                End If
                                ' With no unexpired ID available, the function returns at once
                                ' instead of retrying.
                                Return Le("0")
                            End If
                        End Using
                    End Using

                    Using cmd3 As New Data.OleDb.OleDbCommand("DELETE FROM " & C.TABLE_SOM_RESERVE & " WHERE SOM=? AND HKEY=?", db.connection)
                        cmd3.Parameters.AddWithValue("@som", SOM)
                        cmd3.Parameters.AddWithValue("@hkey", GetSoftwareCodeString())
                        ' Zero deleted rows means the ID was already gone, so the loop tries
                        ' again.
                        deletedCount = cmd3.ExecuteNonQuery()
                    End Using
                    l += 1
                Loop While deletedCount = 0 And l < maxRetry
            End Using

            If l < maxRetry Then
                ' SOM is returned only when fewer than maxRetry passes ran.
                Return SOM
            Else
                If Not Automation_ON Then
                    Dim result = MsgBox(Lt("Failed to acquire a unique SOM ID"))
                End If
            End If

        Catch ex As Exception
            ' Errors are shown in a message box (even under automation) and the function falls
            ' through to the failure value.
            Dim result = MsgBox(Lt("ErrorHandler in QueryCountValue") & Environment.NewLine & Err.Number & ":" & Err.Description)
        End Try

        Return Le("0")
    End Function

    ''' <summary>
    ''' Refills the reserve table from the server and returns blank on success. When serial or
    ''' password is missing, the user is asked to register; both values are read again after Yes,
    ''' and "NOT REGISTERED" is returned if either is still empty or the answer is No.
    ''' </summary>
    Function PopulateSOMReservTable(ByRef db As DBOLE, ByRef reserveCount As Integer) As String
        Dim result As String
        Dim ServerResult As String
        Dim splitParts As String() = Nothing
        Dim expiresDate As String
        Dim l As Integer
        Dim serverIDs As String = Nothing
        Dim sr As Data.OleDb.OleDbDataReader
        Dim serial As String
        Dim password As String

        serial = GetSerial()
        password = GetPassword()

        If serial.Length = 0 OrElse password.Length = 0 Then
            If (IAddressMessage(Nothing, MessageType.mtQuestionYesNo, Lt("Your software is not registered.") & Space(1) & Lt("You are required to register your software so you can get a unique SOM ID from our server.") & Space(1) & Lt("Would you like to register now?"), Lt("iAddress not registered")) = MsgBoxResult.Yes) Then

                serial = GetSerial()
                password = GetPassword()

                If serial.Length = 0 Or password.Length = 0 Then
                    Return Lt("NOT REGISTERED")
                End If
            Else
                Return Lt("NOT REGISTERED")
            End If
        End If

        Using client As WebClientEx = New WebClientEx()
            client.AddParameters(GetUserPasswordScodeArray(), {"reservecount=" & reserveCount})
            ' The current reserve count is sent, and "reserveCount > 0" is passed as a flag to
            ' Post.
            ServerResult = client.Post(C.SERVER_SASWL_URL, "CASOM", client.GetParameters, reserveCount > 0, Nothing, Nothing)
        End Using

        ' A reply with no "|" is error text and is returned unchanged.
        If InStr(ServerResult, "|", CompareMethod.Text) < 1 Then
            'No logging required because Automation code logs this
            Return ServerResult
        End If

        If Not db Is Nothing Then
            ' The reply is read as "expiry|id1|id2|…". For "exp|A|B", two rows are inserted, SOM A
            ' and SOM B, both with EXPIRE "exp".
            splitParts = Split(ServerResult, "|", -1, CompareMethod.Text)
            expiresDate = splitParts(0)

            'IDs
            For l = 1 To splitParts.Length - 1 Step 1
                Using cmd As New Data.OleDb.OleDbCommand("INSERT INTO " & C.TABLE_SOM_RESERVE & " (HKEY,SOM,EXPIRE) VALUES(?,?,?)", db.connection)
                    cmd.Parameters.AddWithValue("@hkey", GetSoftwareCodeString())
                    cmd.Parameters.AddWithValue("@som", splitParts(l))
                    cmd.Parameters.AddWithValue("@expire", expiresDate)
                    cmd.ExecuteNonQuery()
                End Using
            Next
        End If
        Return String.Empty
    End Function

    ''' <summary>
    ''' Applies the same registration check as PopulateSOMReservTable, then posts mailerID and
    ''' TotalPieces to the IMBSerial action. It returns the server's raw reply, or "" after an
    ''' exception.
    ''' </summary>
    Public Function QueryIMBCounterValue(ByRef mailerID As String, ByRef TotalPieces As Integer) As String
        Try
            Dim resultstr As String
            Dim serial As String
            Dim sPassword As String
            Dim pieces As Integer
            serial = GetSerial()
            sPassword = GetPassword()

            If (Len(serial) = 0) Or (Len(sPassword) = 0) Then
                If (IAddressMessage(Nothing, MessageType.mtQuestionYesNo, Lt("Your software is not registered. You are required to register your software so you can get a unique SOM ID from our server. Would you like to register now?"), Lt("iAddress not registered"))) = MsgBoxResult.Yes Then
                    Cursor.Current = Cursors.Default
                    Cursor.Current = Cursors.WaitCursor
                    serial = GetSerial()
                    sPassword = GetPassword()

                    If (Len(serial) = 0) Or (Len(sPassword) = 0) Then
                        Return Lt("NOT REGISTERED")
                    End If
                Else
                    Return Lt("NOT REGISTERED")
                End If
            End If

            'Purpose of this resultStr variable, if there is an error we can display to the user to see what is going on.
            Using client As WebClientEx = New WebClientEx()
                client.AddParameters(GetUserPasswordScodeArray(), {"mailerID=" & mailerID, "totalPieces=" & TotalPieces})
                resultstr = client.Post(C.SERVER_SASWL_URL, "IMBSerial", client.GetParameters, True)
            End Using

            Return resultstr

        Catch ex As Exception
            MsgBox(Lt("ErrorHandler in QueryCountValue") & Environment.NewLine & ex.Message)
        End Try

        Return ""

    End Function

    ''' <summary>
    ''' Creates the table only if absent. SOM is 8 characters wide, matching the ID length the
    ''' callers require, and EXPIRE is text.
    ''' </summary>
    Public Sub CreateSOMReserveTable(ByRef db As DBOLE)
        If Not db.DoesTableExist(C.TABLE_SOM_RESERVE) Then
            db.Execute("CREATE TABLE " & C.TABLE_SOM_RESERVE & " (HKEY varchar(20), SOM varchar(8), EXPIRE varchar(10))")
        End If
    End Sub

    ''' <summary>
    ''' Uses the same check-then-create pattern through DBADO, with column widths HKEY 20, MAILERID
    ''' 9, IMB 7 and EXPIRE 10.
    ''' </summary>
    Public Sub CreateIMBReserveTable(ByRef db As DBADO)
        If Not db.DoesTableExist(C.TABLE_IMB_RESERVE) Then
            Dim f As New List(Of ADOField)
            f.Add(New ADOField("HKEY", DataTypeEnum.adVarWChar, 20, Nothing))
            f.Add(New ADOField("MAILERID", DataTypeEnum.adVarWChar, 9, Nothing))
            f.Add(New ADOField("IMB", DataTypeEnum.adVarWChar, 7, Nothing))
            f.Add(New ADOField("EXPIRE", DataTypeEnum.adVarWChar, 10, Nothing))

            db.CreateTable(C.TABLE_IMB_RESERVE, f, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Undoes a sort. A user-initiated call (internalCall False) first requires typing "reprint";
    ''' internal calls skip the prompt. Sort tables are dropped, sort columns in addlist are nulled,
    ''' the statement spool tables and MP_PRINT_EST are cleared, and the job screens are reset from
    ''' PreviousState.
    ''' </summary>
    Public Sub CA_Unsort(ByRef internalCall As Boolean)
        Dim result As Integer
        Dim inp As String = ""

        If Not internalCall Then
            Using f As New FormInputBox
                result = f.InputBox(inp,
                                    Lt("When you do a unsort you are invalidating the previous sort, you will need to") & Le(": ") & Environment.NewLine & Space(3) & Lt("1) Create a NEW mailing plan and upload this") & Space(1) & Environment.NewLine & Space(6) & Lt("to Canada Post") & Environment.NewLine & Space(3) & Lt("2) Reprint all labels") & Environment.NewLine &
                                    Space(3) & Lt("3) Reprint all pieces") & Environment.NewLine &
                                    Space(3) & Lt("4) Recreate and Reprint all reports") & Environment.NewLine & Environment.NewLine & Lt("Remember, this is a brand new sort and all information is new, please make sure that the NEW unique Canada Post EST number is present in the barcodes on the labels that are being submitted.") &
                                    Space(2) & Lt("To continue type the word reprint into the box below."), GetFormMainMenu().Text, Lt("Please read text above."))

            End Using
            ' A return value of 2 from the input box is treated as cancel.
            If result = 2 Then
                Exit Sub
            End If

            ' UCase lets "Reprint" or "reprint" through; any other text aborts the unsort.
            If UCase(inp) <> "REPRINT" Then
                MsgBox(Lt("Invalid response"))
                Exit Sub
            End If
        End If


        ImpFile.CASortOptions.phantomMail = False
        ImpFile.CASortOptions.timeCommitted = False
        Dim reopenHandle = False
        Try
            ' Closes the ADO handle before opening the file in WRITE mode; Finally reopens it only
            ' if it had been open.
            reopenHandle = ImpFile.CloseADO()

            Using ocx As New DBOLE(ImpFile.WorkName, DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.WRITE, False, "")
                ocx.DropTable("BUNDLE")
                ocx.DropTable("BAG")
                ocx.DropTable("PALLET")
                ocx.Execute("UPDATE addlist set dmc=null, bagbun=null, bag=null, bun=null, buntype=null, pallet=null, listorder=null, OEL=null, BREAKS=null, PRICE=null, BARCODE=null")

                ' PubLevel exists only in some job files, so it is cleared only when present.
                If ocx.DoesFieldExist("addlist", "PubLevel") Then
                    ocx.Execute("UPDATE addlist SET publevel=null")
                End If

                'Clear SOM Spool Files
                ocx.DropTable("CA_SOM_EN")
                ocx.DropTable("CA_SOM_FR")
                UnSaveField(ocx, "MP_PRINT_EST")
            End Using

        Catch ex As Exception
            GenericException(ex, "IADD:2105")
        Finally
            If reopenHandle Then
                ImpFile.OpenADO()
            End If
        End Try

        ' The ID and sort type are reset even if the table work above threw, because the catch
        ' only reports the error.
        ImpFile.CASortOptions.mailingPlanID = ""
        ImpFile.CASortOptions.sortType = ""

        ImpFile.hasSort = False
        ' PreviousState 0 and 3 both call Setup_After_Validation; any value other than 0 to 3
        ' leaves the screens unchanged.
        Select Case ImpFile.PreviousState
            Case 0
                Setup_After_Validation()
            Case 1
                Setup_Before_Job()
            Case 2
                Setup_Before_Validation()
            Case 3
                Setup_After_Validation()
        End Select

    End Sub


End Module
