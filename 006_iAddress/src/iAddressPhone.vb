' Runs a batched phone validation job over the open job's "addlist" table. process first checks
' the subscription balance and the job state, then adds the result columns if they are missing. It
' reads the phones that have not yet been validated and posts them to the web service in groups of
' five. It then writes every returned result back in a single transaction and hands off to
' DoReport, which builds a PDF summary when a report path is set. The progress bar covers 0–50%
' for the web calls and 50–100% for the database writes.
Imports System.Data.OleDb
Imports System.Runtime.CompilerServices
Imports System.Text
Imports CanPocadCLI
''' <summary>
''' Settings passed to PhoneValidation.process: a blank CountryColumnName sends no country, and a
''' blank ReportFile skips the report.
''' </summary>
<Serializable()> _
Public Class PhoneOptions

    Public Property ReportFile As String = ""
    Public Property PhoneColumnName As String = ""
    Public Property CountryColumnName As String = ""
    Public Property DoPhoneValidation As Boolean = False

End Class ' PhoneOptions


''' <summary>
''' Stateless apart from the shared ImpFile job; the whole run happens inside process.
''' </summary>
Public Class PhoneValidation

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Returns False when a precondition fails, when nothing comes back from the service, or when
    ''' saving fails; otherwise returns the DoReport result.
    ''' </summary>
    Public Function process(phoneOptions As PhoneOptions, displayReport As Boolean) As Boolean


        ' Each web request carries at most this many phones; 12 pending rows become requests of 5,
        ' 5 and 2.
        Dim phoneBatchMaxSize As Int32 = 5
        Dim recordsRemaining As Int64 = Subscription.getRecordsRemaining(92)
        ' A zero or negative balance stops the job before anything is opened or changed.
        If 0 >= recordsRemaining Then
            IAddressMessage(Lt("A Subscription to phone validation with active records is required."), MessageType.mtInformation)
            Return False
        ElseIf ImpFile.recordcount > recordsRemaining Then
            IAddressMessage(Lt("You will require") & " " & FormatNumber(ImpFile.recordcount, 0) & " " & Lt("transactions to run this job.") & Lt("You only have") & " " & FormatNumber(recordsRemaining, 0) & " " & Lt("transactions remaining.") & Environment.NewLine & Lt("Please contact Northwind Data Services at ") & Environment.NewLine & " 555-0100 or 1-800-555-0199 extension 5.", MessageType.mtInformation)
            Return False
        ElseIf Not ImpFile.jobLoaded And ImpFile.dbADO Is Nothing Then
            IAddressMessage(Lt("You must first Create or Open a Job to continue"), MessageType.mtInformation)
            Return False
        End If 'JobLoaded

        Dim jsonSerializer = New System.Web.Script.Serialization.JavaScriptSerializer()
        Dim resultList As String() = {}
        Dim resultString As String

        EnablePBar()
        SetMainCaption(Lt("Processing phone validation"))
        MovePBar(0)

        Dim task = New JSONWSTask()


        Dim CloseADO As Boolean

        Try

            ' The shared ADO connection is closed so this method can open the job database itself;
            ' the flag decides whether OpenADO is called again in the Catch and Finally blocks.
            CloseADO = ImpFile.CloseADO()
            Dim selectSql As String
            Using DBO As DBOLE = New DBOLE(ImpFile.WorkName, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READWRITE, False, "")
                ' The four result columns are created on demand so the SELECT filter below and the
                ' later UPDATE can rely on them.
                If Not DBO.DoesFieldExist("addlist", C.ADDLIST_COLUMN_PHONE_VALID_NAME) Then
                    DBO.AddDatabaseField("addlist", C.ADDLIST_COLUMN_PHONE_VALID_NAME, C.ADDLIST_COLUMN_PHONE_VALID_SIZE, "")
                End If 'Not DoesFieldExist
                If Not DBO.DoesFieldExist("addlist", C.ADDLIST_COLUMN_PHONE_TYPE_NAME) Then
                    DBO.AddDatabaseField("addlist", C.ADDLIST_COLUMN_PHONE_TYPE_NAME, C.ADDLIST_COLUMN_PHONE_TYPE_SIZE, "")
                End If 'Not DoesFieldExist
                If Not DBO.DoesFieldExist("addlist", C.ADDLIST_COLUMN_PHONE_NUMBER_NAME) Then
                    DBO.AddDatabaseField("addlist", C.ADDLIST_COLUMN_PHONE_NUMBER_NAME, C.ADDLIST_COLUMN_PHONE_NUMBER_SIZE, "")
                End If 'Not DoesFieldExist
                If Not DBO.DoesFieldExist("addlist", C.ADDLIST_COLUMN_PHONE_NETWORK_NAME) Then
                    DBO.AddDatabaseField("addlist", C.ADDLIST_COLUMN_PHONE_NETWORK_NAME, C.ADDLIST_COLUMN_PHONE_NETWORK_SIZE, "")
                End If 'Not DoesFieldExist
                Dim doCountry As Boolean = False
                ' Quoting the user-chosen column lets names with spaces or brackets appear in the
                ' SQL.
                Dim phoneColumn As String = QuoteColumnName(phoneOptions.PhoneColumnName)
                If String.IsNullOrWhiteSpace(phoneOptions.CountryColumnName) = False Then
                    doCountry = True
                    ' Only rows with a non-empty phone and a null valid column are read, so rows
                    ' validated in an earlier run are skipped when the job is run again.
                    selectSql = "SELECT iAddressID, " & phoneColumn & ", " & QuoteColumnName(phoneOptions.CountryColumnName) & " FROM addlist WHERE (" & phoneColumn & Le(" is not null and ") & phoneColumn & "<> '')  and " & C.ADDLIST_COLUMN_PHONE_VALID_NAME & Le(" is null")
                Else
                    selectSql = "SELECT iAddressID, " & phoneColumn & " FROM addlist WHERE (" & phoneColumn & Le(" is not null and ") & phoneColumn & "<> '')  and " & C.ADDLIST_COLUMN_PHONE_VALID_NAME & Le(" is null")
                End If

                Dim dataTable As DataTable = DBO.GetDataTable(selectSql)
                Using dataTable
                    ' This second balance check counts only the rows still pending, whereas the
                    ' earlier check used the full record count.
                    If recordsRemaining < dataTable.Rows.Count Then
                        IAddressMessage(Lt("The phone validation subscription does not have the required records to complete this request.") & vbNewLine & Lt("Records remaining") & " = " & recordsRemaining & vbNewLine & Lt("Phone to validate") & " = " & dataTable.Rows.Count, MessageType.mtInformation)
                        ' Exit Try leaves resultList empty, so the second Try returns False and
                        ' its Finally still reopens ADO.
                        Exit Try
                    End If 'recordsRemaining < dataTable.Rows.Count

                    Dim indexRow As Int32 = 0
                    Dim indexLoop As Int32 = 0

                    Dim lapPercent As Double
                    task.phone_validation = True
                    Do While indexRow < dataTable.Rows.Count
                        task.list = {}
                        For indexBatch As Int32 = 0 To phoneBatchMaxSize - 1
                            If indexRow >= dataTable.Rows.Count Then
                                Exit For
                            End If
                            Dim address = New JSONWSAddress()
                            ' Columns are read by position: 0 is iAddressID, 1 the phone and 2 the
                            ' country, matching the SELECT order.
                            address.id = dataTable.Rows(indexRow).Item(0).ToString()
                            address.phone = dataTable.Rows(indexRow).Item(1).ToString().Trim()
                            If doCountry Then
                                address.country = dataTable.Rows(indexRow).Item(2).ToString().Trim()
                            End If
                            task.list.Add(address)
                            indexRow += +1
                        Next
                        Using client = New WebClientHWS()
                            resultString = client.DoHWSJSON(C.SERVER_HWS_URL & "do", jsonSerializer.Serialize(task), False, Nothing, Nothing)
                        End Using

                        ' A response carrying status 400 is not stored, so the phones in that
                        ' batch get no result columns written and stay eligible on a later run.
                        If resultString.Contains("""status"":400") Then
                            Application.DoEvents()
                        Else
                            resultList.Add(UTF8toAnsi(resultString))
                        End If
                        indexLoop += 1
                        ' Maps the fetch phase onto 0–50%; after the first batch of 12 rows, 5 /
                        ' 12 / 2 * 100 ≈ 20.8.
                        lapPercent = indexRow / dataTable.Rows.Count / 2 * 100
                        MovePBar(lapPercent)
                    Loop 'While indexRow < dataTable.Rows.Count

                End Using 'dataTable
            End Using 'DBO

            SetMainCaption(Lt("Saving phone validation"))
            MovePBar(50)
        Catch ex As Exception
            ' The serialized task holds the batch that was in flight when the failure happened.
            LogIt(Lt("Failed to process all records phone validation.") & jsonSerializer.Serialize(task), 0, False)
            ' ADO is reopened only for the auto-save and then closed again, so the Finally block
            ' below can reopen it once. Execution then continues into the saving step with
            ' whatever results were already collected.
            If CloseADO Then
                ImpFile.OpenADO()
            End If

            Auto_Save_Job("PhoneValidationFailed", True, False)
            CloseADO = ImpFile.CloseADO()
            IAddressMessageException(ex, MessageType.mtFatal, Lt("Failed to process all records phone validation."), Lt("Phone Validation Failed to complete"))
        End Try

        Try

            If resultList.Length = 0 Then
                Return False
            End If

            ' Results are saved through a separate WRITE connection after the fetch connection has
            ' been disposed.
            Using DBO As DBOLE = New DBOLE(ImpFile.WorkName, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.WRITE, False, "")
                Dim command As New OleDbCommand()
                Dim iAddressId As New OleDbParameter("@iAddressID", OleDbType.Integer)
                Dim phoneValid As New OleDbParameter("@phoneValid", OleDbType.VarWChar, C.ADDLIST_COLUMN_PHONE_VALID_SIZE)
                Dim phoneType As New OleDbParameter("@phoneType", OleDbType.VarWChar, C.ADDLIST_COLUMN_PHONE_TYPE_SIZE)
                Dim phoneNumber As New OleDbParameter("@phoneNumber", OleDbType.VarWChar, C.ADDLIST_COLUMN_PHONE_NUMBER_SIZE)
                Dim phoneNetwork As New OleDbParameter("@phoneNetwork", OleDbType.VarWChar, C.ADDLIST_COLUMN_PHONE_NETWORK_SIZE)

                command.Connection = DBO.connection
                command.CommandType = CommandType.Text
                command.CommandText = "UPDATE addlist SET " & C.ADDLIST_COLUMN_PHONE_VALID_NAME & " = @phoneValid, " & C.ADDLIST_COLUMN_PHONE_TYPE_NAME & " = @phoneType, " & C.ADDLIST_COLUMN_PHONE_NUMBER_NAME & " = @phoneNumber, " & C.ADDLIST_COLUMN_PHONE_NETWORK_NAME & " = @phoneNetwork  WHERE " & C.ADDLIST_COLUMN_IADDRESS_ID_NAME & " = @iAddressID"
                ' OLE DB parameters bind by position, not by name, so this Add order must match
                ' the order of the placeholders in CommandText, with iAddressID last.
                command.Parameters.Add(phoneValid)
                command.Parameters.Add(phoneType)
                command.Parameters.Add(phoneNumber)
                command.Parameters.Add(phoneNetwork)
                command.Parameters.Add(iAddressId)
                command.Prepare()

                ' All updates share one transaction; an exception before Commit leaves them
                ' uncommitted when the transaction is disposed, so addlist is left unchanged.
                Using transaction = DBO.connection.BeginTransaction()
                    command.Transaction = transaction

                    Dim totalProgress As Integer = 0
                    Dim lapPercent As Double

                    For Each result As String In resultList
                        If result Is Nothing Then
                            Continue For
                        End If
                        ' Each stored response is one JSON array of per-phone results for a single
                        ' batch.
                        Dim jsonAddresses = jsonSerializer.Deserialize(Of JSONWSOutAddress())(result)
                        For Each jsonAddress As JSONWSOutAddress In jsonAddresses
                            iAddressId.Value = jsonAddress.id
                            ' Blank service fields are stored as "NA", except the international
                            ' number, which is stored as an empty string.
                            phoneValid.Value = If(String.IsNullOrWhiteSpace(jsonAddress.phoneStatus), "NA", jsonAddress.phoneStatus)
                            phoneType.Value = If(String.IsNullOrWhiteSpace(jsonAddress.phoneNumberType), "NA", jsonAddress.phoneNumberType)
                            phoneNumber.Value = If(String.IsNullOrWhiteSpace(jsonAddress.phoneInternational), "", jsonAddress.phoneInternational)
                            phoneNetwork.Value = If(String.IsNullOrWhiteSpace(jsonAddress.phoneCarrierInformation), "NA", jsonAddress.phoneCarrierInformation)
                            command.ExecuteNonQuery()
                        Next
                        ' Progress counts response strings rather than phones, and a Nothing entry
                        ' is skipped without advancing it. With 3 responses, the first moves the
                        ' bar to 50 + 1 / 3 / 2 * 100 ≈ 66.7.
                        totalProgress += 1
                        lapPercent = 50 + totalProgress / resultList.Length / 2 * 100
                        MovePBar(lapPercent)
                    Next
                    transaction.Commit()
                End Using 'Transaction


            End Using 'DBO

            MovePBar(100)

            ' Generate report
            Return DoReport(phoneOptions, displayReport)
        Catch ex As Exception
            IAddressMessageException(ex, MessageType.mtFatal, Lt("Failed to complete phone validation."), Lt("Phone Validation Failed"))
            Return False
        Finally
            ' Runs on every exit from the saving step, including the early Return False, so the
            ' shared connection is restored whenever it was closed at the start.
            If CloseADO Then
                ImpFile.OpenADO()
            End If

            MovePBar(100)
            UnsetPBar()
        End Try

    End Function

    ''' <summary>
    ''' Wraps a name in square brackets and doubles any inner "]". "Phone" becomes "[Phone]", and an
    ''' already bracketed "[Ph]one]" becomes "[Ph]]one]". Null or empty input is returned unchanged.
    ''' </summary>
    Private Shared Function QuoteColumnName(columnName As String) As String
        If String.IsNullOrEmpty(columnName) Then
            Return columnName
        End If
        If columnName.StartsWith("[") AndAlso columnName.EndsWith("]") AndAlso columnName.Length > 1 Then
            Return "[" & columnName.Substring(1, columnName.Length - 2).Replace("]", "]]") & "]"
        End If
        Return "[" & columnName.Replace("]", "]]") & "]"
    End Function ' QuoteColumnName

    ''' <summary>
    ''' Returns True without writing anything when no report path is set.
    ''' </summary>
    Private Function DoReport(phoneOptions As PhoneOptions, displayReport As Boolean) As Boolean
        If String.IsNullOrWhiteSpace(phoneOptions.ReportFile) = True Then
            Return True
        End If
        SetMainCaption(Lt("Generating Phone Validation Report"))
        Dim stringBuilder = New StringBuilder()
        Using DBO As DBOLE = New DBOLE(ImpFile.WorkName, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READ, False, "")
            ' Header and data rows both total 53 characters (a 40-wide left-aligned label, 3
            ' separator characters and a 10-wide right-aligned count), which matches the 53-dash
            ' rule below.
            stringBuilder.AppendFormat("{0,-40}   {1,10}", Lt("Valid"), Lt("Count")).AppendLine()
            stringBuilder.AppendLine(String.Join("", Enumerable.Repeat("-", 53))).AppendLine()

            ' Rows never validated form their own group, and a DBNull label prints as an empty
            ' string.
            Dim dataTable As DataTable = DBO.GetDataTable("SELECT " & C.ADDLIST_COLUMN_PHONE_VALID_NAME & ", count(*) AS [CNT] FROM addlist GROUP BY " & C.ADDLIST_COLUMN_PHONE_VALID_NAME & " ORDER BY " & C.ADDLIST_COLUMN_PHONE_VALID_NAME)
            For Each dataRow As DataRow In dataTable.Rows
                stringBuilder.AppendFormat("{0,-40} : {1,10}", dataRow(C.ADDLIST_COLUMN_PHONE_VALID_NAME).ToString(), dataRow("CNT").ToString()).AppendLine()
            Next
            stringBuilder.AppendLine(" ").AppendLine(" ").AppendLine(" ")

            ' Same grouped layout as above, counted by phone type.
            stringBuilder.AppendFormat("{0,-40}   {1,10}", Lt("Phone Type"), Lt("Count")).AppendLine()
            stringBuilder.AppendLine(String.Join("", Enumerable.Repeat("-", 53))).AppendLine()
            dataTable = DBO.GetDataTable("SELECT " & C.ADDLIST_COLUMN_PHONE_TYPE_NAME & ", count(*) AS [CNT] FROM addlist GROUP BY " & C.ADDLIST_COLUMN_PHONE_TYPE_NAME & " ORDER BY " & C.ADDLIST_COLUMN_PHONE_TYPE_NAME)
            For Each dataRow As DataRow In dataTable.Rows
                stringBuilder.AppendFormat("{0,-40} : {1,10}", dataRow(C.ADDLIST_COLUMN_PHONE_TYPE_NAME).ToString(), dataRow("CNT").ToString()).AppendLine()
            Next
            stringBuilder.AppendLine(" ").AppendLine(" ").AppendLine(" ")

            ' Same grouped layout again, counted by network.
            stringBuilder.AppendFormat("{0,-40}   {1,10}", Lt("Phone Network"), Lt("Count")).AppendLine()
            stringBuilder.AppendLine(String.Join("", Enumerable.Repeat("-", 53))).AppendLine()
            dataTable = DBO.GetDataTable("SELECT " & C.ADDLIST_COLUMN_PHONE_NETWORK_NAME & ", count(*) AS [CNT] FROM addlist GROUP BY " & C.ADDLIST_COLUMN_PHONE_NETWORK_NAME & " ORDER BY " & C.ADDLIST_COLUMN_PHONE_NETWORK_NAME)
            For Each dataRow As DataRow In dataTable.Rows
                stringBuilder.AppendFormat("{0,-40} : {1,10}", dataRow(C.ADDLIST_COLUMN_PHONE_NETWORK_NAME).ToString(), dataRow("CNT").ToString()).AppendLine()
            Next

        End Using ' Database

        Try
            ' The text is laid out with padding, so the body is printed in a fixed-width font to
            ' keep the columns aligned.
            Using pdfWriter As PDFSharpW = New PDFSharpW(phoneOptions.ReportFile, PDFSharpW.Scale.Centimeters)
                pdfWriter.StartPage(PdfSharp.PageSize.Letter, PdfSharp.PageOrientation.Portrait)
                pdfWriter.SetFont(pdfWriter.FONT_Helvetica, 14, True, False)
                pdfWriter.PrintCenteredTextReduceFontIfNeeded("Phone Validation Report", 0, pdfWriter.PageWidth, 1)

                pdfWriter.SetFont(pdfWriter.FONT_Courier_News, 10, False, False)
                pdfWriter.PrintParagraph(stringBuilder.ToString(), 1.5, 3)
            End Using 'PDF

            If displayReport Then
                ' Opens the finished PDF with the application associated with its file type.
                System.Diagnostics.Process.Start(phoneOptions.ReportFile)
            End If

            Return True

        Catch ex As Exception
            ' A failure here is reported and returns False, while the validation results already
            ' committed remain saved.
            IAddressMessageException(ex, MessageType.mtFatal, Lt("Failed to generate the Phone Validation Report"), Lt("Phone Validation Report"))
            Return False
        End Try
    End Function ' DoReport

End Class ' PhoneValidation
