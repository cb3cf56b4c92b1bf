' Copies what the user entered on wizard pages into the current job's record,
' typeAutomate.JobFlow(JobNumber), picking the fields to read by the page number in
' currentlyShowing. Pages 6 to 11 belong to the electronic-files form and page 12 to the summary
' screen. For page 7, GrabAutoMailDatOptions then adds fixed header values. The summary page puts
' the summary text on the clipboard and, when globalRunningPart is set, replaces the rows of
' USSORTSUMMARY. LoadPrevValues sends each form to its loader by the form's exact runtime type.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Partial Module JWiz_modSortControls
    Public Sub GrabInfoFormSortElectronicFilesStuff(ByRef frm As FormSortElectronicFiles, ByRef currentlyShowing As Short)
        ' Any page number other than 6 to 11 matches no case, so nothing is written.
        Select Case currentlyShowing
            Case 6
                ' The first checked option in this order sets the code. If none is checked, the
                ' Else branch also gives 0, the same as optMUNone. The value 3 is never assigned
                ' here.
                If frm.optMUNone.Checked Then
                    typeAutomate.JobFlow(JobNumber).mdo.SEG_MoveUpdateMethod = 0
                ElseIf frm.optMUACS.Checked Then
                    typeAutomate.JobFlow(JobNumber).mdo.SEG_MoveUpdateMethod = 1
                ElseIf frm.optMUNcoa.Checked Then
                    typeAutomate.JobFlow(JobNumber).mdo.SEG_MoveUpdateMethod = 2
                ElseIf frm.optMUNewList.Checked Then
                    typeAutomate.JobFlow(JobNumber).mdo.SEG_MoveUpdateMethod = 4
                ElseIf frm.optMUASE.Checked Then
                    typeAutomate.JobFlow(JobNumber).mdo.SEG_MoveUpdateMethod = 5
                ElseIf frm.optMUMultiple.Checked Then
                    typeAutomate.JobFlow(JobNumber).mdo.SEG_MoveUpdateMethod = 6
                ElseIf frm.optMUNotNeeded.Checked Then
                    typeAutomate.JobFlow(JobNumber).mdo.SEG_MoveUpdateMethod = 7
                ElseIf frm.optMUOneCodeACS.Checked Then
                    typeAutomate.JobFlow(JobNumber).mdo.SEG_MoveUpdateMethod = 8
                Else
                    typeAutomate.JobFlow(JobNumber).mdo.SEG_MoveUpdateMethod = 0
                End If
                ' SEG_FullService is "F" only when optFSFullService is checked. Every other state
                ' leaves it empty.
                If frm.optFSNone.Checked Then
                    typeAutomate.JobFlow(JobNumber).mdo.SEG_FullService = ""
                ElseIf frm.optFSFullService.Checked Then
                    typeAutomate.JobFlow(JobNumber).mdo.SEG_FullService = "F"
                Else
                    typeAutomate.JobFlow(JobNumber).mdo.SEG_FullService = ""
                End If
                With typeAutomate.JobFlow(JobNumber).USSortOptions
                    ' The insurance text is read only when its box is ticked. Otherwise
                    ' EsInsurance becomes 0, whatever the text box holds.
                    .EsInsurance = If(frm.chkESInsurance.Checked, modStandardUtils.GetAnyNumber(frm.txtInsuranceValue.Text), 0)
                    .EsSignatureConfirmation = frm.chkESSignatureConfirmation.Checked
                    .EsUSPSTracking = frm.chkESTracking.Checked
                    .ServiceTypeCodeF = frm.txtSTCF.Text
                    .ServiceTypeCodeB = frm.txtSTCB.Text
                End With
            Case 7
                ' Path and MailDatPath both come from this box. Page 8 later sets Path to the SSF
                ' path, so Path keeps whichever of the two pages was read last.
                typeAutomate.JobFlow(JobNumber).mdo.Path = frm.txtBrowseMailDat.Text
                typeAutomate.JobFlow(JobNumber).mdo.MailDatPath = frm.txtBrowseMailDat.Text
                typeAutomate.JobFlow(JobNumber).mdo.TransactionID = frm.txtTransactionID.Text
                typeAutomate.JobFlow(JobNumber).mdo.CSAAgreementID = frm.txtCSAAgreementID.Text
                typeAutomate.JobFlow(JobNumber).mdo.CSM_TransportationCarrierID = frm.txtTransportationCarrierID.Text
                typeAutomate.JobFlow(JobNumber).mdo.Truck_DispatchNumber = frm.txtTruckDispatchNumber.Text
                typeAutomate.JobFlow(JobNumber).mdo.PDR_MachineID = frm.txtMachineID.Text
                ' This takes PreparedFor.CustomerName as it stands now, so that value must be
                ' filled before this page is read. Otherwise the identifier gets whatever it held
                ' before.
                typeAutomate.JobFlow(JobNumber).mdo.Mail_Owner_Identifier = typeAutomate.JobFlow(JobNumber).USSortOptions.PreparedFor.CustomerName

                ' The job name is copied into three description fields, so renaming the job
                ' changes all three the next time this page is read.
                typeAutomate.JobFlow(JobNumber).mdo.HDR_SegmentingCriteria = typeAutomate.JobFlow(JobNumber).JOBNAME
                typeAutomate.JobFlow(JobNumber).mdo.SEG_Description = typeAutomate.JobFlow(JobNumber).JOBNAME
                typeAutomate.JobFlow(JobNumber).mdo.Dat_Submision_Description = typeAutomate.JobFlow(JobNumber).JOBNAME
                typeAutomate.JobFlow(JobNumber).USSortOptions.CustomerReferenceNumber = frm.txtCustRef.Text
                ' Runs after the page fields, so the header values it sets are written last.
                GrabAutoMailDatOptions()
            Case 8
                typeAutomate.JobFlow(JobNumber).mdo.Path = frm.txtBrowseSSF.Text
                typeAutomate.JobFlow(JobNumber).mdo.SsfPath = frm.txtBrowseSSF.Text
                ' The fourth-party fields change only when a customer name is present. Clearing
                ' the combo leaves the earlier name and mailer ID in place. When a name is
                ' present, the mailer ID is copied even if it is empty.
                If frm.cmbFourthPartyCustomer.Text <> "" Then
                    typeAutomate.JobFlow(JobNumber).mdo.FourthPartyCustomerName = frm.cmbFourthPartyCustomer.Text
                    typeAutomate.JobFlow(JobNumber).mdo.FourthPartyMailerID = frm.cmbFourthPartyMailerID.Text
                End If
                typeAutomate.JobFlow(JobNumber).mdo.IncludePreparedForMailerInformation = frm.chkSendToPreparedFor.Checked
            Case 9
                typeAutomate.JobFlow(JobNumber).mdo.DoInternationalCustoms = frm.chkDoCustoms.Checked
                typeAutomate.JobFlow(JobNumber).mdo.TotalPackageValue = GetAnyNumber(frm.txtTotalPackageValue.Text)
                typeAutomate.JobFlow(JobNumber).mdo.SenderCustomsReferenceNumber = frm.txtCustomsReferenceNumber.Text
                typeAutomate.JobFlow(JobNumber).mdo.CertificateNumber = frm.txtCertificateNumber.Text
                typeAutomate.JobFlow(JobNumber).mdo.InvoiceNumber = frm.txtInvoiceNumber.Text
                ' A SelectedIndex of -1 means nothing is selected. In that case String.Empty is
                ' stored instead of reading SelectedItem. The two combos below follow the same
                ' rule.
                typeAutomate.JobFlow(JobNumber).mdo.PFC = If(frm.cmbPFC.SelectedIndex <> -1, frm.cmbPFC.SelectedItem.ToString, String.Empty)
                typeAutomate.JobFlow(JobNumber).mdo.DescriptionOfPackage = If(frm.cmbDescriptionOfPackage.SelectedIndex <> -1, frm.cmbDescriptionOfPackage.SelectedItem.ToString, String.Empty)
                typeAutomate.JobFlow(JobNumber).mdo.ContentComments = frm.txtContentComments.Text
                typeAutomate.JobFlow(JobNumber).mdo.PackageRestrictions = If(frm.cmbPackageRestrictions.SelectedIndex <> -1, frm.cmbPackageRestrictions.SelectedItem.ToString, String.Empty)
                typeAutomate.JobFlow(JobNumber).mdo.PackageRestrictionComments = frm.txtPackageRestrictionComments.Text
            Case 10
                typeAutomate.JobFlow(JobNumber).mdo.ExportLicense = frm.txtExportLicense.Text
                typeAutomate.JobFlow(JobNumber).mdo.ImportersReferenceType = If(frm.cmbImportersReferenceType.SelectedIndex <> -1, frm.cmbImportersReferenceType.SelectedItem.ToString, String.Empty)
                typeAutomate.JobFlow(JobNumber).mdo.ImportersReference = frm.txtImportersReference.Text
                typeAutomate.JobFlow(JobNumber).mdo.ImportersTelephoneNumber = frm.txtImportersTelephoneNumber.Text
                typeAutomate.JobFlow(JobNumber).mdo.ImportersFaxNumber = frm.txtImportersFaxNumber.Text
                typeAutomate.JobFlow(JobNumber).mdo.ImportersEmailAddress = frm.txtImportersEmailAddress.Text
            Case 11
                ' Clearing first makes this a replacement, not an append. Reading the page again
                ' therefore does not duplicate entries, and the list matches the form's
                ' PackageContents.
                typeAutomate.JobFlow(JobNumber).mdo.PackageContent.Clear()
                typeAutomate.JobFlow(JobNumber).mdo.PackageContent.AddRange(frm.PackageContents.ToArray)
        End Select
    End Sub
    Public Sub GrabInfoFormSortSummaryStuff(ByRef frm As FormSortSummaryScreen, ByRef currentlyShowing As Short)
        Select Case currentlyShowing
            Case 12
                ' Clipboard access is attempted up to five times in total.
                Dim doneCopying As Boolean = False, copyCount As Integer = 0
                'copy to clipboard
                While Not doneCopying AndAlso copyCount < 5
                    Try
                        ' The clipboard can throw ExternalException while another process has it
                        ' open. Each failure waits 100 ms and tries again.
                        My.Computer.Clipboard.SetText(frm.rtbSortSummary.Text)
                        doneCopying = True
                    Catch ex As System.Runtime.InteropServices.ExternalException
                        ' After five failures the loop ends without copying, and no error reaches
                        ' the caller.
                        copyCount += 1
                        System.Threading.Thread.Sleep(100)
                    End Try
                End While
                If globalRunningPart Then
                    ' Deleting every row first leaves the table with just two rows from this run:
                    ' the summary text, then the automation information.
                    dbJobWiz.Execute("DELETE FROM USSORTSUMMARY")
                    ' Single quotes are doubled so the text can sit inside the SQL string literal.
                    dbJobWiz.Execute("INSERT INTO USSORTSUMMARY (summary) VALUES ('" & Replace(frm.rtbSortSummary.Text, "'", "''") & "')")
                    dbJobWiz.Execute("INSERT INTO USSORTSUMMARY (summary) VALUES ('" & Replace(GetAutomationInformation(False), "'", "''") & "')")
                End If
        End Select
    End Sub
    ''' <summary>
    ''' Sets fixed Mail.dat header values on the current job. Note that the job number comes from
    ''' impfile.JOBNAME, not from the JobFlow entry's JOBNAME.
    ''' </summary>
    Public Sub GrabAutoMailDatOptions()
        With typeAutomate.JobFlow(JobNumber)
            .mdo.HDR_ZapAgentCode = 1
            .mdo.HDR_LicensedUsersJobNumber = impfile.JOBNAME
            .mdo.HDR_LicensedUserEmail = "support@mailvendor.example"
        End With
    End Sub
    ''' <summary>
    ''' The type check uses Is on GetType, so a form subclass matches none of the branches. The
    ''' summary screen has nothing to restore and returns True.
    ''' </summary>
    Public Function LoadPrevValues(ByRef frm As System.Windows.Forms.Form, ByRef currentlyShowing As Short) As Boolean
        If frm.GetType Is GetType(FormSortation) Then
            Return LoadPrevFormSortationStuff(CType(frm, FormSortation), currentlyShowing)
        ElseIf frm.GetType Is GetType(FormSortElectronicFiles) Then
            Return LoadPrevFormSortElectronicFilesStuff(CType(frm, FormSortElectronicFiles), currentlyShowing)
        ElseIf frm.GetType Is GetType(FormSortSummaryScreen) Then
            Return True
        End If
        ' Any other form type returns False.
        Return False
    End Function
End Module
