' Checks one job-flow entry before it runs and reports what is wrong, and separately creates a
' folder for a prefix that contains a subfolder. Only INT_DB jobs are checked: each non-empty
' input file path must exist, and each missing one is added to a single message. On failure that
' message is written to a log in the work path, logged as info, and then either logged as an error
' (automated quiet runs) or shown in a yes/no prompt that can open the log.
Imports System.IO
Imports CanLcpCLI

Partial Module ModConfigFile

    Public Function ValidateJobINT(ByRef index As Integer, ByRef externalSettings As Settings) As Boolean

        Dim validationPassed As Boolean = True
        Dim errorMessage As String = ""

        ' Entries for any other country type pass unchecked.
        If typeAutomate.JobFlow(index).jobCountryIs <> "INT_DB" Then Return True

        For i As Integer = 0 To typeAutomate.JobFlow(index).jfi.Count - 1
            If Not String.IsNullOrEmpty(typeAutomate.JobFlow(index).jfi(i).InputFile) Then
                If Not IO.File.Exists(typeAutomate.JobFlow(index).jfi(i).InputFile) Then
                    validationPassed = False
                    ' Each entry starts with a line break, so the header added later sits on its
                    ' own line above the list.
                    errorMessage = errorMessage & Environment.NewLine & Lt("Cannot locate input file") & " " & typeAutomate.JobFlow(index).jfi(i).InputFile
                End If
            End If
        Next
        ' The report folder is created even when validation fails.
        If typeAutomate.JobFlow(index).internationalOption.ReportFile <> "" Then MakeDirectory(StripFileName(typeAutomate.JobFlow(index).internationalOption.ReportFile))

        If Not validationPassed Then
            errorMessage = Lt("There were errors in your configuration file.") & errorMessage

            Dim configValidationFile As String = GetWorkPath(Le("automationErrors.log"))
            ' Deleting first means the log holds only this run's errors.
            If File.Exists(configValidationFile) Then File.Delete(configValidationFile)
            File.WriteAllText(configValidationFile, errorMessage)

            IAddressMessage(Nothing, MessageType.mtLogInfo, errorMessage, "", False)

            If typeAutomate.Automation_ON And externalSettings.QuietMode Then
                Dim errText As String = Lt("iAddress detected errors in your configuration file. Please correct them and run this job again.") & _
                                        Environment.NewLine & Lt("See above for more details.")
                IAddressMessage(Nothing, MessageType.mtLogError, errText, Lt("Config File Validation Error"), False)
            Else
                Dim errText As String = Lt("iAddress detected errors in your configuration file. Please correct them and run this job again.") & Environment.NewLine & _
                    Lt("See") & " " & configValidationFile & " " & Lt("for more details.") & _
                    Environment.NewLine & Lt("Would you like to view the error file?")
                If MsgBox(errText, vbYesNo, Lt("Options Validation Error")) = vbYes Then
                    ' The result of opening the file is not checked.
                    Dim pReturn As Integer = ShellExecute(0, Nothing, configValidationFile, Nothing, Nothing, 1)
                End If
                IAddressMessage(Nothing, MessageType.mtLogError, Lt("Procedure Cancelled"), Lt("Options Validation Error"), False)
            End If
        End If

        Return validationPassed

    End Function

    Public Function CreateFolderIfNotExist(ByRef path As String, ByRef prefix As String) As Boolean
        ' Any runtime error makes the function return False.
        On Error GoTo er
        ' InStr is 1-based, so a prefix such as "sub\name" creates a folder, while a prefix with
        ' no backslash, or only a leading one, creates nothing and still returns True.
        If InStr(1, prefix, "\") > 1 Then
            Dim pathToCreate As String = path & StripFileName(prefix)
            MakeDirectory(pathToCreate)
            Return True
        Else
            Return True
        End If
        Exit Function
er:
        Return False
    End Function

End Module
