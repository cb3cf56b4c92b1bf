' Validates the pages of a sortation wizard and resets each page's settings to defaults, working
' on the USSortOptions and mdo objects of the current job in typeAutomate.JobFlow(JobNumber). Both
' Check functions pick their rules by page number and stop at the first rule that fails, returning
' that message wrapped by Lt, or an empty string when the page passes. Some checks ask a Yes/No
' question, and answering No fails the page. ClearInfoFormSortationStuff uses the same kind of
' page numbers to put back default values for one page at a time.
Partial Module JWiz_modSortControls

#Region "Check Form Contents"

    ''' <summary>
    ''' Covers pages 6 to 11; any other page number returns the invalid-page message. The caller
    ''' should treat an empty result as success and any other text as the reason to stay on the
    ''' page.
    ''' </summary>
    Private Function CheckFormSortElectronicFilesStuff(ByRef frm As FormSortElectronicFiles, ByRef currentlyShowing As Int16) As String

        Dim count As Int32 'Used as local variable by some Case blocks below
        Dim totWeight As Double, totValue As Decimal 'Used only by Case block 11
        ' Alias for the job's sort options, read by the rules below so every check sees the same
        ' job settings.
        Dim LocalMailerUS = typeAutomate.JobFlow(JobNumber).USSortOptions

        Select Case currentlyShowing
            Case 6 'Sortation Options

                ' Convert.ToInt32 turns each Boolean into 1 or 0, so the sum is the number of Move
                ' Update options checked. For example, ACS and NCOA both checked gives 2 and fails
                ' the "only one" rule.
                count = Convert.ToInt32(frm.optMUNone.Checked) + Convert.ToInt32(frm.optMUACS.Checked) + Convert.ToInt32(frm.optMUNcoa.Checked) + Convert.ToInt32(frm.optMUNewList.Checked) _
                        + Convert.ToInt32(frm.optMUASE.Checked) + Convert.ToInt32(frm.optMUMultiple.Checked) + Convert.ToInt32(frm.optMUNotNeeded.Checked) + Convert.ToInt32(frm.optMUOneCodeACS.Checked)

                If 0 = count Then Return Lt("At least one Move Update option must be selected.")
                If 1 < count Then Return Lt("Only one Move Update option can be selected.")

                ' An option is counted only when it is both checked and enabled. A checked but
                ' disabled option adds 0, so if both are disabled the count is 0 and the "at least
                ' one" message is returned.
                count = Convert.ToInt32(frm.optFSNone.Checked And frm.optFSNone.Enabled) _
                    + Convert.ToInt32(frm.optFSFullService.Checked And frm.optFSFullService.Enabled)

                If 0 = count Then Return Lt("At least one Full Service option must be selected.")
                If 1 < count Then Return Lt("Only one Full Service option can be selected.")

                ' These extra full-service limits apply only when MailClass is 103. The weight is
                ' compared in the same units as PieceWeight, and the record count comes from the
                ' module-level globalRecordCount.
                If frm.optFSFullService.Checked AndAlso LocalMailerUS.MailClass = 103 Then
                    If LocalMailerUS.PieceWeight > 20.0# And LocalMailerUS.PieceType = "FLAT" Then
                        Return Lt("BPM flats over 20 ounces is not permitted as a full service mailing.")
                    End If
                    If globalRecordCount < 300 Then
                        Return Lt("Non-Presorted pieces (less than 300 total) are not permitted as a full service mailing.")
                    End If
                End If

                ' GetAnyInteger returning 0 is treated as a missing service type code, whether the
                ' text is blank or holds a zero.
                If frm.optFSFullService.Checked AndAlso 0 = GetAnyInteger(frm.txtSTCF.Text) Then Return Lt("A full service type code is required if you are running full service.")

                If frm.optFSNone.Checked AndAlso 0 = GetAnyInteger(frm.txtSTCB.Text) Then Return Lt("A basic service type code is required if you are running basic service.")

            Case 7 'Production Tools
                If String.IsNullOrWhiteSpace(frm.txtBrowseMailDat.Text) Then Return Lt("A path must be supplied for the final mail.dat file.")
                ' Len counts characters, so any text longer than four characters is rejected,
                ' whether or not it is numeric.
                If Len(frm.txtMachineID.Text) > 4 Then Return Lt("Machine ID can only be 4 digits long.")
            Case 8 'Shipping Services File
                ' A fourth-party customer with no mailer ID fails. When no customer is chosen, a
                ' blank mailer ID is allowed.
                If "" <> frm.cmbFourthPartyCustomer.Text And "" = frm.cmbFourthPartyMailerID.Text Then Return Lt("Fourth party mailer must have a mailer ID to receive SSF documentation.")
                If "" = frm.txtBrowseSSF.Text Then Return Lt("A location for the shipping services file must be chosen.")
            Case 9 'Customs Forms CN22/23
                ' Customs fields are checked only when customs forms are requested. With the box
                ' unchecked this page always passes.
                If frm.chkDoCustoms.Checked Then
                    If -1 = frm.cmbDescriptionOfPackage.SelectedIndex Then Return Lt("A description of the package must be chosen.")
                    If -1 = frm.cmbPackageRestrictions.SelectedIndex Then Return Lt("A package restriction must be selected.")
                    ' Here, index 0 of cmbPFC counts as no citation chosen. A value of exactly
                    ' 2500.00 already needs one because the test is <=.
                    If 2500.0# <= GetAnyNumber(frm.txtTotalPackageValue.Text) And 0 = frm.cmbPFC.SelectedIndex Then Return Lt("A proof of filing citation field must be selected for any package over $2500.00")
                    ' Index 5 of the description list is the entry the message calls "other". Only
                    ' that entry requires a comment.
                    If 5 = frm.cmbDescriptionOfPackage.SelectedIndex And "" = frm.txtContentComments.Text Then Return Lt("If the package description is ""other"" then a comment of explanation is required.")
                    If "" = frm.txtCustomsReferenceNumber.Text Then Return Lt("Your customs reference number is required.")
                    ' This runs last, so a zero value is reported only after the earlier fields
                    ' pass.
                    If GetAnyNumber(frm.txtTotalPackageValue.Text) = 0.0# Then Return Lt("The package value must be a number greater than $0.00")
                End If
            Case 10 'Customs Forms CP72
                If frm.cmbImportersReferenceType.SelectedIndex > 0 And "" = frm.txtImportersReference.Text Then Return Lt("If an importer is being used, their reference number must be supplied")
            Case 11
                ' Totals restart at zero on every call, so repeated validation does not keep
                ' adding to them.
                totWeight = 0.0#
                totValue = 0D
                ' The first invalid article ends the check at once, so the totals only matter when
                ' every article passes.
                For Each article As ParcelContent In frm.PackageContents
                    totWeight += article.Ounces
                    totValue += CDec(article.Value)
                    If "" = article.CustomsCategoryArticle Then Return Lt("Each article requires a Harmonization Schedule (HS) tariff number.")
                    If "" = article.CustomsDescription Then Return Lt("A short description of the article is required.")
                    If 0.0# = article.Value Then Return Lt("Each article must have an associated value.")
                    If 0.0# = article.Ounces Then Return Lt("Each article must have an associated weight.")
                Next article

                ' For example, articles of 4 and 6 ounces total 10. A 12-ounce piece passes, an
                ' 8-ounce piece fails here, and a 10-ounce piece reaches the prompt below.
                If totWeight > LocalMailerUS.PieceWeight Then Return Lt("Total weight of items cannot exceed package weight")
                If totWeight = LocalMailerUS.PieceWeight Then
                    ' MsgBox style 36 shows Yes/No buttons with a question icon. A result of 7
                    ' means No, which fails the page, while Yes accepts the matching weights.
                    If 7 = MsgBox(Lt("The total weight of items is identical to package weight.") _
                                  & Environment.NewLine _
                                  & Lt("This does not allow for any packaging material weight.") _
                                  & Environment.NewLine _
                                  & Lt("Is this correct?"), 36, Lt("No Packaging Weight")) _
                                  Then Return Lt("User defined invalid article/piece weight")
                End If

                ' Together with the next rule, the summed article values must equal the package's
                ' TotalPackageValue exactly, compared as Decimal.
                If totValue > CType(typeAutomate.JobFlow(JobNumber).mdo.TotalPackageValue, Decimal) Then Return Lt("The total value of the articles is more than the total value of the package.")
                If totValue < CType(typeAutomate.JobFlow(JobNumber).mdo.TotalPackageValue, Decimal) Then Return Lt("The total value of the articles is less than the total value of the package.")

            Case Else
                Return Lt("Page information is invalid.") & Environment.NewLine & Lt("Contact Contoso Software Support.")
        End Select

        ' This only clears the local variable. It does not change the job's stored options.
        LocalMailerUS = Nothing
        Return String.Empty

    End Function
    ''' <summary>
    ''' Only page 12 is valid here. Besides checking, this page can change FirmBundleMin on the
    ''' job's options as a side effect.
    ''' </summary>
    Private Function CheckFormSortSummaryStuff(ByRef frm As FormSortSummaryScreen, ByRef currentlyShowing As Int16) As String

        Dim LocalMailerUS = typeAutomate.JobFlow(JobNumber).USSortOptions

        Select Case currentlyShowing
            Case 12
                ' Total weight in pounds is pieces times ounces divided by 16. For example, 1000
                ' pieces at 8 ounces gives 500, which triggers the prompt unless pallets or
                ' bundles on pallets are already set.
                If (globalRecordCount * LocalMailerUS.PieceWeight) / 16.0# >= 500.0# And (Not (LocalMailerUS.Pallets Or LocalMailerUS.BundlesOnPallets)) Then
                    If 7 = MsgBox(Lt("Your job has enough pieces that palletization is recommended.") _
                        & Environment.NewLine _
                        & Lt("Please make sure you have permission if you choose not to palletize") _
                        & Environment.NewLine _
                        & Lt("Proceed anyway?"), 36, Lt("Palletization Recommended")) _
                        Then
                        ' Answering No sends the user back, while Yes continues to the remaining
                        ' checks.
                        Return Lt("User chose to back up and select palletization.")
                    End If
                End If
                ' FirmBundleMin is forced to 0 for every mail class except 102, before the final
                ' confirmation, so it stays reset even if the user then declines.
                If LocalMailerUS.FirmBundleMin <> 0 And LocalMailerUS.MailClass <> 102 Then
                    LocalMailerUS.FirmBundleMin = 0
                End If
                ' The user must answer Yes to this confirmation every time page 12 is validated,
                ' or the page fails.
                If 7 = MsgBox(Lt("Have you verified that this mailing and mail piece meets the standards outlined by the DMM?") & vbNewLine & Lt("Do you recognize that prices may be proposed values, and USPS has final pricing authority."), 36, Lt("Mailing Verified")) Then Return Lt("To proceed, verify that the mailing meets the DMM standard.")
            Case Else
                Return Lt("Page information is invalid.") & Environment.NewLine & Lt("Contact Contoso Software Support.")
        End Select

        LocalMailerUS = Nothing
        Return String.Empty

    End Function


#End Region

    ''' <summary>
    ''' Resets the settings for one page to fixed defaults, writing through the same job options
    ''' used by the checks. A page number with no matching Case leaves everything unchanged.
    ''' </summary>
    Private Sub ClearInfoFormSortationStuff(ByRef pageToClear As Int16)

        Dim LocalMailerUS = typeAutomate.JobFlow(JobNumber).USSortOptions

        Select Case pageToClear
            Case 1
                ' The mailing date defaults to the current date and time, and new empty Customer
                ' objects replace the three parties.
                LocalMailerUS.MailingDate = Now
                LocalMailerUS.PermitHolder = New Customer()
                LocalMailerUS.MailingAgent = New Customer()
                LocalMailerUS.PreparedFor = New Customer()
                LocalMailerUS.UseIMB = True
                LocalMailerUS.UseWhichIMB = String.Empty
            Case 2
                ' Class, piece type, container code and all the Simple* flags are set together so
                ' the page starts from one consistent combination.
                LocalMailerUS.MailClass = 100
                LocalMailerUS.UncodedAsSinglePiece = True
                LocalMailerUS.PieceType = "LETTER"
                LocalMailerUS.ForceSortType = String.Empty
                LocalMailerUS.USContainerTypeCode = "12"
                LocalMailerUS.Pallets = False
                LocalMailerUS.BundlesOnPallets = False
                LocalMailerUS.Machinable = False
                LocalMailerUS.Automation = False
                LocalMailerUS.Presorted = False
                LocalMailerUS.CoTraying = False
                LocalMailerUS.UsInCounty = True
                LocalMailerUS.SimpleAutomation = False
                LocalMailerUS.SimpleNonAutomation = False
                LocalMailerUS.SimpleCarrierRoute = True
                LocalMailerUS.SimpleCarrierRouteAutomation = False
                LocalMailerUS.SimpleCarrierRouteNonMachinable = False
                LocalMailerUS.SimpleCarrierRouteMachinable = False
                LocalMailerUS.SimpleCotrayed = False
                LocalMailerUS.SimpleMachinable = True
                LocalMailerUS.SimpleNonMachinable = False
                LocalMailerUS.SimplePresort = False
                LocalMailerUS.Merged = True
                LocalMailerUS.FlatDoesntQualifyMachinable = False
                LocalMailerUS.ContentMarketing = True
                LocalMailerUS.CarrierRouteSequence = String.Empty
                LocalMailerUS.UncodedAsSinglePiece = True
            Case 3
                LocalMailerUS.PieceWeight = 0.0#
                LocalMailerUS.PieceLength = 0.0#
                LocalMailerUS.PieceHeight = 0.0#
                LocalMailerUS.PieceThickness = 0.0#
                LocalMailerUS.OrigZip = String.Empty
                LocalMailerUS.OrigCity = String.Empty
                LocalMailerUS.OrigState = String.Empty
                LocalMailerUS.OrigLocale = String.Empty
                LocalMailerUS.USDADC = String.Empty
                LocalMailerUS.USDNDC = String.Empty
                LocalMailerUS.USDSCF = String.Empty
                LocalMailerUS.USDDU = String.Empty
                ' Page 3 also clears two fields on the job's mdo object, not only on the sort
                ' options.
                typeAutomate.JobFlow(JobNumber).mdo.CPT_Description = String.Empty
                typeAutomate.JobFlow(JobNumber).mdo.MPU_Descriptor = String.Empty
            Case 4
                LocalMailerUS.PostageType = String.Empty
                typeAutomate.JobFlow(JobNumber).mdo.MPA_PaymentMethod = String.Empty
                LocalMailerUS.StampPrice = 0.0#
                LocalMailerUS.MeterSerialNumber = String.Empty
                LocalMailerUS.ChargebackCode = String.Empty
                LocalMailerUS.CAPSAccountNumber = String.Empty
                LocalMailerUS.Profit_nonProfit = String.Empty
                LocalMailerUS.NonProfitNumber = String.Empty
                LocalMailerUS.AllowOverFlow = False
                ' The group list is emptied and rebuilt with four new USGroupingInfo entries,
                ' indexes 0 to 3, so later code finds exactly four groups.
                LocalMailerUS.Groups.Clear()
                For groupIndex As Int16 = 0 To 3
                    LocalMailerUS.Groups.Add(New USGroupingInfo())
                Next groupIndex
            Case 5
                LocalMailerUS.PubRideAlong = 0
                LocalMailerUS.PubRAHeight = 0.0#
                LocalMailerUS.PubRALength = 0.0#
                LocalMailerUS.PubRAWeight = 0.0#
                LocalMailerUS.PubRAThickness = 0.0#
                LocalMailerUS.News = False
                LocalMailerUS.Classroom = String.Empty
                LocalMailerUS.ScienceOfAgriculture = String.Empty
                LocalMailerUS.LimitedCirculation = String.Empty
                LocalMailerUS.PercentAdvertising = 0.0#
                LocalMailerUS.PubTitle = String.Empty
                LocalMailerUS.PubEditionCode = String.Empty
                LocalMailerUS.PubIssueDate = String.Empty
                ' FirmBundleMin is also set by the summary check on page 12.
                LocalMailerUS.FirmBundleMin = 0
            ' Page 99 resets pallet-related options and has no validation case of its own in this
            ' module.
            Case 99
                LocalMailerUS.NoMinPalletMin = 0
                LocalMailerUS.CityState = False
                LocalMailerUS.FivePercent = False
                LocalMailerUS.PalletReallocationToSCF = False
                LocalMailerUS.PalletReallocationToADC = False
                LocalMailerUS.PalletReallocationToASFBMC = False
                LocalMailerUS.SuppressOptional3DGPallet = False
        End Select

        ' This drops only the local alias. The reset values stay on the job's options object that
        ' the alias pointed to.
        LocalMailerUS = Nothing

    End Sub

End Module
