' Checks a job's stored configuration before it runs. For a job whose country is CA_DB,
' ValidateJobCA confirms that input files exist, runs the Canadian sort check, cleans the output
' prefixes, creates the output folders, checks the report printer, and, when NCOA is on, posts the
' terms-of-use IDs to a server. It gathers every error into one message, which it then logs and
' shows to the user. ValidateJob_Sort_US checks the US sort options in the same shared
' typeAutomate.JobFlow entry and returns its errors as a string, where an empty string means the
' options are valid. Option Compare Text makes the =, <> and Select Case string tests here
' case-insensitive, but String.Equals and StartsWith are not affected.
Option Compare Text

Imports System.Drawing.Printing
Imports System.IO
Imports iAddress.modCASortEnum
Imports iAddress.modEnum
Imports iAddress.modJobsEnum
Imports iAddress.modNCOAConstants
Imports iAddress.modStandardFileUtils
Imports iAddress.modStandardUtils

Partial Module ModConfigFile


    ''' <summary>
    ''' Returns True at once for any job that is not CA_DB. Otherwise it records every failure in
    ''' errMsg instead of stopping at the first one, so the user sees all the problems together. The
    ''' index is zero-based, so messages show index + 1.
    ''' </summary>
    Public Function ValidateJobCA(ByRef index As Integer, ByRef externalSettings As Settings) As Boolean
        Dim ValidJob As Boolean = True

        If Not typeAutomate.JobFlow(index).jobCountryIs = "CA_DB" Then
            Return True
        End If

        Dim errMsg As String = ""

        '' for input file
        For jf As Integer = 0 To typeAutomate.JobFlow(index).jfi.Count - 1
            ' A blank input path is skipped. Only a path that is set but missing counts as an
            ' error.
            If Not String.IsNullOrEmpty(typeAutomate.JobFlow(index).jfi(jf).InputFile) AndAlso Not File.Exists(typeAutomate.JobFlow(index).jfi(jf).InputFile) Then
                ValidJob = False
                errMsg &= Environment.NewLine & Lt("Cannot locate input file") & " " & typeAutomate.JobFlow(index).jfi(jf).InputFile
            End If
        Next

        If typeAutomate.JobFlow(index).caSortOptions.doSortation Then

            Dim sortMsg As String = ValidateJob_Sort_CA(index)

            ' The sort validator reports problems through a non-empty string. For index 0 the
            ' heading reads "Job 1".
            If Len(sortMsg) > 0 Then
                ValidJob = False
                errMsg &= Environment.NewLine & Environment.NewLine & Lt("Invalid Sort Options in Job") & " " & (index + 1) & " : " & ImpFile.WorkName & Environment.NewLine & "----------------------" & Environment.NewLine & sortMsg & Environment.NewLine
            End If
        End If
        ' The prefixes are cleaned before the folder checks below, so that both the folder
        ' creation and the error text use the cleaned value.
        typeAutomate.JobFlow(index).caSortOptions.PrintReportsOptionCA.saveReportsPrefix = CleanPrefix(typeAutomate.JobFlow(index).caSortOptions.PrintReportsOptionCA.saveReportsPrefix)
        typeAutomate.JobFlow(index).caSortOptions.printLabelsOptionCA.saveLabelsPrefix = CleanPrefix(typeAutomate.JobFlow(index).caSortOptions.printLabelsOptionCA.saveLabelsPrefix)


        If Not CreateFolderIfNotExist(typeAutomate.JobFlow(index).caSortOptions.PrintReportsOptionCA.saveReportsPath, typeAutomate.JobFlow(index).caSortOptions.PrintReportsOptionCA.saveReportsPrefix) Then
            ValidJob = False
            errMsg &= Environment.NewLine & Lt("Directory at") & " " & """" & typeAutomate.JobFlow(index).caSortOptions.PrintReportsOptionCA.saveReportsPath & typeAutomate.JobFlow(index).caSortOptions.PrintReportsOptionCA.saveReportsPrefix & """" & " " & Lt("doesn't exist and could not be created.")
        End If
        If Not CreateFolderIfNotExist(typeAutomate.JobFlow(index).caSortOptions.printLabelsOptionCA.saveLabelsPath, typeAutomate.JobFlow(index).caSortOptions.printLabelsOptionCA.saveLabelsPrefix) Then
            ValidJob = False
            errMsg &= Environment.NewLine & Environment.NewLine & Lt("Directory at") & " " & """" & typeAutomate.JobFlow(index).caSortOptions.printLabelsOptionCA.saveLabelsPath & typeAutomate.JobFlow(index).caSortOptions.printLabelsOptionCA.saveLabelsPrefix & """" & " " & Lt("doesn't exist and could not be created.")
        End If

        With typeAutomate.JobFlow(index).caSortOptions.PrintReportsOptionCA
            ' These folder creations are made only for paths that are set, and their outcome never
            ' changes ValidJob.
            If .saveReportContainer <> "" Then MakeDirectory(StripFileName(.saveReportContainer))
            If .saveReportDelivery <> "" Then MakeDirectory(StripFileName(.saveReportDelivery))
            If .saveReportStatmentMailing <> "" Then MakeDirectory(StripFileName(.saveReportStatmentMailing))
            If .saveCorrectedReport <> "" Then MakeDirectory(StripFileName(.saveCorrectedReport))
            If .saveUncorrectableReport <> "" Then MakeDirectory(StripFileName(.saveUncorrectableReport))
            If .saveReportValidation <> "" Then MakeDirectory(StripFileName(.saveReportValidation))
        End With

        With typeAutomate.JobFlow(index).caSortOptions.printLabelsOptionCA
            If .bundleLablesPDF <> "" Then MakeDirectory(StripFileName(.bundleLablesPDF))
            If .containerBagPDF <> "" Then MakeDirectory(StripFileName(.containerBagPDF))
            If .monotainerPalletPDF <> "" Then MakeDirectory(StripFileName(.monotainerPalletPDF))
            If .CAExportAllLabelsToMDB <> "" Then MakeDirectory(StripFileName(.CAExportAllLabelsToMDB))
        End With

        If typeAutomate.JobFlow(index).caSortOptions.mailingPlanFile <> "" Then
            MakeDirectory(StripFileName(typeAutomate.JobFlow(index).caSortOptions.mailingPlanFile))
        End If

        ' A blank printer name means no printer is wanted, so the installation check runs only
        ' when a name is given.
        If Not String.IsNullOrWhiteSpace(typeAutomate.JobFlow(index).caSortOptions.PrintReportsOptionCA.
                printReportsPrinter) AndAlso Not DoesPrinterExist(typeAutomate.JobFlow(index).caSortOptions.PrintReportsOptionCA.printReportsPrinter) Then
            ValidJob = False
            errMsg &= Environment.NewLine & Environment.NewLine & Lt("Printer specified is not installed on this computer") & ": " & (index + 1) & " : " & typeAutomate.JobFlow(index).caSortOptions.PrintReportsOptionCA.printReportsPrinter
        End If

        If typeAutomate.JobFlow(index).moveUpdateOption.NcoaDoNcoa Then
            ' need an end user TOUSid for processing NCOA
            ' and a service provider TOUSid for the IMb
            Dim endUserTous As String
            Dim serviceProviderTous As String

            ' determined as set in options first
            If Not String.IsNullOrWhiteSpace(typeAutomate.JobFlow(index).moveUpdateOption.NcoaEndUserTous) Then
                endUserTous = typeAutomate.JobFlow(index).moveUpdateOption.NcoaEndUserTous
                serviceProviderTous = typeAutomate.JobFlow(index).moveUpdateOption.NcoaServiceProviderTous
                ' needed for backwards compatibility with older _NCOAaas.ini files
                If String.IsNullOrWhiteSpace(serviceProviderTous) Then _
                    serviceProviderTous = endUserTous

            Else
                ' from when the ncoa settings stored in ini files
                ' and when a windows username is used to select ncoa settings
                Dim nameAndAddress As New Customer("0")
                nameAndAddress = New Customer(typeAutomate.JobFlow(index).moveUpdateOption.NcoaEndUserCustomer)
                endUserTous = nameAndAddress.TOUSID
                serviceProviderTous = nameAndAddress.TOUSID
            End If

            ' The Using block disposes of the client even if Post throws an exception.
            Using client As New WebClientEx
                client.AddParameters(
                     New String() {"EUID=" & endUserTous,
                                     "SPID=" & serviceProviderTous})

                Dim result As String =
                         client.Post(
                             HTTPPATH() & SERVERURL(SERVERURLNCOACUSTOMER),
                             "CheckTOUS",
                             client.GetParameters,
                             False)

                ' A reply that begins with "F" marks a failure, and the rest of the reply becomes
                ' the detail. For example, "Fabc" adds "abc". This test is case-sensitive.
                If result.StartsWith("F") Then
                    ValidJob = False
                    errMsg &= Environment.NewLine & Environment.NewLine & Lt("Invalid Terms of Use ID:") & Space(1) & result.Substring(1)
                End If
            End Using

        End If

        ' The heading is added only at this point, so it appears once, ahead of all the gathered
        ' errors.
        If Not ValidJob Then
            errMsg = Lt("There were errors in your configuration file.") & errMsg
            Dim LogLoc As String = GetWorkPath(Le("automationErrors.log"))
            ' Passing False overwrites the log, so it holds only the errors from the latest
            ' validation.
            My.Computer.FileSystem.WriteAllText(LogLoc, errMsg, False)
            IAddressMessage(Nothing, MessageType.mtloginfo, errMsg, "")
            ' Quiet automation gets an informational message with no prompt. Otherwise a Yes/No
            ' box offers to open the log, and a cancellation notice follows either way.
            If typeAutomate.Automation_ON And externalSettings.quietMode Then
                Dim msg As String = Lt("iAddress detected errors in your configuration file. Please correct them and run this job again.") & Environment.NewLine & Lt("See above for more details.")
                IAddressMessage(Nothing, MessageType.mtInformation, msg, Lt("Config File Validation Error"))
            Else
                Dim MsgStr As String = Lt("iAddress detected errors in your configuration file. Please correct them and run this job again.") & Environment.NewLine &
                                       Lt("See") & " " & LogLoc & " " & Lt("for more details.") & Environment.NewLine &
                                       Lt("Would you like to view the error file?")
                If MsgBox(MsgStr, MsgBoxStyle.YesNo, Lt("Options Validation Error")) = vbYes Then
                    ShellExecute(0, Nothing, LogLoc, Nothing, Nothing, 1)
                End If
                IAddressMessage(Nothing, MessageType.mtInformation, Lt("Procedure Cancelled"), Lt("Options Validation Error"))
            End If
        End If
        Return ValidJob
    End Function

    ''' <summary>
    ''' Index is passed ByRef but never changed. Each failed check both logs its message and appends
    ''' it, with no separator between messages, so an empty return means every check passed.
    ''' </summary>
    Public Function ValidateJob_Sort_US(ByRef index As Integer) As String
        Dim returnMsg As String = ""

        With typeAutomate.JobFlow(index).USSortOptions
            ' MailClass is compared as an exact, case-sensitive string, whereas PieceType matches
            ' "PARCEL" in any case. Only parcels in that class mailed on or after the date in the
            ' code are rejected.
            If .MailClass.ToString.Equals("100") AndAlso .PieceType = "PARCEL" AndAlso
               .MailingDate >= New Date(2023, 7, 9) Then
                IAddressMessage(Nothing, MessageType.mtloginfo,
                    Lt("USPS has discontinued First Class Parcels on July 9 2023."), Le("iAddress"))
                returnMsg &= Lt("USPS has discontinued First Class Parcels on July 9 2023.")
            End If

            If Not String.IsNullOrWhiteSpace(.UseWhichIMB) Then
                ' Because of Option Compare Text, these names also match in lower or mixed case.
                Select Case .UseWhichIMB
                    Case "PERMIT_HOLDER", "MAILING_AGENT", "PERPARED_FOR"
                        ' valid
                    Case Else
                        IAddressMessage(Nothing, MessageType.mtloginfo,
                            Lt("Invalid value for the parameter US_USEWHICHIMB.") & Le(" (PERMIT_HOLDER,MAILING_AGENT,PERPARED_FOR)"), Le("iAddress"))
                        returnMsg &= Lt("Invalid value for the parameter US_USEWHICHIMB.") & Le(" (PERMIT_HOLDER,MAILING_AGENT,PERPARED_FOR)")
                End Select
            End If


            If Not String.IsNullOrWhiteSpace(.USContainerTypeCode) Then
                Select Case .USContainerTypeCode
                    ' Case-insensitive matching means that, for example, "tray" or "e1" is also
                    ' accepted.
                    Case "12", "E", "E1", "T", "TRAY", "S", "N"
                        ' valid
                    Case Else
                        IAddressMessage(Nothing, MessageType.mtloginfo,
                       Lt("Invalid value for the parameter US_CONTAINER_TYPE_CODE.") & Le(" (12, E, E1, T, TRAY, S, N)"), Le("iAddress"))
                        returnMsg &= Lt("Invalid value for the parameter US_CONTAINER_TYPE_CODE.") & Le(" (12, E, E1, T, TRAY, S, N)")
                End Select
            End If

        End With
        Return returnMsg
    End Function

End Module
