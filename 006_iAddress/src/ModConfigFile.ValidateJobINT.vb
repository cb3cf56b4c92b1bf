' Checks an international job's configuration before it runs and helps create output folders.
' ValidateJobINT looks for each listed input file, makes the report folder, and on any missing
' file writes the collected errors to a log. It then reports them either silently or through a
' dialog, and returns False. With Option Compare Text, string comparisons here ignore case.
Option Compare Text

Partial Module ModConfigFile
    Function ValidateJobINT(ByRef [index] As Integer, ByRef externalSettings As Settings) As Boolean
        Dim retval As Boolean = True
        Dim errMsg As String = ""
        ' Because comparison ignores case, "int_db" also counts; any other job passes without
        ' checks.
        If typeAutomate.JobFlow([index]).jobCountryIs <> "INT_DB" Then
            Return True 'we are not an international job tell caller everything is ok
        End If

        Dim iC As Integer = 0
        For iC = 0 To typeAutomate.JobFlow([index]).jfi.Count - 1
            ' Blank entries are skipped; each missing file adds its own line, so all of them are
            ' reported together.
            If Len(typeAutomate.JobFlow([index]).jfi(iC).InputFile) > 0 Then
                If IO.File.Exists(typeAutomate.JobFlow([index]).jfi(iC).InputFile) = False Then
                    retval = False
                    errMsg = errMsg & Environment.NewLine & Lt("Cannot locate input file") & " " & typeAutomate.JobFlow([index]).jfi(iC).InputFile
                End If
            End If
        Next
        ' The report folder is made whether or not input files were found.
        If typeAutomate.JobFlow([index]).internationalOption.ReportFile <> "" Then
            'check report writing path
            Dim pth As String = StripFileName(typeAutomate.JobFlow([index]).internationalOption.ReportFile)
            MakeDirectory(pth)
        End If

        If retval = False Then
            errMsg = Lt("There were errors in your configuration file.") & errMsg
            Dim tempFile As String = GetWorkPath(Le("automationErrors.log"))
            ' Deleting first leaves only this run's errors in the log.
            If IO.File.Exists(tempFile) = True Then IO.File.Delete(tempFile)
            IO.File.WriteAllText(tempFile, errMsg)
            IAddressMessage(Nothing, MessageType.mtloginfo, errMsg, String.Empty)
            ' Quiet automated runs show no dialog; otherwise the user may open the log, and the
            ' cancel message follows either way.
            If typeAutomate.Automation_ON And externalSettings.quietMode = True Then
                IAddressMessage(Nothing, MessageType.mtFatal, Lt("iAddress detected errors in your configuration file. Please correct them and run this job again.") & Environment.NewLine & Lt("See above for more details."), Lt("Config File Validation Error"))
            Else
                If modIAddressMessage.MsgBox(Lt("iAddress detected errors in your configuration file. Please correct them and run this job again.") & Environment.NewLine & Lt("See") & " " & tempFile & " " & Lt("for more details.") & Environment.NewLine & Lt("Would you like to view the error file?"), MsgBoxStyle.YesNo, Lt("Options Validation Error")) = MsgBoxResult.Yes Then
                    ShellExecute(0, Nothing, tempFile, Nothing, Nothing, 1)
                End If

                IAddressMessage(Nothing, MessageType.mtFatal, Lt("Procedure Cancelled"), Lt("Options Validation Error"))
            End If
        End If

        Return retval
    End Function

    Function CreateFolderIfNotExist(ByRef path As String, ByRef prefix As String) As Boolean

        On Error GoTo oops
        ' InStr is 1-based, so "out\job" gives 4 and a folder is made, while a leading or absent
        ' backslash creates nothing; both branches return True.
        If InStr(1, prefix, "\") > 1 Then
            MakeDirectory(path & StripFileName(prefix))
            Return True
        Else
            Return True
        End If
oops:
        Return False
    End Function

End Module
