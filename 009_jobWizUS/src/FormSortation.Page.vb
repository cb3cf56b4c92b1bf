Option Strict Off
Option Explicit On
''' <summary>
''' The sort wizard's first form (screens 1 to 5 and the advanced pallet screen 99): its page
''' handling and the members that JWiz_modSortControls calls on it. ShowScreen, CheckValues,
''' GrabInfoFormSortationStuff and LoadPrevValues do the work per screen; Next and Back move through
''' the screens with GetScreenNum and hand on to FormSortElectronicFiles (screens 6 to 11) or
''' FormSortSummaryScreen (12) as FormSortSummaryScreen does for its own screen.
''' </summary>
Partial Friend Class FormSortation

    ''' <summary>
    ''' runAsPart is True when the program runs the sort as a part (ExecutePart 3): the first screen
    ''' then has no Back and the summary hands on to no further wizard step.
    ''' </summary>
    Public Sub New(ByVal runAsPart As Boolean)
        Me.New()
        runningSortAsPart = runAsPart
        screenInProgression = 1
        lastSortMovement = 0
    End Sub

    Public Sub New()
        InitializeComponent()
        DropPointList = New List(Of String)

        cmbMailClass.Items.AddRange(New Object() {DISPLAY_MAILCLASS_FCM, DISPLAY_MAILCLASS_MKT, DISPLAY_MAILCLASS_PER, DISPLAY_MAILCLASS_BPM, DISPLAY_MAILCLASS_GRA})
        ' UseWhichIMB follows this order: permit holder, mailing agent, mail owner.
        cmbIMBMailerID.Items.AddRange(New Object() {DISPLAY_USCUSTOMER_PERMITHOLDER, DISPLAY_USCUSTOMER_MAILINGAGENT, DISPLAY_USCUSTOMER_MAILOWNER})
        cmbPostageType.Items.AddRange(New Object() {DISPLAY_POSTAGETYPE_PERMITIMPRINT, DISPLAY_POSTAGETYPE_PCPOSTAGE, DISPLAY_POSTAGETYPE_PRECANCELEDSTAMP, DISPLAY_POSTAGETYPE_METERED, DISPLAY_POSTAGETYPE_SMARTMETER, DISPLAY_POSTAGETYPE_FEDERALAGENCY})
        cmbPaymentMethod.Items.AddRange(New Object() {DISPLAY_PAYMENT_BILLING, DISPLAY_PAYMENT_COMMERCIALPLUPRICING, DISPLAY_PAYMENT_DEBIT, DISPLAY_PAYMENT_EPS, DISPLAY_PAYMENT_PLANTVERIFIEDDROPSHIPMENT, DISPLAY_PAYMENT_OTHER})

        ' The piece dimension handlers of this form's other part.
        AddHandler txtPieceHeight.Leave, AddressOf TxtPieceHeight_Leave
        AddHandler txtPieceLength.Enter, AddressOf TxtPieceLength_Enter
        AddHandler txtPieceLength.KeyPress, AddressOf TxtPieceLength_KeyPress
        AddHandler txtPieceLength.Leave, AddressOf TxtPieceLength_Leave
        AddHandler txtPieceThickness.Enter, AddressOf TxtPieceThickness_Enter
        AddHandler txtPieceThickness.KeyPress, AddressOf TxtPieceThickness_KeyPress
        AddHandler txtPieceThickness.Leave, AddressOf TxtPieceThickness_Leave
        AddHandler txtPieceWeight.Enter, AddressOf TxtPieceWeight_Enter
    End Sub

#Region "Page"
    Private Sub FormSortation_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Me.Size = New Size(500, 450)
        UpdateCaptions(Me)
        Me.Text = If(String.IsNullOrWhiteSpace(globalOverrideCaption), HeaderStepText(6), globalOverrideCaption)
    End Sub

    ''' <summary>
    ''' Each time the page is shown (first, or again after Back from a later form) it shows the
    ''' screen in progression. Closing it any other way than Next or Back counts as a cancel.
    ''' </summary>
    Private Sub FormSortation_VisibleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.VisibleChanged
        If Not Me.Visible Then Return
        globalJwizCancel = True
        If screenInProgression < 1 OrElse screenInProgression > 5 Then screenInProgression = 1
        currentlyShowing = ShowScreen(Me, screenInProgression)
    End Sub

    Private Sub CmdNext_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdNext.Click
        Dim errMsg As String = CheckValues(Me, currentlyShowing)
        If errMsg <> "" Then
            SetErrorInstruction(Me, errMsg)
            Return
        End If
        GrabInfoFormSortationStuff(Me, currentlyShowing)

        ' The pallet screen lies outside the progression and returns to the screen it was opened from.
        If currentlyShowing = 99 Then
            currentlyShowing = ShowScreen(Me, screenInProgression)
            Return
        End If

        screenInProgression = GetScreenNum(1, screenInProgression, currentlyShowing)
        lastSortMovement = 1
        If screenInProgression > 5 Then
            If screenInProgression < 12 Then
                AddNextForm(New FormSortElectronicFiles)
            Else
                AddNextForm(New FormSortSummaryScreen)
            End If
            MoveNextForm()
            globalJwizCancel = False
            Me.Close()
        Else
            currentlyShowing = ShowScreen(Me, screenInProgression)
        End If
    End Sub

    Private Sub CmdBack_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdBack.Click
        If currentlyShowing = 99 Then
            currentlyShowing = ShowScreen(Me, screenInProgression)
            Return
        End If

        screenInProgression = GetScreenNum(-1, screenInProgression, currentlyShowing)
        lastSortMovement = -1
        If screenInProgression < 1 Then
            screenInProgression = 1
            MovePreviousForm()
            globalJwizCancel = False
            Me.Close()
        Else
            currentlyShowing = ShowScreen(Me, screenInProgression)
        End If
    End Sub

    Private Sub CmdCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdCancel.Click
        globalJwizCancel = CancelWizard()
        If globalJwizCancel Then Me.Close()
    End Sub

    Private Sub CmdAdvancedPallets_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAdvancedPallets.Click
        currentlyShowing = ShowScreen(Me, 99)
    End Sub

    Private Sub PicBack_Click(ByVal sender As Object, ByVal e As EventArgs) Handles picBack.Click, picSubInfo.Click
        SetInformationInstruction(Me, currentlyShowing)
    End Sub
#End Region

#Region "Screen 1: mailer information"
    ''' <summary>
    ''' Fills the three party lists with the company and its customers. The mailing agent list
    ''' starts with "None" (no agent).
    ''' </summary>
    Public Sub LoadCompanyCombos()
        Customer.FillComboBoxCompanyAndCustomer(cmbPermitHolder, True)
        cmbMailingAgent.Items.Clear()
        cmbMailingAgent.Items.Add(Lt("None"))
        Customer.FillComboBoxCompanyAndCustomer(cmbMailingAgent, False)
        Customer.FillComboBoxCompanyAndCustomer(cmbPreparedFor, True)
    End Sub

    ''' <summary>
    ''' Lists the mailer IDs of the named customer in the given list and selects the first.
    ''' </summary>
    Public Sub SelectMailerID(ByVal customerName As String, ByRef mailerIDCombo As ComboBox)
        mailerIDCombo.Items.Clear()
        Using settingsDb As New DBOLE(GetSettingsFile, DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ, False, "")
            For Each mailerID As Customer.USMailerIDInfo In New Customer(customerName).GetUSPSMailerID(settingsDb)
                If mailerID IsNot Nothing Then mailerIDCombo.Items.Add(mailerID.ToString)
            Next
        End Using
        If mailerIDCombo.Items.Count > 0 Then mailerIDCombo.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Lists the permits of the named customer in the given list and selects the first.
    ''' </summary>
    Public Sub SelectPermitID(ByVal customerName As String, ByRef permitCombo As ComboBox)
        permitCombo.Items.Clear()
        Using settingsDb As New DBOLE(GetSettingsFile, DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ, False, "")
            For Each permit As Customer.USPermitInfo In New Customer(customerName).GetUSPSPermit(settingsDb)
                If permit IsNot Nothing Then permitCombo.Items.Add(permit.ToString)
            Next
        End Using
        If permitCombo.Items.Count > 0 Then permitCombo.SelectedIndex = 0
    End Sub

    Private Sub CmbPermitHolder_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbPermitHolder.SelectedIndexChanged
        If cmbPermitHolder.SelectedIndex = -1 Then Return
        SelectMailerID(cmbPermitHolder.SelectedItem.ToString, cmbPermitHolderMailerID)
        SelectPermitID(cmbPermitHolder.SelectedItem.ToString, cmbPermit)
    End Sub

    Private Sub CmbMailingAgent_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbMailingAgent.SelectedIndexChanged
        ' "None" leaves the job without a mailing agent.
        If cmbMailingAgent.SelectedIndex = 0 Then
            cmbMailingAgent.SelectedIndex = -1
            cmbMailingAgentMailerID.Items.Clear()
        ElseIf cmbMailingAgent.SelectedIndex > 0 Then
            SelectMailerID(cmbMailingAgent.SelectedItem.ToString, cmbMailingAgentMailerID)
        End If
    End Sub

    Private Sub CmbPreparedFor_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbPreparedFor.SelectedIndexChanged
        If cmbPreparedFor.SelectedIndex = -1 Then Return
        SelectMailerID(cmbPreparedFor.SelectedItem.ToString, cmbPreparedForMailerID)
    End Sub

    Private Sub CmbTemplate_SelectionChangeCommitted(ByVal sender As Object, ByVal e As EventArgs) Handles cmbTemplate.SelectionChangeCommitted
        If cmbTemplate.SelectedIndex <= 0 Then Return
        LoadTemplate(JobFlow(JobNumber).USSortOptions, JobFlow(JobNumber).mdo, cmbTemplate.Text)
        currentlyShowing = ShowScreen(Me, screenInProgression)
    End Sub

    Private Sub CmdTemplateDelete_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdTemplateDelete.Click
        If cmbTemplate.SelectedIndex <= 0 Then Return
        DeleteTemplate(cmbTemplate.Text, "JWiz_frmSortation")
        cmbTemplate.Text = String.Empty
        ImportTemplates(Me)
    End Sub
#End Region

#Region "Screen 2: class and piece"
    Private Sub CmbClassAndPiece_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbMailClass.SelectedIndexChanged, cmbPieceType.SelectedIndexChanged, cmbContainerType.SelectedIndexChanged
        ValidateClassAndPiece()
    End Sub

    ''' <summary>
    ''' Offers the handlings and carrier route sequencing that fit the chosen class, piece and
    ''' container, keeping the earlier choice where it is still offered.
    ''' </summary>
    Private Sub ChangeHandling()
        Dim mailClass As Short
        Select Case SelectedComboItem(cmbMailClass)
            Case DISPLAY_MAILCLASS_FCM : mailClass = clsUSSortGroup.MailClass.FirstClass
            Case DISPLAY_MAILCLASS_MKT : mailClass = clsUSSortGroup.MailClass.Marketing
            Case DISPLAY_MAILCLASS_PER : mailClass = clsUSSortGroup.MailClass.Periodicals
            Case DISPLAY_MAILCLASS_BPM : mailClass = clsUSSortGroup.MailClass.BoundPrintedMatter
            Case DISPLAY_MAILCLASS_GRA : mailClass = 111
        End Select
        Dim trayType As String = If(SelectedComboItem(cmbContainerType) = DISPLAY_CONTAINERTYPE_FLT, "T", String.Empty)

        Dim handling As String = SelectedComboItem(cmbMailHandling)
        cmbMailHandling.Items.Clear()
        cmbMailHandling.Items.AddRange(GetHandlingOptions(SelectedComboItem(cmbPieceType), mailClass, trayType).ToArray)
        If cmbMailHandling.Items.Contains(handling) Then cmbMailHandling.SelectedItem = handling
        If cmbMailHandling.SelectedIndex = -1 AndAlso cmbMailHandling.Items.Count > 0 Then cmbMailHandling.SelectedIndex = 0

        ' Carrier route sorts exist for Marketing, Periodicals and Bound Printed Matter.
        Dim carrierRoute As String = SelectedComboItem(cmbCarrierRoute)
        cmbCarrierRoute.Items.Clear()
        cmbCarrierRoute.Items.Add(DISPLAY_CARRIERROUTE_NONE)
        If mailClass = clsUSSortGroup.MailClass.Marketing OrElse mailClass = clsUSSortGroup.MailClass.Periodicals OrElse mailClass = clsUSSortGroup.MailClass.BoundPrintedMatter Then
            cmbCarrierRoute.Items.AddRange(New Object() {DISPLAY_CARRIERROUTE_ELOT, DISPLAY_CARRIERROUTE_WALK})
        End If
        If cmbCarrierRoute.Items.Contains(carrierRoute) Then cmbCarrierRoute.SelectedItem = carrierRoute Else cmbCarrierRoute.SelectedIndex = 0

        ' In-county applies to periodicals only; uncoded single pieces to First-Class letters and cards.
        chkInCounty.Enabled = (mailClass = clsUSSortGroup.MailClass.Periodicals)
        If Not chkInCounty.Enabled Then chkInCounty.Checked = False
        chkUncodedAsSinglePiece.Enabled = (mailClass = clsUSSortGroup.MailClass.FirstClass) AndAlso
            (SelectedComboItem(cmbPieceType) = DISPLAY_PIECETYPE_LTR OrElse SelectedComboItem(cmbPieceType) = DISPLAY_PIECETYPE_CRD)
        If Not chkUncodedAsSinglePiece.Enabled Then chkUncodedAsSinglePiece.Checked = False
    End Sub
#End Region

#Region "Screen 3: piece information"
    ''' <summary>
    ''' The minimum or maximum of a piece dimension ("WEIGHT", "LENGTH", "HEIGHT", "THICKNESS") for
    ''' the job's class, piece type and handling and the sizes on this screen.
    ''' </summary>
    Private Function FindPieceMinMax(ByVal dimension As String, ByVal minOrMax As String) As Double
        With JobFlow(JobNumber).USSortOptions
            Return FindPieceMinMaxSpecifyAll(dimension, minOrMax, .PieceType, .ParcelType, .HasAnyAutomation, .SimpleCotrayed, .Presorted, .Machinable, .MailClass,
                                             GetAnyNumber(txtPieceLength.Text), GetAnyNumber(txtPieceHeight.Text), GetAnyNumber(txtPieceThickness.Text), GetAnyNumber(txtPieceWeight.Text),
                                             .MailingDate, .USContainerTypeCode)
        End With
    End Function

    ''' <summary>
    ''' True when the value lies within the piece's bounds for that dimension, both included.
    ''' </summary>
    Public Function IsValidPieceDimension(ByVal dimension As String, ByVal value As Double) As Boolean
        Return value >= FindPieceMinMax(dimension, "MIN") AndAlso value <= FindPieceMinMax(dimension, "MAX")
    End Function

    ''' <summary>
    ''' Checks every piece dimension against its bounds and shows the warning or error icon with the
    ''' bounds as its tooltip. The thickness has its own rules (DoThicknessRecalculate); a weight,
    ''' length or height out of bounds is a warning on a flat and an error on any other piece.
    ''' </summary>
    Public Sub RecalculateALL()
        PIECE_WEIGHT_STATUS = RecalculateDimension("WEIGHT", txtPieceWeight, picWeightWarn)
        PIECE_LENGTH_STATUS = RecalculateDimension("LENGTH", txtPieceLength, picLengthWarn)
        PIECE_HEIGHT_STATUS = RecalculateDimension("HEIGHT", txtPieceHeight, picHeightWarn)
        DoThicknessRecalculate()
    End Sub

    Private Function RecalculateDimension(ByVal dimension As String, ByVal box As TextBox, ByVal warning As PictureBox) As Short
        Dim pieceMax As Double = FindPieceMinMax(dimension, "MAX")
        Dim pieceMin As Double = FindPieceMinMax(dimension, "MIN")
        warning.Visible = False
        If GetAnyNumber(box.Text) <= pieceMax AndAlso GetAnyNumber(box.Text) >= pieceMin Then Return STATUS_GOOD

        ToolTip1.SetToolTip(warning, Lt("Max: ") & pieceMax & Lt("  Min: ") & pieceMin)
        warning.Visible = True
        If JobFlow(JobNumber).USSortOptions.PieceType = "FLAT" Then
            warning.Image = My.Resources.Resources.Warning
            Return STATUS_WARN
        End If
        warning.Image = My.Resources.Resources._Error
        Return STATUS_ERROR
    End Function

    Private Sub TxtPieceWeight_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles txtPieceWeight.Leave
        RecalculateALL()
        JobFlow(JobNumber).USSortOptions.PieceWeight = GetAnyNumber(txtPieceWeight.Text)
    End Sub

    ''' <summary>
    ''' Shows the job's drop points (entries "(ADC) 123", "(NDC) 12345" ...) in the list.
    ''' </summary>
    Public Sub DisplayDropPointList()
        lstDropPointList.Items.Clear()
        lstDropPointList.Items.AddRange(DropPointList.ToArray)
    End Sub

    ''' <summary>
    ''' Lets the user pick destination entry points from the drop point analysis of the job's ZIP
    ''' codes; the answer replaces the list.
    ''' </summary>
    Private Sub CmdViewDropPoints_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdViewDropPoints.Click
        GrabInfoFormSortationStuff(Me, currentlyShowing)
        Dim picked As String
        Using dropPoints As New FormDropPoints
            picked = dropPoints.SelectDropPoints(New DropShip, JobFlow(JobNumber).jfi(FILES.INPUT_FILE).zipCodeColumn, JobFlow(JobNumber).selectedTable, JobFlow(JobNumber).USSortOptions, DropPointList)
        End Using
        If picked = "-" Then Return

        ' The answer pairs each "(KEY)" with its ZIP, separated by spaces.
        DropPointList.Clear()
        Dim parts() As String = Split(Trim(picked), " ")
        For i As Integer = 0 To parts.Length - 2 Step 2
            DropPointList.Add(parts(i) & " " & parts(i + 1))
        Next
        DisplayDropPointList()
        chkDestinationEntry.Enabled = DropPointList.Count > 0
        chkDestinationEntry.Checked = DropPointList.Count > 0
    End Sub
#End Region

#Region "Screen 4: payment, facility and fills"
    ''' <summary>
    ''' Shows the extra field that the chosen postage type needs, emptied.
    ''' </summary>
    Public Sub UpdatePostageType()
        Dim extra As String = String.Empty
        Select Case SelectedComboItem(cmbPostageType)
            Case DISPLAY_POSTAGETYPE_PRECANCELEDSTAMP : extra = Lt("Stamp Price")
            Case DISPLAY_POSTAGETYPE_METERED, DISPLAY_POSTAGETYPE_SMARTMETER : extra = Lt("Meter Serial Number")
            Case DISPLAY_POSTAGETYPE_FEDERALAGENCY : extra = Lt("Chargeback Code")
        End Select
        lblPostageTypeExtra.Text = extra
        lblPostageTypeExtra.Visible = extra <> String.Empty
        txtPostageTypeExtra.Text = String.Empty
        txtPostageTypeExtra.Visible = extra <> String.Empty
    End Sub

    ''' <summary>
    ''' Shows the account number field for an E.P.S. payment, emptied.
    ''' </summary>
    Public Sub UpdatePaymentMethod()
        Dim isEPS As Boolean = SelectedComboItem(cmbPaymentMethod) = DISPLAY_PAYMENT_EPS
        lblPaymentMethodExtra.Text = If(isEPS, Lt("Account Number"), String.Empty)
        lblPaymentMethodExtra.Visible = isEPS
        txtPaymentMethodExtra.Text = String.Empty
        txtPaymentMethodExtra.Visible = isEPS
    End Sub

    Private Sub CmbPostageType_SelectionChangeCommitted(ByVal sender As Object, ByVal e As EventArgs) Handles cmbPostageType.SelectionChangeCommitted
        UpdatePostageType()
    End Sub

    Private Sub CmbPaymentMethod_SelectionChangeCommitted(ByVal sender As Object, ByVal e As EventArgs) Handles cmbPaymentMethod.SelectionChangeCommitted
        UpdatePaymentMethod()
    End Sub

    ''' <summary>
    ''' Puts the default fills of the job's containers in the fill fields: the bundle maximum
    ''' (GetBundleFills), the one- and two-foot tray maximums, the sack weight and the pallet
    ''' maximum (pounds for sacks and parcels, else containers for 144 linear feet, 72 for flat
    ''' trays), as LoadPrevFormSortationStuff uses them when nothing is saved.
    ''' </summary>
    Public Sub SetContainerMax()
        Dim bundleMin, bundleMax As Integer
        GetBundleFills(bundleMin, bundleMax)
        txtBunMax.Text = CStr(bundleMax)
        With JobFlow(JobNumber).USSortOptions
            txt2FootTrayMax.Text = CStr(GetContainerMaxMin("MAX", .PieceWeight, .PubRAWeight, .PieceThickness, .PieceLength, .PieceHeight, .HasAnyAutomation, .Presorted, .SimpleCotrayed, .HasAnyCarrierRoute, .MailClass, .USContainerTypeCode, .PieceType, False))
            txt1FootTrayMax.Text = CStr(GetContainerMaxMin("MAX", .PieceWeight, .PubRAWeight, .PieceThickness, .PieceLength, .PieceHeight, .HasAnyAutomation, .Presorted, .SimpleCotrayed, .HasAnyCarrierRoute, .MailClass, .USContainerTypeCode, .PieceType, True))
            ' 70 pounds is the most a sack may weigh.
            txtMaxBagWeight.Text = "70"
            Select Case .USContainerTypeCode
                Case "R", "S", "N", "P" : txtPalletWeightLinearFeet.Text = "2100"
                Case "T" : txtPalletWeightLinearFeet.Text = CStr(LinearfeetToContainers(72, "T"))
                Case Else : txtPalletWeightLinearFeet.Text = CStr(LinearfeetToContainers(144, .USContainerTypeCode))
            End Select
        End With
    End Sub

    Private Sub CmdFindTrayMax_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdFindTrayMax.Click
        SetContainerMax()
    End Sub

    ''' <summary>
    ''' Asks before a bundle maximum below the largest bundle the pieces allow is kept; Cancel stops
    ''' the screen. A maximum outside the bounds is the caller's error.
    ''' </summary>
    Public Function CheckVariance(ByVal bundleMin As Integer, ByVal bundleMax As Integer) As DialogResult
        Dim entered As Integer = GetAnyInteger(txtBunMax.Text)
        If entered >= bundleMin AndAlso entered < bundleMax Then
            Return MsgBox(Lt("The bundle maximum is below the largest bundle allowed:") & Space(1) & bundleMax & Environment.NewLine & Lt("Do you want to keep it?"), MsgBoxStyle.OkCancel + MsgBoxStyle.Question, Lt("Bundle Maximum"))
        End If
        Return DialogResult.OK
    End Function

    Private Sub TxtNonProfitNumber_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles txtNonProfitNumber.Enter
        ' The gray placeholder goes as soon as the user enters the field.
        If txtNonProfitNumber.Text = NONPROFIT_PLACEHOLDER Then
            txtNonProfitNumber.Text = String.Empty
            txtNonProfitNumber.ForeColor = Color.Black
        End If
    End Sub
#End Region

#Region "Screen 5 and 99"
    Private Sub OptRideAlong_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optRideAlong.CheckedChanged
        For Each c As Control In New Control() {lblRAWeight, lblRAHeight, lblRAThickness, lblRALength, txtPubWeight, txtPubThickness, txtPubLength, txtPubHeight}
            c.Enabled = optRideAlong.Checked
        Next
    End Sub

    ''' <summary>
    ''' Enables the choices under the chosen advanced pallet option and clears the others:
    ''' reallocation offers the SCF and ASF/NDC reallocations, merged pallets the city/state and 5%
    ''' merges.
    ''' </summary>
    Public Sub UpdateAdvancedPallets()
        Dim reallocation As Boolean = optAdvPalletsReallocation.Checked
        Dim merged As Boolean = optAdvPalletsMerged.Checked
        optSCFw3dg.Enabled = reallocation
        optSCFwo3dg.Enabled = reallocation
        optASFNDC.Enabled = reallocation
        If Not reallocation Then
            optSCFw3dg.Checked = False
            optSCFwo3dg.Checked = False
            optASFNDC.Checked = False
        End If
        chkCityState.Enabled = merged
        chk5Percent.Enabled = merged
        If Not merged Then
            chkCityState.Checked = False
            chk5Percent.Checked = False
        End If
    End Sub

    Private Sub OptAdvPallets_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optAdvPalletsNone.CheckedChanged, optAdvPalletsMerged.CheckedChanged, optAdvPalletsReallocation.CheckedChanged
        UpdateAdvancedPallets()
    End Sub
#End Region

End Class
