' Sends the job's address rows whose country is not CA (or is empty) and whose Valid is U or G
' with no status to the international validation web service, writes the returned addresses back,
' and can then build a PDF summary. process checks the options, the subscription balance and that
' a job is loaded, then closes the job's ADO handles. It reads the matching rows from addlist and
' posts them in chunks of 1000, keeping one response per chunk. A second phase deserializes those
' responses and updates the rows in one transaction before calling DoReport. Option Compare Text
' makes the = tests and Select Case below case-insensitive, so "c" matches "C".
Option Compare Text

Public Class InternationalValidation

    Public Function process(ByVal internationalOptions As InternationalOptions,
                            ByVal displayReport As Boolean) As Boolean

        ' Number of addresses sent per web request; for example, 2500 rows go out as requests of
        ' 1000, 1000 and 500.
        Dim CHUNK_SIZE As Integer = 1000
        Dim FullCorrection As Boolean

        ' When correction is off there is nothing to do, so this counts as success and touches
        ' neither the subscription nor the job.
        If Not internationalOptions.DoCorrection Then Return True

        Dim recordsRemaining As Long = Subscription.getRecordsRemaining(76)
        If recordsRemaining <= 0 Then
            IAddressMessage(Lt("A Subscription to international address validation with active records is required."), modIAddressMessage.MessageType.mtInformation)
            Return False
        End If

        If ImpFile.recordcount > recordsRemaining Then
            IAddressMessage("You will require".Lt + " " + FormatNumber(ImpFile.recordcount, 0) + " " + "transactions to run this job.".Lt +
                            "You only have".Lt + " " + FormatNumber(recordsRemaining, 0) + " " + "transactions remaining.".Lt + System.Environment.NewLine +
                            "Please contact Example Software Ltd. at ".Lt + System.Environment.NewLine +
                            " 555-0100 or 1-800-555-0199 extension 5.",
                            modIAddressMessage.MessageType.mtInformation)
            Return False
        End If

        If Not ImpFile.jobLoaded Then
            IAddressMessage(Lt("You must first Create or Open a Job to continue"), modIAddressMessage.MessageType.mtInformation)
            Return False
        End If

        Dim serial As New Web.Script.Serialization.JavaScriptSerializer

        Dim listOutAdd() As String = {}

        EnablePBar()
        SetMainCaption(Lt("Processing international address validation"))
        MovePBar(0)

        Dim jsonWsTask As New JSONWSTask
        jsonWsTask.int_correction = internationalOptions.DoCorrection
        jsonWsTask.int_correction_options = New JSONWSINTCorrectionOptions()

        Try
            ' CloseADO returns True only if a recordset or database was actually closed, so
            ' FullCorrection records whether the handles must be reopened later (see the Catch
            ' blocks and the Finally of the second Try). The handles are closed before DBOLE opens
            ' the same file.
            FullCorrection = ImpFile.CloseADO()

            Using db As New DBOLE(ImpFile.WorkName, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READ, False, "")
                ' Column order here fixes the Item(0)..Item(6) positions read below.
                Using dt As DataTable = db.GetDataTable("SELECT iAddressID,ADD,ADD2,CITY,PROV,PC,COUNTRY FROM addlist WHERE (country is null or country<>'CA') and (valid='U' or Valid='G') and (IADDSTATUS is null or IADDSTATUS = '')")

                    If recordsRemaining < dt.Rows.Count Then
                        IAddressMessage("The international address validation subscription does not have the required records to complete this request.".Lt + vbCrLf +
                            "Records remaining".Lt + " = " & recordsRemaining & vbCrLf &
                            "Address to validate".Lt + " = " & dt.Rows.Count, modIAddressMessage.MessageType.mtInformation)
                        ' Leaving the Try closes the file first; the next block then returns False with
                        ' no responses, and its Finally reopens the handles and clears the bar.
                        Exit Try
                    End If

                    Dim index As Integer = 0
                    Dim count As Integer = 0

                    ' The same lowercase flag applies to every chunk, so it is set once before the
                    ' loop.
                    jsonWsTask.int_correction_options.lowerCase = BooleanToInteger(internationalOptions.UpperLowerCase).ToString

                    ' Outer loop builds one request per chunk; index keeps its value across
                    ' chunks, so each row is sent exactly once.
                    While index < dt.Rows.Count

                        'Init the Address array
                        ReDim jsonWsTask.list(-1)

                        Dim y As Integer = 0
                        While index < dt.Rows.Count AndAlso y < CHUNK_SIZE

                            Dim address As New JSONWSAddress
                            address.id = dt.Rows(index).Item(0).ToString
                            address.add1 = dt.Rows(index).Item(1).ToString
                            address.add2 = dt.Rows(index).Item(2).ToString
                            address.city = dt.Rows(index).Item(3).ToString
                            address.provState = dt.Rows(index).Item(4).ToString
                            address.postalZip = dt.Rows(index).Item(5).ToString
                            address.country = dt.Rows(index).Item(6).ToString

                            jsonWsTask.list.Add(address)

                            index += 1
                            y += 1
                        End While

                        Dim res As String
                        Using client As New WebClientHWS
                            ' The full task, options and current chunk, is serialized to JSON and
                            ' posted to the service's "do" endpoint.
                            res = client.DoHWSJSON(C.SERVER_HWS_URL + "do", serial.Serialize(jsonWsTask), False, Nothing, Nothing)
                        End Using

                        ' A response reporting status 400 is kept as Nothing so the list still
                        ' holds one entry per chunk; the save loop skips Nothing entries.
                        If res.Contains("""status"":400") Then
                            Application.DoEvents()
                            res = Nothing
                        End If

                        listOutAdd.Add(res)

                        count += 1

                        ' Sending fills the first half of the bar; for example, after the first
                        ' chunk of 2500 rows, 1000 / 2500 / 2 * 100 = 20.
                        MovePBar(index / dt.Rows.Count / 2 * 100)
                    End While

                End Using
            End Using

            SetMainCaption(Lt("Saving international address validation"))
            MovePBar(50)

        Catch ex As Exception
            ' The logged JSON is the task as it stood when the failure happened, that is, the
            ' chunk being sent.
            LogIt(Lt("Failed to process all records for international address validation.") & serial.Serialize(jsonWsTask), 0, False)
            ' Reopens the handles so Auto_Save_Job can save the job, then closes them again so the
            ' write phase below still has the file to itself. Responses collected before the
            ' failure are still written.
            If FullCorrection Then ImpFile.OpenADO()
            Auto_Save_Job("internationalValidationFailed", True, False)
            FullCorrection = ImpFile.CloseADO()
            modIAddressMessage.IAddressMessageException(ex, modIAddressMessage.MessageType.mtFatal, Lt("Failed to process all records for international address validation."), Lt("International Validation Failed to complete"))
        End Try

        Try

            ' The Return still runs the Finally, so the handles are reopened and the bar is
            ' cleared.
            If listOutAdd.Length = 0 Then Return False

            Using db As New DBOLE(ImpFile.WorkName, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.WRITE, False, "")

                ' OleDb binds parameters by position, not by name, so the Parameters.Add order
                ' below must match the placeholder order in the UPDATE text: the eight SET values
                ' first, then the id used by WHERE.
                Dim paramIAddressID As New OleDb.OleDbParameter("@iAddressID", OleDb.OleDbType.Integer)
                Dim paramAdd1 As New OleDb.OleDbParameter("@ADD", OleDb.OleDbType.VarWChar, C.ADDLIST_COLUMN_ADD_SIZE)
                Dim paramAdd2 As New OleDb.OleDbParameter("@ADD2", OleDb.OleDbType.VarWChar, C.ADDLIST_COLUMN_ADD2_SIZE)
                Dim paramCity As New OleDb.OleDbParameter("@CITY", OleDb.OleDbType.VarWChar, C.ADDLIST_COLUMN_CITY_SIZE)
                Dim paramProv As New OleDb.OleDbParameter("@PROV", OleDb.OleDbType.VarWChar, C.ADDLIST_COLUMN_PROV_SIZE)
                Dim paramPc As New OleDb.OleDbParameter("@PC", OleDb.OleDbType.VarWChar, C.ADDLIST_COLUMN_PC_SIZE)
                Dim paramCountry As New OleDb.OleDbParameter("@COUNTRY", OleDb.OleDbType.VarWChar, C.ADDLIST_COLUMN_COUNTRY_SIZE)
                Dim paramValid As New OleDb.OleDbParameter("@Valid", OleDb.OleDbType.VarWChar, C.ADDLIST_COLUMN_VALID_SIZE)
                Dim paramIADDStatus As New OleDb.OleDbParameter("@iAddStatus", OleDb.OleDbType.VarWChar, C.ADDLIST_COLUMN_IADDSTATUS_SIZE)

                Dim objcmd As New OleDb.OleDbCommand
                objcmd.Connection = db.connection
                objcmd.CommandType = CommandType.Text
                objcmd.CommandText =
                    "UPDATE addlist " +
                    "SET [" + C.ADDLIST_COLUMN_ADD_NAME + "] = @ADD, " +
                    "[" + C.ADDLIST_COLUMN_ADD2_NAME + "] = @ADD2, " +
                    "[" + C.ADDLIST_COLUMN_CITY_NAME + "] = @CITY, " +
                    "[" + C.ADDLIST_COLUMN_PROV_NAME + "] = @PROV, " +
                    "[" + C.ADDLIST_COLUMN_PC_NAME + "] = @PC, " +
                    "[" + C.ADDLIST_COLUMN_COUNTRY_NAME + "] = @COUNTRY, " +
                    "[" + C.ADDLIST_COLUMN_VALID_NAME + "] = @Valid, " +
                    "[" + C.ADDLIST_COLUMN_IADDSTATUS_NAME + "] = @iAddStatus " +
                    " WHERE " + C.ADDLIST_COLUMN_IADDRESS_ID_NAME + " = @iAddressID"

                objcmd.Parameters.Add(paramAdd1)
                objcmd.Parameters.Add(paramAdd2)
                objcmd.Parameters.Add(paramCity)
                objcmd.Parameters.Add(paramProv)
                objcmd.Parameters.Add(paramPc)
                objcmd.Parameters.Add(paramCountry)
                objcmd.Parameters.Add(paramValid)
                objcmd.Parameters.Add(paramIADDStatus)
                objcmd.Parameters.Add(paramIAddressID)
                ' The sizes given to the VarWChar parameters are what Prepare needs for
                ' variable-length types.
                objcmd.Prepare()

                Using obTransaction As OleDb.OleDbTransaction = db.connection.BeginTransaction()

                    objcmd.Transaction = obTransaction
                    Dim i As Integer = 0

                    For Each jsonOut As String In listOutAdd

                        If jsonOut Is Nothing Then Continue For

                        ' Each response holds an array with one output address per address sent in
                        ' that chunk.
                        Dim addresses() As JSONWSOutAddress = serial.Deserialize(Of JSONWSOutAddress())(jsonOut)

                        For Each add As JSONWSOutAddress In addresses

                            paramIAddressID.Value = add.id
                            paramAdd1.Value = add.add1
                            paramAdd2.Value = add.add2
                            paramCity.Value = add.city
                            paramProv.Value = add.provState
                            paramPc.Value = add.postalZip
                            paramCountry.Value = add.country
                            paramValid.Value = add.valid

                            ' C or V (compared case-insensitively) writes the status "    F" and
                            ' any other code, including Nothing, writes "   QF". Both strings are
                            ' stored as written, leading spaces included.
                            If add.valid = "C" OrElse add.valid = "V" Then
                                paramIADDStatus.Value = "    F"
                            Else
                                paramIADDStatus.Value = "   QF"
                            End If

                            objcmd.ExecuteNonQuery()

                        Next

                        i += 1

                        MovePBar(50 + (i / listOutAdd.Length * 50))
                    Next

                    obTransaction.Commit()

                End Using


            End Using

            MovePBar(100)

            ' The overall result is the report's result once the updates are committed.
            Return DoReport(internationalOptions, displayReport)

        Catch ex As Exception
            ' Same recovery as the first Catch: reopen, auto-save the job, close again and show a
            ' fatal message. The Finally then reopens the handles if they were open at the start.
            If FullCorrection Then ImpFile.OpenADO()
            Auto_Save_Job("InternationalValidationFailed", True, False)
            FullCorrection = ImpFile.CloseADO()
            modIAddressMessage.IAddressMessageException(ex, modIAddressMessage.MessageType.mtFatal, Lt("Failed to complete international address validation."), Lt("International address validation Failed"))
            Return False
        Finally
            If FullCorrection Then ImpFile.OpenADO()
            UnsetPBar()
        End Try

    End Function

    ''' <summary>
    ''' Builds a PDF with counts by Valid code and a two-column country table, one column by name
    ''' and one by count. It opens the PDF only when asked.
    ''' </summary>
    Public Function DoReport(ByVal internationalOptions As InternationalOptions,
                             ByVal displayReport As Boolean) As Boolean

        ' No report path means no report was asked for, which still counts as success.
        If String.IsNullOrWhiteSpace(internationalOptions.ReportFile) Then Return True

        SetMainCaption(Lt("Generating International Validation Report"))

        Dim sbDetailedReport As New Text.StringBuilder
        ' Counts stay "0" when no row has that Valid code, because only codes present in the table
        ' produce a group row.
        Dim strValidNbr As String = "0"
        Dim strCorrectedNbr As String = "0"
        Dim strUnCorrectedNbr As String = "0"
        Dim nbrTotal As Long = 0

        Dim dbCountryAlphabetical As DataTable = Nothing
        Dim dbCountryCount As DataTable = Nothing

        Try
            Using db As New DBOLE(ImpFile.WorkName, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READ, False, "")

                dbCountryAlphabetical = db.GetDataTable("SELECT " + C.ADDLIST_COLUMN_VALID_NAME + ", count(*) AS [CNT] FROM addlist GROUP BY " + C.ADDLIST_COLUMN_VALID_NAME + " ORDER BY " + C.ADDLIST_COLUMN_VALID_NAME)
                For Each dr As DataRow In dbCountryAlphabetical.Rows
                    nbrTotal += Convert.ToInt64(dr("CNT"))
                    ' Only C, U and V are shown; other codes such as G are added to nbrTotal but
                    ' get no line of their own.
                    Select Case dr(C.ADDLIST_COLUMN_VALID_NAME).ToString
                        Case "C" : strCorrectedNbr = dr("CNT").ToString
                        Case "U" : strUnCorrectedNbr = dr("CNT").ToString
                        Case "V" : strValidNbr = dr("CNT").ToString
                    End Select
                Next

                ' The variable is reused: it now holds the per-country counts sorted by name.
                ' dbCountryCount holds the same groups sorted by count descending, then by name,
                ' so both tables have the same number of rows and line up row by row.
                dbCountryAlphabetical = db.GetDataTable("SELECT " + C.ADDLIST_COLUMN_COUNTRY_NAME + ", count(*) AS [CNT] FROM addlist GROUP BY " + C.ADDLIST_COLUMN_COUNTRY_NAME + " ORDER BY " + C.ADDLIST_COLUMN_COUNTRY_NAME)
                dbCountryCount = db.GetDataTable("SELECT " + C.ADDLIST_COLUMN_COUNTRY_NAME + ", count(*) AS [CNT] FROM addlist GROUP BY " + C.ADDLIST_COLUMN_COUNTRY_NAME + " ORDER BY count(*) DESC, " + C.ADDLIST_COLUMN_COUNTRY_NAME)

            End Using


            Using detailedReport As New PDFSharpW(internationalOptions.ReportFile, PDFSharpW.Scale.Centimeters)

                detailedReport.StartPage(PdfSharp.PageSize.Letter, PdfSharp.PageOrientation.Portrait)

                'Title
                detailedReport.SetFont(detailedReport.FONT_Arial, 18, True, False)
                ' Positions are in centimetres, measured from the top-left of the page.
                detailedReport.PrintText(Lt("International Validation Report"), 5.89, 0.5)

                'SUMMARY'
                detailedReport.SetFont(detailedReport.FONT_Arial, 14, True, False)
                detailedReport.PrintParagraph(Lt("Summary"), 1, 3)

                'VALID
                detailedReport.SetFont(detailedReport.FONT_Arial, 10, False, False)
                detailedReport.PrintText(Lt("Valid Addresses:"), 1, 4)
                detailedReport.PrintRightJustifiedText(strValidNbr, 8.5, 4)

                'Corrected
                detailedReport.PrintText(Lt("Corrected Addresses:"), 1, 4.5)
                detailedReport.PrintRightJustifiedText(strCorrectedNbr, 8.5, 4.5)

                'UNCorrect
                detailedReport.PrintText(Lt("UnCorrectable Addresses:"), 1, 5)
                detailedReport.PrintRightJustifiedText(strUnCorrectedNbr, 8.5, 5)

                'COUNTRY
                detailedReport.SetFont(detailedReport.FONT_Arial, 14, True, False)
                detailedReport.PrintText(Lt("Country Summary"), 1, 7)
                detailedReport.SetFont(detailedReport.FONT_Arial, 8, True, False)
                detailedReport.PrintText(Lt("(Alphabetical Order)"), 1, 7.9)
                detailedReport.PrintText(Lt("(Count Order)"), 11.5, 7.9)
                detailedReport.SetFont(detailedReport.FONT_Arial, 10, False, False)

                Dim detailedReportNextRow As Double = 8.3
                Dim listIndex As Integer = 0
                ' Each pass prints row listIndex of both orderings side by side, name at 1 cm and
                ' 11.5 cm and count right-aligned at 10 cm and 20.5 cm.
                While (listIndex < dbCountryAlphabetical.Rows.Count) And (listIndex < dbCountryCount.Rows.Count)

                    ' Rows are 0.5 cm apart starting at 8.3 cm, so the first page holds 37 rows
                    ' (8.3 to 26.3). The next row, at 26.8 cm, passes the 26.5 cm limit and starts
                    ' a new page with a heading, and its rows begin at 1.5 cm.
                    If detailedReportNextRow > (29.7 - 3.2) Then
                        detailedReport.NewPage()
                        detailedReport.SetFont(detailedReport.FONT_Arial, 14, True, False)
                        detailedReport.PrintText(Lt("Country Summary (continued)"), 1, 0.75)
                        detailedReport.SetFont(detailedReport.FONT_Arial, 10, False, False)
                        detailedReportNextRow = 1.5
                    End If

                    ' A null country becomes an empty string through ToString, so both null and
                    ' blank countries print as N/A.
                    If String.IsNullOrWhiteSpace(dbCountryAlphabetical.Rows(listIndex).Item("country").ToString) Then
                        detailedReport.PrintText("N/A", 1, detailedReportNextRow)
                    Else
                        detailedReport.PrintText(dbCountryAlphabetical.Rows(listIndex).Item("country").ToString, 1, detailedReportNextRow)
                    End If

                    detailedReport.PrintRightJustifiedText(dbCountryAlphabetical.Rows(listIndex).Item("CNT").ToString, 10, detailedReportNextRow)

                    If String.IsNullOrWhiteSpace(dbCountryCount.Rows(listIndex).Item("country").ToString) Then
                        detailedReport.PrintText("N/A", 11.5, detailedReportNextRow)
                    Else
                        detailedReport.PrintText(dbCountryCount.Rows(listIndex).Item("country").ToString, 11.5, detailedReportNextRow)
                    End If

                    detailedReport.PrintRightJustifiedText(dbCountryCount.Rows(listIndex).Item("CNT").ToString, 20.5, detailedReportNextRow)

                    detailedReportNextRow += 0.5
                    listIndex += 1
                End While

            End Using

            If displayReport Then
                ' Process.Start on a file path opens it in the program associated with PDF files.
                System.Diagnostics.Process.Start(internationalOptions.ReportFile)
            End If

            Return True
        Catch ex As Exception
            ' After the error message, the method falls through to Return False.
            modIAddressMessage.IAddressMessageException(ex, modIAddressMessage.MessageType.mtFatal, Lt("Failed to generate the international address validation Report"), Lt("International address validation Report"))
        End Try

        Return False
    End Function

End Class
