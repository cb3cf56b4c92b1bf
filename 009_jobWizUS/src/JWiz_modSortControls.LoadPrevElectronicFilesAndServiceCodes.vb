' Fills the electronic-files sort form from the current job, and provides mail-class filter
' strings, container and linear-feet conversions, and template-list loading. Every routine that
' reads job data uses typeAutomate.JobFlow(JobNumber), so JobNumber must point at the active job
' before any call. LoadPrevFormSortElectronicFilesStuff loads only the page named by
' currentlyShowing. Combo boxes must already hold their items, because saved values are matched to
' entries by text. The SEG and FS setup pages share the single mdo.Path value, and each page
' replaces a path carrying the other page's extension with a generated default.
Partial Module JWiz_modSortControls

    Private Function LoadPrevFormSortElectronicFilesStuff(ByRef frm As FormSortElectronicFiles, ByRef currentlyShowing As Int16) As Boolean
        ' The result is set to True here and never changed, so callers always get True.
        LoadPrevFormSortElectronicFilesStuff = True
        Dim arrVerified() As ParcelContent = Nothing
        ' Holds the job's USSortOptions for the page loads below. The STC default calls reach the
        ' same options through JobFlow directly.
        Dim so As USSortOptions = typeAutomate.JobFlow(JobNumber).USSortOptions
        Select Case currentlyShowing
            Case SortableFormID.FormID.eFiles
                frm.optMUNone.Checked = False
                frm.optMUACS.Checked = False
                frm.optMUNcoa.Checked = False
                frm.optMUNewList.Checked = False
                frm.optMUACS.Checked = False
                frm.optMUMultiple.Checked = False
                frm.optMUNotNeeded.Checked = False
                frm.optMUOneCodeACS.Checked = False
                ' Each stored move-update code checks one option, and codes 1 and 5 both check the
                ' ACS option. Code 3, or any value outside the listed codes, falls to the final
                ' Else and checks None.
                If typeAutomate.JobFlow(JobNumber).mdo.SEG_MoveUpdateMethod = 0 Then
                    frm.optMUNone.Checked = True
                ElseIf typeAutomate.JobFlow(JobNumber).mdo.SEG_MoveUpdateMethod = 1 Then
                    frm.optMUACS.Checked = True
                ElseIf typeAutomate.JobFlow(JobNumber).mdo.SEG_MoveUpdateMethod = 2 Then
                    frm.optMUNcoa.Checked = True
                ElseIf typeAutomate.JobFlow(JobNumber).mdo.SEG_MoveUpdateMethod = 4 Then
                    frm.optMUNewList.Checked = True
                ElseIf typeAutomate.JobFlow(JobNumber).mdo.SEG_MoveUpdateMethod = 5 Then
                    frm.optMUACS.Checked = True
                ElseIf typeAutomate.JobFlow(JobNumber).mdo.SEG_MoveUpdateMethod = 6 Then
                    frm.optMUMultiple.Checked = True
                ElseIf typeAutomate.JobFlow(JobNumber).mdo.SEG_MoveUpdateMethod = 7 Then
                    frm.optMUNotNeeded.Checked = True
                ElseIf typeAutomate.JobFlow(JobNumber).mdo.SEG_MoveUpdateMethod = 8 Then
                    frm.optMUOneCodeACS.Checked = True
                Else
                    frm.optMUNone.Checked = True
                End If
                frm.optFSNone.Checked = False
                frm.optFSFullService.Checked = False
                ' None is chosen only when no full-service value is stored and the None option is
                ' enabled. Otherwise Full Service is checked, even when a value exists but None is
                ' disabled.
                If typeAutomate.JobFlow(JobNumber).mdo.SEG_FullService = "" And frm.optFSNone.Enabled = True Then
                    frm.optFSNone.Checked = True
                Else
                    frm.optFSFullService.Checked = True
                End If

                ' Disabled checkboxes keep whatever state they already had. Insurance counts as
                ' selected when the stored amount is above zero.
                If frm.chkESInsurance.Enabled Then _
                    frm.chkESInsurance.Checked = so.EsInsurance > 0

                If frm.chkESSignatureConfirmation.Enabled Then _
                    frm.chkESSignatureConfirmation.Checked = so.EsSignatureConfirmation

                If frm.chkESTracking.Enabled Then _
                    frm.chkESTracking.Checked = so.EsUSPSTracking

                ' The value box is filled only when insurance ended up checked, so an unchecked
                ' box leaves the existing text alone.
                If frm.chkESInsurance.Checked Then
                    frm.txtInsuranceValue.Enabled = frm.chkESInsurance.Checked
                    frm.txtInsuranceValue.Text = so.EsInsurance
                End If

                ' A stored front code takes priority. Otherwise a default is built from the
                ' checkbox states and insurance text set just above, so those must be loaded
                ' first. True selects the front code and False the back code.
                If so.ServiceTypeCodeF <> "" Then
                    frm.txtSTCF.Text = so.ServiceTypeCodeF
                Else
                    frm.txtSTCF.Text = STC.GetDefaultSTC(typeAutomate.JobFlow(JobNumber).USSortOptions, True, frm.chkESTracking.Checked, frm.chkESSignatureConfirmation.Checked, frm.chkESInsurance.Checked, frm.txtInsuranceValue.Text)
                End If
                If so.ServiceTypeCodeB <> "" Then
                    frm.txtSTCB.Text = so.ServiceTypeCodeB
                Else
                    frm.txtSTCB.Text = STC.GetDefaultSTC(typeAutomate.JobFlow(JobNumber).USSortOptions, False, frm.chkESTracking.Checked, frm.chkESSignatureConfirmation.Checked, frm.chkESInsurance.Checked, frm.txtInsuranceValue.Text)
                End If
            Case SortableFormID.FormID.eFiles_SEGSetup
                Dim setManifestsToDefault As Boolean
                ' A blank path, or one whose extension is ".manifest" as generated on the FS page,
                ' is replaced by a fresh unique "maildat" .zip name in the user output folder.
                If String.IsNullOrWhiteSpace(typeAutomate.JobFlow(JobNumber).mdo.Path) Then
                    setManifestsToDefault = True
                Else
                    setManifestsToDefault = (".manifest" = StripButExtension(typeAutomate.JobFlow(JobNumber).mdo.Path))
                End If
                If setManifestsToDefault Then
                    frm.txtBrowseMailDat.Text = GenerateUniqueFileName(GetUserOutputPath(), "maildat", ".zip", True)
                Else
                    frm.txtBrowseMailDat.Text = typeAutomate.JobFlow(JobNumber).mdo.Path
                End If

                frm.txtCRID.Text = so.PermitHolder.USMailerID.CRID
                ' An empty stored transaction ID shows as "1".
                frm.txtTransactionID.Text = If(typeAutomate.JobFlow(JobNumber).mdo.TransactionID = "", "1", typeAutomate.JobFlow(JobNumber).mdo.TransactionID)
                frm.txtCSAAgreementID.Text = typeAutomate.JobFlow(JobNumber).mdo.CSAAgreementID
                frm.txtTransportationCarrierID.Text = typeAutomate.JobFlow(JobNumber).mdo.CSM_TransportationCarrierID
                frm.txtTruckDispatchNumber.Text = typeAutomate.JobFlow(JobNumber).mdo.Truck_DispatchNumber
                frm.txtMachineID.Text = typeAutomate.JobFlow(JobNumber).mdo.PDR_MachineID

                frm.txtCustRef.Text = so.CustomerReferenceNumber
            Case SortableFormID.FormID.eFiles_FSSetup
                Dim setSSFsToDefault As Boolean
                ' A blank path, or one ending in ".zip" as generated on the SEG page, gets a new
                ' .manifest name. That name is built from "SSF_", the IMB mailer ID and the
                ' current time as yyyyMMddHHmmss.
                If String.IsNullOrWhiteSpace(typeAutomate.JobFlow(JobNumber).mdo.Path) Then
                    setSSFsToDefault = True
                Else
                    setSSFsToDefault = (".zip" = StripButExtension(typeAutomate.JobFlow(JobNumber).mdo.Path))
                End If
                If setSSFsToDefault Then
                    frm.txtBrowseSSF.Text = GenerateUniqueFileName(GetUserOutputPath(), "SSF_" & typeAutomate.JobFlow(JobNumber).USSortOptions.IMBMailerID & Now().ToString("yyyyMMddHHmmss"), ".manifest", True)
                Else
                    frm.txtBrowseSSF.Text = typeAutomate.JobFlow(JobNumber).mdo.Path
                End If
                frm.chkSendToPreparedFor.Checked = typeAutomate.JobFlow(JobNumber).mdo.IncludePreparedForMailerInformation
                ' Items.IndexOf returns -1 when the saved name is not in the list, which leaves
                ' the combo with no selection. Blank saved values keep the current selection.
                If Not String.IsNullOrWhiteSpace(typeAutomate.JobFlow(JobNumber).mdo.FourthPartyCustomerName) Then
                    frm.cmbFourthPartyCustomer.SelectedIndex = frm.cmbFourthPartyCustomer.Items.IndexOf(typeAutomate.JobFlow(JobNumber).mdo.FourthPartyCustomerName)
                End If
                If Not String.IsNullOrWhiteSpace(typeAutomate.JobFlow(JobNumber).mdo.FourthPartyMailerID) Then
                    frm.cmbFourthPartyMailerID.SelectedIndex = frm.cmbFourthPartyMailerID.Items.IndexOf(typeAutomate.JobFlow(JobNumber).mdo.FourthPartyMailerID)
                End If

            Case SortableFormID.FormID.eFiles_CustomsUS
                frm.chkDoCustoms.Checked = typeAutomate.JobFlow(JobNumber).mdo.DoInternationalCustoms
                frm.txtTotalPackageValue.Text = typeAutomate.JobFlow(JobNumber).mdo.TotalPackageValue
                frm.txtCustomsReferenceNumber.Text = typeAutomate.JobFlow(JobNumber).mdo.SenderCustomsReferenceNumber
                frm.txtCertificateNumber.Text = typeAutomate.JobFlow(JobNumber).mdo.CertificateNumber
                frm.txtInvoiceNumber.Text = typeAutomate.JobFlow(JobNumber).mdo.InvoiceNumber
                If Not String.IsNullOrWhiteSpace(typeAutomate.JobFlow(JobNumber).mdo.PFC) Then
                    frm.cmbPFC.SelectedIndex = frm.cmbPFC.Items.IndexOf(typeAutomate.JobFlow(JobNumber).mdo.PFC)
                End If
                ' The description is restored only when GetAnyNumber finds a positive number in
                ' the stored text.
                If GetAnyNumber(typeAutomate.JobFlow(JobNumber).mdo.DescriptionOfPackage) > 0 Then
                    frm.cmbDescriptionOfPackage.SelectedIndex = frm.cmbDescriptionOfPackage.Items.IndexOf(typeAutomate.JobFlow(JobNumber).mdo.DescriptionOfPackage)
                End If
                frm.txtContentComments.Text = typeAutomate.JobFlow(JobNumber).mdo.ContentComments
                If Not String.IsNullOrWhiteSpace(typeAutomate.JobFlow(JobNumber).mdo.PackageRestrictions) Then
                    frm.cmbPackageRestrictions.SelectedIndex = frm.cmbPackageRestrictions.Items.IndexOf(typeAutomate.JobFlow(JobNumber).mdo.PackageRestrictions)
                End If
                frm.txtPackageRestrictionComments.Text = typeAutomate.JobFlow(JobNumber).mdo.PackageRestrictionComments

                ' The PFC controls appear only when the total package value just loaded is at
                ' least 2500. For example, "2499" hides them and "2500" shows them.
                frm.lblPFC.Visible = GetAnyNumber(frm.txtTotalPackageValue.Text) >= 2500
                frm.cmbPFC.Visible = GetAnyNumber(frm.txtTotalPackageValue.Text) >= 2500
            Case SortableFormID.FormID.eFiles_CustomsUS_CN22
                frm.txtExportLicense.Text = typeAutomate.JobFlow(JobNumber).mdo.ExportLicense
                If Not String.IsNullOrWhiteSpace(typeAutomate.JobFlow(JobNumber).mdo.ImportersReferenceType) Then
                    frm.cmbImportersReferenceType.SelectedIndex =
                        frm.cmbImportersReferenceType.Items.IndexOf(typeAutomate.JobFlow(JobNumber).mdo.ImportersReferenceType)
                End If
                frm.txtImportersReference.Text = typeAutomate.JobFlow(JobNumber).mdo.ImportersReference
                frm.txtImportersTelephoneNumber.Text = typeAutomate.JobFlow(JobNumber).mdo.ImportersTelephoneNumber
                frm.txtImportersFaxNumber.Text = typeAutomate.JobFlow(JobNumber).mdo.ImportersFaxNumber
                frm.txtImportersEmailAddress.Text = typeAutomate.JobFlow(JobNumber).mdo.ImportersEmailAddress
                ' This is called after the importer type and contact fields hold the loaded
                ' values.
                frm.ChangeImporterType()
            Case SortableFormID.FormID.eFiles_CustomsUS_Contents
                ' The list is cleared first so that reloading mirrors the job's contents instead
                ' of appending to them.
                frm.PackageContents.Clear()
                frm.PackageContents.AddRange(typeAutomate.JobFlow(JobNumber).mdo.PackageContent.ToArray)
                frm.PopulateArticleList()
        End Select
        so = Nothing
    End Function

    ''' <summary>
    ''' Builds a filter clause from the field name and a parcel service code. For example, field "X"
    ''' with Goods or Returns gives "X='FC'". Spree gives 'S2' when the job has ContentMarketing set
    ''' and 'SA' otherwise. Parcels and any unlisted class return an empty string.
    ''' </summary>
    Public Function GetParcelServiceCodeMailClass(ByRef field As String, ByRef mailClassValue As Int16) As String
        Select Case mailClassValue
            Case MailClass.Generic.eParcel_Goods, MailClass.Generic.eParcel_Returns
                Return field & "='FC'"
            Case MailClass.Generic.eParcel_Spree
                If typeAutomate.JobFlow(JobNumber).USSortOptions.ContentMarketing Then
                    Return field & "='S2'"
                Else
                    Return field & "='SA'"
                End If
            Case MailClass.Generic.eParcel_Media
                Return field & "='BB'"
            Case MailClass.Generic.eParcel_Parcels

            Case Else

        End Select
        Return String.Empty
    End Function

    ''' <summary>
    ''' Converts linear feet to whole containers, rounding down. Type "1" and unknown types are one
    ''' to one. Types "2", "12", "E" and "E1" use 2 feet each, so 7 feet gives Floor(3.5) = 3. Type
    ''' "T" uses 1.5 feet, so 7 feet gives Floor(4.67) = 4.
    ''' </summary>
    Public Function LinearfeetToContainers(ByVal linearFeet As Integer, ByVal containerType As String) As Integer
        Select Case containerType
            Case "1"
                Return linearFeet
            Case "2", "12", "E", "E1"
                Return Floor(linearFeet / 2)
            Case "T"
                Return Floor(linearFeet / 1.5)
            Case Else
                Return linearFeet
        End Select
    End Function


    ''' <summary>
    ''' Reverses LinearfeetToContainers using the same type groups. A round trip can lose feet: 7
    ''' feet of type "2" gives 3 containers, which converts back to 6 feet. For type "T", 3
    ''' containers give Floor(4.5) = 4 feet.
    ''' </summary>
    Public Function ContainersToLinearfeet(ByVal containers As Integer, ByVal containerType As String) As Integer
        Select Case containerType
            Case "1"
                Return containers
            Case "2", "12", "E", "E1"
                Return containers * 2
            Case "T"
                Return Floor(containers * 1.5)
            Case Else
                Return containers
        End Select
    End Function

    ''' <summary>
    ''' Like GetParcelServiceCodeMailClass, but it yields mail-class names. For example, Media gives
    ''' "X='Bound Printed Matter'". Returns and unlisted classes give an empty string.
    ''' </summary>
    Public Function GetLetterFlatServiceCodeMailClass(ByRef field As String, ByRef mailClassValue As Int16) As String
        Select Case mailClassValue
            Case MailClass.Generic.eParcel_Goods
                Return field & "='First-Class Mail'"
            Case MailClass.Generic.eParcel_Spree
                Return field & "='Marketing Mail'"
            Case MailClass.Generic.eParcel_Media
                Return field & "='Bound Printed Matter'"
            Case MailClass.Generic.eParcel_Parcels
                Return field & "='Periodicals'"
            Case Else
                Return String.Empty
        End Select
    End Function

    Public Sub ImportTemplates(ByRef frm As FormSortation)
        'populate template dropdown
        Dim files As List(Of JSONGenericTemplate) = Template.GetGenericTemplateList("JWiz_frmSortation")

        ' The current choice is read before Items.Clear so it can be reselected once the list is
        ' rebuilt.
        Dim prevselected As String = frm.cmbTemplate.Text

        frm.cmbTemplate.Items.Clear()
        ' The new-template entry is always at index 0, and it is the fallback whenever the earlier
        ' choice is blank or no longer present.
        frm.cmbTemplate.Items.Add(Template.STR_NEW_TEMPLATE)

        For Each t As JSONGenericTemplate In files
            frm.cmbTemplate.Items.Add(t.TemplateName)
        Next

        If Not String.IsNullOrWhiteSpace(prevselected) Then
            If frm.cmbTemplate.Items.Contains(prevselected) Then
                frm.cmbTemplate.SelectedItem = prevselected
            Else
                frm.cmbTemplate.SelectedIndex = 0
            End If
        Else
            frm.cmbTemplate.SelectedIndex = 0
        End If

        ' Delete is enabled only when at least one saved template exists beyond the index 0 entry.
        frm.cmdTemplateDelete.Enabled = 1 < frm.cmbTemplate.Items.Count
    End Sub
End Module
