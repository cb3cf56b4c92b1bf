' Checks a US job's configuration before it runs, builds up error text, and returns False when any
' check fails. ValidateJobUS checks the job's input files, rejects retired field names among the
' selected fields, runs the US sort validation, and passes each export option to
' ValidateSpecifiedFields, which rewrites retired names in place. On failure, the combined message
' replaces an error log in the work path and is logged. It is then reported either as a warning in
' automation quiet mode or in a Yes/No dialog offering to open the log. Field rewrites produce
' only an informational notice and do not fail validation by themselves.
Imports System.IO
Imports System.Text.Encoding

Partial Module ModConfigFile

    Public Function ValidateJobUS(ByRef index As Integer, ByRef externalSettings As Settings) As Boolean
        Dim flag As Boolean = True
        Dim message As String = ""
        Dim workPath As String
        Dim totalError As String = String.Empty
        ' Jobs whose country is CA_DB pass at once, with no checks, no log and no messages.
        If JobFlow(index).jobCountryIs = "CA_DB" Then Return True
        Dim tempFile As String


        ' If jfi is empty, sI is -1 and the loop does not run.
        Dim sI As Integer = JobFlow(index).jfi.Count - 1
        For i As Integer = 0 To sI
            ' input verify/exists test
            If File.Exists(JobFlow(index).jfi(i).InputFile) = False Then
                ' An empty or Nothing input path is skipped silently. Only a non-empty path that
                ' does not exist adds an error line.
                If String.IsNullOrEmpty(JobFlow(index).jfi(i).InputFile) Then

                Else
                    flag = False
                    message &= Environment.NewLine & Lt("Cannot locate input file") & " " & JobFlow(index).jfi(i).InputFile
                End If
            End If
        Next

        Dim result As Integer
        ' Matching is case-insensitive through ToUpper. Unlike export specified fields, these
        ' retired names are not rewritten, so each one fails validation.
        For Each cField In JobFlow(index).fieldFormattingOption.fieldsSelected
            Select Case cField.ToUpper
                Case "PROV"
                    totalError &= Lt("PROV Is no longer a valid exported (specified) field For US jobs, use STATE instead.") & Environment.NewLine
                Case "ORIGPROV"
                    totalError &= Lt("ORIGPROV Is no longer a valid exported (specified) field For US jobs, use ORIGSTATE instead.") & Environment.NewLine
                Case "PC"
                    totalError &= Lt("PC Is no longer a valid exported (specified) field For US jobs, use ZIP instead.") & Environment.NewLine
                Case "ORIGPC"
                    totalError &= Lt("ORIGPC Is no longer a valid exported (specified) field For US jobs, use ORIGZIP instead.") & Environment.NewLine
            End Select
        Next

        If String.IsNullOrWhiteSpace(totalError) = False Then
            ' The job number is 1-based for the user, so index 0 shows as "Job 1".
            message &= Environment.NewLine & Environment.NewLine & Lt("Invalid Sort Options In Job") & " " & CStr(index + 1) & " : " & ImpFile.WorkName & Environment.NewLine & "----------------------" & Environment.NewLine & totalError


            flag = False
        End If

        If JobFlow(index).USSortOptions.DoSort Then
            ' totalError is reused here, so the field errors above are already in message. A
            ' non-empty result from the sort check means failure.
            totalError = ValidateJob_Sort_US(index)

            If Len(totalError) > 0 Then
                flag = False
                message &= Environment.NewLine & Environment.NewLine & Lt("Invalid Sort Options in Job") & " " & CStr(index + 1) & " : " & ImpFile.WorkName & Environment.NewLine & "----------------------" & Environment.NewLine & totalError & Environment.NewLine
            End If
        End If
        With JobFlow(index).automationExportOption
            ' One warning buffer is shared by all three export lists, so a single combined notice
            ' is shown after the loops.
            Dim warningMessage As String = ""
            For Each exportOption In .DupeExport
                Try
                    ' Only an exception from ValidateSpecifiedFields fails validation here. The
                    ' text gathered so far is shown with it.
                    ValidateSpecifiedFields(exportOption, warningMessage)
                Catch ex As Exception
                    flag = False
                    IAddressMessageException(ex, MessageType.mtloginfo, warningMessage, Lt("Dupe export specified fields error"), False)
                End Try
            Next
            For Each exportOption In .CommonExport
                Try
                    ValidateSpecifiedFields(exportOption, warningMessage)
                Catch ex As Exception
                    flag = False
                    IAddressMessageException(ex, MessageType.mtloginfo, warningMessage, Lt("Common export specified fields error"), False)
                End Try
            Next
            For Each exportOption In .RegularExport
                Try
                    ValidateSpecifiedFields(exportOption, warningMessage)
                Catch ex As Exception
                    flag = False
                    IAddressMessageException(ex, MessageType.mtloginfo, warningMessage, Lt("Regular export specified fields error"), False)
                End Try
            Next
            ' Rewritten field lists are reported as information only and leave flag unchanged.
            If String.IsNullOrWhiteSpace(warningMessage) = False Then
                IAddressMessageException(Nothing, MessageType.mtloginfo, warningMessage, Lt("Specified Fields updated"), False)
            End If
        End With
        If flag = False Then
            ' an error was registered above
            message = Lt("There were errors in your configuration file.") & message

            workPath = GetWorkPath(Le("automationErrors.log"))
            ' The old log is removed first, so the file holds only this run's errors.
            If File.Exists(workPath) Then File.Delete(workPath)
            IO.File.WriteAllText(workPath, message)
            IAddressMessage(Nothing, MessageType.mtloginfo, message, "", False)


            ' In automation quiet mode no dialog blocks the run; the warning refers back to the
            ' message already logged.
            If Automation_ON And externalSettings.quietMode Then
                tempFile = Lt("iAddress detected errors in your configuration file. Please correct them And run this job again.") & Environment.NewLine & Lt("See above for more details.")
                Call IAddressMessage(Nothing, MessageType.mtWarning, tempFile, Lt("Config File Validation Error"), False)
            Else
                tempFile = Lt("iAddress detected errors in your configuration file. Please correct them And run this job again.") & Environment.NewLine & Lt("See") & " " & workPath & " " & Lt("for more details.") & Environment.NewLine & Lt("Would you Like to view the error file?")

                If MsgBoxResult.Yes = MsgBox(tempFile, MsgBoxStyle.YesNo, Lt("Options Validation Error")) Then
                    ' ShellExecute opens the log with its associated program. The returned value
                    ' is not used afterwards.
                    result = ShellExecute(0, vbNullString, workPath, vbNullString, vbNullString, 1)
                End If
                ' This cancellation warning is shown whether or not the user chose to open the
                ' log.
                IAddressMessage(Nothing, MessageType.mtWarning, Lt("Procedure Cancelled"), Lt("Options Validation Error"), False)
            End If
        End If
        Return flag
    End Function

    ''' <summary>
    ''' Splits the comma-separated field list, replaces each retired name with an alias that keeps
    ''' the old column name, and rebuilds the list. For example, "NAME,pc,CITY" becomes "NAME,ZIP AS
    ''' PC,CITY" and adds a warning about PC.
    ''' </summary>
    Private Sub ValidateSpecifiedFields(ByRef eo As ExportOptions, ByRef warningMessage As String)
        ' If either the field list or the export file is blank, the option is left untouched.
        If String.IsNullOrWhiteSpace(eo.exportSpecifiedFields) Then Return
        If String.IsNullOrWhiteSpace(eo.exportFile) Then Return

        Dim t As String = ""
        Dim i As Integer
        Dim c As Char = ","
        Try
            ' The list is split only on commas and the parts are not trimmed, so " PC" with a
            ' leading space does not match and passes through unchanged.
            Dim f() As String = eo.exportSpecifiedFields.Split(c)
            For i = 0 To f.Length - 1
                Dim s As String
                Select Case f(i).ToUpper
                    Case "PROV"
                        s = "STATE AS PROV"
                        warningMessage &= Environment.NewLine & Lt("PROV Is no longer a valid exported (specified) field for US jobs, use STATE instead.") & Environment.NewLine &
                        Lt("You config option will be update from") & Le(" ") & f(i) & Le(" to ") & s & Le(" ") & Lt("for your convenience.") & Environment.NewLine
                    Case "ORIGPROV"
                        s = "ORIGSTATE AS ORIGPROV"
                        warningMessage &= Environment.NewLine & Lt("ORIGPROV Is no longer a valid exported (specified) field for US jobs, use ORIGSTATE instead.") & Environment.NewLine &
                    Lt("You config option will be update from") & Le(" ") & f(i) & Le(" to ") & s & Le(" ") & Lt("for your convenience.") & Environment.NewLine
                    Case "PC"
                        s = "ZIP AS PC"
                        warningMessage &= Environment.NewLine & Lt("PC Is no longer a valid exported (specified) field for US jobs, use ZIP instead.") & Environment.NewLine &
                        Lt("You config option will be update from") & Le(" ") & f(i) & Le(" to ") & s & Le(" ") & Lt("for your convenience.") & Environment.NewLine
                    Case "ORIGPC"
                        s = "ORIGZIP AS ORIGPC"
                        warningMessage &= Environment.NewLine & Lt("ORIGPC Is no longer a valid exported (specified) field for US jobs, use ORIGZIP instead.") & Environment.NewLine &
                            Lt("You config option will be update from") & Le(" ") & f(i) & Le(" to ") & s & Le(" ") & Lt("for your convenience.") & Environment.NewLine
                    Case Else
                        s = f(i)
                End Select
                ' The list is rebuilt with the same separator, and only the first element has no
                ' leading comma.
                If i = 0 Then
                    t = s
                Else
                    t &= c & s
                End If
            Next
            ' The value is assigned only when at least one retired name was replaced.
            If t.Equals(eo.exportSpecifiedFields) = False Then
                eo.exportSpecifiedFields = t
            End If
        Catch ex As Exception
            ' The exception propagates to ValidateJobUS, which logs it and marks the job invalid.
            Throw ex
        End Try

    End Sub

End Module
