' Copies the current job's saved sort choices back onto one page of the sort wizard form, so a
' page shows what was chosen before. The page number picks which block of controls is filled:
' parties and dates, mail class and handling, piece size and drop points, postage and containers,
' publication data, or advanced pallets. Saved codes are mapped onto fixed display strings and are
' selected only when the combo already holds that string; otherwise the combo keeps its current
' selection or gets a fixed default. Some form methods are called between steps to rebuild
' dependent lists, so the order of steps within a page matters.
Partial Module JWiz_modSortControls

    ''' <summary>
    ''' Fills only the controls of the page given by currentlyShowing (1 to 5 or 99); any other
    ''' number leaves the form unchanged. The form's combos must already hold their items, because
    ''' every saved value is located by matching item text. Success is never set to False here, so
    ''' the result is always True.
    ''' </summary>
    Private Function LoadPrevFormSortationStuff(ByRef frm As FormSortation, ByRef currentlyShowing As Short) As Boolean
        Dim value1 As Integer
        Dim value2 As Integer
        Dim Success As Boolean = True
        ' Read once from JobFlow(JobNumber), so the saved choices are those of whichever job
        ' JobNumber points at when the page loads.
        Dim sortChoices As USSortOptions = JobFlow(JobNumber).USSortOptions

        'address info (Sort questions)
        Select Case currentlyShowing
            ' The IMB mailer ID choice near the end of this page reads the party selections made
            ' first, so the party blocks must run before it.
            Case 1
                'mailing date
                If JobFlow(JobNumber).MailingDate >= frm.DTPicker.MinDate AndAlso JobFlow(JobNumber).MailingDate <= frm.DTPicker.MaxDate Then
                    ' The date is taken from the job first, then from the saved sort choices, then
                    ' today, and only if it lies within the picker's range, which stops the picker
                    ' rejecting an out-of-range value.
                    frm.DTPicker.Value = JobFlow(JobNumber).MailingDate
                ElseIf sortChoices.MailingDate >= frm.DTPicker.MinDate AndAlso sortChoices.MailingDate <= frm.DTPicker.MaxDate Then
                    frm.DTPicker.Value = sortChoices.MailingDate
                ElseIf Now >= frm.DTPicker.MinDate AndAlso Now <= frm.DTPicker.MaxDate Then
                    frm.DTPicker.Value = Now
                Else
                    frm.DTPicker.Value = frm.DTPicker.MaxDate
                End If
                ' Runs after whichever source was chosen, so a saved date in the past is moved up
                ' to now; for example a valid mailing date of yesterday is first set and then
                ' replaced by the current time.
                If frm.DTPicker.Value < Now Then
                    frm.DTPicker.Value = CDate(Now)
                End If

                'permit holder
                If sortChoices.PermitHolder IsNot Nothing Then
                    If sortChoices.PermitHolder.CustomerName <> "" Then
                        ' IndexOf returns -1 when the name is not in the list, which leaves the
                        ' combo with no selection.
                        frm.cmbPermitHolder.SelectedIndex = frm.cmbPermitHolder.Items.IndexOf(sortChoices.PermitHolder.CustomerName)
                        If frm.cmbPermitHolder.SelectedIndex <> -1 Then
                            ' Called before the mailer ID combo is searched below, so the search
                            ' sees the items this call leaves in that combo.
                            frm.SelectMailerID(frm.cmbPermitHolder.SelectedItem.ToString, frm.cmbPermitHolderMailerID)
                        End If
                    End If
                    If sortChoices.PermitHolder.USMailerID IsNot Nothing AndAlso sortChoices.PermitHolder.USMailerID.MailerID <> "" Then
                        For index = 0 To frm.cmbPermitHolderMailerID.Items.Count - 1
                            ' The match uses the text of the whole USMailerID object, not just its
                            ' MailerID field, so it works only when that text equals the combo
                            ' item's text.
                            If frm.cmbPermitHolderMailerID.Items(index).ToString = sortChoices.PermitHolder.USMailerID.ToString Then
                                frm.cmbPermitHolderMailerID.SelectedIndex = index
                                Exit For
                            End If
                        Next
                        If frm.cmbPermitHolder.SelectedIndex <> -1 Then
                            ' Called after the mailer ID step and before the permit search below,
                            ' so cmbPermit is searched with whatever items this call leaves in it.
                            frm.SelectPermitID(frm.cmbPermitHolder.SelectedItem.ToString, frm.cmbPermit)
                        End If
                    End If
                    If sortChoices.PermitHolder.USPermit IsNot Nothing AndAlso
                       Not String.IsNullOrWhiteSpace(sortChoices.PermitHolder.USPermit.PermitNumber) Then
                        ' Looks for the permit's full text first and falls back to the bare permit
                        ' number; if neither is found, value2 stays -1 and the permit combo is
                        ' left with no selection.
                        value2 = frm.cmbPermit.Items.IndexOf(sortChoices.PermitHolder.USPermit.ToString)
                        If value2 = -1 Then
                            value2 = frm.cmbPermit.Items.IndexOf(sortChoices.PermitHolder.USPermit.PermitNumber)
                        End If
                        frm.cmbPermit.SelectedIndex = value2
                    End If
                End If

                'mailing agent
                If sortChoices.MailingAgent IsNot Nothing Then
                    If sortChoices.MailingAgent.CustomerName <> "" Then
                        frm.cmbMailingAgent.SelectedIndex = frm.cmbMailingAgent.Items.IndexOf(sortChoices.MailingAgent.CustomerName)
                        If frm.cmbMailingAgent.SelectedIndex <> -1 Then
                            ' Mailer IDs are loaded only for a real agent, so choosing the first
                            ' entry leaves the agent mailer ID combo as it was.
                            If frm.cmbMailingAgent.SelectedIndex > 0 Then 'first item = "None"
                                frm.SelectMailerID(frm.cmbMailingAgent.SelectedItem.ToString, frm.cmbMailingAgentMailerID)
                            End If
                        End If
                    End If
                    ' Runs even when the agent name was not found, so a mailer ID can be selected
                    ' from whatever the combo already holds.
                    If sortChoices.MailingAgent.USMailerID IsNot Nothing AndAlso sortChoices.MailingAgent.USMailerID.MailerID <> "" Then
                        For index = 0 To frm.cmbMailingAgentMailerID.Items.Count - 1
                            If frm.cmbMailingAgentMailerID.Items(index).ToString = sortChoices.MailingAgent.USMailerID.ToString Then
                                frm.cmbMailingAgentMailerID.SelectedIndex = index
                                Exit For
                            End If
                        Next
                    End If
                End If

                'prepared for
                If sortChoices.PreparedFor IsNot Nothing Then
                    If sortChoices.PreparedFor.CustomerName <> "" Then
                        frm.cmbPreparedFor.SelectedIndex = frm.cmbPreparedFor.Items.IndexOf(sortChoices.PreparedFor.CustomerName)
                        If frm.cmbPreparedFor.SelectedIndex <> -1 Then
                            frm.SelectMailerID(frm.cmbPreparedFor.SelectedItem.ToString, frm.cmbPreparedForMailerID)
                        End If
                    End If
                    ' Same search as for the other parties: the first item whose text equals the
                    ' saved mailer ID's text is selected, and no match leaves the selection alone.
                    If sortChoices.PreparedFor.USMailerID IsNot Nothing AndAlso sortChoices.PreparedFor.USMailerID.MailerID <> "" Then
                        For index = 0 To frm.cmbPreparedForMailerID.Items.Count - 1
                            If frm.cmbPreparedForMailerID.Items(index).ToString = sortChoices.PreparedFor.USMailerID.ToString Then
                                frm.cmbPreparedForMailerID.SelectedIndex = index
                                Exit For
                            End If
                        Next
                    End If
                Else
                    ' With no saved prepared-for party, the combo defaults to the permit holder's
                    ' name, but its mailer ID combo is not loaded in this case.
                    If sortChoices.PermitHolder IsNot Nothing AndAlso sortChoices.PermitHolder.CustomerName <> "" Then
                        frm.cmbPreparedFor.SelectedIndex = frm.cmbPreparedFor.Items.IndexOf(sortChoices.PermitHolder.CustomerName)
                    End If
                End If

                'imb mailer id
                If sortChoices.UseWhichIMB = "MAILING_AGENT" AndAlso frm.cmbMailingAgent.SelectedIndex <> -1 AndAlso frm.cmbMailingAgentMailerID.SelectedIndex <> -1 Then
                    frm.cmbIMBMailerID.SelectedIndex = 1
                ElseIf sortChoices.UseWhichIMB = "PERPARED_FOR" AndAlso frm.cmbPreparedFor.SelectedIndex <> -1 AndAlso frm.cmbPreparedForMailerID.SelectedIndex <> -1 Then
                    frm.cmbIMBMailerID.SelectedIndex = 2
                Else
                    frm.cmbIMBMailerID.SelectedIndex = 0
                End If

                'files on cd
                frm.chkElectronicFiles.Checked = CBool(sortChoices.DoMailDat Or sortChoices.DoShippingServicesFile)


            Case 2
                'mail class
                Select Case sortChoices.MailClass
                    Case 100
                        If frm.cmbMailClass.Items.Contains(DISPLAY_MAILCLASS_FCM) Then frm.cmbMailClass.SelectedItem = DISPLAY_MAILCLASS_FCM
                    Case 101
                        If frm.cmbMailClass.Items.Contains(DISPLAY_MAILCLASS_MKT) Then frm.cmbMailClass.SelectedItem = DISPLAY_MAILCLASS_MKT
                    Case 102
                        If frm.cmbMailClass.Items.Contains(DISPLAY_MAILCLASS_PER) Then frm.cmbMailClass.SelectedItem = DISPLAY_MAILCLASS_PER
                    Case 103
                        If frm.cmbMailClass.Items.Contains(DISPLAY_MAILCLASS_BPM) Then frm.cmbMailClass.SelectedItem = DISPLAY_MAILCLASS_BPM
                    Case 111
                        If frm.cmbMailClass.Items.Contains(DISPLAY_MAILCLASS_GRA) Then frm.cmbMailClass.SelectedItem = DISPLAY_MAILCLASS_GRA
                End Select
                'piece type
                Select Case sortChoices.PieceType
                    ' Saved piece type words map one to one to display strings; any other word
                    ' selects nothing.
                    Case "LETTER" : If frm.cmbPieceType.Items.Contains(DISPLAY_PIECETYPE_LTR) Then frm.cmbPieceType.SelectedItem = DISPLAY_PIECETYPE_LTR
                    Case "CARD" : If frm.cmbPieceType.Items.Contains(DISPLAY_PIECETYPE_CRD) Then frm.cmbPieceType.SelectedItem = DISPLAY_PIECETYPE_CRD
                    Case "FLAT" : If frm.cmbPieceType.Items.Contains(DISPLAY_PIECETYPE_FLT) Then frm.cmbPieceType.SelectedItem = DISPLAY_PIECETYPE_FLT
                    Case "PARCEL" : If frm.cmbPieceType.Items.Contains(DISPLAY_PIECETYPE_MPC) Then frm.cmbPieceType.SelectedItem = DISPLAY_PIECETYPE_MPC
                    Case "IRREGULARPARCEL" : If frm.cmbPieceType.Items.Contains(DISPLAY_PIECETYPE_IRG) Then frm.cmbPieceType.SelectedItem = DISPLAY_PIECETYPE_IRG
                End Select
                'container type
                Select Case sortChoices.USContainerTypeCode
                    ' Container codes map to display strings; codes "R" and others without a case
                    ' here leave the combo unchanged, even though later pages test for them.
                    Case "12" : If frm.cmbContainerType.Items.Contains(DISPLAY_CONTAINERTYPE_MM) Then frm.cmbContainerType.SelectedItem = DISPLAY_CONTAINERTYPE_MM
                    Case "E" : If frm.cmbContainerType.Items.Contains(DISPLAY_CONTAINERTYPE_EMM) Then frm.cmbContainerType.SelectedItem = DISPLAY_CONTAINERTYPE_EMM
                    Case "E1" : If frm.cmbContainerType.Items.Contains(DISPLAY_CONTAINERTYPE_EMM1) Then frm.cmbContainerType.SelectedItem = DISPLAY_CONTAINERTYPE_EMM1
                    Case "T" : If frm.cmbContainerType.Items.Contains(DISPLAY_CONTAINERTYPE_FLT) Then frm.cmbContainerType.SelectedItem = DISPLAY_CONTAINERTYPE_FLT
                    Case "S" : If frm.cmbContainerType.Items.Contains(DISPLAY_CONTAINERTYPE_SCK) Then frm.cmbContainerType.SelectedItem = DISPLAY_CONTAINERTYPE_SCK
                    Case "N" : If frm.cmbContainerType.Items.Contains(DISPLAY_CONTAINERTYPE_NONE) Then frm.cmbContainerType.SelectedItem = DISPLAY_CONTAINERTYPE_NONE
                End Select
                'palletization
                If sortChoices.BundlesOnPallets Then
                    If sortChoices.MailClass = 102 Or sortChoices.MailClass = 103 Then
                        If frm.cmbPalletization.Items.Contains(DISPLAY_PALLETIZATION_BOP) Then frm.cmbPalletization.SelectedItem = DISPLAY_PALLETIZATION_BOP
                    ElseIf sortChoices.MailClass = 101 Then
                        If sortChoices.PieceType = "PARCEL" Or
                           sortChoices.PieceType = "IRREGULARPARCEL" Then
                            If frm.cmbPalletization.Items.Contains(DISPLAY_PALLETIZATION_POP) Then frm.cmbPalletization.SelectedItem = DISPLAY_PALLETIZATION_POP
                        Else
                            If frm.cmbPalletization.Items.Contains(DISPLAY_PALLETIZATION_BOP) Then frm.cmbPalletization.SelectedItem = DISPLAY_PALLETIZATION_BOP
                        End If
                    End If
                Else
                    ' Without bundles on pallets, classes 100 and 102 get TOP and class 103 gets
                    ' SOP. Class 101 gets SOP for parcels and TOP otherwise. Any other class keeps
                    ' the current selection.
                    If sortChoices.MailClass = 100 Or sortChoices.MailClass = 102 Then
                        If frm.cmbPalletization.Items.Contains(DISPLAY_PALLETIZATION_TOP) Then frm.cmbPalletization.SelectedItem = DISPLAY_PALLETIZATION_TOP
                    ElseIf sortChoices.MailClass = 103 Then
                        If frm.cmbPalletization.Items.Contains(DISPLAY_PALLETIZATION_SOP) Then frm.cmbPalletization.SelectedItem = DISPLAY_PALLETIZATION_SOP
                    ElseIf sortChoices.MailClass = 101 Then
                        If sortChoices.PieceType = "PARCEL" Or
                            sortChoices.PieceType = "IRREGULARPARCEL" Then
                            If frm.cmbPalletization.Items.Contains(DISPLAY_PALLETIZATION_SOP) Then frm.cmbPalletization.SelectedItem = DISPLAY_PALLETIZATION_SOP
                        Else
                            If frm.cmbPalletization.Items.Contains(DISPLAY_PALLETIZATION_TOP) Then frm.cmbPalletization.SelectedItem = DISPLAY_PALLETIZATION_TOP
                        End If
                    End If

                End If
                'mailing in county
                If frm.chkInCounty.Enabled Then
                    'any in county permits should have this set already
                    'out of county must be manually set
                    frm.chkInCounty.Checked = CBool(sortChoices.USInCounty)
                End If

                'machinable
                frm.optMachinable.Checked = sortChoices.SimpleMachinable
                ' Non-machinable is also chosen when a flat does not qualify as machinable, and it
                ' is assigned after the machinable option.
                frm.optNon_Machinable.Checked = CBool(sortChoices.SimpleNonMachinable Or sortChoices.FlatDoesntQualifyMachinable)

                'mail handling type
                Dim temp As String
                ' Three cases feed GetHandlingDisplay: automation with presort or non-automation,
                ' or cotrayed mail, passes the Merged flag and its opposite; non-machinable or
                ' non-automation letters and parcels pass only the last flag as True; everything
                ' else passes the saved automation and presort flags. The piece type is read from
                ' the combo set earlier on this page.
                If CBool(sortChoices.SimpleAutomation And (sortChoices.SimplePresort Or sortChoices.SimpleNonAutomation)) Or sortChoices.SimpleCotrayed Then
                    temp = GetHandlingDisplay(SelectedComboItem(frm.cmbPieceType), sortChoices.MailClass, sortChoices.USContainerTypeCode, sortChoices.Merged, Not sortChoices.Merged, False, False)
                Else
                    If CBool(sortChoices.SimpleNonMachinable Or sortChoices.SimpleNonAutomation) And (sortChoices.PieceType = "LETTER" Or sortChoices.PieceType = "PARCEL") Then
                        temp = GetHandlingDisplay(SelectedComboItem(frm.cmbPieceType), sortChoices.MailClass, sortChoices.USContainerTypeCode, False, False, False, True)
                    Else
                        temp = GetHandlingDisplay(SelectedComboItem(frm.cmbPieceType), sortChoices.MailClass, sortChoices.USContainerTypeCode, False, False, sortChoices.SimpleAutomation, sortChoices.SimplePresort)
                    End If
                End If
                ' The handling text is selected only when it is one of the combo's items, so an
                ' unknown combination leaves the current choice.
                If frm.cmbMailHandling.Items.Contains(temp) Then frm.cmbMailHandling.SelectedItem = temp

                'carrier route
                If sortChoices.CarrierRouteSequence = "WALK" Then
                    If frm.cmbCarrierRoute.Items.Contains(DISPLAY_CARRIERROUTE_WALK) Then frm.cmbCarrierRoute.SelectedItem = DISPLAY_CARRIERROUTE_WALK
                ElseIf sortChoices.SimpleCarrierRoute Then
                    If frm.cmbCarrierRoute.Items.Contains(DISPLAY_CARRIERROUTE_ELOT) Then frm.cmbCarrierRoute.SelectedItem = DISPLAY_CARRIERROUTE_ELOT
                End If
                ' With nothing selected, the NONE entry is used if present, otherwise the first
                ' item; an empty combo stays unselected.
                If frm.cmbCarrierRoute.SelectedIndex = -1 Then
                    If frm.cmbCarrierRoute.Items.Contains(DISPLAY_CARRIERROUTE_NONE) Then
                        frm.cmbCarrierRoute.SelectedItem = DISPLAY_CARRIERROUTE_NONE
                    ElseIf frm.cmbCarrierRoute.Items.Count > 0 Then
                        frm.cmbCarrierRoute.SelectedIndex = 0
                    End If
                End If

                'first class content
                frm.chkContentMarketing.Checked = sortChoices.ContentMarketing
                'uncoded as single piece
                frm.chkUncodedAsSinglePiece.Checked = sortChoices.UncodedAsSinglePiece AndAlso frm.chkUncodedAsSinglePiece.Enabled

            Case 3
                'weight
                frm.txtPieceWeight.Text = sortChoices.PieceWeight.ToString
                'length
                frm.txtPieceLength.Text = sortChoices.PieceLength.ToString
                'height
                frm.txtPieceHeight.Text = sortChoices.PieceHeight.ToString
                'thickness
                frm.txtPieceThickness.Text = sortChoices.PieceThickness.ToString
                'origin info
                frm.txtOrigZip.Text = sortChoices.OrigZip
                frm.txtOriginCity.Text = sortChoices.OrigCity
                frm.txtOrigState.Text = sortChoices.OrigState
                frm.txtOrigLocale.Text = sortChoices.OrigLocale
                'dropoffs
                frm.DropPointList.Clear()
                'soften drop point rules, if there are no valid drop points
                If sortChoices.USDADC.Length = 0 And sortChoices.USDDU.Length = 0 And sortChoices.USDNDC.Length = 0 And sortChoices.USDSCF.Length = 0 Then
                    'put the checkbox down so it doesn't look funny
                    frm.chkDestinationEntry.Top = 960
                    frm.chkDestinationEntry.Enabled = False
                Else
                    Dim newitem As String = ""
                    'note, the strings are comma delimited
                    'break those into an array
                    Dim parts() As String
                    ' Which lists are used depends on the class: 102 takes ADC, 101 and 103 take
                    ' NDC, and all three take SCF and, when any carrier route flag is set, DDU.
                    ' Other classes add nothing, so the box ends up disabled and unchecked below.
                    ' For example class 101 with USDSCF "123,,456" adds "(SCF) 123" and "(SCF)
                    ' 456" after the prefix is passed through Le; the empty piece between the
                    ' commas is skipped.
                    If sortChoices.MailClass = 102 Then
                        parts = Split(sortChoices.USDADC, ",")
                        'placed in a separate list
                        For partIndex = 0 To parts.Length - 1
                            If parts(partIndex).Length > 0 Then frm.DropPointList.Add(Le("(ADC) ") & parts(partIndex))
                        Next
                    End If
                    If sortChoices.MailClass = 101 Or sortChoices.MailClass = 103 Then
                        parts = Split(sortChoices.USDNDC, ",")
                        'placed in a separate list
                        For partIndex = 0 To parts.Length - 1
                            If parts(partIndex).Length > 0 Then frm.DropPointList.Add(Le("(NDC) ") & parts(partIndex))
                        Next
                    End If
                    If sortChoices.MailClass = 101 Or sortChoices.MailClass = 103 Or sortChoices.MailClass = 102 Then
                        parts = Split(sortChoices.USDSCF, ",")
                        'placed in a separate list
                        For partIndex = 0 To parts.Length - 1
                            If parts(partIndex).Length > 0 Then frm.DropPointList.Add(Le("(SCF) ") & parts(partIndex))
                        Next
                        If sortChoices.SimpleCarrierRoute Or sortChoices.SimpleCarrierRouteAutomation Or sortChoices.SimpleCarrierRouteMachinable Or sortChoices.SimpleCarrierRouteNonMachinable Then
                            parts = Split(sortChoices.USDDU, ",")
                            'placed in a separate list
                            For partIndex = 0 To parts.Length - 1
                                If parts(partIndex).Length > 0 Then frm.DropPointList.Add(Le("(DDU) ") & parts(partIndex))
                            Next
                        End If
                    End If
                    'display the thing
                    frm.DisplayDropPointList()
                    'put the checkbox back where it was
                    frm.chkDestinationEntry.Top = 840
                    'there better be something on the slate
                    frm.chkDestinationEntry.Enabled = CBool(frm.DropPointList.Count > 0)
                    If frm.chkDestinationEntry.Enabled = False Then frm.chkDestinationEntry.Checked = False
                End If
            Case 4
                ' The extra labels and boxes are hidden and emptied first, so text left by another
                ' postage type or payment method is not shown for the new one.
                frm.lblPostageTypeExtra.Visible = False
                frm.lblPostageTypeExtra.Text = String.Empty
                frm.txtPostageTypeExtra.Visible = False
                frm.txtPostageTypeExtra.Text = String.Empty
                frm.lblPaymentMethodExtra.Visible = False
                frm.lblPaymentMethodExtra.Text = String.Empty
                frm.txtPaymentMethodExtra.Visible = False
                frm.txtPaymentMethodExtra.Text = String.Empty
                'postage type
                Dim data As String
                Select Case sortChoices.PostageType
                    Case "PRECANCELED STAMPS"
                        If frm.cmbPostageType.Items.Contains(DISPLAY_POSTAGETYPE_PRECANCELEDSTAMP) Then frm.cmbPostageType.SelectedItem = DISPLAY_POSTAGETYPE_PRECANCELEDSTAMP
                        ' Precanceled stamps store the stamp price shown with a dollar sign for
                        ' the current language; metered and smart meter postage store the meter
                        ' serial number, and federal agency postage stores the chargeback code.
                        frm.txtPostageTypeExtra.Text = AddDollarSign(sortChoices.StampPrice.ToString, currentLanguage)
                    Case "PERMIT IMPRINT"
                        If frm.cmbPostageType.Items.Contains(DISPLAY_POSTAGETYPE_PERMITIMPRINT) Then frm.cmbPostageType.SelectedItem = DISPLAY_POSTAGETYPE_PERMITIMPRINT
                    Case "METERED"
                        If frm.cmbPostageType.Items.Contains(DISPLAY_POSTAGETYPE_METERED) Then frm.cmbPostageType.SelectedItem = DISPLAY_POSTAGETYPE_METERED
                        frm.txtPostageTypeExtra.Text = sortChoices.MeterSerialNumber
                    Case "PC POSTAGE"
                        If frm.cmbPostageType.Items.Contains(DISPLAY_POSTAGETYPE_PCPOSTAGE) Then frm.cmbPostageType.SelectedItem = DISPLAY_POSTAGETYPE_PCPOSTAGE
                    Case "SMART METER"
                        If frm.cmbPostageType.Items.Contains(DISPLAY_POSTAGETYPE_SMARTMETER) Then frm.cmbPostageType.SelectedItem = DISPLAY_POSTAGETYPE_SMARTMETER
                        frm.txtPostageTypeExtra.Text = sortChoices.MeterSerialNumber
                    Case "FEDERAL AGENCY"
                        If frm.cmbPostageType.Items.Contains(DISPLAY_POSTAGETYPE_FEDERALAGENCY) Then frm.cmbPostageType.SelectedItem = DISPLAY_POSTAGETYPE_FEDERALAGENCY
                        frm.txtPostageTypeExtra.Text = sortChoices.ChargebackCode
                End Select
                ' An unknown or missing postage type falls back to the first item so the combo
                ' always has a selection when it holds any items.
                If frm.cmbPostageType.SelectedIndex = -1 Then frm.cmbPostageType.SelectedIndex = 0
                ' The extra text set above is saved before UpdatePostageType runs and written back
                ' after it, so the saved value survives the update.
                data = frm.txtPostageTypeExtra.Text
                frm.UpdatePostageType() 'clobbers this extra data
                frm.txtPostageTypeExtra.Text = data

                'payment method
                Select Case JobFlow(JobNumber).mdo.PostagePaymentMethod
                    Case "C" : If frm.cmbPaymentMethod.Items.Contains(DISPLAY_PAYMENT_COMMERCIALPLUPRICING) Then frm.cmbPaymentMethod.SelectedItem = DISPLAY_PAYMENT_COMMERCIALPLUPRICING
                    Case "V" : If frm.cmbPaymentMethod.Items.Contains(DISPLAY_PAYMENT_PLANTVERIFIEDDROPSHIPMENT) Then frm.cmbPaymentMethod.SelectedItem = DISPLAY_PAYMENT_PLANTVERIFIEDDROPSHIPMENT
                    Case "T"
                        If frm.cmbPaymentMethod.Items.Contains(DISPLAY_PAYMENT_EPS) Then frm.cmbPaymentMethod.SelectedItem = DISPLAY_PAYMENT_EPS
                        frm.txtPaymentMethodExtra.Text = sortChoices.CAPSAccountNumber
                    Case "D" : If frm.cmbPaymentMethod.Items.Contains(DISPLAY_PAYMENT_DEBIT) Then frm.cmbPaymentMethod.SelectedItem = DISPLAY_PAYMENT_DEBIT
                    Case "O" : If frm.cmbPaymentMethod.Items.Contains(DISPLAY_PAYMENT_OTHER) Then frm.cmbPaymentMethod.SelectedItem = DISPLAY_PAYMENT_OTHER
                    Case "B" : If frm.cmbPaymentMethod.Items.Contains(DISPLAY_PAYMENT_BILLING) Then frm.cmbPaymentMethod.SelectedItem = DISPLAY_PAYMENT_BILLING
                End Select
                If frm.cmbPaymentMethod.SelectedIndex = -1 Then frm.cmbPaymentMethod.SelectedIndex = 0
                ' Same save and restore as for the postage type, around UpdatePaymentMethod.
                data = frm.txtPaymentMethodExtra.Text
                frm.UpdatePaymentMethod() 'clobbers this extra data
                frm.txtPaymentMethodExtra.Text = data

                'Nonprofit number
                If String.IsNullOrWhiteSpace(sortChoices.NonProfitNumber) Then
                    frm.txtNonProfitNumber.Text = "Nonprofit Number"
                    frm.txtNonProfitNumber.ForeColor = Color.Gray
                Else
                    frm.txtNonProfitNumber.Text = sortChoices.NonProfitNumber
                    frm.txtNonProfitNumber.ForeColor = Color.Black
                End If
                'profit nonprofit
                If sortChoices.NonProfitNumber <> "" Then
                    ' The stored words PROFIT and NON_PROFIT are rewritten on sortChoices as "Y"
                    ' and "N" before being passed to GetAnyBoolean, and the two options are set as
                    ' opposites of that one result.
                    If sortChoices.Profit_nonProfit = "PROFIT" Then
                        sortChoices.Profit_nonProfit = "Y"
                    End If
                    If sortChoices.Profit_nonProfit = "NON_PROFIT" Then
                        sortChoices.Profit_nonProfit = "N"
                    End If
                    frm.optProfit.Checked = GetAnyBoolean(sortChoices.Profit_nonProfit)
                    frm.optNonProfit.Checked = Not GetAnyBoolean(sortChoices.Profit_nonProfit)
                Else
                    ' With no nonprofit number, nonprofit is chosen only when profit is disabled
                    ' and nonprofit enabled; otherwise profit is chosen.
                    If frm.optProfit.Enabled = False And frm.optNonProfit.Enabled = True Then
                        frm.optNonProfit.Checked = True
                    Else
                        frm.optProfit.Checked = True
                    End If
                End If

                ' A Max of -1 is treated as unset, so the fields keep their current text. For
                ' codes "R" and "S" the bag weight is Max times piece weight divided by 16 and
                ' rounded, for example 200 pieces at 1.2 gives 240 / 16 = 15.
                If sortChoices.Groups(2).Max <> -1 Then
                    If (sortChoices.USContainerTypeCode = "R" Or sortChoices.USContainerTypeCode = "S") Then
                        frm.txtMaxBagWeight.Text = Math.Round((sortChoices.Groups(2).Max * sortChoices.PieceWeight) / 16, 0).ToString
                    ElseIf sortChoices.USContainerTypeCode = "E" Then
                        ' Code "E" fills both tray fields from Groups(2); "E1" takes the one-foot
                        ' value from Groups(1); any other code needs Groups(1) set as well.
                        frm.txt2FootTrayMax.Text = Math.Round(CDec(sortChoices.Groups(2).Max), 0).ToString
                        frm.txt1FootTrayMax.Text = Math.Round(CDec(sortChoices.Groups(2).Max), 0).ToString
                    ElseIf sortChoices.USContainerTypeCode = "E1" Then
                        frm.txt2FootTrayMax.Text = Math.Round(CDec(sortChoices.Groups(2).Max), 0).ToString
                        frm.txt1FootTrayMax.Text = Math.Round(CDec(sortChoices.Groups(1).Max), 0).ToString
                    ElseIf sortChoices.Groups(1).Max <> -1 Then
                        frm.txt2FootTrayMax.Text = Math.Round(CDec(sortChoices.Groups(2).Max), 0).ToString
                        frm.txt1FootTrayMax.Text = Math.Round(CDec(sortChoices.Groups(1).Max), 0).ToString
                    End If
                End If

                ' Codes "R", "S" and "N" show the saved Max as is; other codes convert the saved
                ' linear feet with LinearfeetToContainers.
                If (sortChoices.Groups(3).Max <> -1) Or (sortChoices.Groups(3).LinearFeet <> 0) Then
                    If (sortChoices.USContainerTypeCode = "R" Or sortChoices.USContainerTypeCode = "S" Or sortChoices.USContainerTypeCode = "N") Then
                        frm.txtPalletWeightLinearFeet.Text = sortChoices.Groups(3).Max.ToString
                    Else
                        frm.txtPalletWeightLinearFeet.Text = LinearfeetToContainers(sortChoices.Groups(3).LinearFeet, sortChoices.USContainerTypeCode).ToString
                    End If
                Else
                    ' With nothing saved, "R", "S" and "N" default to 2100, code "T" to the
                    ' container count for 72 linear feet, and every other code to that for 144.
                    If (sortChoices.USContainerTypeCode = "R" Or sortChoices.USContainerTypeCode = "S") Then
                        frm.txtPalletWeightLinearFeet.Text = "2100"
                    ElseIf sortChoices.USContainerTypeCode = "N" Then
                        frm.txtPalletWeightLinearFeet.Text = "2100"
                    ElseIf sortChoices.USContainerTypeCode = "T" Then
                        frm.txtPalletWeightLinearFeet.Text = LinearfeetToContainers(72, "T").ToString
                    Else
                        frm.txtPalletWeightLinearFeet.Text = LinearfeetToContainers(144, sortChoices.USContainerTypeCode).ToString
                    End If
                End If

                GetBundleFills(value1, value2)
                ' The saved bundle maximum is shown only when it is nonzero and no larger than
                ' value2 as it stands after GetBundleFills; otherwise the field keeps its current
                ' text.
                If (sortChoices.Groups(0).Max <> 0) And (sortChoices.Groups(0).Max <= value2) Then
                    frm.txtBunMax.Text = sortChoices.Groups(0).Max.ToString
                End If

                ' The overflow box follows the saved AllowOverFlow value.
                frm.chkOptionalOverflow.Checked = CBool(sortChoices.AllowOverFlow)

            Case 5
                'pub title
                For index = 0 To frm.cmbPubTitle.Items.Count - 1
                    ' The first title whose text equals the saved title is selected; no match
                    ' leaves the current selection.
                    If frm.cmbPubTitle.Items(index).ToString = sortChoices.PubTitle Then
                        frm.cmbPubTitle.SelectedIndex = index
                        Exit For
                    End If
                Next
                'ed code
                frm.txtEdCode.Text = sortChoices.PubEditionCode
                'issue date
                If GetDateFromStandardDate(sortChoices.PubIssueDate).Equals(New Date(0)) = False Then
                    frm.dtpIssueDate.Value = GetDateFromStandardDate(sortChoices.PubIssueDate)
                End If
                'news
                frm.chkNews.Checked = sortChoices.News
                'science of agriculture
                frm.chkScienceOfAgriculture.Checked = YesNoToBoolean(sortChoices.ScienceOfAgriculture)
                'classroom
                frm.chkClassroom.Checked = YesNoToBoolean(sortChoices.Classroom)
                'percent adv
                frm.txtPercentAdvertising.Text = sortChoices.PercentAdvertising.ToString
                'subscriber field
                frm.cmbSubscriberField.SelectedIndex = frm.cmbSubscriberField.Items.IndexOf(sortChoices.SubscriberField)
                frm.txtSubscriberYes.Text = sortChoices.SubscriberYes
                frm.txtSubscriberNo.Text = sortChoices.SubscriberNo
                'make a firm
                frm.chkMakeFirmBundles.Checked = sortChoices.FirmBundleMake
                'pub ride along
                If sortChoices.PubRideAlong = 0 Then
                    frm.optPubNone.Checked = True
                    frm.optRideAlong.Checked = False
                    frm.optRepositionable.Checked = False
                ElseIf sortChoices.PubRideAlong = 1 Then
                    frm.optPubNone.Checked = False
                    frm.optRideAlong.Checked = True
                    frm.optRepositionable.Checked = False
                ElseIf sortChoices.PubRideAlong = 2 Then
                    frm.optPubNone.Checked = False
                    frm.optRideAlong.Checked = False
                    frm.optRepositionable.Checked = True
                End If
                'dims
                frm.txtPubHeight.Text = sortChoices.PubRAHeight.ToString
                frm.txtPubLength.Text = sortChoices.PubRALength.ToString
                frm.txtPubThickness.Text = sortChoices.PubRAThickness.ToString
                frm.txtPubWeight.Text = sortChoices.PubRAWeight.ToString
                'firm bundle min num
                frm.chkMakeFirmBundles.Checked = sortChoices.FirmBundleMin > 1
                frm.txtFirmMin.Text = sortChoices.FirmBundleMin.ToString


            Case 99
                ' A stored 0 shows an empty box, a stored 1 shows "0", and any other value is
                ' shown as is, for example 5 shows "5".
                If (sortChoices.NoMinPalletMin = 0) Then
                    frm.txtNoMinimumMinimum.Text = ""
                ElseIf (sortChoices.NoMinPalletMin = 1) Then
                    frm.txtNoMinimumMinimum.Text = "0"
                Else
                    frm.txtNoMinimumMinimum.Text = CStr(sortChoices.NoMinPalletMin)
                End If

                ' Reallocation is checked before the merged options, so it wins when both kinds
                ' are set. UpdateAdvancedPallets runs after the mode is chosen and before its
                ' sub-options are set.
                If sortChoices.PalletReallocationToSCF Or sortChoices.PalletReallocationToADC Or sortChoices.PalletReallocationToASFBMC Then
                    frm.optAdvPalletsReallocation.Checked = True
                    frm.UpdateAdvancedPallets()
                    ' SCF reallocation picks between the with and without 3DG options by
                    ' SuppressOptional3DGPallet; ADC or ASFBMC reallocation alone picks the
                    ' ASF/NDC option.
                    If sortChoices.PalletReallocationToSCF And sortChoices.SuppressOptional3DGPallet Then
                        frm.optSCFwo3dg.Checked = True
                    ElseIf sortChoices.PalletReallocationToSCF And Not sortChoices.SuppressOptional3DGPallet Then
                        frm.optSCFw3dg.Checked = True
                    ElseIf sortChoices.PalletReallocationToADC Or sortChoices.PalletReallocationToASFBMC Then
                        frm.optASFNDC.Checked = True
                    End If
                ElseIf sortChoices.CityState Or sortChoices.FivePercent Then
                    ' When the merged option is disabled, nothing on this page changes and
                    ' UpdateAdvancedPallets is not called.
                    If frm.optAdvPalletsMerged.Enabled Then
                        frm.optAdvPalletsMerged.Checked = True
                        frm.UpdateAdvancedPallets()
                        ' Each box is checked only when it is enabled and its saved flag is set.
                        frm.chkCityState.Checked = CBool(frm.chkCityState.Enabled And sortChoices.CityState)
                        frm.chk5Percent.Checked = CBool(frm.chk5Percent.Enabled And sortChoices.FivePercent)
                    End If
                Else
                    frm.optAdvPalletsNone.Checked = True
                    frm.UpdateAdvancedPallets()
                End If

        End Select
        ' Only the local reference is cleared; nothing on the form or in JobFlow changes here.
        sortChoices = Nothing
        Return Success
    End Function

End Module
