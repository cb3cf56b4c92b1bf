' Validates one job's settings before automation runs and reports every problem at once rather
' than stopping at the first. ValidateJobCA checks only CA jobs: input files, sort options
' (through ValidateJob_Sort_CA), report and label output folders, the report printer and, when
' move updating is on, Terms of Use IDs checked by a server post. Failures build up in one error
' string, which is written to a log file and then either logged or shown in a prompt.
' ValidateJob_Sort_US returns its problems as a string instead, empty when all checks pass. Both
' read the shared typeAutomate.JobFlow array at the given index.
Imports System.IO
Imports Microsoft.VisualBasic
Imports Microsoft.Win32


Imports System.Xml.Serialization

Partial Module ModConfigFile

    Public Function ValidateJobCA(ByRef index As Integer, ByRef externalSettings As Settings) As Boolean
        Dim valid As Boolean = True
        Dim errors As String = ""
        Dim sort As String = ""
        Dim ret As Integer

        ' Any job that is not CA returns True at once, so it also skips the folder creation
        ' further down.
        If typeAutomate.JobFlow(index).jobCountryIs <> "CA_DB" Then Return True 'return true since we are only interested in CA jobs here.

        'Input File
        For i = 0 To typeAutomate.JobFlow(index).jfi.Count - 1
            ' An empty input path is allowed; only a path that is set but missing fails, and each
            ' such file adds its own line.
            If Not String.IsNullOrEmpty(typeAutomate.JobFlow(index).jfi(i).InputFile) AndAlso Not File.Exists(typeAutomate.JobFlow(index).jfi(i).InputFile) Then
                valid = False
                errors &= Environment.NewLine & Lt("Cannot locate input file") & " " & typeAutomate.JobFlow(index).jfi(i).InputFile
            End If
        Next

        'OK now validate the sort
        If typeAutomate.JobFlow(index).caSortOptions.doSortation = True Then
            ' A non-empty result means sort errors. The header shows the job as index + 1, so
            ' index 2 is reported as job 3.
            sort = ValidateJob_Sort_CA(index)
            If Len(sort) > 0 Then
                valid = False
                errors &= Environment.NewLine & Environment.NewLine & Lt("Invalid Sort Options in Job") & " " & index + 1 & " : " & ImpFile.WorkName & Environment.NewLine & "----------------------" & Environment.NewLine & sort & Environment.NewLine
            End If
        End If

        Dim caReports = typeAutomate.JobFlow(index).caSortOptions.PrintReportsOptionCA
        ' The prefix is cleaned before it is used to build the report folder below; the label
        ' prefix is handled the same way.
        caReports.saveReportsPrefix = CleanPrefix(caReports.saveReportsPrefix)
        Dim caLabels = typeAutomate.JobFlow(index).caSortOptions.printLabelsOptionCA
        caLabels.saveLabelsPrefix = CleanPrefix(caLabels.saveLabelsPrefix)

        ' A false result from CreateFolderIfNotExist marks the job invalid. The message joins path
        ' and prefix with nothing between them, in the same order as the folder call.
        If Not CreateFolderIfNotExist(caReports.saveReportsPath, caReports.saveReportsPrefix) Then
            valid = False
            errors &= Environment.NewLine & Lt("Directory at") & " """ & typeAutomate.JobFlow(index).caSortOptions.PrintReportsOptionCA.saveReportsPath & typeAutomate.JobFlow(index).caSortOptions.PrintReportsOptionCA.saveReportsPrefix & """ " & Lt("doesn't exist and could not be created.")
        End If

        If Not CreateFolderIfNotExist(caLabels.saveLabelsPath, caLabels.saveLabelsPrefix) Then
            valid = False
            errors &= Environment.NewLine & Environment.NewLine & Lt("Directory at") & " """ & typeAutomate.JobFlow(index).caSortOptions.printLabelsOptionCA.saveLabelsPath & typeAutomate.JobFlow(index).caSortOptions.printLabelsOptionCA.saveLabelsPrefix & """ " & Lt("doesn't exist and could not be created.")
        End If

        ' For each output file path that is set, the folder part is created. MakeDirectory's
        ' result is not checked, so these steps never change valid.
        With typeAutomate.JobFlow(index).caSortOptions.PrintReportsOptionCA
            If .saveReportContainer <> "" Then
                MakeDirectory(StripFileName(.saveReportContainer))
            End If

            If .saveReportDelivery <> "" Then
                MakeDirectory(StripFileName(.saveReportDelivery))
            End If

            If .saveReportStatmentMailing <> "" Then
                MakeDirectory(StripFileName(.saveReportStatmentMailing))
            End If


            If .saveCorrectedReport <> "" Then
                MakeDirectory(StripFileName(.saveCorrectedReport))
            End If


            If .saveUncorrectableReport <> "" Then
                MakeDirectory(StripFileName(.saveUncorrectableReport))
            End If


            If .saveReportValidation <> "" Then
                MakeDirectory(StripFileName(.saveReportValidation))
            End If
        End With

        With typeAutomate.JobFlow(index).caSortOptions.printLabelsOptionCA
            If .bundleLablesPDF <> "" Then
                MakeDirectory(StripFileName(.bundleLablesPDF))
            End If


            If .containerBagPDF <> "" Then
                MakeDirectory(StripFileName(.containerBagPDF))
            End If

            If .monotainerPalletPDF <> "" Then
                MakeDirectory(StripFileName(.monotainerPalletPDF))
            End If

            If .CAExportAllLabelsToMDB <> "" Then
                MakeDirectory(StripFileName(.CAExportAllLabelsToMDB))
            End If
        End With

        If typeAutomate.JobFlow(index).caSortOptions.mailingPlanFile <> "" Then
            MakeDirectory(StripFileName(typeAutomate.JobFlow(index).caSortOptions.mailingPlanFile))
        End If

        ' A blank printer name is not checked; only a named printer that DoesPrinterExist cannot
        ' find fails.
        If Not String.IsNullOrWhiteSpace(typeAutomate.JobFlow(index).caSortOptions.PrintReportsOptionCA.printReportsPrinter) AndAlso Not DoesPrinterExist(typeAutomate.JobFlow(index).caSortOptions.PrintReportsOptionCA.printReportsPrinter) Then
            valid = False
            errors &= Environment.NewLine & Environment.NewLine & Lt("Printer specified is not installed on this computer") & ": " & index + 1 & " : " & typeAutomate.JobFlow(index).caSortOptions.PrintReportsOptionCA.printReportsPrinter
        End If

        If typeAutomate.JobFlow(index).moveUpdateOption.NcoaDoNcoa Then
            Dim euId, spId As String

            ' An explicit end-user TOUS ID takes priority, and the service-provider ID falls back
            ' to it when blank. For example, end user "A" with a blank provider sends EUID=A and
            ' SPID=A.
            If Not String.IsNullOrWhiteSpace(typeAutomate.JobFlow(index).moveUpdateOption.NcoaEndUserTous) Then
                euId = typeAutomate.JobFlow(index).moveUpdateOption.NcoaEndUserTous

                spId = typeAutomate.JobFlow(index).moveUpdateOption.NcoaServiceProviderTous
                If String.IsNullOrWhiteSpace(spId) Then spId = euId
            Else
                ' With no explicit ID, both IDs come from the end-user customer's TOUSID.
                Dim cust = New Customer("0")
                Dim endUserCustomer = New Customer(typeAutomate.JobFlow(index).moveUpdateOption.NcoaEndUserCustomer)
                euId = endUserCustomer.TOUSID
                spId = endUserCustomer.TOUSID
            End If

            Using wc As New WebClientEx
                wc.AddParameters({"EUID=" & euId, "SPID=" & spId})

                ' Only a reply starting with "F" counts as a rejection, and the rest of the reply
                ' is shown as the detail. Any other reply passes.
                Dim res As String = wc.Post(HTTPPATH() & SERVERURL(SERVERURLNCOACUSTOMER()), "CheckTOUS", wc.GetParameters, False)

                If res.StartsWith("F") Then
                    valid = False
                    errors &= Environment.NewLine & Environment.NewLine & Lt("Invalid Terms of Use ID:") & Space(1) & res.Substring(1)
                End If
            End Using
        End If

        If Not valid Then
            ' The summary line goes first so the log and the file open with it, followed by each
            ' error.
            errors = Lt("There were errors in your configuration file.") & errors
            Dim errorFile = GetWorkPath(Le("automationErrors.log"))
            ' The False argument overwrites the file, so it holds only the errors from the latest
            ' validation.
            My.Computer.FileSystem.WriteAllText(errorFile, errors, False)

            'log the entry
            IAddressMessage(Nothing, MessageType.mtLogInfo, errors, "", False)

            ' In quiet automation no dialog is shown, because no one may be there to answer it,
            ' and the error is only logged. Otherwise the user is asked whether to open the error
            ' file.
            If typeAutomate.Automation_ON And externalSettings.quietMode Then
                IAddressMessage(Nothing, MessageType.mtLogError, Lt("iAddress detected errors in your configuration file. Please correct them and run this job again.") & Environment.NewLine & Lt("See above for more details."), Lt("Config File Validation Error"), False)
            Else
                If MsgBox(Lt("iAddress detected errors in your configuration file. Please correct them and run this job again.") & Environment.NewLine & Lt("See") & " " & errorFile & " " & Lt("for more details.") & Environment.NewLine & Lt("Would you like to view the error file?"), vbYesNo, Lt("Options Validation Error")) = DialogResult.Yes Then
                    ' Opens the error file in the program associated with its type, in a normally
                    ' shown window.
                    ret = ShellExecute(0, Nothing, errorFile, Nothing, Nothing, 1)
                End If

                ' In the interactive path a cancellation entry is logged whether or not the file
                ' was opened.
                IAddressMessage(Nothing, MessageType.mtLogError, Lt("Procedure Cancelled"), Lt("Options Validation Error"), False)
            End If
        End If

        Return valid
    End Function


    ''' <summary>
    ''' Each failed check is logged and its message appended to the result, so the caller treats any
    ''' non-empty return as invalid.
    ''' </summary>
    Public Function ValidateJob_Sort_US(ByRef index As Integer) As String
        Dim result As String = ""
        'now check the type parameter. We do that in here since we don't want to verify the new config file parsing.
        With typeAutomate.JobFlow(index).USSortOptions
            ' Mail class is compared through its string form with "100". With piece type PARCEL
            ' and a mailing date on or after the cutoff in the literal, the job is rejected.
            If .MailClass.ToString.Equals("100") AndAlso .PieceType = "PARCEL" AndAlso .MailingDate >= #07/09/2023# Then
                IAddressMessage(Nothing, MessageType.mtLogInfo, Lt("USPS has discontinued First Class Parcels on July 9 2023."), Le("iAddress"), False)
                result &= Lt("USPS has discontinued First Class Parcels on July 9 2023.")
            End If

            ' A blank value skips the check. Listed values match the empty Case and pass, and any
            ' other value is reported with the allowed list.
            If Not String.IsNullOrWhiteSpace(.UseWhichIMB) Then
                Select Case .UseWhichIMB
                    Case "PERMIT_HOLDER", "MAILING_AGENT", "PERPARED_FOR"
                    Case Else
                        IAddressMessage(Nothing, MessageType.mtLogInfo, Lt("Invalid value for the parameter US_USEWHICHIMB.") & Le(" (PERMIT_HOLDER,MAILING_AGENT,PERPARED_FOR)"), Le("iAddress"), False)
                        result &= Lt("Invalid value for the parameter US_USEWHICHIMB.") & Le(" (PERMIT_HOLDER,MAILING_AGENT,PERPARED_FOR)")
                End Select
            End If

            ' As with the IMB choice, a blank container code is skipped and only codes in the list
            ' are accepted.
            If Not String.IsNullOrWhiteSpace(.USContainerTypeCode) Then
                Select Case .USContainerTypeCode
                    Case "12", "E", "E1", "T", "TRAY", "S", "N"
                    Case Else
                        IAddressMessage(Nothing, MessageType.mtLogInfo, Lt("Invalid value for the parameter US_CONTAINER_TYPE_CODE.") & Le(" (12, E, E1, T, TRAY, S, N)"), Le("iAddress"), False)
                        result &= Lt("Invalid value for the parameter US_CONTAINER_TYPE_CODE.") & Le(" (12, E, E1, T, TRAY, S, N)")
                End Select
            End If
        End With

        Return result
    End Function

End Module
