' Validates one page of the sort-options wizard at a time and returns either the first problem
' found as a translated message or an empty string when the page passes. The page number picks a
' Select Case branch, and each branch reads the form's controls in a fixed order and stops at the
' first failure, so only one message is reported per call. Some branches have side effects as well
' as checks. They write the piece dimensions, origin and adjusted thickness into
' typeAutomate.JobFlow(JobNumber).USSortOptions, store an answer in the registry, or show Yes/No
' prompts. A later page relies on values that an earlier page's pass left in USSortOptions, such
' as PieceType, MailClass, container code and piece weight, so the pages are expected to be
' validated in order.
Partial Module JWiz_modSortControls
    '---------------- SORT OPTIONS COLLECTION --------------
    Private Function CheckFormSortationStuff(ByRef frm As FormSortation, ByRef currentlyShowing As Short) As String
        '*************************************************************************************
        'CHECK PER PAGE CREDIBILITY
        '*************************************************************************************
        Select Case currentlyShowing
            ' The first page covers the mailing date and the parties on the job: permit holder,
            ' mailing agent and mail owner, each with a mailer ID. It also covers the permit
            ' number and the IMB mailer ID.
            Case 1
                'Not worried about time
                Dim mailingDate As Date = frm.DTPicker.Value
                ' Comparing only the date parts means today's date passes and only earlier days
                ' fail. For example, a picker value of yesterday at 23:59 gives a negative result
                ' and is rejected.
                If Date.Compare(mailingDate.Date, Now.Date) < 0 Then
                    ' The message is passed through Lt, like every other message in this function,
                    ' so the caller receives already-translated text.
                    Return Lt("Mailing date is in the past.")
                End If
                'A permit holder must be chosen.
                If frm.cmbPermitHolder.SelectedIndex = -1 Then
                    ' Before failing, the job's stored permit holder is replaced with an empty
                    ' Customer, so a holder left over from an earlier pass does not survive an
                    ' empty selection.
                    typeAutomate.JobFlow(JobNumber).USSortOptions.PermitHolder = New Customer()
                    ' This is returned right after the stored permit holder is cleared, so the
                    ' cleared value persists even though validation failed.
                    Return Lt("Permit Holder Is a required field.")
                End If
                'Check for daily.
                If "" = CheckPaveDates(Nothing, False, mailingDate, "") Then
                    ' Passing this check does not change any stored state, so it may be reached
                    ' again for the same date without side effects.
                    Return Lt("Label Lists are not valid for the mailing date.")
                End If
                'Take care of IMB encoding
                If gReg.ReadRegistryKey("HKEY_LOCAL_MACHINE\SOFTWARE\Flagship\iAddress\Options", "IMB_ENCODE", "", True) = "" Then
                    ' The prompt is modal and blocks validation until the user answers. Either
                    ' answer is stored, and neither answer fails the page.
                    If MsgBox(Lt("Do you wish to have your IMB encoded?"), MsgBoxStyle.Question + MsgBoxStyle.YesNo, "iAddress") = DialogResult.Yes Then
                        ' The stored YES is only recorded here. This function never reads the
                        ' value back beyond checking whether it is empty.
                        Call gReg.WriteRegistryKey("HKEY_LOCAL_MACHINE\SOFTWARE\Flagship\iAddress\Options", "IMB_ENCODE", "YES")
                    Else
                        ' Storing NO, and not leaving the key empty, is what keeps the prompt from
                        ' appearing on every later validation.
                        Call gReg.WriteRegistryKey("HKEY_LOCAL_MACHINE\SOFTWARE\Flagship\iAddress\Options", "IMB_ENCODE", "NO")
                    End If
                End If
                ' Cust ends up holding the party that acts as mailing agent: the chosen agent if
                ' there is one, otherwise the permit holder.
                Dim Cust As Customer
                ' Cust2 ends up holding the mail owner: the "prepared for" party if chosen,
                ' otherwise the permit holder.
                Dim Cust2 As Customer

                ' The permit holder itself was already required above, so in practice this check
                ' fails on a missing permit-holder mailer ID.
                If frm.cmbPermitHolder.SelectedIndex = -1 OrElse frm.cmbPermitHolderMailerID.SelectedIndex = -1 Then
                    Return Lt("The permit holder requires that a mailer ID be selected.")
                End If

                ' A mailing agent is optional, but once one is picked its mailer ID becomes
                ' mandatory.
                If frm.cmbMailingAgent.SelectedIndex <> -1 Then
                    ' An index of -1 means no item is selected in the combo.
                    If frm.cmbMailingAgentMailerID.SelectedIndex = -1 Then
                        Return Lt("The mailing agent requires that a mailer ID be selected.")
                    End If
                End If

                ' The same rule holds for the mail owner: choosing one makes its mailer ID
                ' required.
                If frm.cmbPreparedFor.SelectedIndex <> -1 Then
                    If frm.cmbPreparedForMailerID.SelectedIndex = -1 Then
                        Return Lt("The mail owner requires that a mailer ID be selected.")
                    End If
                End If

                ' The permit entry must be selected and its text must be at least five characters
                ' long. For example, "1234" fails and "12345" passes.
                If frm.cmbPermit.SelectedIndex = -1 OrElse frm.cmbPermit.SelectedItem.ToString.Length < 5 Then
                    Return Lt("A permit number must be selected for the permit holder.")
                End If
                ' This mailer ID is separate from the per-party IDs checked above and must be
                ' chosen on its own.
                If frm.cmbIMBMailerID.SelectedIndex = -1 Then
                    Return Lt("A mailer ID must be chosen to be used in the IMB.")
                End If
                ' With no mailing agent chosen, the permit holder stands in as the agent for the
                ' email check below.
                If frm.cmbMailingAgent.SelectedIndex = -1 Then
                    ' The Customer is built from the combo's display text, and its mailer ID is
                    ' then overwritten with the ID chosen on this page.
                    Cust = New Customer(frm.cmbPermitHolder.Text)
                    Cust.USMailerID.MailerID = SelectedComboItem(frm.cmbPermitHolderMailerID)
                Else
                    Cust = New Customer(frm.cmbMailingAgent.Text)
                    Cust.USMailerID.MailerID = SelectedComboItem(frm.cmbMailingAgentMailerID)
                End If
                ' The email comes from the Customer built above, so a permit holder without an
                ' email fails here when no agent is chosen.
                If String.IsNullOrWhiteSpace(Cust.Email) Then
                    Return Lt("Mailing agent requires an email address.")
                End If
                ' With no mail owner chosen, the permit holder also stands in as owner.
                If frm.cmbPreparedFor.SelectedIndex = -1 Then
                    Cust2 = New Customer(frm.cmbPermitHolder.Text)
                    ' SelectedComboItem supplies the chosen mailer ID, which replaces whatever the
                    ' constructed Customer carried.
                    Cust2.USMailerID.MailerID = SelectedComboItem(frm.cmbPermitHolderMailerID)
                Else
                    Cust2 = New Customer(frm.cmbPreparedFor.Text)
                    Cust2.USMailerID.MailerID = SelectedComboItem(frm.cmbPreparedForMailerID)
                End If
                ' Mailer IDs for both agent and owner are only required when electronic files are
                ' requested.
                If frm.chkElectronicFiles.Checked Then
                    ' Whitespace-only IDs count as missing here, in the same way a blank email
                    ' counts as missing above.
                    If String.IsNullOrWhiteSpace(Cust.USMailerID.MailerID) OrElse String.IsNullOrWhiteSpace(Cust2.USMailerID.MailerID) Then
                        Return Lt("Electronic files require a mailer ID for the mailing agent and mail owner.")
                    End If
                End If
            ' The second page checks the mail class, piece type, container type and pallet
            ' handling, and how they combine with the handling options. The four required
            ' selections are tested first in one ElseIf chain, so the piece/class compatibility
            ' rules in that chain run only when all four are set.
            Case 2
                'check that a mail class has been selected
                If frm.cmbMailClass.SelectedIndex = -1 Then
                    'tell user to select a mail class
                    Return Lt("A mail class must be selected.")
                    'check that a piece type has been selected
                ElseIf frm.cmbPieceType.SelectedIndex = -1 Then
                    'tell user to select a piece type
                    Return Lt("A piece type must be selected.")
                    'check that a container type has been selected
                ElseIf frm.cmbContainerType.SelectedIndex = -1 Then
                    'tell user to select a container type
                    Return Lt("A container type must be selected.")
                    'check that a palletization option has been selected
                ElseIf frm.cmbPalletization.SelectedIndex = -1 Then
                    'tell user to select a palletization option
                    Return Lt("Pallet handling must be selected.")
                    'make sure trying to sent letters as bpm
                ElseIf SelectedComboItem(frm.cmbPieceType) = DISPLAY_PIECETYPE_LTR Then
                    ' Within this chain, letters are rejected only for one class. All other
                    ' classes let letters through to the container checks.
                    If SelectedComboItem(frm.cmbMailClass) = DISPLAY_MAILCLASS_BPM Then
                        Return Lt("Letter Is Not currently valid for Bound Printed Matter.")
                    End If
                    'check that cards are sent in a valid mail class
                ElseIf SelectedComboItem(frm.cmbPieceType) = DISPLAY_PIECETYPE_CRD Then
                    ' Cards are rejected for four of the classes, which leaves only the remaining
                    ' classes, such as DISPLAY_MAILCLASS_FCM, able to carry cards past this point.
                    If SelectedComboItem(frm.cmbMailClass) = DISPLAY_MAILCLASS_MKT Then
                        Return Lt("Card Is Not currently valid for Marketing Mail.")
                    ElseIf SelectedComboItem(frm.cmbMailClass) = DISPLAY_MAILCLASS_PER Then
                        Return Lt("Card Is Not currently valid for Periodical Mail.")
                    ElseIf SelectedComboItem(frm.cmbMailClass) = DISPLAY_MAILCLASS_BPM Then
                        Return Lt("Card Is Not currently valid for Bound Printed Matter.")
                    ElseIf SelectedComboItem(frm.cmbMailClass) = DISPLAY_MAILCLASS_GRA Then
                        Return Lt("Card Is Not currently valid for USPS Ground Advantage.")
                    End If
                ElseIf SelectedComboItem(frm.cmbPieceType) = DISPLAY_PIECETYPE_FLT Then
                    'will not run increb at the moment
                    'check that parcels are being sent as gra
                ElseIf SelectedComboItem(frm.cmbPieceType) = DISPLAY_PIECETYPE_PCL_RECT OrElse SelectedComboItem(frm.cmbPieceType) = DISPLAY_PIECETYPE_PCL_NRECT OrElse SelectedComboItem(frm.cmbPieceType) = DISPLAY_PIECETYPE_PCL_SOFT OrElse SelectedComboItem(frm.cmbPieceType) = DISPLAY_PIECETYPE_PCL_TUBE Then
                    ' Any of the four parcel shapes paired with a class other than
                    ' DISPLAY_MAILCLASS_GRA fails. For example, a tube parcel in
                    ' DISPLAY_MAILCLASS_MKT is rejected here.
                    If SelectedComboItem(frm.cmbMailClass) <> DISPLAY_MAILCLASS_GRA Then
                        Return Lt("Parcels is not valid for the selected mail class.")
                    End If
                ElseIf SelectedComboItem(frm.cmbPieceType) = DISPLAY_PIECETYPE_CPP Then
                    ' This piece type is rejected whatever the class, so it can never pass this
                    ' page.
                    Return Lt("Commercial plus parcels are not valid for selected mail class.")
                    'check that irregular parcels are sent as mkt or bpm
                ElseIf SelectedComboItem(frm.cmbPieceType) = DISPLAY_PIECETYPE_IRG OrElse SelectedComboItem(frm.cmbPieceType) = DISPLAY_PIECETYPE_MPC Then
                    ' Irregular and DISPLAY_PIECETYPE_MPC pieces pass only in
                    ' DISPLAY_MAILCLASS_MKT or DISPLAY_MAILCLASS_BPM.
                    If SelectedComboItem(frm.cmbMailClass) <> DISPLAY_MAILCLASS_MKT AndAlso SelectedComboItem(frm.cmbMailClass) <> DISPLAY_MAILCLASS_BPM Then
                        Return Lt("Irregular Parcel Is Not a valid option.")
                    End If
                End If
                'make sure pieces are placed in a valid container
                If SelectedComboItem(frm.cmbContainerType) = DISPLAY_CONTAINERTYPE_MM Then

                    ' The MM tray accepts only letters and cards. Any other piece type fails
                    ' whatever its class.
                    If SelectedComboItem(frm.cmbPieceType) <> DISPLAY_PIECETYPE_LTR AndAlso SelectedComboItem(frm.cmbPieceType) <> DISPLAY_PIECETYPE_CRD Then
                        Return Lt("Only letters Or cards can be placed in the MM letter tray.")
                    End If

                ElseIf SelectedComboItem(frm.cmbContainerType) = DISPLAY_CONTAINERTYPE_EMM OrElse SelectedComboItem(frm.cmbContainerType) = DISPLAY_CONTAINERTYPE_EMM1 Then

                    ' In EMM trays, letters and cards always pass. Any other piece fails unless it
                    ' is a flat and the class is DISPLAY_MAILCLASS_MKT or DISPLAY_MAILCLASS_FCM.
                    If SelectedComboItem(frm.cmbPieceType) <> DISPLAY_PIECETYPE_LTR AndAlso SelectedComboItem(frm.cmbPieceType) <> DISPLAY_PIECETYPE_CRD Then
                        ' For example, a flat in DISPLAY_MAILCLASS_PER makes the second test true
                        ' and fails, while a flat in DISPLAY_MAILCLASS_FCM makes both tests false
                        ' and passes.
                        If SelectedComboItem(frm.cmbPieceType) <> DISPLAY_PIECETYPE_FLT OrElse (SelectedComboItem(frm.cmbMailClass) <> DISPLAY_MAILCLASS_MKT AndAlso SelectedComboItem(frm.cmbMailClass) <> DISPLAY_MAILCLASS_FCM) Then
                            Return Lt("EMM trays are valid for all letters and cards as well as flats if part of Marketing or First Class Mail.")
                        End If
                    End If
                ElseIf SelectedComboItem(frm.cmbContainerType) = DISPLAY_CONTAINERTYPE_FLT Then
                    ' The flat tray accepts only flats.
                    If SelectedComboItem(frm.cmbPieceType) <> DISPLAY_PIECETYPE_FLT Then
                        Return Lt("Currently only flats can be placed in the Flat Tray.")
                    End If
                ElseIf SelectedComboItem(frm.cmbContainerType) = DISPLAY_CONTAINERTYPE_SCK Then
                    ' Sacks reject letters and cards outright.
                    If SelectedComboItem(frm.cmbPieceType) = DISPLAY_PIECETYPE_LTR OrElse SelectedComboItem(frm.cmbPieceType) = DISPLAY_PIECETYPE_CRD Then
                        Return Lt("Letter and Cards must be placed in MM or EMM letter trays.")
                    End If
                    ' Flats may go in sacks only when the class is DISPLAY_MAILCLASS_BPM.
                    If SelectedComboItem(frm.cmbPieceType) = DISPLAY_PIECETYPE_FLT AndAlso SelectedComboItem(frm.cmbMailClass) <> DISPLAY_MAILCLASS_BPM Then
                        Return Lt("Flats must be placed in flat trays if not in a Bound Printed Matter sort.")
                    End If
                ElseIf SelectedComboItem(frm.cmbContainerType) = DISPLAY_CONTAINERTYPE_NONE Then
                    ' With no container, only the parcel piece types pass, and plain
                    ' DISPLAY_PIECETYPE_PCL is included in this list alongside the four shapes.
                    If SelectedComboItem(frm.cmbPieceType) <> DISPLAY_PIECETYPE_PCL AndAlso SelectedComboItem(frm.cmbPieceType) <> DISPLAY_PIECETYPE_PCL_RECT AndAlso SelectedComboItem(frm.cmbPieceType) <> DISPLAY_PIECETYPE_PCL_NRECT AndAlso SelectedComboItem(frm.cmbPieceType) <> DISPLAY_PIECETYPE_PCL_SOFT AndAlso SelectedComboItem(frm.cmbPieceType) <> DISPLAY_PIECETYPE_PCL_TUBE Then
                        Return Lt("Only parcels are permitted as single piece on pallet.")
                    End If
                End If
                'check that palletization is set properly for mail class
                If SelectedComboItem(frm.cmbPalletization) = DISPLAY_PALLETIZATION_TOP Then
                    ' Trays on pallets pass only for DISPLAY_MAILCLASS_FCM, DISPLAY_MAILCLASS_PER
                    ' or DISPLAY_MAILCLASS_MKT.
                    If SelectedComboItem(frm.cmbMailClass) <> DISPLAY_MAILCLASS_FCM AndAlso SelectedComboItem(frm.cmbMailClass) <> DISPLAY_MAILCLASS_PER AndAlso SelectedComboItem(frm.cmbMailClass) <> DISPLAY_MAILCLASS_MKT Then
                        Return Lt("Trays on pallets is not valid for the selected mail class.")
                    End If
                ElseIf SelectedComboItem(frm.cmbPalletization) = DISPLAY_PALLETIZATION_BOP Then
                    ' Bundles on pallets pass only for DISPLAY_MAILCLASS_PER,
                    ' DISPLAY_MAILCLASS_MKT, DISPLAY_MAILCLASS_BPM or DISPLAY_MAILCLASS_GRA.
                    If SelectedComboItem(frm.cmbMailClass) <> DISPLAY_MAILCLASS_PER AndAlso SelectedComboItem(frm.cmbMailClass) <> DISPLAY_MAILCLASS_MKT AndAlso SelectedComboItem(frm.cmbMailClass) <> DISPLAY_MAILCLASS_BPM AndAlso SelectedComboItem(frm.cmbMailClass) <> DISPLAY_MAILCLASS_GRA Then
                        Return Lt("Bundles on pallets is not valid for the selected mail class.")
                    End If
                ElseIf SelectedComboItem(frm.cmbPalletization) = DISPLAY_PALLETIZATION_SOP Then
                    ' DISPLAY_MAILCLASS_BPM always passes. DISPLAY_MAILCLASS_MKT passes only with
                    ' DISPLAY_PIECETYPE_MPC or DISPLAY_PIECETYPE_IRG pieces, and every other class
                    ' fails.
                    If SelectedComboItem(frm.cmbMailClass) <> DISPLAY_MAILCLASS_BPM AndAlso (SelectedComboItem(frm.cmbMailClass) <> DISPLAY_MAILCLASS_MKT OrElse (SelectedComboItem(frm.cmbPieceType) <> DISPLAY_PIECETYPE_MPC AndAlso SelectedComboItem(frm.cmbPieceType) <> DISPLAY_PIECETYPE_IRG)) Then
                        Return Lt("Sacks on pallets is only valid for Bound Printed Matter and Marketing mail where pieces are sacked.")
                    End If
                ElseIf SelectedComboItem(frm.cmbPalletization) = DISPLAY_PALLETIZATION_POP Then
                    ' AndAlso binds tighter than OrElse, so this fails either when the class is
                    ' none of MKT, BPM or GRA, or when the piece is none of the parcel, irregular
                    ' or MPC types. A parcel in MKT passes, and a letter in MKT fails.
                    If SelectedComboItem(frm.cmbMailClass) <> DISPLAY_MAILCLASS_MKT AndAlso SelectedComboItem(frm.cmbMailClass) <> DISPLAY_MAILCLASS_BPM AndAlso SelectedComboItem(frm.cmbMailClass) <> DISPLAY_MAILCLASS_GRA OrElse (SelectedComboItem(frm.cmbPieceType) <> DISPLAY_PIECETYPE_MPC AndAlso SelectedComboItem(frm.cmbPieceType) <> DISPLAY_PIECETYPE_IRG AndAlso SelectedComboItem(frm.cmbPieceType) <> DISPLAY_PIECETYPE_PCL AndAlso SelectedComboItem(frm.cmbPieceType) <> DISPLAY_PIECETYPE_PCL_RECT AndAlso SelectedComboItem(frm.cmbPieceType) <> DISPLAY_PIECETYPE_PCL_NRECT AndAlso SelectedComboItem(frm.cmbPieceType) <> DISPLAY_PIECETYPE_PCL_SOFT AndAlso SelectedComboItem(frm.cmbPieceType) <> DISPLAY_PIECETYPE_PCL_TUBE) Then
                        Return Lt("Parcels on pallets is valid only for Marketing or Bound Printed Matter when using Machinable or Irregular parcels.")
                    End If
                End If
                ' And evaluates both sides here. A First Class mailing of any piece type except
                ' plain DISPLAY_PIECETYPE_PCL needs at least 500 records in globalRecordCount, so
                ' 499 fails and 500 passes.
                If SelectedComboItem(frm.cmbMailClass) = DISPLAY_MAILCLASS_FCM And SelectedComboItem(frm.cmbPieceType) <> DISPLAY_PIECETYPE_PCL Then
                    ' globalRecordCount is read from outside this function, so its value must
                    ' already reflect the loaded records when the page is validated.
                    If globalRecordCount < 500 Then
                        Return Lt("First Class mail cannot have less than 500 pieces")
                    End If
                End If
                'If the mailclass is firstclass mail do your checks
                If SelectedComboItem(frm.cmbMailClass) = DISPLAY_MAILCLASS_FCM Then
                    ' The in-county option is rejected for First Class, and the same rejection is
                    ' repeated for Marketing and Bound Printed Matter below.
                    If frm.chkInCounty.Checked Then
                        Return Lt("In county applies to periodicals only.")
                    End If
                    ' For First Class letters, both automation and cotray handling require the
                    ' machinable option to be checked.
                    If SelectedComboItem(frm.cmbPieceType) = DISPLAY_PIECETYPE_LTR Then
                        ' IsHandlingAuto and the related helpers inspect the handling combo. More
                        ' than one of these checks can apply to the same selection, and the first
                        ' one that fails wins.
                        If IsHandlingAuto(frm.cmbMailHandling) AndAlso Not frm.optMachinable.Checked Then
                            Return Lt("Automation letters must be machinable.")
                        End If
                        If IsHandlingCotray(frm.cmbMailHandling) AndAlso Not frm.optMachinable.Checked Then
                            Return Lt("Automation letters must be machinable.")
                        End If
                    ElseIf SelectedComboItem(frm.cmbPieceType) = DISPLAY_PIECETYPE_CRD Then
                        ' First Class cards are stricter than letters: automation, non-automation
                        ' and cotray handling each require machinable.
                        If IsHandlingAuto(frm.cmbMailHandling) AndAlso Not frm.optMachinable.Checked Then
                            Return Lt("Automation Cards must be machinable.")
                        End If
                        If IsHandlingNonAuto(frm.cmbMailHandling) AndAlso Not frm.optMachinable.Checked Then
                            Return Lt("Non-Automation Cards must be machinable.")
                        End If
                        If IsHandlingCotray(frm.cmbMailHandling) AndAlso Not frm.optMachinable.Checked Then
                            Return Lt("Automation Cards must be machinable.")
                        End If
                    ElseIf SelectedComboItem(frm.cmbPieceType) = DISPLAY_PIECETYPE_FLT Then
                        ' First Class flats need machinable for automation or cotray handling, but
                        ' non-automation flats pass here.
                        If IsHandlingAuto(frm.cmbMailHandling) AndAlso Not frm.optMachinable.Checked Then
                            Return Lt("Automation Flats must be machinable.")
                        End If
                        If IsHandlingCotray(frm.cmbMailHandling) AndAlso Not frm.optMachinable.Checked Then
                            Return Lt("Cotrayed Flats must be machinable.")
                        End If
                    ElseIf SelectedComboItem(frm.cmbPieceType) = DISPLAY_PIECETYPE_MPC OrElse SelectedComboItem(frm.cmbPieceType) = DISPLAY_PIECETYPE_PCL OrElse SelectedComboItem(frm.cmbPieceType) = DISPLAY_PIECETYPE_IRG OrElse SelectedComboItem(frm.cmbPieceType) = DISPLAY_PIECETYPE_CPP Then
                        Return Lt("First Class Package Service (FCPS) is no longer an option.")
                    End If
                    'If the mailclass is marketing then do your checks
                ElseIf SelectedComboItem(frm.cmbMailClass) = DISPLAY_MAILCLASS_MKT Then
                    ' The Marketing rules mirror the First Class rules for letters and flats.
                    ' Marketing has no card rules here, because cards were already rejected for
                    ' this class above.
                    If frm.chkInCounty.Checked Then
                        Return Lt("In county applies to periodicals only.")
                    End If
                    If SelectedComboItem(frm.cmbPieceType) = DISPLAY_PIECETYPE_LTR Then
                        If IsHandlingAuto(frm.cmbMailHandling) AndAlso Not frm.optMachinable.Checked Then
                            Return Lt("Automation Letters must be machinable.")
                        End If
                        If IsHandlingCotray(frm.cmbMailHandling) AndAlso Not frm.optMachinable.Checked Then
                            Return Lt("Automation Letters must be machinable.")
                        End If
                    ElseIf SelectedComboItem(frm.cmbPieceType) = DISPLAY_PIECETYPE_FLT Then
                        ' For Marketing flats, both automation and cotray handling require
                        ' machinable.
                        If IsHandlingAuto(frm.cmbMailHandling) AndAlso Not frm.optMachinable.Checked Then
                            Return Lt("Automation Flats must be machinable.")
                        End If
                        If IsHandlingCotray(frm.cmbMailHandling) AndAlso Not frm.optMachinable.Checked Then
                            Return Lt("Cosacked/Cotrayed Flats must be machinable.")
                        End If
                    End If
                ElseIf SelectedComboItem(frm.cmbMailClass) = DISPLAY_MAILCLASS_PER Then
                    'Nothing for now
                    'If the mai lclass is bound printed matter do your checks
                ElseIf SelectedComboItem(frm.cmbMailClass) = DISPLAY_MAILCLASS_BPM Then
                    ' For Bound Printed Matter, the handling rules depend on whether the piece is
                    ' a flat or a parcel-type piece.
                    If frm.chkInCounty.Checked Then
                        Return Lt("In county applies to periodicals only.")
                    End If
                    If SelectedComboItem(frm.cmbPieceType) = DISPLAY_PIECETYPE_FLT Then
                        ' Bound Printed Matter flats need machinable under automation or cotray
                        ' handling.
                        If IsHandlingAuto(frm.cmbMailHandling) AndAlso Not frm.optMachinable.Checked Then
                            Return Lt("Barcoded Flats must be machinable.")
                        End If
                        If IsHandlingCotray(frm.cmbMailHandling) AndAlso Not frm.optMachinable.Checked Then
                            Return Lt("Cosacked/Cotrayed Flats must be machinable.")
                        End If
                    ElseIf (SelectedComboItem(frm.cmbPieceType) = DISPLAY_PIECETYPE_IRG OrElse SelectedComboItem(frm.cmbPieceType) = DISPLAY_PIECETYPE_MPC) Then
                        ' The handling checks below are skipped only for an irregular piece marked
                        ' non-machinable. DISPLAY_PIECETYPE_MPC pieces always go through them.
                        If SelectedComboItem(frm.cmbPieceType) <> DISPLAY_PIECETYPE_IRG OrElse frm.optNon_Machinable.Checked = False Then
                            ' Automation is refused outright for these pieces, whatever the
                            ' machinable setting.
                            If IsHandlingAuto(frm.cmbMailHandling) Then
                                Return Lt("Automation Is Not permitted for Bound Printed Matter Parcels.")
                            End If
                            ' Non-automation handling is allowed only when the pieces are
                            ' machinable.
                            If IsHandlingNonAuto(frm.cmbMailHandling) AndAlso Not frm.optMachinable.Checked Then
                                Return Lt("Presorted Parcels must be machinable.")
                            End If
                            ' Cotray handling is refused outright for these pieces, as automation
                            ' is above.
                            If IsHandlingCotray(frm.cmbMailHandling) Then
                                Return Lt("Cosacking/Cotraying Is Not permitted for Bound Printed Matter Parcels.")
                            End If
                        End If
                    End If
                ElseIf SelectedComboItem(frm.cmbMailClass) = DISPLAY_MAILCLASS_GRA Then
                    ' Only the four parcel shapes pass for Ground Advantage, and plain
                    ' DISPLAY_PIECETYPE_PCL is not among them.
                    If SelectedComboItem(frm.cmbPieceType) <> DISPLAY_PIECETYPE_PCL_RECT AndAlso SelectedComboItem(frm.cmbPieceType) <> DISPLAY_PIECETYPE_PCL_NRECT AndAlso SelectedComboItem(frm.cmbPieceType) <> DISPLAY_PIECETYPE_PCL_SOFT AndAlso SelectedComboItem(frm.cmbPieceType) <> DISPLAY_PIECETYPE_PCL_TUBE Then
                        Return Lt("Ground Advantage is only for parcels.")
                    End If
                    ' Ground Advantage requires the non-automation handling option.
                    If Not IsHandlingNonAuto(frm.cmbMailHandling) Then
                        Return Lt("Ground Advantage is handled as non-automation/presort.")
                    End If
                End If
                'Test for uncoded as single letter for first class mail
                If (SelectedComboItem(frm.cmbMailClass) <> DISPLAY_MAILCLASS_FCM Or SelectedComboItem(frm.cmbPieceType) <> DISPLAY_PIECETYPE_LTR And SelectedComboItem(frm.cmbPieceType) <> DISPLAY_PIECETYPE_CRD) And frm.chkUncodedAsSinglePiece.Checked Then
                    Return Lt("Only FCM letters And cards qualify for uncoded as single piece.")
                End If
                'Take out of it doesnt have any of the handling options.
                If frm.cmbMailHandling.SelectedIndex = -1 Then
                    Return Lt("At least one handling type must be selected.")
                End If
                ' Merged handling needs a carrier-route choice other than
                ' DISPLAY_CARRIERROUTE_NONE.
                If IsHandlingMerged(frm.cmbMailHandling) AndAlso SelectedComboItem(frm.cmbCarrierRoute) = DISPLAY_CARRIERROUTE_NONE Then
                    Return Lt("Carrier route Is needed To perform a merged sort.")
                End If
                ' For Bound Printed Matter with automation handling, 49 records fail and 50 pass.
                If SelectedComboItem(frm.cmbMailClass) = DISPLAY_MAILCLASS_BPM Then
                    If IsHandlingAuto(frm.cmbMailHandling) Then
                        If globalRecordCount < 50 Then
                            Return Lt("Bound Printed Matter requires 50 pieces To be sent As barcoded mail.")
                        End If
                    End If
                End If
                ' Non-machinable flats outside a flat tray fail, except in DISPLAY_MAILCLASS_FCM
                ' and DISPLAY_MAILCLASS_BPM.
                If SelectedComboItem(frm.cmbPieceType) = DISPLAY_PIECETYPE_FLT Then
                    If frm.optNon_Machinable.Checked Then
                        If SelectedComboItem(frm.cmbContainerType) <> DISPLAY_CONTAINERTYPE_FLT Then
                            If SelectedComboItem(frm.cmbMailClass) <> DISPLAY_MAILCLASS_FCM AndAlso SelectedComboItem(frm.cmbMailClass) <> DISPLAY_MAILCLASS_BPM Then
                                Return Lt("Non-Machinable flats must be placed In a tray.")
                            End If
                        End If
                    End If
                End If
            ' This branch checks the advanced pallet options. The order of the Case blocks does
            ' not matter, because Select Case matches on the value and not on position.
            Case 99
                '*************************************************************************************
                'CHECK PER PAGE CREDIBILITY
                '*************************************************************************************
                If typeAutomate.JobFlow(JobNumber).USSortOptions.Merged = False Then
                    ' The merge-only options are checked only when the stored job is not merged
                    ' and merged pallets are chosen on the form.
                    If frm.optAdvPalletsMerged.Checked = True Then
                        ' City-state merging is one of the two options that such a non-merged job
                        ' may not enable.
                        If frm.chkCityState.Checked = True Then
                            Return Lt("City State merging not permitted on non-merged mail.")
                        End If

                        ' The 5% threshold merging is the other option refused in that situation.
                        If frm.chk5Percent.Checked = True Then
                            Return Lt("5% threshold merging not permitted on non-merged mail.")
                        End If
                    End If
                End If

                ' With reallocation chosen, exactly one of the three reallocation options must be
                ' checked.
                If frm.optAdvPalletsReallocation.Checked = True Then
                    ' Convert.ToInt32 turns True into 1 and False into 0, so the sum counts the
                    ' checked options. For example, two checked gives 2 and fails.
                    If Convert.ToInt32(frm.optSCFw3dg.Checked) + Convert.ToInt32(frm.optSCFwo3dg.Checked) + Convert.ToInt32(frm.optASFNDC.Checked) > 1 Then
                        Return Lt("Only one type of reallocation can be chosen at a time")
                    End If

                    ' A sum of 0 means none is checked, which is the other way this check can
                    ' fail.
                    If Convert.ToInt32(frm.optSCFw3dg.Checked) + Convert.ToInt32(frm.optSCFwo3dg.Checked) + Convert.ToInt32(frm.optASFNDC.Checked) = 0 Then
                        Return Lt("At least one type of reallocation must be chosen")
                    End If

                End If
                '*************************************************************************************
                'CHECK PER PAGE CREDIBILITY
                '*************************************************************************************
            Case 3
                '*************************************************************************************
                'PIECE DIM STUFF
                '*************************************************************************************
                Dim TMP As String
                ' RecalculateALL runs before any field or warning state on the form is read, so
                ' the checks below see whatever it recomputes.
                frm.RecalculateALL()
                ' Values are written into USSortOptions as each one passes. A failure further down
                ' therefore leaves the earlier fields already updated.
                With typeAutomate.JobFlow(JobNumber).USSortOptions
                    ' IsNumeric rejects empty or non-numeric text, so a blank weight fails here
                    ' before the zero check further down is reached.
                    If Not IsNumeric(frm.txtPieceWeight.Text) Then
                        Return Lt("Piece Weight must be numeric.")
                    End If
                    ' Each dimension is assigned straight from the text box right after its
                    ' numeric check, so the stored value is whatever conversion the assignment
                    ' performs.
                    .PieceWeight = frm.txtPieceWeight.Text
                    ' The length gets the same numeric check before it is stored.
                    If Not IsNumeric(frm.txtPieceLength.Text) Then
                        Return Lt("Piece Length must be numeric.")
                    End If
                    ' The stored length is used by the publication page, where ride-along
                    ' dimensions are compared against it.
                    .PieceLength = frm.txtPieceLength.Text
                    ' For parcels this field is labelled width in the messages, so the wording
                    ' depends on the stored PieceType.
                    If Not IsNumeric(frm.txtPieceThickness.Text) Then
                        ' PieceType is read from the stored options here, not from the form.
                        If .PieceType = "PARCEL" Then
                            Return Lt("Piece Width must be numeric.")
                        Else
                            Return Lt("Piece Thickness must be numeric.")
                        End If
                    End If
                    ' The thickness stored here may later be replaced on the container page when
                    ' the user accepts an adjustment from the tray fill.
                    .PieceThickness = frm.txtPieceThickness.Text
                    ' The height gets the same numeric check before it is stored.
                    If Not IsNumeric(frm.txtPieceHeight.Text) Then
                        Return Lt("Piece Height must be numeric.")
                    End If
                    ' The stored height feeds the container-page checks and the flat-tub thickness
                    ' calculation there.
                    .PieceHeight = frm.txtPieceHeight.Text
                    ' This branch applies only when MailClass is 101. Its message refers to
                    ' Marketing Mail.
                    If .MailClass = 101 Then
                        ' The record count times the piece weight, divided by 16, is compared with
                        ' 50, and the page fails only when the count is also under 200. For
                        ' example, 150 records of 4 gives 37.5, which fails, while 150 records of
                        ' 6 gives 56.25, which passes.
                        If globalRecordCount < 200 And ((globalRecordCount * Val(frm.txtPieceWeight.Text)) / 16) < 50 Then
                            Return Lt("Marketing Mail cannot have less than 200 pieces or 50 lbs")
                        End If
                    End If
                    ' A height above 4.625 fails when the container code is "12". For example, 5
                    ' fails and 4.625 itself passes.
                    If Val(frm.txtPieceHeight.Text) > 4.625 And .USContainerTypeCode = "12" Then
                        Return Lt("An EMM tray is required for a piece exceeding 4.625"" in height.")
                    End If
                    ' The comparison is made on the raw text, so only an exact "0" or an empty box
                    ' triggers this message.
                    If frm.txtPieceWeight.Text = "0" Or frm.txtPieceWeight.Text = "" Then
                        Return Lt("A weight must be entered.")
                    End If
                    ' The thickness gets the same zero-or-empty test, worded as width for parcels.
                    If frm.txtPieceThickness.Text = "0" Or frm.txtPieceThickness.Text = "" Then
                        If .PieceType = "PARCEL" Then
                            Return Lt("A width must be entered.")
                        Else
                            Return Lt("A thickness must be entered.")
                        End If
                    End If
                    ' The height gets the same zero-or-empty test.
                    If frm.txtPieceHeight.Text = "0" Or frm.txtPieceHeight.Text = "" Then
                        Return Lt("A height must be entered.")
                    End If
                    ' The length gets the same zero-or-empty test.
                    If frm.txtPieceLength.Text = "0" Or frm.txtPieceLength.Text = "" Then
                        Return Lt("A length must be entered.")
                    End If
                    'These should only appear when it is certain the weight is incorrect
                    If frm.picWeightWarn.Visible AndAlso (frm.PIECE_WEIGHT_STATUS = 2) Then
                        ' Le is applied to the separator, and the tooltip text is appended without
                        ' translation.
                        Return Lt("Weight is out of bounds for this piece type.") & Environment.NewLine & Lt("Bounds") & Space(1) & Le("-") & Space(1) & frm.ToolTip1.GetToolTip(frm.picWeightWarn)
                    End If
                    'These should only appear when it is certain the height is incorrect
                    If frm.picHeightWarn.Visible AndAlso (frm.PIECE_HEIGHT_STATUS = 2) Then
                        ' As with the weight, the tooltip of the height icon supplies the bounds
                        ' text in the message.
                        Return Lt("Height is out of bounds for this piece type.") & Environment.NewLine & Lt("Bounds") & Space(1) & Le("-") & Space(1) & frm.ToolTip1.GetToolTip(frm.picHeightWarn)
                    End If
                    'These should only appear when it is certain the thickness is incorrect
                    If frm.picThicknessWarn.Visible AndAlso (frm.PIECE_THICKNESS_STATUS = 2) Then
                        If .PieceType = "PARCEL" Then
                            Return Lt("Width is out of bounds for this piece type.") & Environment.NewLine & Lt("Bounds") & Space(1) & Le("-") & Space(1) & frm.ToolTip1.GetToolTip(frm.picThicknessWarn)
                        Else
                            Return Lt("Thickness is out of bounds for this piece type.") & Environment.NewLine & Lt("Bounds") & Space(1) & Le("-") & Space(1) & frm.ToolTip1.GetToolTip(frm.picThicknessWarn)
                        End If
                    End If
                    'These should only appear when it is certain the length is incorrect
                    If frm.picLengthWarn.Visible AndAlso (frm.PIECE_LENGTH_STATUS = 2) Then
                        Return Lt("Length is out of bounds for this piece type.") & Environment.NewLine & Lt("Bounds") & Space(1) & Le("-") & Space(1) & frm.ToolTip1.GetToolTip(frm.picLengthWarn)
                    End If
                    'These should only appear when it is certain that the dimensions are incorrect
                    If frm.picLengthWarn.Visible AndAlso (frm.PIECE_LENGTH_STATUS = 1) AndAlso frm.picHeightWarn.Visible AndAlso (frm.PIECE_HEIGHT_STATUS = 1) AndAlso frm.picThicknessWarn.Visible AndAlso (frm.PIECE_THICKNESS_STATUS = 1) Then
                        If .PieceType = "FLAT" Then
                            If (.SimpleAutomation = False AndAlso .SimpleCotrayed = False) Then
                                Return Lt("At least one of Height, Length or Thickness must meet the minimums to be a non-automation flat.")
                            End If
                        End If
                    End If
                    'These should only appear when it is certain that the dimensions are incorrect
                    If .PieceType = "FLAT" AndAlso (.SimpleAutomation OrElse .SimpleCotrayed) Then
                        If frm.picLengthWarn.Visible AndAlso (frm.PIECE_LENGTH_STATUS = 1) Then
                            Return Lt("Automation flats require length to match specifications.")
                        ElseIf frm.picHeightWarn.Visible AndAlso (frm.PIECE_HEIGHT_STATUS = 1) Then
                            ' A status-1 height is still accepted when it is strictly between
                            ' 6.125 and 12 and the container code is "E". For example, 8 in "E"
                            ' passes and 8 in "T" fails.
                            If Not ((.PieceHeight > 6.125) AndAlso (.PieceHeight < 12)) OrElse .USContainerTypeCode <> "E" Then
                                Return Lt("Automation flats require height to match specifications.")
                            End If
                        ElseIf frm.picThicknessWarn.Visible AndAlso (frm.PIECE_THICKNESS_STATUS = 1) Then
                            ' This is the last of the three size checks for automation and
                            ' cotrayed flats.
                            Return Lt("Automation flats requirs thickness to match specifications.")
                        End If
                    End If
                    'Cant make flat that doesnt qualify as either
                    If .PieceType = "FLAT" AndAlso (GetAnyNumber(frm.txtPieceLength.Text) <= 11.5 AndAlso GetAnyNumber(frm.txtPieceHeight.Text) <= 6.125 AndAlso GetAnyNumber(frm.txtPieceThickness.Text) <= 0.25) Then
                        Return Lt("Flats need to have length > 11.5"" or height > 6.125"" or thickness > 0.25"".")
                    End If

                    If (.PieceType = "PARCEL") Then
                        ' The parcel size rules below apply only when MailClass is 111. Their
                        ' messages refer to Ground Advantage.
                        If .MailClass = 111 Then
                            ' GetAnyNumber turns the box text into a number for the arithmetic
                            ' below.
                            Dim lngth As Double = GetAnyNumber(frm.txtPieceLength.Text)
                            Dim hght As Double = GetAnyNumber(frm.txtPieceHeight.Text)
                            Dim thick As Double = GetAnyNumber(frm.txtPieceThickness.Text)
                            Dim girth As Double

                            ' The length must be at least as large as both other sides. For
                            ' example, 10 × 12 × 4 fails.
                            If lngth < hght OrElse lngth < thick Then
                                Return Lt("The length of a parcel must be the longest side.")
                            End If

                            ' For tube or roll parcels, the girth is the thickness value alone.
                            ' For every other parcel it is twice the sum of the height and the
                            ' thickness.
                            If .ParcelType = "TUBEROLL" Then
                                girth = thick
                            Else
                                ' For example, height 20 and thickness 15 give a girth of 70.
                                girth = 2 * (hght + thick)
                            End If

                            ' With length 40, height 25 and thickness 20, the girth is 90 and the
                            ' total is exactly 130, which passes. A length of 41 gives 131 and
                            ' fails.
                            If lngth + girth > 130 Then
                                Return Lt("Ground advantage parcels cannot exceed 130 inches in length and girth")
                            End If

                        End If
                    End If

                    ' The aspect-ratio rule applies to letters and cards unless they are flagged
                    ' non-machinable.
                    If (.PieceType = "LETTER" OrElse .PieceType = "CARD") AndAlso Not .SimpleNonMachinable Then

                        ' The ratio is length divided by height. For example, 9.5 / 4.125 is about
                        ' 2.30, which passes, and 6 / 5 is 1.2, which fails.
                        Dim aspectRatio As Double = GetAnyNumber(frm.txtPieceLength.Text) / GetAnyNumber(frm.txtPieceHeight.Text)
                        Const nonmin = 1.3
                        Const nonmax = 2.5
                        ' The exception compares raw text, so only the exact strings "5.5" and
                        ' "4.25" match.
                        Const sixteenth = "5.5"
                        Const eigth = "4.25"
                        ' Ratios outside the closed range 1.3 to 2.5 fail unless the exception
                        ' below applies.
                        If aspectRatio < nonmin OrElse aspectRatio > nonmax Then
                            ' A card entered exactly as 5.5 by 4.25 has a ratio of about 1.29,
                            ' which is below 1.3, but it is let through.
                            If Not (frm.txtPieceLength.Text = sixteenth AndAlso frm.txtPieceHeight.Text = eigth AndAlso .PieceType = "CARD") Then
                                Return Lt("Letters and cards must have an aspect ratio between 1.3 and 2.5.")
                            End If
                        End If
                    End If
                    'ok things must match up
                    Dim getCity As String = ""
                    ' getCity and getState are filled in by FindCityStateText from the ZIP text
                    ' entered on the form.
                    Dim getState As String = ""
                    ' The city and state found for the ZIP are compared below with what the user
                    ' typed.
                    FindCityStateText(frm.txtOrigZip.Text, getCity, getState)
                    ' A state of "--" from the lookup is treated as an unknown ZIP.
                    If getState = "--" Then
                        ' An unknown ZIP stops the page before the city and state are compared.
                        Return Lt("The Zipcode entered is not valid.")
                    End If
                    ' Both comparisons use UCase, so a difference in letter case alone does not
                    ' fail.
                    If (UCase(getCity) <> UCase(frm.txtOriginCity.Text)) Then
                        Return Lt("The city entered does not correspond to the Zipcode entered.")
                    ElseIf UCase(getState) <> UCase(frm.txtOrigState.Text) Then
                        ' The state is compared only when the city already matched.
                        Return Lt("The state entered does not correspond to the Zipcode entered.")
                    End If
                    ' For electronic files, a locale and a nine-character ZIP are also required.
                    If .DoMailDat Then
                        If String.IsNullOrWhiteSpace(frm.txtOrigLocale.Text) Then
                            Return Lt("A locale is necessary to create electronic files.")
                        End If
                        ' The raw text length is counted, so a ZIP written with a separator, such
                        ' as 10 characters with a hyphen, fails this check.
                        If frm.txtOrigZip.Text.Length <> 9 Then
                            Return Lt("A 9-digit zip code is necessary to create electronic files.")
                        End If
                    End If
                    ' The origin fields are stored only after every location check above has
                    ' passed.
                    .OrigZip = frm.txtOrigZip.Text
                    .OrigCity = frm.txtOriginCity.Text
                    .OrigState = frm.txtOrigState.Text
                    .OrigLocale = frm.txtOrigLocale.Text
                    ' Parcels in any class other than 111 get a machinability check. Its message
                    ' is returned as-is whenever it is not empty.
                    If .PieceType = "PARCEL" AndAlso (.MailClass <> 111) Then
                        Dim tmpWeight As Double = GetAnyNumber(frm.txtPieceWeight.Text)
                        Dim tmpLength As Double = GetAnyNumber(frm.txtPieceLength.Text)
                        Dim tmpHeight As Double = GetAnyNumber(frm.txtPieceHeight.Text)
                        Dim tmpThickness As Double = GetAnyNumber(frm.txtPieceThickness.Text)
                        ' CheckParcelSizeMachinable receives the four dimensions as numbers. An
                        ' empty result lets the page continue.
                        TMP = CheckParcelSizeMachinable(tmpWeight, tmpLength, tmpHeight, tmpThickness)
                        If TMP <> "" Then
                            Return TMP
                        End If
                    End If
                    'marketing parcels weighing less than 3.3 oz. must be irregular if they do not meet marketing content standards
                    If .MailClass = 101 And .PieceType = "PARCEL" And Not .ContentMarketing And GetAnyNumber(frm.txtPieceWeight.Text) <= 3.3 Then
                        Return Lt("A marketing parcels that does not meet marketing content standards and weighs 3.3oz or less must be sent as an irregular parcel.")
                    End If
                    ' Destination entry counts only when its box is both checked and enabled. It
                    ' then needs at least one entry in DropPointList.
                    If frm.chkDestinationEntry.Checked And frm.chkDestinationEntry.Enabled And frm.DropPointList.Count = 0 Then
                        Return Lt("Origin is claimed as a destination entry but no destination entry information is listed.")
                    End If
                End With
            ' This page checks payment and postage details, then the bundle, tray, bag and pallet
            ' limits, and may adjust the stored piece thickness to match the tray fills.
            Case 4
                ' A payment method must be selected before the EPS account check below can apply.
                If frm.cmbPaymentMethod.SelectedIndex = -1 Then
                    Return Lt("At least one Payment Method option must be selected")
                End If
                ' An EPS payment needs a non-blank account number in the extra field.
                If DISPLAY_PAYMENT_EPS = SelectedComboItem(frm.cmbPaymentMethod) AndAlso String.IsNullOrWhiteSpace(frm.txtPaymentMethodExtra.Text) Then
                    Return Lt("An account number is necessary when using an EPS account.")
                End If
                ' A postage type must be selected before the type-specific extra fields are
                ' checked.
                If frm.cmbPostageType.SelectedIndex = -1 Then
                    Return Lt("At least one postage type must be selected.")
                End If
                ' Each postage type that needs extra data checks the same text box. Any other type
                ' needs nothing more.
                Select Case SelectedComboItem(frm.cmbPostageType)
                    Case DISPLAY_POSTAGETYPE_PRECANCELEDSTAMP
                        ' Precanceled stamps need a stamp price in the extra field.
                        If String.IsNullOrWhiteSpace(frm.txtPostageTypeExtra.Text) Then
                            Return Lt("A stamp price needs to be entered for precancelled stamps.")
                        ElseIf GetAnyNumber(frm.txtPostageTypeExtra.Text.Replace("$", String.Empty)) = 0 Then
                            Return Lt("A numeric stamp price, greater than 0, must be entered.")
                        End If
                    Case DISPLAY_POSTAGETYPE_METERED, DISPLAY_POSTAGETYPE_SMARTMETER
                        ' Both meter types need a serial number in the extra field.
                        If String.IsNullOrWhiteSpace(frm.txtPostageTypeExtra.Text) Then
                            Return Lt("A meter serial number must be entered for metered mail.")
                        End If
                    Case DISPLAY_POSTAGETYPE_FEDERALAGENCY
                        ' Federal agency mail needs a chargeback code in the extra field.
                        If String.IsNullOrWhiteSpace(frm.txtPostageTypeExtra.Text) Then
                            Return Lt("A chargeback code must be entered for mail charged to a federal agency.")
                        End If
                End Select
                ' The literal text "Nonprofit Number" is treated the same as an empty box, because
                ' the code compares against it directly.
                If frm.optNonProfit.Checked AndAlso (frm.txtNonProfitNumber.Text = "Nonprofit Number" OrElse String.IsNullOrWhiteSpace(frm.txtNonProfitNumber.Text)) Then
                    Return Lt("A non-profit number must be supplied.")
                End If


                '*************************************************************************************
                'CHECK PER PAGE CREDIBILITY
                '*************************************************************************************
                Dim bundMin As Integer = 0
                ' bundMin and bundMax start at 0 and receive their values from GetBundleFills
                ' before they are used.
                Dim bundMax As Integer = 0
                Dim trayLimit As Integer
                Dim t2Limit As Integer
                ' The four limits are parsed once from the form here, and the same parsed values
                ' are used in all the comparisons that follow.
                Dim blmx As Integer = GetAnyInteger(frm.txtBunMax.Text)
                Dim t1fm As Integer = GetAnyInteger(frm.txt1FootTrayMax.Text)
                Dim t2fm As Integer = GetAnyInteger(frm.txt2FootTrayMax.Text)
                Dim bwmx As Double = GetAnyDouble(frm.txtMaxBagWeight.Text)
                With typeAutomate.JobFlow(JobNumber).USSortOptions
                    ' This call provides the bundle range that CheckVariance and the next two
                    ' comparisons work from.
                    Call GetBundleFills(bundMin, bundMax)
                    ' CheckVariance may prompt the user, and a Cancel result aborts the page.
                    ' Everything else in this chain is ElseIf, so only the first failure is
                    ' reported.
                    If DialogResult.Cancel = frm.CheckVariance(bundMin, bundMax) Then
                        Return Lt("User canceled due to bundle maximum.")
                    ElseIf blmx > bundMax Then
                        ' The computed maximum is appended to the message. For example, entering
                        ' 60 against a maximum of 50 reports "Maximum = 50".
                        Return Lt("The bundle maximum is too high.") & Environment.NewLine & Lt("Maximum") & Le(" = ") & bundMax
                    ElseIf blmx < bundMin Then
                        ' A bundle maximum below the computed minimum fails.
                        Return Lt("The bundle maximum must be equal or greater than the minimum.")
                    ElseIf frm.txt1FootTrayMax.Visible AndAlso t1fm = 0 Then
                        Return Lt("A fill amount must be entered for each container in the mailing.")
                    ElseIf frm.txt2FootTrayMax.Visible AndAlso t2fm = 0 Then
                        Return Lt("A fill amount must be entered for each container in the mailing.")
                    ElseIf frm.txtMaxBagWeight.Visible AndAlso bwmx = 0 Then
                        ' The bag weight must also be non-zero, but only when its box is shown.
                        Return Lt("A bag weight maximum needs to be set.") & Environment.NewLine & Lt("Hit ""Default Values"" for default.")
                    ElseIf GetAnyInteger(frm.txtPalletWeightLinearFeet.Text) = 0 Then
                        Return Lt("A pallet maximum needs to be set.") & Environment.NewLine & Lt("Hit ""Default Values"" for default.")
                    ' For these four container codes the box holds a weight, and 600 to 2100
                    ' inclusive passes. For example, 2200 fails and 500 fails.
                    ElseIf .USContainerTypeCode = "R" Or .USContainerTypeCode = "S" Or .USContainerTypeCode = "P" Or .USContainerTypeCode = "N" Then
                        If GetAnyInteger(frm.txtPalletWeightLinearFeet.Text) > 2100 Then
                            Return Lt("The maximum weight of content on a pallet is 2100lbs.")
                        ElseIf GetAnyInteger(frm.txtPalletWeightLinearFeet.Text) < 600 Then
                            Return Lt("The maximum weight of a pallet cannot be less than 600lbs.")
                        End If
                    ElseIf .USContainerTypeCode = "T" Then
                        ' For code "T", the result of ContainersToLinearfeet must fall from 36 to
                        ' 72 inclusive.
                        If ContainersToLinearfeet(GetAnyInteger(frm.txtPalletWeightLinearFeet.Text), "T") > 72 Then
                            Return Lt("The maximum number of flat trays is 48.")
                        ElseIf ContainersToLinearfeet(GetAnyInteger(frm.txtPalletWeightLinearFeet.Text), "T") < 36 Then
                            Return Lt("The minimum number of flat trays is 36.")
                        End If
                    ElseIf ContainersToLinearfeet(GetAnyInteger(frm.txtPalletWeightLinearFeet.Text), .USContainerTypeCode) > 144 Then
                        Return Lt("The maximum number of letter trays is 36. (12 layers)")
                    ElseIf ContainersToLinearfeet(GetAnyInteger(frm.txtPalletWeightLinearFeet.Text), .USContainerTypeCode) < 78 Then
                        Return Lt("The minimum number of letter trays is 72. (6 layers)")
                    End If

                    ' A ceiling of zero turns off its own check below. Codes not listed in the
                    ' Select Case keep zero tray and bag ceilings, so only the bundle ceiling
                    ' applies to them.
                    Dim oneFootTrayCeiling As Double = 0D
                    Dim twoFootTrayCeiling As Double = 0D
                    ' bundleCeiling is set once here and is never changed by the Select Case
                    ' below.
                    Dim bundleCeiling As Double = 2285.714285714286
                    Dim bagWeightCeiling As Double = 0D
                    Select Case .USContainerTypeCode
                        Case "12"
                            ' Code "12" sets both tray ceilings and leaves the bag ceiling at
                            ' zero.
                            oneFootTrayCeiling = 2928.5714285714284
                            twoFootTrayCeiling = 6000.0
                        Case "E1"
                            ' For "E1", the one-foot ceiling depends on the stored piece height
                            ' through CalculateAngleBack.
                            twoFootTrayCeiling = 6214.285714285714
                            Dim angleBack As Double = CalculateAngleBack(4.625, .PieceHeight)
                            ' A -1 from CalculateAngleBack sets the ceiling to zero, which turns
                            ' the one-foot ceiling check off.
                            If -1 = angleBack Then
                                oneFootTrayCeiling = 0
                            Else
                                ' For example, an angle-back of 3.25 gives (7 / 0.007) × 2 = 2000.
                                oneFootTrayCeiling = ((10.25 - angleBack) / 0.007) * 2
                            End If
                        Case "E"
                            twoFootTrayCeiling = 6214.285714285714
                            ' For "E", the one-foot ceiling is the same as the two-foot ceiling.
                            oneFootTrayCeiling = twoFootTrayCeiling
                        Case "T"
                            twoFootTrayCeiling = 6428.571428571428
                            ' For "T", the one-foot ceiling is likewise the same as the two-foot
                            ' ceiling.
                            oneFootTrayCeiling = twoFootTrayCeiling
                        Case "R", "S", "P"
                            ' Sack and pallet codes cap the bag weight and leave both tray
                            ' ceilings at zero.
                            bagWeightCeiling = 640
                        Case "N"
                            ' A zero bag ceiling means the bag-weight check below never fires for
                            ' "N".
                            bagWeightCeiling = 0
                    End Select

                    ' bundleCeiling is a fixed nonzero constant, so the bundle ceiling applies to every
                    ' container code.
                    If blmx > bundleCeiling AndAlso bundleCeiling <> 0 Then
                        ' A value above a ceiling fails only while that ceiling is non-zero.
                        Return Lt("Bundle maximum is unreasonably high.")
                    ElseIf t1fm > oneFootTrayCeiling AndAlso oneFootTrayCeiling <> 0 Then
                        ' This compares the one-foot fill with the one-foot ceiling chosen above.
                        Return Lt("Tray maximum is unreasonably high.")
                    ElseIf t2fm > twoFootTrayCeiling AndAlso twoFootTrayCeiling <> 0 Then
                        ' This compares the two-foot fill with the two-foot ceiling chosen above.
                        Return Lt("Tray maximum is unreasonably high.")
                    ElseIf bwmx > bagWeightCeiling AndAlso bagWeightCeiling <> 0 Then
                        ' This compares the bag weight with the bag ceiling chosen above.
                        Return Lt("Bag weight is unreasonably high.")
                    ' The tray-fill reconciliation continues the same ElseIf chain, so it runs
                    ' only when none of the ceiling checks failed.
                    ElseIf .USContainerTypeCode = "12" Then
                        ' Both limits are computed from the current stored thickness before either
                        ' adjustment below. The one-foot comparison therefore uses a limit based
                        ' on the original thickness, even if the two-foot step changes it.
                        t2Limit = GetContainerMaxMin("MAX", .PieceWeight, .PubRAWeight, .PieceThickness, .PieceLength, .PieceHeight, .HasAnyAutomation, .Presorted, .SimpleCotrayed, .HasAnyCarrierRoute, .MailClass, .USContainerTypeCode, .PieceType, False)
                        trayLimit = GetContainerMaxMin("MAX", .PieceWeight, .PubRAWeight, .PieceThickness, .PieceLength, .PieceHeight, .HasAnyAutomation, .Presorted, .SimpleCotrayed, .HasAnyCarrierRoute, .MailClass, .USContainerTypeCode, .PieceType, True)
                        ' Entering a fill below the computed limit triggers the mismatch prompt.
                        If t2fm < t2Limit Then
                            ' No keeps the thickness and fails the page; Yes goes on to replace
                            ' the piece thickness with one derived from the tray fill.
                            If MsgBoxResult.No = MsgBox(Lt("Your piece thickness does not match your 2ft tray maximum.") & System.Environment.NewLine & Lt("Do you want to adjust your piece thickness to match?"), MsgBoxStyle.Information + MsgBoxStyle.YesNo, Lt("Mismatch")) Then
                                Return Lt("Piece thickness and tray fill do not match the tray dimensions.")
                            ElseIf t2fm = 0 Then
                                Return Lt("Two foot tray fill is zero.")
                            ElseIf frm.IsValidPieceDimension("THICKNESS", 21 / t2fm) Then
                                ' For example, a two-foot fill of 150 stores 21 / 150 = 0.14.
                                .PieceThickness = 21 / t2fm
                            Else
                                Return Lt("Tray fill creates a thickness that is invalid for the piece.")
                            End If
                        End If
                        ' The one-foot step follows the same pattern, with 10.25 as the numerator.
                        If t1fm < trayLimit Then
                            ' Answering No fails the page without changing the thickness.
                            If MsgBoxResult.No = MsgBox(Lt("Your piece thickness does not match your 1ft tray maximum.") & System.Environment.NewLine & Lt("Do you want to adjust your piece thickness to match?"), MsgBoxStyle.Information + MsgBoxStyle.YesNo, Lt("Mismatch")) Then
                                Return Lt("Piece thickness and tray fill do not match the tray dimensions.")
                            ElseIf t1fm = 0 Then
                                Return Lt("One foot tray fill is zero.")
                            ElseIf frm.IsValidPieceDimension("THICKNESS", 10.25 / t1fm) Then
                                ' For example, a one-foot fill of 50 stores 10.25 / 50 = 0.205.
                                .PieceThickness = 10.25 / t1fm
                            Else
                                Return Lt("Tray fill creates a thickness that is invalid for the piece.")
                            End If
                        End If
                    ' For "E1", both limits are again computed before either adjustment, and both
                    ' derive the thickness from 21.75.
                    ElseIf .USContainerTypeCode = "E1" Then
                        ' The False and True final arguments produce the two-foot and one-foot
                        ' limits, matching how they are used for "12" above.
                        t2Limit = GetContainerMaxMin("MAX", .PieceWeight, .PubRAWeight, .PieceThickness, .PieceLength, .PieceHeight, .HasAnyAutomation, .Presorted, .SimpleCotrayed, .HasAnyCarrierRoute, .MailClass, .USContainerTypeCode, .PieceType, False)
                        trayLimit = GetContainerMaxMin("MAX", .PieceWeight, .PubRAWeight, .PieceThickness, .PieceLength, .PieceHeight, .HasAnyAutomation, .Presorted, .SimpleCotrayed, .HasAnyCarrierRoute, .MailClass, .USContainerTypeCode, .PieceType, True)
                        If t2fm < t2Limit Then
                            ' Answering No to the mismatch prompt fails the page.
                            If MsgBoxResult.No = MsgBox(Lt("Your piece thickness does not match your EMM tray maximum.") & System.Environment.NewLine & Lt("Do you want to adjust your piece thickness to match?"), MsgBoxStyle.Information + MsgBoxStyle.YesNo, Lt("Mismatch")) Then
                                Return Lt("Piece thickness and tray fill do not match the tray dimensions.")
                            ElseIf t2fm = 0 Then
                                Return Lt("Two foot tray fill is zero.")
                            Else
                                If frm.IsValidPieceDimension("THICKNESS", 21.75 / t2fm) Then
                                    ' For example, a fill of 145 stores 21.75 / 145 = 0.15.
                                    .PieceThickness = 21.75 / t2fm
                                Else
                                    Return Lt("Tray fill creates a thickness that is invalid for the piece.")
                                End If
                            End If
                        End If
                        ' The one-foot step compares against trayLimit with the angled-back
                        ' wording. If the two-foot step already changed the thickness, this one
                        ' overwrites it.
                        If t1fm < trayLimit Then
                            If MsgBoxResult.No = MsgBox(Lt("Your piece thickness does not match your 1ft tray maximum with pieces angled back.") & System.Environment.NewLine & Lt("Do you want to adjust your piece thickness to match?"), MsgBoxStyle.Information + MsgBoxStyle.YesNo, Lt("Mismatch")) Then
                                Return Lt("Piece thickness and tray fill do not match the tray dimensions.")
                            ElseIf t1fm = 0 Then
                                Return Lt("One foot tray fill is zero.")
                            Else
                                If frm.IsValidPieceDimension("THICKNESS", 21.75 / t1fm) Then
                                    ' Both fills use the same numerator, so the later one decides
                                    ' the stored thickness.
                                    .PieceThickness = 21.75 / t1fm
                                Else
                                    Return Lt("Tray fill creates a thickness that is invalid for the piece.")
                                End If
                            End If
                        End If
                    ' For "E", only one limit is computed, with False as the final argument, and
                    ' it is compared with the one-foot fill.
                    ElseIf .USContainerTypeCode = "E" Then
                        ' Code "E" computes no second limit.
                        trayLimit = GetContainerMaxMin("MAX", .PieceWeight, .PubRAWeight, .PieceThickness, .PieceLength, .PieceHeight, .HasAnyAutomation, .Presorted, .SimpleCotrayed, .HasAnyCarrierRoute, .MailClass, .USContainerTypeCode, .PieceType, False)

                        ' Entering a one-foot fill below the limit triggers the prompt.
                        If t1fm < trayLimit Then
                            If MsgBoxResult.No = MsgBox(Lt("Your piece thickness does not match your EMM tray maximum.") & System.Environment.NewLine & Lt("Do you want to adjust your piece thickness to match?"), MsgBoxStyle.Information + MsgBoxStyle.YesNo, Lt("Mismatch")) Then
                                Return Lt("Piece thickness and tray fill do not match the tray dimensions.")
                            ElseIf t1fm = 0 Then
                                Return Lt("EMM tray fill is zero.")
                            Else
                                If frm.IsValidPieceDimension("THICKNESS", 21.75 / t1fm) Then
                                    ' For example, a fill of 87 stores 21.75 / 87 = 0.25.
                                    .PieceThickness = 21.75 / t1fm
                                Else
                                    Return Lt("Tray fill creates a thickness that is invalid for the piece.")
                                End If
                            End If
                        End If
                    ' For "T", the single limit is compared with the two-foot fill.
                    ElseIf .USContainerTypeCode = "T" Then

                        trayLimit = GetContainerMaxMin("MAX", .PieceWeight, .PubRAWeight, .PieceThickness, .PieceLength, .PieceHeight, .HasAnyAutomation, .Presorted, .SimpleCotrayed, .HasAnyCarrierRoute, .MailClass, .USContainerTypeCode, .PieceType, False)

                        If t2fm < trayLimit Then
                            If MsgBoxResult.No = MsgBox(Lt("Your piece thickness does not match your Flat tray maximum.") & System.Environment.NewLine & Lt("Do you want to adjust your piece thickness to match?"), MsgBoxStyle.Information + MsgBoxStyle.YesNo, Lt("Mismatch")) Then
                                Return Lt("Piece thickness and tray fill do not match the tray dimensions.")
                            ElseIf t2fm = 0 Then
                                Return Lt("Flat tray fill is zero.")
                            Else
                                ' The numerator comes from FlatTubMaximumPieceThickness applied to
                                ' the stored length and height, not from a fixed value.
                                Dim minThick As Double = FlatTubMaximumPieceThickness(.PieceLength, .PieceHeight)
                                ' The adjusted thickness is that numerator divided by the flat
                                ' tray fill, and it must pass the same validity check.
                                If frm.IsValidPieceDimension("THICKNESS", minThick / t2fm) Then
                                    .PieceThickness = minThick / t2fm
                                Else
                                    Return Lt("Tray fill creates a thickness that is invalid for the piece.")
                                End If
                            End If
                        End If
                    ' Sack codes "S" and "R" need a bag weight of at least 30, so 29 fails. Code
                    ' "P" is not included in this check.
                    ElseIf .USContainerTypeCode = "S" OrElse .USContainerTypeCode = "R" Then
                        'Add a minimum bag weight
                        If bwmx < 30 Then
                            Return Lt("A minimum of 30lbs is required for sacks to allow required flexibility.")
                        End If
                    End If
                End With
            ' The publication page checks the additional-piece option, ride-along sizes, percent
            ' advertising, subscriber markers and firm bundles.
            Case 5
                '*************************************************************************************
                'CHECK PER PAGE CREDIBILITY
                '*************************************************************************************
                With typeAutomate.JobFlow(JobNumber).USSortOptions
                    ' Convert.ToInt32 counts the checked options, so a sum of 0 means none of the
                    ' three is chosen.
                    If Convert.ToInt32(frm.optPubNone.Checked) + Convert.ToInt32(frm.optRepositionable.Checked) + Convert.ToInt32(frm.optRideAlong.Checked) = 0 Then
                        Return Lt("You must select at least one additional.")
                    End If
                    'Only one option may be selected
                    If Convert.ToInt32(frm.optPubNone.Checked) + Convert.ToInt32(frm.optRepositionable.Checked) + Convert.ToInt32(frm.optRideAlong.Checked) > 1 Then
                        Return Lt("Only one additional may be selected.")
                    End If
                    'If the user is claiming their publications piece as a ride-along we must run certain checks
                    If frm.optRideAlong.Checked Then
                        'check that ride-along pub pieces weight doesnt exceed certain amounts
                        If GetAnyNumber(frm.txtPubWeight.Text) > .PieceWeight Or GetAnyNumber(frm.txtPubWeight.Text) > 3.3 Then
                            Return Lt("Ride-along pieces cannot weigh more than 3.3 oz. or the host piece weight.")
                        End If
                        ' Each ride-along dimension is compared with the matching stored host
                        ' dimension, so any single larger side fails.
                        If GetAnyNumber(frm.txtPubThickness.Text) > .PieceThickness Or GetAnyNumber(frm.txtPubLength.Text) > .PieceLength Or GetAnyNumber(frm.txtPubHeight.Text) > .PieceHeight Then
                            Return Lt("Ride-along pieces cannot exceed the dimensions of the host piece.")
                        End If
                        ' The zero checks come after the size checks, so an oversized entry is
                        ' reported before a zero one.
                        If GetAnyNumber(frm.txtPubWeight.Text) = 0 Then
                            Return Lt("Ride-along weight must be greater than 0.")
                        End If
                        ' A zero ride-along thickness fails.
                        If GetAnyNumber(frm.txtPubThickness.Text) = 0 Then
                            Return Lt("Ride-along thickness must be greater than 0.")
                        End If
                        ' A zero ride-along length fails.
                        If GetAnyNumber(frm.txtPubLength.Text) = 0 Then
                            Return Lt("Ride-along length must be greater than 0.")
                        End If
                        ' A zero ride-along height fails.
                        If GetAnyNumber(frm.txtPubHeight.Text) = 0 Then
                            Return Lt("Ride-along height must be greater than 0.")
                        End If
                    End If
                    'make sure that a proper precentage has been entered
                    If frm.txtPercentAdvertising.Text = "" Or IsNumeric(frm.txtPercentAdvertising.Text) = False Then
                        Return Lt("You must enter a numeric value for percent advertising")
                    End If
                    ' The range 0 to 100 is inclusive. For example, 100 passes and 101 fails.
                    If Val(frm.txtPercentAdvertising.Text) > 100 Or Val(frm.txtPercentAdvertising.Text) < 0 Then
                        Return Lt("Percentages range from 0 to 100")
                    End If
                    'If the percent advertisement is less than 10 then it must be listed as 0
                    If (GetAnyNumber(frm.txtPercentAdvertising.Text) < 10 And GetAnyNumber(frm.txtPercentAdvertising.Text) <> 0) And (.Profit_nonProfit <> "PROFIT" Or frm.chkClassroom.Checked) Then
                        Return Lt("Advertising percent less than 10% must be listed as 0%.")
                    End If
                    'added to make sure both sides of a subscriber yes/no are known.
                    If frm.cmbSubscriberField.Text <> "" Then
                        ' Whitespace-only markers count as missing.
                        If String.IsNullOrWhiteSpace(frm.txtSubscriberYes.Text) OrElse String.IsNullOrWhiteSpace(frm.txtSubscriberNo.Text) Then
                            Return Lt("If using a subscriber copies field, you must define what denotes a subscriber and what does not.")
                        ElseIf frm.txtSubscriberYes.Text = frm.txtSubscriberNo.Text Then
                            Return Lt("What denotes a subscriber cannot be the same in both cases.")
                        End If
                    End If
                    ' A publication title is required before the firm-bundle checks below are
                    ' reached.
                    If frm.cmbPubTitle.Text = "" Then
                        Return Lt("A publication must be selected.")
                    ElseIf frm.chkMakeFirmBundles.Checked And (Not IsNumeric(frm.txtFirmMin.Text) Or frm.txtFirmMin.Text = "") Then
                        Return Lt("If firm bundles are used a number must be entered for the minimum.")
                    ElseIf frm.chkMakeFirmBundles.Checked And Val(frm.txtFirmMin.Text) < 2 Then
                        Return Lt("Firm bundles require a number of 2 or greater as the minimum.")
                    End If
                End With

            ' Any page number without its own branch is reported as invalid, and nothing is
            ' stored.
            Case Else
                ' The two message parts are translated separately and joined with a line break.
                Return Lt("Page information is invalid.") & System.Environment.NewLine & Lt("Contact Contoso Support.")


        End Select
        ' Reaching this line means the selected page passed every check, and the empty string is
        ' the success result.
        Return String.Empty
    End Function

End Module
