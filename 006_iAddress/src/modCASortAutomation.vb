' Builds an XML description of the current job, hands it to a job wizard step and, if that step
' enables sortation on the first job flow entry, runs the CA sort and saves the job. The sort
' process fills a CASortDetails object from the automation entry and closes the job database
' handle while sorting. It either produces machineable labels only or calls DoCASort, possibly
' sorting a second time as another mail type when a cost comparison favours it. A Finally block
' reopens the handle and restores the cursor on every exit path. String comparisons with "=" are
' case-insensitive because of Option Compare Text.
Option Compare Text

Imports iAddress.mod2DBarcodes
Imports iAddress.modIMB
Imports iAddress.modPublicationsMail

Partial Module modCASort
    Public Sub RunAutoCASort()
        Dim xml As String = CreateCASortXml()
        ' The flag is cleared before the wizard step so that only that call can turn sortation on,
        ' and a True left over from an earlier run cannot start a sort.
        typeAutomate.JobFlow(0).caSortOptions.doSortation = False
        DoJobWizPartCDN(3, 0, xml)
        If typeAutomate.JobFlow(0).caSortOptions.doSortation Then
            Dim lJobIndex As Integer = 0
            ' Passed ByRef, so the local variable is used rather than a literal; the sort always
            ' runs against job flow entry 0.
            Auto_part_CASortProcess(lJobIndex)
            Auto_Save_Job(Le("Sort"), True, False)
        End If
    End Sub
    ''' <summary>
    ''' Free-text values (job name, company, tax rate, mail-on-behalf name) are URL-encoded so they
    ''' cannot break the markup, while database, table and office-of-deposit values go in as they
    ''' are. The date is fixed to yyyy-MM-dd whatever the culture.
    ''' </summary>
    Private Function CreateCASortXml() As String
        Dim lXml As Text.StringBuilder = New Text.StringBuilder
        lXml.AppendLine("<MAIN>")
        lXml.AppendLine("<DATABASE>" & ImpFile.DbTemp.Name & "</DATABASE>")
        lXml.AppendLine("<TABLE>" & ImpFile.Rstemp.Source.ToString & "</TABLE>")
        lXml.AppendLine("<JOBNAME>" & URLEncode(ImpFile.JOBNAME) & "</JOBNAME>")
        lXml.AppendLine("<COMPANY>" & URLEncode(ImpFile.company.CustomerName) & "</COMPANY>")
        lXml.AppendLine("<TAXRATE>" & URLEncode(CStr(ImpFile.company.TaxRate)) & "</TAXRATE>")
        lXml.AppendLine("<MAILONBEHALF>" & URLEncode(ImpFile.mailOnBeHalf.CustomerName) & "</MAILONBEHALF>")
        lXml.AppendLine("<JOBDATE>" & ImpFile.mailingDate.ToString("yyyy-MM-dd") & "</JOBDATE>")
        lXml.Append(GetFieldsXML(ImpFile.Rstemp))
        lXml.AppendLine("<FILETYPE>MDB</FILETYPE>")
        lXml.AppendLine("<RECORDCOUNT>" & ImpFile.recordcount & "</RECORDCOUNT>")
        lXml.AppendLine("<OFFICEOFDEPOSIT>" & ImpFile.CASortOptions.officeOfDeposit & "</OFFICEOFDEPOSIT>")
        lXml.AppendLine("<OFFICEOFDEPOSITPC>" & ImpFile.CASortOptions.officeOfDepositPC & "</OFFICEOFDEPOSITPC>")
        lXml.AppendLine("<OFFICEOFDEPOSITSITENUMBER>" & ImpFile.CASortOptions.officeOfDepositSiteNumber & "</OFFICEOFDEPOSITSITENUMBER>" & Environment.NewLine)
        ' The Boolean converts to the text "True" or "False" here, whereas PCTMODE is written as
        ' an integer through BooleanToInteger.
        lXml.Append("<CORRECTION>" & ImpFile.hasCorrection & "</CORRECTION>")
        lXml.Append("<PCTMODE>" & BooleanToInteger(ImpFile.PCTMode) & "</PCTMODE>")
        lXml.Append("</MAIN>")
        CreateCASortXml = lXml.ToString
    End Function
    Public Sub Auto_part_CASortProcess(ByRef index As Integer)
        Dim lCasortDetails As New CASortDetails
        Dim lImpfileClosed, lSortResult As Boolean
        ' Nothing happens at all when the details cannot be built from the automation entry.
        If SetSortDetailsFromAutomation(index, lCasortDetails) = True Then
            Try
                ' The result is kept so the Finally block reopens the handle only if it was closed
                ' here.
                lImpfileClosed = ImpFile.CloseCurrentJobDBHandle()
                ' This branch skips DoCASort. Exit Sub still runs the Finally block, and because
                ' lSortResult stays False no summary dialog is shown.
                If lCasortDetails.MachineableLabelsOnly Then
                    Setup_After_machineable_Sort()
                    Dim lError = AddCAMachineableBarcode(lCasortDetails.CPCCustomerNumber, ImpFile.WorkName, lCasortDetails.mailingPlanID)
                    ' The error is shown in a message box even when automation is on.
                    If lError <> "" Then MsgBox(lError, vbCritical + vbOKOnly, Lt("Error adding machineable barcode"))
                    If Not Automation_ON Then CreateCAMachineableLabels(True)
                    Exit Sub
                End If
                Cursor.Current = Cursors.WaitCursor
                lSortResult = DoCASort(lCasortDetails, typeAutomate.JobFlow(index).caSortOptions, typeAutomate.JobFlow(index).caCorrectionOption, GetFormMainMenu.ProgressBar, GetFormMainMenu.lblautoview)
                ' On failure Setup_After_Sort is skipped, but the Finally block still reopens the
                ' database handle.
                If lSortResult = False Then Exit Sub
                ' The cost comparison is offered only in interactive runs for mail type 2.
                If Automation_ON = False And lCasortDetails.mailType = 2 Then
                    Dim lTotalCost = GetCASortTotalCost()
                    Dim lNDGCost = GetApproxNDGCost()
                    ' The extra 1 means a prompt appears only when the difference exceeds one
                    ' dollar. For example, a total of 120.50 against 119 prompts because 120.50 >
                    ' 120, but a total of 120.50 against 119.60 does not.
                    If lTotalCost > lNDGCost + 1 Then
                        Dim lAnswer = MsgBox(Lt("iAddress has calculated that an DFP sort could possibly cost less ") + Environment.NewLine + "(" + Lt("LCP") + "=$" + CStr(lTotalCost) + ", " + Lt("approx DFP") + "=$" + CStr(lNDGCost) + "), " + Lt("perform an DFP sort now?"), vbYesNo, Lt("Sort"))
                        If lAnswer = vbYes Then
                            ' phantomMail is saved before the unsort and written back afterwards,
                            ' so the value chosen before the unsort is kept.
                            Dim lImpFileAddnlSTNo = ImpFile.CASortOptions.phantomMail
                            CA_Unsort(True)
                            ImpFile.CASortOptions.phantomMail = lImpFileAddnlSTNo
                            If lCasortDetails.mailType = 2 Then
                                lCasortDetails.mailType = 7
                                ImpFile.CASortOptions.sortType = "Publications Mail DFP"
                                ImpFile.CASortOptions.timeCommitted = lCasortDetails.timeCommitted

                                Dim lSortedCount = ImpFile.CASortResults.getTotalSortedCount
                                ' Phantom mail is turned off when the sorted count exceeds the
                                ' minimum volume per deposit for the new mail type and date. With
                                ' a minimum of 1000 and 1500 pieces sorted, it becomes False.
                                If ImpFile.CASortOptions.phantomMail = True And lSortedCount > GetSortMinVolumePerDeposit(lCasortDetails.mailType, CDate(lCasortDetails.mailingDate)) Then
                                    ImpFile.CASortOptions.phantomMail = False
                                End If
                            End If
                            ' The same details object is re-sorted with the new mail type.
                            lSortResult = DoCASort(lCasortDetails, typeAutomate.JobFlow(index).caSortOptions, typeAutomate.JobFlow(index).caCorrectionOption, GetFormMainMenu.ProgressBar, GetFormMainMenu.lblautoview)
                            If lSortResult = False Then Exit Sub

                        End If
                    End If
                End If
                Setup_After_Sort()
            Catch ex As Exception
                GenericException(ex, "IADD:2115")
                ' The state is restored after the exception is reported under its code.
                Setup_RestoreState()
            Finally
                If lImpfileClosed Then ImpFile.OpenCurrentJobDBHandle()
                Cursor.Current = System.Windows.Forms.Cursors.Default
                If Not Automation_ON Then
                    ' "True" is compared case-insensitively under Option Compare Text, so a
                    ' setting of "true" also shows the summary.
                    If lSortResult AndAlso
                    GetSortationNotification() = "True" AndAlso
                    lCasortDetails.MachineableLabelsOnly = False Then
                        Using lfmSortSumary = New FormSummary2
                            lfmSortSumary.ShowDialog()
                        End Using
                    End If
                End If
                lCasortDetails = Nothing
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Copies the import file's sort options into the details object, turning text options such as
    ''' mail size, sort type, container and pallet type into integers through helper functions.
    ''' </summary>
    Public Sub SetSortDetailsFromImpfile(ByRef sortDetails As CASortDetails)
        sortDetails.PJFFile = ImpFile.WorkName
        sortDetails.JOBNAME = ImpFile.JOBNAME
        sortDetails.InputFileName = ImpFile.GetAllInputFilesSeperatedByASpace
        ' The date is stored as culture-dependent text and parsed back with CDate where it is
        ' used.
        sortDetails.mailingDate = CStr(ImpFile.mailingDate)
        sortDetails.mailSize = getIntMailSize(ImpFile.CASortOptions.mailSize)
        sortDetails.mailType = GetIntMailType(ImpFile.CASortOptions.sortType)
        sortDetails.MachineableLabelsOnly = ImpFile.CASortOptions.machineableLabelsOnly
        sortDetails.MachineableLabelsOnlyFillPage = ImpFile.CASortOptions.machineableLabelsOnlyContaiersFillPage
        sortDetails.MachineableLabelsOnlyNumberOfContainers = ImpFile.CASortOptions.machineableLabelsOnlyNumberOfContainers
        sortDetails.MachineableLabelsOnlyNumberOfPallets = ImpFile.CASortOptions.machineableLabelsOnlyNumberOfPallets
        sortDetails.UncodedAsMachineable = ImpFile.CASortOptions.uncodedAsMachineable
        sortDetails.pieceHeight = ImpFile.CASortOptions.pieceHeight
        sortDetails.pieceLength = ImpFile.CASortOptions.pieceLength
        sortDetails.pieceThickness = ImpFile.CASortOptions.pieceThickness
        sortDetails.variableThickness = ImpFile.CASortOptions.variableThickness
        sortDetails.PieceWeightGrams = CDec(ImpFile.CASortOptions.pieceWeight)
        sortDetails.timeCommitted = ImpFile.CASortOptions.timeCommitted
        sortDetails.mailingPlanID = ImpFile.CASortOptions.mailingPlanID
        sortDetails.ContainerTypeID = getIntContainerType(ImpFile.CASortOptions.containerType)
        sortDetails.brickPile = ImpFile.CASortOptions.doBrickPile
        sortDetails.Pallet = getIntMonoPalletType(ImpFile.CASortOptions.monoPalType)
        sortDetails.SiteNumberOfDeposit = ImpFile.CASortOptions.officeOfDepositSiteNumber
        sortDetails.PCOfDeposit = ImpFile.CASortOptions.officeOfDepositPC
        sortDetails.ProvinceOfDeposit = SearchStringProvSymbol(ImpFile.CASortOptions.officeOfDeposit)
        ' Padding with spaces removes the province only as a whole word. For example, "OTTAWA ON"
        ' with province "ON" becomes " OTTAWA ON ", then " OTTAWA", and trims to "OTTAWA".
        sortDetails.CityOfDeposit = Trim(Replace(" " & ImpFile.CASortOptions.officeOfDeposit & " ", " " & sortDetails.ProvinceOfDeposit & " ", ""))
        sortDetails.CPCCustomerNumber = ImpFile.mailOnBeHalf.CPCNumber
        sortDetails.CustomText = ImpFile.sortCustomText
        sortDetails.customerReference = ImpFile.sortCustomerReference
        sortDetails.containerTopMarginOffset = CDbl(GetContainerTopMarginOffset())
        sortDetails.containerLeftMarginOffset = CDbl(GetContainerLeftMarginOffset())
        sortDetails.UseUnverifiedOfficeOfDeposit = ImpFile.CASortOptions.useUnverifiedOfficeOfDeposit
    End Sub
    ''' <summary>
    ''' Unpacks the job flow entry at index into the fuller overload. The index is passed ByRef but
    ''' is not changed here.
    ''' </summary>
    Public Function SetSortDetailsFromAutomation(ByRef index As Integer, ByRef sortDetails As CASortDetails) As Boolean
        Return SetSortDetailsFromAutomation(typeAutomate.JobFlow(index).caSortOptions,
                                            sortDetails,
                                            typeAutomate.JobFlow(index).mailOnBeHalf,
                                            typeAutomate.JobFlow(index).company,
                                            typeAutomate.JobFlow(index).MailingDate,
                                            typeAutomate.JobFlow(index).UNDOCUMENTED_OVERIDE_AND_CREATE_MAILING_PLAN)

    End Function
End Module
