' Handles the piece-dimension inputs and the cascade of mail class, piece type, container type and
' palletization combos on the sortation form. Leaving a dimension box runs RecalculateALL and then
' stores the parsed number into the current job's USSortOptions. For TUBEROLL parcels, height and
' thickness are kept equal. DoThicknessRecalculate reads the weight, length, height and thickness
' boxes together with the job's piece type and mail class, and from them sets the warning icon,
' its tooltip and PIECE_THICKNESS_STATUS. ValidateClassAndPiece rebuilds the three dependent combo
' lists from the selected mail class, keeps each earlier choice when it is still offered, and then
' calls ChangeHandling; the shared locked flag stops one rebuild from starting inside another.
Partial Friend Class FormSortation
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The text of these boxes is always parsed with GetAnyNumber before it is stored in the job
    ''' record or compared against limits.
    ''' </summary>
    Public WithEvents txtPieceWeight As System.Windows.Forms.TextBox
    Public WithEvents txtPieceThickness As System.Windows.Forms.TextBox
    Public WithEvents txtPieceHeight As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Shown only when DoThicknessRecalculate finds a problem; its Image is then either the Warning
    ''' or the _Error resource, and its tooltip carries the limits or the message.
    ''' </summary>
    Public WithEvents picThicknessWarn As System.Windows.Forms.PictureBox
    Public WithEvents txtPieceLength As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Enabled by ValidateClassAndPiece for the PER and MKT mail classes and disabled for FCM, BPM
    ''' and GRA; any other mail class value leaves it unchanged.
    ''' </summary>
    Public WithEvents cmdAdvancedPallets As System.Windows.Forms.Button

#Region "Form Vars"
#End Region

    ''' <summary>
    ''' Leaving the height box recalculates and then writes the parsed height to the job record; for
    ''' TUBEROLL parcels the thickness box is then made to show the same text.
    ''' </summary>
    Private Sub TxtPieceHeight_Leave(eventSender As Object, eventArgs As EventArgs)
        RecalculateALL()
        ' This write comes after RecalculateALL, so the job record still holds the earlier height
        ' while RecalculateALL runs.
        typeAutomate.JobFlow(JobNumber).USSortOptions.PieceHeight = GetAnyNumber(txtPieceHeight.Text)

        ' Setting Text in code does not raise the thickness box's Leave, so this path changes only
        ' what the thickness box shows and does not write PieceThickness to the job record.
        If typeAutomate.JobFlow(JobNumber).USSortOptions.ParcelType = "TUBEROLL" Then
            If txtPieceThickness.Text <> txtPieceHeight.Text Then
                txtPieceThickness.Text = txtPieceHeight.Text
            End If
        End If
    End Sub

    ''' <summary>
    ''' Selecting all the text on entry means the first keystroke replaces the old value instead of
    ''' adding to it.
    ''' </summary>
    Private Sub TxtPieceLength_Enter(eventSender As Object, eventArgs As EventArgs)
        SelectText(txtPieceLength)
    End Sub

    ''' <summary>
    ''' Every keystroke in the length box is handed to TrapDecimalTextbox together with the box it
    ''' targets.
    ''' </summary>
    Private Sub TxtPieceLength_KeyPress(eventSender As Object, eventArgs As KeyPressEventArgs)
        TrapDecimalTextbox(txtPieceLength, eventArgs)
    End Sub

    ''' <summary>
    ''' Uses the same order as the height handler, recalculating first and then storing the parsed
    ''' length; length has no TUBEROLL mirroring.
    ''' </summary>
    Private Sub TxtPieceLength_Leave(eventSender As Object, eventArgs As EventArgs)

        RecalculateALL()
        typeAutomate.JobFlow(JobNumber).USSortOptions.PieceLength = GetAnyNumber(txtPieceLength.Text)
    End Sub

    Private Sub TxtPieceThickness_Enter(eventSender As Object, eventArgs As EventArgs)
        SelectText(txtPieceThickness)
        ' The thickness and weight boxes record their name in hasFocus when entered; the length
        ' and height handlers here do not.
        hasFocus = txtPieceThickness.Name
    End Sub

    Private Sub TxtPieceThickness_KeyPress(eventSender As Object, eventArgs As KeyPressEventArgs)
        TrapDecimalTextbox(txtPieceThickness, eventArgs)
    End Sub

    ''' <summary>
    ''' Mirror image of the height handler: recalculate, store the parsed thickness, then copy it
    ''' into the height box for TUBEROLL parcels.
    ''' </summary>
    Private Sub TxtPieceThickness_Leave(eventSender As Object, eventArgs As EventArgs)

        RecalculateALL()
        typeAutomate.JobFlow(JobNumber).USSortOptions.PieceThickness = GetAnyNumber(txtPieceThickness.Text)

        ' Neither mirror raises the other box's Leave, so the two handlers cannot keep copying a
        ' value back and forth.
        If typeAutomate.JobFlow(JobNumber).USSortOptions.ParcelType = "TUBEROLL" Then
            If txtPieceHeight.Text <> txtPieceThickness.Text Then
                txtPieceHeight.Text = txtPieceThickness.Text
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sets picThicknessWarn and PIECE_THICKNESS_STATUS from the entered dimensions: 0 means no
    ''' icon, 1 a warning icon and 2 an error icon. Which check applies depends on the job's
    ''' PieceType and, for some types, on its MailClass and Machinable flag.
    ''' </summary>
    Private Sub DoThicknessRecalculate()
        Dim PieceMin As Double
        Dim PieceMax As Double
        Dim strMsg As String
        ' Both bounds come from FindPieceMinMax for thickness and are used only by the range
        ' checks; the non-BPM parcel path ignores them.
        PieceMax = FindPieceMinMax("THICKNESS", "MAX")
        PieceMin = FindPieceMinMax("THICKNESS", "MIN")
        ' The icon and status are reset first so that a piece which now passes clears any earlier
        ' result; each branch below can only raise them.
        picThicknessWarn.Visible = False
        PIECE_THICKNESS_STATUS = 0
        With typeAutomate.JobFlow(JobNumber).USSortOptions
            ' Irregular parcels always get a warning, whatever size has been entered.
            If .PieceType = "IRREGULARPARCEL" Then
                picThicknessWarn.Image = My.Resources.Resources.Warning
                PIECE_THICKNESS_STATUS = 1
                picThicknessWarn.Visible = True
                ToolTip1.SetToolTip(picThicknessWarn, Lt("Irregular parcel dimensions must be approved by your office of deposit."))
            ElseIf .PieceType = "PARCEL" Then
                ' Bound Printed Matter parcels are only range-checked, and an out-of-range
                ' thickness there is a warning, not an error.
                If .MailClass = MailClass.BoundPrintedMatter Then
                    If GetAnyNumber(txtPieceThickness.Text) > PieceMax Or GetAnyNumber(txtPieceThickness.Text) < PieceMin Then
                        picThicknessWarn.Image = My.Resources.Resources.Warning
                        PIECE_THICKNESS_STATUS = 1
                        picThicknessWarn.Visible = True
                        ToolTip1.SetToolTip(picThicknessWarn, (Lt("Max: ") & PieceMax & Lt("  Min: ") & PieceMin))
                    End If
                Else
                    ' Worked case: thickness 0.25 with height 3 produces the height message and an
                    ' error. Thickness 0.25 with height 3.5 is not caught here and goes to
                    ' CheckParcelSizeMachinable instead. The Double equality matches only when
                    ' GetAnyNumber returns exactly 0.25.
                    If GetAnyNumber(txtPieceThickness.Text) = 0.25 And GetAnyNumber(txtPieceHeight.Text) < 3.5 Then
                        strMsg = Lt("Height cannot be less than 3.5"" if the thickness is 1/4""")
                    Else
                        strMsg = CheckParcelSizeMachinable(GetAnyNumber(txtPieceWeight.Text), GetAnyNumber(txtPieceLength.Text), GetAnyNumber(txtPieceHeight.Text), GetAnyNumber(txtPieceThickness.Text))
                    End If
                    ' A blank or whitespace-only result counts as a pass; any other text becomes
                    ' the error tooltip with status 2.
                    If Not String.IsNullOrWhiteSpace(strMsg) Then
                        picThicknessWarn.Image = My.Resources.Resources._Error
                        PIECE_THICKNESS_STATUS = 2
                        picThicknessWarn.Visible = True
                        ToolTip1.SetToolTip(picThicknessWarn, strMsg)
                    End If
                End If
            Else
                ' All remaining piece types land here. Out of range means strictly above Max or
                ' below Min, so a thickness equal to either bound passes; Or evaluates both
                ' comparisons.
                If GetAnyNumber(txtPieceThickness.Text) > PieceMax Or GetAnyNumber(txtPieceThickness.Text) < PieceMin Then
                    ' Flats are an error only for non-machinable Marketing mail and a warning
                    ' otherwise, while any other piece type that is out of range is an error.
                    If .PieceType = "FLAT" Then
                        If .MailClass = MailClass.Marketing AndAlso .Machinable = False Then
                            picThicknessWarn.Image = My.Resources.Resources._Error
                            PIECE_THICKNESS_STATUS = 2
                            picThicknessWarn.Visible = True
                            ToolTip1.SetToolTip(picThicknessWarn, (Lt("Max: ") & PieceMax & Lt("  Min: ") & PieceMin))
                        Else
                            picThicknessWarn.Image = My.Resources.Resources.Warning
                            PIECE_THICKNESS_STATUS = 1
                            picThicknessWarn.Visible = True
                            ToolTip1.SetToolTip(picThicknessWarn, (Lt("Max: ") & PieceMax & Lt("  Min: ") & PieceMin))
                        End If
                    Else
                        picThicknessWarn.Image = My.Resources.Resources._Error
                        PIECE_THICKNESS_STATUS = 2
                        picThicknessWarn.Visible = True
                        ToolTip1.SetToolTip(picThicknessWarn, (Lt("Max: ") & PieceMax & Lt("  Min: ") & PieceMin))
                    End If
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Records the weight box as focused and selects its text, so typing replaces the old value.
    ''' </summary>
    Private Sub TxtPieceWeight_Enter(eventSender As Object, eventArgs As EventArgs)
        hasFocus = txtPieceWeight.Name
        SelectText(txtPieceWeight)
    End Sub

    ''' <summary>
    ''' Selects from position 0 through the whole text, so an empty box gets a zero-length
    ''' selection.
    ''' </summary>
    Private Sub SelectText(ByRef txtBox As TextBox)
        txtBox.SelectionStart = 0
        txtBox.SelectionLength = Len(txtBox.Text)
    End Sub

    ''' <summary>
    ''' Rebuilds the piece type, container type and palletization lists to match the selected mail
    ''' class. Each earlier selection is restored when the new list still offers it; otherwise the
    ''' first entry is chosen.
    ''' </summary>
    Public Sub ValidateClassAndPiece()
        ' A call made while a rebuild is in progress returns at once, so one rebuild can never
        ' start inside another.
        If locked Then Return

        Try
            locked = True
            ' All four selections are captured before any list is cleared, because Items.Clear
            ' drops the current selection and these saved strings are what gets restored.
            Dim selMailClass = SelectedComboItem(cmbMailClass)
            Dim pieceType = SelectedComboItem(cmbPieceType)
            Dim containerType = SelectedComboItem(cmbContainerType)
            Dim palletization = SelectedComboItem(cmbPalletization)

            ' With nothing selected in any combo there is nothing to rebuild. This Return still
            ' runs the Finally, so locked is cleared, but it also skips ChangeHandling at the end.
            If String.IsNullOrWhiteSpace(selMailClass) AndAlso
               String.IsNullOrWhiteSpace(pieceType) AndAlso
               String.IsNullOrWhiteSpace(containerType) AndAlso
               String.IsNullOrWhiteSpace(palletization) Then Return

            ' A mail class outside the five cases below leaves every list as it was and still
            ' reaches ChangeHandling.
            Select Case SelectedComboItem(cmbMailClass)
                Case DISPLAY_MAILCLASS_FCM
                    cmdAdvancedPallets.Enabled = False
                    cmbPieceType.Items.Clear()
                    cmbPieceType.Items.AddRange(New Object() {DISPLAY_PIECETYPE_LTR, DISPLAY_PIECETYPE_CRD, DISPLAY_PIECETYPE_FLT})
                    ' Example: if DISPLAY_PIECETYPE_IRG was selected under MKT and the class
                    ' changes to FCM, that value is not in the new list, so the next line selects
                    ' index 0, DISPLAY_PIECETYPE_LTR.
                    If cmbPieceType.Items.Contains(pieceType) Then cmbPieceType.SelectedItem = pieceType
                    If cmbPieceType.SelectedIndex = -1 Then cmbPieceType.SelectedIndex = 0

                    ' The list holds only these three entries and an index is always forced above,
                    ' so exactly one of the two branches runs.
                    If SelectedComboItem(cmbPieceType) = DISPLAY_PIECETYPE_LTR Or SelectedComboItem(cmbPieceType) = DISPLAY_PIECETYPE_CRD Then
                        cmbContainerType.Items.Clear()
                        cmbContainerType.Items.AddRange(New Object() {DISPLAY_CONTAINERTYPE_MM, DISPLAY_CONTAINERTYPE_EMM, DISPLAY_CONTAINERTYPE_EMM1})
                        If cmbContainerType.Items.Contains(containerType) Then cmbContainerType.SelectedItem = containerType
                        If cmbContainerType.SelectedIndex = -1 Then cmbContainerType.SelectedIndex = 0

                        cmbPalletization.Items.Clear()
                        cmbPalletization.Items.AddRange(New Object() {DISPLAY_PALLETIZATION_TOP})
                        If cmbPalletization.Items.Contains(palletization) Then cmbPalletization.SelectedItem = palletization
                        If cmbPalletization.SelectedIndex = -1 Then cmbPalletization.SelectedIndex = 0

                    ElseIf SelectedComboItem(cmbPieceType) = DISPLAY_PIECETYPE_FLT Then
                        cmbContainerType.Items.Clear()
                        cmbContainerType.Items.AddRange(New Object() {DISPLAY_CONTAINERTYPE_FLT, DISPLAY_CONTAINERTYPE_EMM})
                        If cmbContainerType.Items.Contains(containerType) Then cmbContainerType.SelectedItem = containerType
                        If cmbContainerType.SelectedIndex = -1 Then cmbContainerType.SelectedIndex = 0

                        cmbPalletization.Items.Clear()
                        cmbPalletization.Items.AddRange(New Object() {DISPLAY_PALLETIZATION_TOP})
                        If cmbPalletization.Items.Contains(palletization) Then cmbPalletization.SelectedItem = palletization
                        If cmbPalletization.SelectedIndex = -1 Then cmbPalletization.SelectedIndex = 0

                    End If
                Case DISPLAY_MAILCLASS_PER
                    cmdAdvancedPallets.Enabled = True
                    cmbPieceType.Items.Clear()
                    cmbPieceType.Items.AddRange(New Object() {DISPLAY_PIECETYPE_LTR, DISPLAY_PIECETYPE_FLT})
                    If cmbPieceType.Items.Contains(pieceType) Then cmbPieceType.SelectedItem = pieceType
                    If cmbPieceType.SelectedIndex = -1 Then cmbPieceType.SelectedIndex = 0

                    If SelectedComboItem(cmbPieceType) = DISPLAY_PIECETYPE_LTR Then
                        cmbContainerType.Items.Clear()
                        cmbContainerType.Items.AddRange(New Object() {DISPLAY_CONTAINERTYPE_MM, DISPLAY_CONTAINERTYPE_EMM, DISPLAY_CONTAINERTYPE_EMM1})
                        If cmbContainerType.Items.Contains(containerType) Then cmbContainerType.SelectedItem = containerType
                        If cmbContainerType.SelectedIndex = -1 Then cmbContainerType.SelectedIndex = 0

                        cmbPalletization.Items.Clear()
                        cmbPalletization.Items.AddRange(New Object() {DISPLAY_PALLETIZATION_TOP})
                        If cmbPalletization.Items.Contains(palletization) Then cmbPalletization.SelectedItem = palletization
                        If cmbPalletization.SelectedIndex = -1 Then cmbPalletization.SelectedIndex = 0

                    ElseIf SelectedComboItem(cmbPieceType) = DISPLAY_PIECETYPE_FLT Then
                        cmbContainerType.Items.Clear()
                        cmbContainerType.Items.AddRange(New Object() {DISPLAY_CONTAINERTYPE_FLT})
                        If cmbContainerType.Items.Contains(containerType) Then cmbContainerType.SelectedItem = containerType
                        If cmbContainerType.SelectedIndex = -1 Then cmbContainerType.SelectedIndex = 0

                        ' The container list here holds only DISPLAY_CONTAINERTYPE_FLT and an
                        ' index is forced, so this test always holds and palletization is always
                        ' rebuilt.
                        If SelectedComboItem(cmbContainerType) = DISPLAY_CONTAINERTYPE_FLT Then
                            cmbPalletization.Items.Clear()
                            cmbPalletization.Items.AddRange(New Object() {DISPLAY_PALLETIZATION_TOP, DISPLAY_PALLETIZATION_BOP})
                            If cmbPalletization.Items.Contains(palletization) Then cmbPalletization.SelectedItem = palletization
                            If cmbPalletization.SelectedIndex = -1 Then cmbPalletization.SelectedIndex = 0
                        End If
                    End If
                Case DISPLAY_MAILCLASS_MKT
                    cmdAdvancedPallets.Enabled = True
                    cmbPieceType.Items.Clear()
                    cmbPieceType.Items.AddRange(New Object() {DISPLAY_PIECETYPE_LTR, DISPLAY_PIECETYPE_FLT, DISPLAY_PIECETYPE_MPC, DISPLAY_PIECETYPE_IRG})
                    If cmbPieceType.Items.Contains(pieceType) Then cmbPieceType.SelectedItem = pieceType
                    If cmbPieceType.SelectedIndex = -1 Then cmbPieceType.SelectedIndex = 0

                    If SelectedComboItem(cmbPieceType) = DISPLAY_PIECETYPE_LTR Then
                        cmbContainerType.Items.Clear()
                        cmbContainerType.Items.AddRange(New Object() {DISPLAY_CONTAINERTYPE_MM, DISPLAY_CONTAINERTYPE_EMM, DISPLAY_CONTAINERTYPE_EMM1})
                        If cmbContainerType.Items.Contains(containerType) Then cmbContainerType.SelectedItem = containerType
                        If cmbContainerType.SelectedIndex = -1 Then cmbContainerType.SelectedIndex = 0

                        cmbPalletization.Items.Clear()
                        cmbPalletization.Items.AddRange(New Object() {DISPLAY_PALLETIZATION_TOP})
                        If cmbPalletization.Items.Contains(palletization) Then cmbPalletization.SelectedItem = palletization
                        If cmbPalletization.SelectedIndex = -1 Then cmbPalletization.SelectedIndex = 0

                    ElseIf SelectedComboItem(cmbPieceType) = DISPLAY_PIECETYPE_FLT Then
                        cmbContainerType.Items.Clear()
                        cmbContainerType.Items.AddRange(New Object() {DISPLAY_CONTAINERTYPE_FLT, DISPLAY_CONTAINERTYPE_EMM})
                        If cmbContainerType.Items.Contains(containerType) Then cmbContainerType.SelectedItem = containerType
                        If cmbContainerType.SelectedIndex = -1 Then cmbContainerType.SelectedIndex = 0

                        cmbPalletization.Items.Clear()
                        cmbPalletization.Items.AddRange(New Object() {DISPLAY_PALLETIZATION_TOP, DISPLAY_PALLETIZATION_BOP})
                        If cmbPalletization.Items.Contains(palletization) Then cmbPalletization.SelectedItem = palletization
                        If cmbPalletization.SelectedIndex = -1 Then cmbPalletization.SelectedIndex = 0

                    ElseIf SelectedComboItem(cmbPieceType) = DISPLAY_PIECETYPE_MPC OrElse SelectedComboItem(cmbPieceType) = DISPLAY_PIECETYPE_IRG Then
                        cmbContainerType.Items.Clear()
                        cmbContainerType.Items.AddRange(New Object() {DISPLAY_CONTAINERTYPE_SCK})
                        If cmbContainerType.Items.Contains(containerType) Then cmbContainerType.SelectedItem = containerType
                        If cmbContainerType.SelectedIndex = -1 Then cmbContainerType.SelectedIndex = 0

                        cmbPalletization.Items.Clear()
                        cmbPalletization.Items.AddRange(New Object() {DISPLAY_PALLETIZATION_SOP, DISPLAY_PALLETIZATION_POP})
                        If cmbPalletization.Items.Contains(palletization) Then cmbPalletization.SelectedItem = palletization
                        If cmbPalletization.SelectedIndex = -1 Then cmbPalletization.SelectedIndex = 0
                    End If
                Case DISPLAY_MAILCLASS_BPM
                    cmdAdvancedPallets.Enabled = False
                    cmbPieceType.Items.Clear()
                    cmbPieceType.Items.AddRange(New Object() {DISPLAY_PIECETYPE_FLT, DISPLAY_PIECETYPE_MPC, DISPLAY_PIECETYPE_IRG})
                    If cmbPieceType.Items.Contains(pieceType) Then cmbPieceType.SelectedItem = pieceType
                    If cmbPieceType.SelectedIndex = -1 Then cmbPieceType.SelectedIndex = 0

                    ' BPM flats differ from MKT flats: only DISPLAY_CONTAINERTYPE_SCK is offered,
                    ' paired with SOP and BOP palletization.
                    If SelectedComboItem(cmbPieceType) = DISPLAY_PIECETYPE_FLT Then
                        cmbContainerType.Items.Clear()
                        cmbContainerType.Items.AddRange(New Object() {DISPLAY_CONTAINERTYPE_SCK})
                        If cmbContainerType.Items.Contains(containerType) Then cmbContainerType.SelectedItem = containerType
                        If cmbContainerType.SelectedIndex = -1 Then cmbContainerType.SelectedIndex = 0

                        cmbPalletization.Items.Clear()
                        cmbPalletization.Items.AddRange(New Object() {DISPLAY_PALLETIZATION_SOP, DISPLAY_PALLETIZATION_BOP})
                        If cmbPalletization.Items.Contains(palletization) Then cmbPalletization.SelectedItem = palletization
                        If cmbPalletization.SelectedIndex = -1 Then cmbPalletization.SelectedIndex = 0

                    ElseIf SelectedComboItem(cmbPieceType) = DISPLAY_PIECETYPE_MPC OrElse SelectedComboItem(cmbPieceType) = DISPLAY_PIECETYPE_IRG Then
                        cmbContainerType.Items.Clear()
                        cmbContainerType.Items.AddRange(New Object() {DISPLAY_CONTAINERTYPE_SCK})
                        If cmbContainerType.Items.Contains(containerType) Then cmbContainerType.SelectedItem = containerType
                        If cmbContainerType.SelectedIndex = -1 Then cmbContainerType.SelectedIndex = 0

                        cmbPalletization.Items.Clear()
                        cmbPalletization.Items.AddRange(New Object() {DISPLAY_PALLETIZATION_SOP, DISPLAY_PALLETIZATION_POP})
                        If cmbPalletization.Items.Contains(palletization) Then cmbPalletization.SelectedItem = palletization
                        If cmbPalletization.SelectedIndex = -1 Then cmbPalletization.SelectedIndex = 0
                    End If
                Case DISPLAY_MAILCLASS_GRA
                    cmdAdvancedPallets.Enabled = False
                    cmbPieceType.Items.Clear()
                    cmbPieceType.Items.AddRange(New Object() {DISPLAY_PIECETYPE_PCL_RECT, DISPLAY_PIECETYPE_PCL_NRECT, DISPLAY_PIECETYPE_PCL_SOFT, DISPLAY_PIECETYPE_PCL_TUBE})
                    If cmbPieceType.Items.Contains(pieceType) Then cmbPieceType.SelectedItem = pieceType
                    If cmbPieceType.SelectedIndex = -1 Then cmbPieceType.SelectedIndex = 0

                    ' Every GRA piece type passes this test, so each one gets the single NONE
                    ' container entry and the single POP palletization entry.
                    If SelectedComboItem(cmbPieceType) = DISPLAY_PIECETYPE_PCL_RECT OrElse
                        SelectedComboItem(cmbPieceType) = DISPLAY_PIECETYPE_PCL_NRECT OrElse
                        SelectedComboItem(cmbPieceType) = DISPLAY_PIECETYPE_PCL_SOFT OrElse
                        SelectedComboItem(cmbPieceType) = DISPLAY_PIECETYPE_PCL_TUBE Then

                        cmbContainerType.Items.Clear()
                        cmbContainerType.Items.AddRange(New Object() {DISPLAY_CONTAINERTYPE_NONE})
                        If cmbContainerType.Items.Contains(containerType) Then cmbContainerType.SelectedItem = containerType
                        If cmbContainerType.SelectedIndex = -1 Then cmbContainerType.SelectedIndex = 0

                        cmbPalletization.Items.Clear()
                        cmbPalletization.Items.AddRange(New Object() {DISPLAY_PALLETIZATION_POP})
                        If cmbPalletization.Items.Contains(palletization) Then cmbPalletization.SelectedItem = palletization
                        If cmbPalletization.SelectedIndex = -1 Then cmbPalletization.SelectedIndex = 0
                    End If
            End Select
        Finally
            ' Cleared in Finally so that an exception while refilling the combos cannot leave the
            ' form locked; such an exception still skips ChangeHandling.
            locked = False
        End Try

        ' Runs only after locked is cleared, so anything it triggers can call
        ' ValidateClassAndPiece again normally.
        ChangeHandling()
    End Sub
End Class
