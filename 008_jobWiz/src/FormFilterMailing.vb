' Wizard page "filter the mailing" of the Canadian job wizard (the US wizard's page filters by
' states and ZIP codes; the program's own filter works on the open job rather than on options).
' Shown from JWiz_modOCX (DoPart(0) before move update, DoPart(1) after it); it fills the job's
' FilterOptions, which GetAutomationInformation writes out as configuration lines.
Option Strict Off
Option Explicit On
Friend Class FormFilterMailing
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Value that DoPart returns: it is set True only by Next after every check has passed and the
    ''' options are saved. Back, a confirmed Cancel, or closing the window some other way all leave
    ''' it False.
    ''' </summary>
    Private wizProceed As Boolean
    ''' <summary>
    ''' Which entry of the job's filterOptionsList this page edits: 0 the mailing filter, 1 the
    ''' filter after move update.
    ''' </summary>
    Private filterIndex As Integer

    ''' <summary>
    ''' The Load handler puts these codes into lstProvinces. FormToOptions saves each checked code
    ''' wrapped in single quotes, and OptionsToForm checks a code again when that quoted form is
    ''' found in provinceFields.
    ''' </summary>
    Private Shared ReadOnly Provinces() As String = {"AB", "BC", "MB", "NB", "NL", "NS", "NT", "NU", "ON", "PE", "QC", "SK", "YT"}

    ''' <summary>
    ''' The options are copied into the controls before the modal dialog opens. On the first showing
    ''' the province list is still empty, so the Load handler repeats this step once the codes are
    ''' in place.
    ''' </summary>
    Public Function DoPart(ByVal index As Integer) As Boolean
        wizProceed = False
        filterIndex = index
        OptionsToForm(JobFlow(JobNumber).filterOptionsList(filterIndex))
        Me.ShowDialog()
        Return wizProceed
    End Function

    ''' <summary>
    ''' Turns "a, b" into "'a','b'", the list that the automation puts in an SQL IN clause. Empty
    ''' text gives "".
    ''' </summary>
    Friend Shared Function QuotedList(ByVal text As String) As String
        ' Each item is trimmed, its single quotes are dropped, and blank items are skipped. For
        ' example, " T2P, ,o'k " gives "'T2P','ok'".
        Dim items As New List(Of String)
        For Each item As String In text.Split(","c)
            Dim t As String = Trim(item).Replace("'", "")
            If t <> "" Then items.Add("'" & t & "'")
        Next
        Return String.Join(",", items)
    End Function

    ''' <summary>
    ''' Reverses QuotedList for display. For example, "'T2P','T3A'" becomes "T2P, T3A". This works
    ''' because QuotedList has already removed any quotes inside the items.
    ''' </summary>
    Private Shared Function PlainList(ByVal quoted As String) As String
        Return quoted.Replace("'", "").Replace(",", ", ")
    End Function

    Private Sub OptionsToForm(ByVal f As FilterOptions)
        chkFilterSeeds.Checked = f.filterSeeds
        For i As Integer = 0 To lstProvinces.Items.Count - 1
            ' The code is matched together with its quotes, so it is compared with a whole saved
            ' entry such as "'ON'".
            lstProvinces.SetItemChecked(i, f.provinceFields.Contains("'" & lstProvinces.Items(i).ToString & "'"))
        Next
        txtFSA.Text = PlainList(f.strFsa)
        txtCities.Text = PlainList(f.strCities)
        chkApartment.Checked = f.addTypeApartment
        chkGeneralDelivery.Checked = f.addTypeGeneralDelivery
        chkGovernment.Checked = f.addTypeGovernment
        chkLVR.Checked = f.addTypeLVR
        chkResidence.Checked = f.addTypeResidence
        chkRuralRoute.Checked = f.addTypeRuralRoute
        chkPOBox.Checked = f.addTypePOBox
        chkUnknown.Checked = f.addTypeUnknown
        ' OptionsToForm can run more than once on the same form, from DoPart and again from Load.
        ' Clearing the combo boxes first keeps their items from being added twice.
        cmbExpertField.Items.Clear()
        For Each field As String In New String() {"NAME1", "NAME2", "ADD", "ADD2", "CITY", "PROV", "PC"}
            cmbExpertField.Items.Add(field)
        Next
        ' Any field names in the job's nonMappedFields are offered after the seven fixed fields.
        For Each field As String In JobFlow(JobNumber).nonMappedFields
            cmbExpertField.Items.Add(field)
        Next
        ' Setting Text shows the saved value even when it is not one of the listed items.
        cmbExpertField.Text = f.expertField
        cmbExpertOperator.Items.Clear()
        cmbExpertOperator.Items.AddRange(New Object() {"=", ">", "<", "<>", "Like"})
        cmbExpertOperator.Text = f.expertOperator
        txtExpertValue.Text = f.expertText
        txtRandom.Text = f.random
        chkTab.Checked = f.tabChar
        chkLineFeed.Checked = f.lineFeedChar
        chkFormFeed.Checked = f.formFeedChar
        chkCarriageRet.Checked = f.carriageReturnChar
        chkWinNewLine.Checked = f.windowsNewLineFeedChar
        chkBlankAdd1.Checked = f.blankLineAddress1
        chkBlankAdd2.Checked = f.blankLineAddress2
        chkBlankCity.Checked = f.blankLineCity
        chkBlankProv.Checked = f.blankLineProv
        chkBlankPC.Checked = f.blankLinePostalCode
    End Sub

    Private Sub FormToOptions(ByVal f As FilterOptions)
        f.filterSeeds = chkFilterSeeds.Checked
        Dim provs As New List(Of String)
        For Each item As Object In lstProvinces.CheckedItems
            provs.Add("'" & item.ToString & "'")
        Next
        f.provinceFields = String.Join(",", provs)
        f.strFsa = QuotedList(txtFSA.Text)
        f.strCities = QuotedList(txtCities.Text)
        ' The check for a star uses the raw text boxes, not the quoted lists.
        f.hasAStar = (txtFSA.Text & txtCities.Text).Contains("*")
        ' When strFsa is empty, Split returns one empty entry, so FSAFields then holds a single
        ' empty string. The same holds for cityFields.
        f.FSAFields = New List(Of String)(f.strFsa.Split(","c))
        f.cityFields = New List(Of String)(f.strCities.Split(","c))
        f.addTypeApartment = chkApartment.Checked
        f.addTypeGeneralDelivery = chkGeneralDelivery.Checked
        f.addTypeGovernment = chkGovernment.Checked
        f.addTypeLVR = chkLVR.Checked
        f.addTypeResidence = chkResidence.Checked
        f.addTypeRuralRoute = chkRuralRoute.Checked
        f.addTypePOBox = chkPOBox.Checked
        f.addTypeUnknown = chkUnknown.Checked
        f.expertField = cmbExpertField.Text
        f.expertOperator = cmbExpertOperator.Text
        f.expertText = txtExpertValue.Text
        ' The value is trimmed before it is stored. CmdNext_Click has already accepted it as blank
        ' or numeric.
        f.random = Trim(txtRandom.Text)
        f.tabChar = chkTab.Checked
        f.lineFeedChar = chkLineFeed.Checked
        f.formFeedChar = chkFormFeed.Checked
        f.carriageReturnChar = chkCarriageRet.Checked
        f.windowsNewLineFeedChar = chkWinNewLine.Checked
        f.blankLineAddress1 = chkBlankAdd1.Checked
        f.blankLineAddress2 = chkBlankAdd2.Checked
        f.blankLineCity = chkBlankCity.Checked
        f.blankLineProv = chkBlankProv.Checked
        f.blankLinePostalCode = chkBlankPC.Checked
    End Sub

    Private Sub FormFilterMailing_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' The guard adds the province codes only while the list is empty. The options are applied
        ' again because the call in DoPart found no province items to check.
        If lstProvinces.Items.Count = 0 Then
            lstProvinces.Items.AddRange(Provinces)
            OptionsToForm(JobFlow(JobNumber).filterOptionsList(filterIndex))
        End If
    End Sub

    Private Sub FormFilterMailing_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        UpdateCaptions(Me)
    End Sub

    Private Sub CmdBack_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdBack.Click
        wizProceed = False
        Me.Close()
    End Sub

    Private Sub CmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        ' If CancelWizard returns False, the page stays open and nothing is changed.
        If CancelWizard() Then
            wizProceed = False
            Me.Close()
        End If
    End Sub

    Private Sub CmdNext_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdNext.Click
        ' A blank Random box is accepted. Any other text must pass IsNumeric.
        If Trim(txtRandom.Text) <> "" AndAlso Not IsNumeric(txtRandom.Text) Then
            MsgBox(Lt("The Random number must be entered in numeric form"), MsgBoxStyle.Exclamation, "iAddress™")
            txtRandom.Focus()
            Exit Sub
        End If
        ' An expert filter needs its field, operator and value together.
        If (cmbExpertField.Text <> "" Or cmbExpertOperator.Text <> "" Or txtExpertValue.Text <> "") And
           (cmbExpertField.Text = "" Or cmbExpertOperator.Text = "" Or txtExpertValue.Text = "") Then
            MsgBox(Lt("Field(s) in the Expert Filter is/are not filled in. Or the value(s) entered are not valid"), MsgBoxStyle.Exclamation, "iAddress™")
            Exit Sub
        End If
        ' Next is refused when every province in the list is checked.
        If lstProvinces.CheckedItems.Count = lstProvinces.Items.Count Then
            MsgBox(Lt("You can not exclude every Province"), MsgBoxStyle.OkOnly, "iAddress™")
            Exit Sub
        End If
        ' The job's options are written only after all checks pass. Back and Cancel close the page
        ' without calling FormToOptions, so the stored options keep their previous values.
        FormToOptions(JobFlow(JobNumber).filterOptionsList(filterIndex))
        wizProceed = True
        Me.Close()
    End Sub
End Class
