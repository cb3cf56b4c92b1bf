' Drives the job wizards from the main form. It checks subscriptions, builds the XML option
' strings the wizards read, and runs either a whole wizard or one part of it. It then acts on what
' the wizard returns by loading a config file, starting automation or opening a customer-data tab.
' Before a wizard runs, the code disables the setup screen and closes the import file's ADO
' connection. Finally blocks restore both, reopening the connection only when the wizard call
' itself closed it. The progress and cursor helpers update the main menu form and do nothing in
' quiet mode.
Option Compare Text
Option Explicit On

Imports System.Management
Imports iAddress.USREGX
Imports iAddress.AddressCorrection

Module modMain
    ''' <summary>
    ''' End stops the program at once without calling Dispose on objects that are still open.
    ''' </summary>
    Public Sub AbortProgram()
        End
    End Sub

    Public Sub SetProgressBar(ByRef value As Integer)
        ' A WinForms ProgressBar throws when the value is outside its Minimum to Maximum range.
        GetFormMainMenu().ProgressBar.Value = value
    End Sub

    ''' <summary>
    ''' A framecaption of "-1" and a Pbarvalue of -1 both mean "not given". A caption sets the
    ''' progress caption; without one, the caption is cleared unless textbox is True. Frame picks
    ''' the wait or default cursor, and pBar shows or hides the bar.
    ''' </summary>
    Public Sub INDICATORS(ByRef Frame As Boolean, ByRef textbox As Boolean, ByRef pBar As Boolean, Optional ByRef framecaption As String = "-1", Optional Pbarvalue As Integer = -1)
        If Not iAddSettings.quietMode Then
            Try
                With GetFormMainMenu()
                    If framecaption <> "-1" Then
                        SetPBar(framecaption)
                    ElseIf Not textbox Then
                        UnsetPBar()
                    End If

                    If Pbarvalue <> -1 Then
                        .ProgressBar.Value = Pbarvalue
                    End If

                    .ProgressBar.Visible = pBar

                    If Frame = True Then
                        .Cursor = Cursors.WaitCursor
                    Else
                        .Cursor = Cursors.Default
                    End If

                    ' Invalidate followed by Update repaints the bar and the label at once, so
                    ' they refresh even while a long job blocks the message loop.
                    .ProgressBar.Invalidate()
                    .ProgressBar.Update()

                    .lblautoview.Invalidate()
                    .lblautoview.Update()

                End With

            Catch ex As Exception
                ' Display errors are swallowed, and DoEvents lets pending window messages run
                ' instead.
                Application.DoEvents()
            End Try
        End If
    End Sub

    Public Sub SetHourGlass()
        GetFormMainMenu().Cursor = Cursors.WaitCursor
    End Sub

    Public Sub DoJobWizPartCDN(ByRef part As Short, ByRef subPart As Short, ByRef inputOptions As String)
        ' The open table, record source and disabled state are saved first so that Finally can put
        ' the import file back as it was after the wizard closes the connection.
        Dim preOpenTable As String = If(ImpFile.DbTemp IsNot Nothing, ImpFile.DbTemp.Name, String.Empty)
        Dim preOpenRecordSrc As String = If(ImpFile.Rstemp IsNot Nothing, ImpFile.Rstemp.Source.ToString(), String.Empty)
        Dim preImpFileDisabled As Boolean = ImpFile.DisabledState
        Dim openedADO As Boolean = False

        'first check the subscription for the jobWiz
        Try

            ' And does not short-circuit, so both subscription checks always run, and the wizard
            ' opens if either Canadian product is present. Exiting here still passes through
            ' Finally, which restores the setup state when it was enabled on entry.
            If Not Subscription.VerifyCACorrectionProduct() And Not Subscription.VerifyCASortProduct Then
                IAddressMessage(Nothing, MessageType.mtInformation, Lt("No valid Canadian data found."), Lt("No Canadian data"))
                Exit Sub
            End If

            Using jobWizard As New jobWizard
                Dim returnedValue As String
                If jobWizard Is Nothing Then
                    MsgBox(Le("jobWiz.dll ") & Lt("is not installed correctly"), MsgBoxStyle.OkOnly, "iAddress™")
                    Exit Sub
                End If
                Setup_Disable()
                openedADO = ImpFile.CloseADO
                returnedValue = jobWizard.ExecutePart(part, subPart, inputOptions)
                ' A non-empty return is the path of a config file to load.
                If returnedValue <> "" Then
                    ' If the config cannot be read, the first job flow is replaced with a fresh
                    ' one that holds new permit holder, mailing agent and prepared-for customers,
                    ' so those are not left as Nothing.
                    If Not ReadInConfigFile(iAddSettings, returnedValue, KeepIAddressOpen) Then
                        JobFlow(0) = New JobFlowClass
                        JobFlow(0).uSSortOptions.permitHolder = New Customer
                        JobFlow(0).uSSortOptions.mailingAgent = New Customer
                        JobFlow(0).uSSortOptions.preparedFor = New Customer
                    End If
                    JobFlow(0).company = CType(ImpFile.company.Clone, Customer)
                End If
            End Using
        Catch ex As Exception
            GenericException(ex, "IADD:2099 Failed to launch wizard section")
            Exit Sub
        Finally
            ' Reopens the connection only when the wizard call closed it and a table and record
            ' source were open before. The setup screen is restored only if it was enabled on
            ' entry.
            If openedADO AndAlso Not String.IsNullOrWhiteSpace(preOpenTable) AndAlso Not String.IsNullOrWhiteSpace(preOpenRecordSrc) Then ImpFile.OpenADO(preOpenTable, preOpenRecordSrc)
            If Not preImpFileDisabled Then Setup_RestoreState()
        End Try
    End Sub

    Public Sub DoJobWiz()


        'first check the subscription for both correctionw and sort for the jobWiz
        If Not Subscription.VerifyCACorrectionProduct() And Not Subscription.VerifyCASortProduct Then
            IAddressMessage(Nothing, MessageType.mtInformation, Lt("No valid iAddress subscription found."), Lt("No iAddress Subscription"))
            Exit Sub
        End If

        Using jobWizard As New jobWizard
            If jobWizard Is Nothing Then
                MsgBox(Le("jobWiz.dll ") & Lt("is not installed correctly"), MsgBoxStyle.OkOnly, "iAddress™")
                Exit Sub
            End If
            If jobWizard.ObjectNull Then
                MsgBox(Le("jobWiz.dll ") & Lt("is not installed correctly"), MsgBoxStyle.OkOnly, "iAddress™")
                Exit Sub
            Else
                ClearAutomateLogString()
                Dim XMLParameters As String

                XMLParameters = GetJobWizOptions()

                With jobWizard
                    ' Execute runs the full wizard with the subscription XML. Afterwards the
                    ' wizard reports whether automation should run and which file it should use;
                    ' Automation_ON marks that run.
                    .Execute(String.Empty, XMLParameters)
                    If .GetRunAutomation Then
                        Automation_ON = True
                        KeepIAddressOpen = True 'we need to force this or we lose the automation flow
                        Run_automation(.GetFilename)
                        Automation_ON = False
                    End If
                End With
            End If
        End Using

    End Sub

    'The following are the subs

    Private Function GetJobWizOptions() As String
        Dim jobWizOption As String
        Dim serial As String = GetSerial()
        Dim pw As String = GetPassword()
        Dim NCOAacct As NCOAaccount = GetAccountInfo()

        ' Boolean results go into the XML as their text form, while the DNM-only flag is turned
        ' into Yes/No. NCOA counts as subscribed when the account is unlimited or has records
        ' remaining.
        jobWizOption = "<MAIN>" &
                       Environment.NewLine &
                       "<CA_GEOCODE_SUB>" & VerifyGeocodeSub() & "</CA_GEOCODE_SUB>" &
                       Environment.NewLine &
                       "<CA_CORRECTION_SUB>" & Subscription.VerifyCACorrectionProduct & "</CA_CORRECTION_SUB>" &
                       Environment.NewLine &
                       "<CA_SORT_SUB>" & Subscription.VerifyCASortProduct & "</CA_SORT_SUB>" &
                       Environment.NewLine &
                       "<CA_NCOA_SUB>" & (NCOAacct.InfiniteRecords Or NCOAacct.RecordsRemaining > 0) & "</CA_NCOA_SUB>" &
                       Environment.NewLine &
                       "<CA_DNM_ONLY_SUB>" &
                       BooleanToYesNo(Subscription.VerifyProductSub(35)) &
                       "</CA_DNM_ONLY_SUB>" & Environment.NewLine &
                       NCOAacct.GetXML() &
                       "<GEO_USE_SIGNED_DEGREES>" & ImpFile.geoCodeOptions.geoNumericDegrees & "</GEO_USE_SIGNED_DEGREES>" &
                       "</MAIN>"

        Return jobWizOption
    End Function

    Private Function GetJobWizUSOptions() As String
        Dim jobWizOption As String
        Dim strNcoa_US_SUB As String

        ' Product subscription 14 is reported to the US wizard as Y or N.
        If Subscription.VerifyProductSub(14) Then
            strNcoa_US_SUB = "Y"
        Else
            strNcoa_US_SUB = "N"
        End If

        jobWizOption = "<MAIN>" &
                     Environment.NewLine &
                     "<NCOA_US_SUBSCRIPTION>" & strNcoa_US_SUB & "</NCOA_US_SUBSCRIPTION>" &
                     Environment.NewLine &
                     "<DPVSTART>" & SetStandardDate(getUSDPVStartDate) & "</DPVSTART>" &
                     Environment.NewLine &
                     "<DPVEND>" & SetStandardDate(getUSDPVEndDate) & "</DPVEND>" &
                     Environment.NewLine &
                     "</MAIN>"
        Return jobWizOption
    End Function

    Public Function DoJobWizPartUS(part As Short, ByRef inputOptions As String, parentCentreLocation As Point) As String
        'Do the US
        Dim value As String
        Dim openedADO As Boolean = False

        Try
            Using jobWizU As New JobWizardUS
                If jobWizU Is Nothing Then
                    value = Le("jobWizUS.dll ") & Lt("is not installed correctly")
                    Return value
                End If

                If jobWizU.ObjectNull Then
                    value = Le("jobWizUS.dll ") & Lt("is not installed correctly")
                    Return value
                Else
                    openedADO = ImpFile.CloseADO

                    value = jobWizU.ExecutePart(part, inputOptions, parentCentreLocation)
                End If
            End Using

            ' "E2" is passed straight back. A value of at least eight characters whose text after
            ' the first character is numeric encodes part, screen and button as two-digit pairs.
            ' For example, "S0306020" gives part 3, screen 6 and button 2. Any other non-empty
            ' value is treated as a config file path. An empty return means done, and an exception
            ' returns its message.
            If value = "E2" Then
                Return value

            ElseIf IsNumeric(Mid(value, 2)) AndAlso value.Length >= 8 Then
                DoSpecialHandling(GetAnyShort(Mid(value, 2, 2)), GetAnyShort(Mid(value, 4, 2)), GetAnyShort(Mid(value, 6, 2)))

            ElseIf Not String.IsNullOrWhiteSpace(value) Then
                ReadInConfigFile(iAddSettings, value, KeepIAddressOpen)
            End If

            Return ""
        Catch ex As Exception
            GenericException(ex, Le("IADD:2096") & Space(1) & "Failed to launch wizard section")
            Return ex.Message
        Finally
            ' Reopens the connection only if a job is loaded and this call was the one that closed
            ' it.
            If ImpFile.jobLoaded And openedADO Then ImpFile.OpenADO()
        End Try
    End Function

    Public Sub DoJobWizUS(parentCentreLocation As Point)

        Using jobWizU As New JobWizardUS
            If jobWizU Is Nothing Then
                MsgBox(Le("jobWizUS64.dll ") & Lt("is not installed correctly"), MsgBoxStyle.OkOnly, "iAddress™")
                Exit Sub
            End If
            If jobWizU.ObjectNull Then
                MsgBox(Le("jobWizUS64.dll ") & Lt("is not installed correctly"), MsgBoxStyle.OkOnly, "iAddress™")
                Exit Sub
            Else
                ' Try/Finally restores the setup screen even if Execute or the automation run
                ' throws.
                Try
                    Setup_Disable()

                    jobWizU.Execute(String.Empty, GetJobWizUSOptions, parentCentreLocation)
                    If jobWizU.GetRunAutomation Then
                        Automation_ON = True

                        Run_automation(jobWizU.GetFilename)

                        Automation_ON = False
                    End If
                Finally
                    Setup_RestoreState()
                End Try
            End If
        End Using

    End Sub

    Private Sub DoSpecialHandling(wizardPart As Short, screenNum As Short, btnOption As Short)

        ' Only wizard part 3 is handled. Screen 1 with button 1 opens tab 1, and screen 6 with
        ' button 2 opens tab 2 with True. Any other combination does nothing, and the form is
        ' disposed when the Using block ends.
        If wizardPart = 3 Then
            Using formC3 As New FormCustomerData2
                Select Case screenNum
                    Case 1 'forwarding screen

                        If btnOption = 1 Then 'they want to use forwarding
                            formC3.FormLoadToTab(1, False)
                        End If
                    Case 6 'start of Addressing information - third party this is where they may want to do changes if the first part requires it
                        If btnOption = 2 Then 'lets start here
                            formC3.FormLoadToTab(2, True)
                        End If
                End Select
            End Using
        End If

    End Sub

End Module
