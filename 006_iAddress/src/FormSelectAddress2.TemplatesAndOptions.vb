' Lets the user map the columns of an opened import file onto the address slots held in LstOptions
' and load saved address-mapping templates into them. Each slot index has a parallel entry in
' Entries, which holds a field position and uses -2 when cleared, and a parallel entry in
' entriesMerged, which holds a bracketed, comma-separated field list such as "[A],[B]". Toggling
' the header-row box closes and reopens the file through ImpFile and rewrites merged field
' references so that merged selections can be matched to the new field names. Loading a template
' works in a fixed order: it clears every slot, sets the country options and the check boxes,
' fills the fields, and then runs LeaveChecking on every slot. The remaining handlers delete
' templates, add customers, pick seed groups and build merged fields through helper forms.
Option Compare Text
Option Strict Off
Option Explicit On

Imports iAddress.CanadaMailing
Imports iAddress.DBADOCommon
Imports ADODB
Imports System.Windows.Forms
Imports System.IO
Imports System.Data.SqlClient
Imports System.Collections.Generic
Imports System.Reflection
Imports iAddress.ImportFromExcel
Imports PdfSharp.Pdf.Content.Objects

Partial Friend Class FormSelectAddress2
    Inherits System.Windows.Forms.Form

#Region "Private variables"

#End Region

#Region "Read first line Header"

    ''' <summary>
    ''' Reopens the import file with or without the first line as header row. 
    ''' </summary>
    ''' <param name="eventSender"></param>
    ''' <param name="eventArgs"></param>
    ''' <remarks></remarks>
    Private Sub ChkFirstLineHeader_CheckStateChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles chkFirstLineHeader.CheckStateChanged
        Dim ix As Integer
        Dim i As Integer
        Dim header As String
        Dim msg As String
        Dim mergedFields() As String
        ' Holds the first header validation error found; staying empty means every header passed.
        Dim allHeaderNames = String.Empty
        Try
            ' Nothing happens when no recordset is open or when the box is hidden.
            If ImpFile.Rstemp Is Nothing Or Not chkFirstLineHeader.Visible Then
                Exit Sub
            End If
            Cursor = Cursors.WaitCursor
            'try if there is a header (need to redo the SetImportDBRS)
            If chkFirstLineHeader.Checked Then
                'check if header name not null or start with alpha, then try closing with a warning
                For ix = 0 To dgvFields.Rows.Count - 1
                    ' Column 1 of each dgvFields row holds the candidate header name for that file
                    ' column.
                    header = dgvFields.Rows.Item(ix).Cells(1).Value.ToString
                    If String.IsNullOrWhiteSpace(header) Then
                        ' The column number is one-based, so an empty header on the third row is
                        ' reported as "Column 3".
                        allHeaderNames = Lt("Column") & Le(" ") & (ix + 1) & Le(" ") & Lt("is missing a header name.")
                        Exit For
                    ElseIf Not IsAlpha(header.Substring(0, 1)) Then
                        allHeaderNames = Lt("The header name") & Le(" '") & header & Le("' ") & Lt("is not supported.") & Le(" ") & Lt("Header names must start a with an alpha character")
                        Exit For
                    End If
                Next
                If String.IsNullOrWhiteSpace(allHeaderNames) Then
                    ' Each merged reference that equals FieldNames(i, 0) is rewritten as the
                    ' bracketed FieldNames(i, 1). References with no match are dropped, because
                    ' the entry is emptied first and only matches are appended.
                    For ix = 0 To entriesMerged.Length - 1
                        If Not (entriesMerged(ix) Is Nothing) AndAlso entriesMerged(ix) <> "" Then
                            ' For example, "[F1], [F3]" splits into "[F1]" and " [F3]". The
                            ' brackets and spaces are removed before each part is compared.
                            mergedFields = entriesMerged(ix).Split(","c)
                            entriesMerged(ix) = ""
                            For Each fld In mergedFields
                                For i = 0 To UBound(FieldNames) - 1
                                    If fld.Replace("[", "").Replace("]", "").Trim = FieldNames(i, 0) Then
                                        ' The first match is added with no comma and each later
                                        ' match is added with one, so two matches give "[A],[B]".
                                        entriesMerged(ix) &= If(entriesMerged(ix) = "", "", ",") & "[" & FieldNames(i, 1) & "]"
                                        Exit For
                                    End If
                                Next
                            Next
                        End If
                    Next
                Else
                    msg = Lt("Invalid header row")
                    MsgBox(msg & "." & Environment.NewLine & allHeaderNames, MsgBoxStyle.Exclamation, "iAddress™")
                    ' Setting CheckState raises CheckStateChanged again with the box unchecked, so
                    ' the file is reopened without a header row before this call returns.
                    chkFirstLineHeader.CheckState = CheckState.Unchecked
                    Exit Sub
                End If
            End If
            ' The current source is closed and the scroll position and option lists are reset, so
            ' nothing from the old field layout stays in the UI.
            ImpFile.CloseADO()
            DBScroll.Value = DBScroll.Minimum
            Me.LBFields.Items.Clear()
            ' The form has 28 option lists, at indices 0 to 27.
            For i = 0 To 27
                Me.LstOptions(i).Items.Clear()
            Next i
            If chkFirstLineHeader.Checked Then
                ' Only the last element of inputFileOptions is changed, and that same element is
                ' passed to SetImportDBRS and SetRecordSet below.
                ImpFile.inputFileOptions(ImpFile.inputFileOptions.GetUpperBound(0)).isHeaderRow = True
            Else
                ImpFile.inputFileOptions(ImpFile.inputFileOptions.GetUpperBound(0)).isHeaderRow = False
            End If
            Cursor = Cursors.WaitCursor
        Catch ex As Exception
            ' Each phase has its own Try so that the message names the step that failed. Every
            ' failure ends the job and hides the form.
            IAddressMessageException(ex, MessageType.mtFatal, Lt(("Failed to properly close database and prepare for new open.")), Lt(("Failed to close")))
            Cursor = Cursors.Default
            Close_Job()
            Me.Hide()
            Exit Sub
        End Try

        Try
            ' Reopens the import file using the updated header flag.
            SetImportDBRS(Me, ImpFile.inputFileOptions(ImpFile.inputFileOptions.GetUpperBound(0)), "")
        Catch ex As Exception
            IAddressMessageException(ex, MessageType.mtFatal, Lt(("Failed opening the database.")), Lt(("Failed to open")))
            Cursor = Cursors.Default
            Close_Job()
            Me.Hide()
            Exit Sub
        End Try

        Try
            If chkFirstLineHeader.Checked Then
                For ix = 0 To entriesMerged.Length - 1
                    ' Under VB string comparison a Nothing entry equals "", so Nothing entries are
                    ' skipped here as well.
                    If entriesMerged(ix) <> "" Then
                        mergedFields = entriesMerged(ix).Split(","c)
                        entriesMerged(ix) = ""
                        For Each fld In mergedFields
                            For i = 0 To ImpFile.Rstemp.Fields.Count - 1
                                ' After the reopen, each stripped name is compared with FVSADODB
                                ' of every recordset field, and the first match is replaced by
                                ' that field's Name in brackets.
                                If fld.Replace("[", "").Replace("]", "").Trim = FVSADODB(ImpFile.Rstemp.Fields(i)) Then
                                    entriesMerged(ix) &= If(entriesMerged(ix) = "", "", ",") & "[" & ImpFile.Rstemp.Fields(i).Name & "]"
                                    Exit For
                                End If
                            Next
                        Next
                    End If
                Next
            End If
            ' Binds the reopened recordset with the current options. The Finally block restores
            ' the cursor on every path through this phase.
            SetRecordSet(ImpFile.Rstemp, ImpFile.inputFileOptions(ImpFile.inputFileOptions.GetUpperBound(0)))
        Catch ex As Exception
            IAddressMessageException(ex, MessageType.mtFatal, Lt(("Failed finalizing the database open.")), Lt(("Failed to finalize")))
            Close_Job()
            Me.Hide()
            Exit Sub
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub
#End Region

#Region "Field Selection for CSV Import"
    ''' <summary>
    ''' Handles the button one field data. 
    ''' </summary>
    ''' <param name="eventSender"></param>
    ''' <param name="eventArgs"></param>
    ''' <remarks></remarks>
    Private Sub ChkOneField_CheckStateChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles chkOneField.CheckStateChanged
        ' Setting another box to False raises its handler, and that handler's Else branch shows
        ' slots 3 and 9 again. The other boxes are therefore unchecked first, and the hiding below
        ' runs after them.
        If chkOneField.Checked Then
            chkCityProv.Checked = False
            chkPCList.Checked = False
            If optUS.Checked Then
                lblCity.Text = Lt("City State ZipCode")
            Else
                lblCity.Text = Lt(("City Province Postal / ZIP"))
            End If
            ' The province and postal slots are cleared to -2 because city, province and postal
            ' code come from the one city column.
            LstOptions(3).Text = "" : Entries(3) = -2
            LstOptions(9).Text = "" : Entries(9) = -2
            LstOptions(3).Visible = False
            LstOptions(9).Visible = False
            lblProv.Visible = False
            lblPCode.Visible = False
        Else
            lblCity.Text = Lt(("City"))
            LstOptions(3).Visible = True
            LstOptions(9).Visible = True
            lblProv.Visible = True
            lblPCode.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Handles the buton city prov and collapses the UI. 
    ''' </summary>
    ''' <param name="eventSender"></param>
    ''' <param name="eventArgs"></param>
    ''' <remarks></remarks>
    Private Sub ChkCityProv_CheckStateChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles chkCityProv.CheckStateChanged
        ' Only the province slot is cleared and hidden, and postal slot 9 stays in use.
        If chkCityProv.Checked Then
            chkOneField.Checked = False
            chkPCList.Checked = False
            If optUS.Checked Then
                lblCity.Text = Lt("City State")
            Else
                lblCity.Text = Lt(("City Province"))
            End If
            LstOptions(3).Text = "" : Entries(3) = -2
            LstOptions(3).Visible = False
            lblProv.Visible = False
        Else
            lblCity.Text = Lt(("City"))
            LstOptions(3).Visible = True
            LstOptions(9).Visible = True
            lblProv.Visible = True
            lblPCode.Visible = True
        End If
    End Sub


    ''' <summary>
    ''' Handles the PC list
    ''' </summary>
    ''' <param name="eventSender"></param>
    ''' <param name="eventArgs"></param>
    ''' <remarks></remarks>
    Private Sub ChkPCList_CheckStateChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles chkPCList.CheckStateChanged
        ' The city slot takes the postal-code role, so the postal column's text moves into slot 2.
        ' For example, "PCODE" in slot 9 becomes the slot 2 text and slot 9 is emptied.
        If chkPCList.Checked Then
            chkCityProv.Checked = False
            chkOneField.Checked = False
            If optUS.Checked Then
                lblCity.Text = Lt(("Zipcode"))
            Else
                lblCity.Text = Lt(("Postal Code"))
            End If
            LstOptions(2).Text = LstOptions(9).Text
            LstOptions(3).Text = "" : Entries(3) = -2
            LstOptions(9).Text = "" : Entries(9) = -2
            LstOptions(3).Visible = False
            LstOptions(9).Visible = False
            lblProv.Visible = False
            lblPCode.Visible = False
        Else
            lblCity.Text = Lt(("City"))
            ' Unchecking moves the text back from slot 2 to slot 9 and empties slot 2.
            LstOptions(9).Text = LstOptions(2).Text
            LstOptions(2).Text = ""
            LstOptions(3).Visible = True
            LstOptions(9).Visible = True
            lblProv.Visible = True
            lblPCode.Visible = True
        End If
    End Sub
#End Region

#Region "Templates"

    ''' <summary>
    ''' Updates from template
    ''' </summary>
    ''' <param name="eventSender"></param>
    ''' <param name="eventArgs"></param>
    ''' <remarks></remarks>
    Private Sub CmbTemplates_SelectedIndexChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmbTemplates.SelectedIndexChanged
        ' Picking the new-template placeholder loads nothing. A real name is stored in
        ' TemplateName and then applied.
        If cmbTemplates.Text <> Template.STR_NEW_TEMPLATE Then
            TemplateName = cmbTemplates.Text
            UpdateFromTemplate()
        End If
    End Sub
    ''' <summary>
    ''' Updates from template
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub UpdateFromTemplate()
        ' No template is applied while setup is running or when TemplateName is blank or the
        ' placeholder.
        If runningSetup Then Exit Sub
        If TemplateName = Template.STR_NEW_TEMPLATE Then Exit Sub
        If String.IsNullOrWhiteSpace(TemplateName) Then Exit Sub
        Try
            Cursor = Cursors.WaitCursor
            ' UpdatingTemplate stays True for the whole load and is cleared in Finally, even on an
            ' early exit.
            UpdatingTemplate = True
            Dim ix As Integer
            lastvalue = 1
            ' Rewinds the record preview to position 0 before the slots are remapped.
            DBScroll.Value = 0
            flipbit = True
            DBScroll_Change(0)

            ' Every slot, position and merged list is cleared first, so fields the template leaves
            ' blank stay empty.
            For ix = 0 To LstOptions.Count - 1
                LstOptions(ix).SelectedIndex = -1
                LstOptions(ix).Text = String.Empty
                LstOptions(ix).Invalidate()
                LstOptions(ix).Update()
            Next
            For ix = 0 To Entries.Length - 1
                Entries(ix) = -2
            Next
            For ix = 0 To entriesMerged.Length - 1
                entriesMerged(ix) = String.Empty
            Next

            ' These are default language codes. A Canadian template overwrites them further down.
            txtEnglish.Text = "E"
            txtFrench.Text = "F"

            Dim t As New Template
            With (t)
                ' The result of this lookup is not checked here, and jsonAddressTemplate is read
                ' in either case.
                .SetTemplateByTemplateName(TemplateName, String.Empty, Template.TemplateType.AddressMapping)
                With .jsonAddressTemplate
                    If MergeFlag Then
                        ' When files are merged, the template country must match the current mode.
                        ' For example, mode "US_DB" with a "CA_DB" template shows the message and
                        ' exits, and Finally still runs.
                        If (ImpFile.currentCountryMode = "CA_DB" AndAlso .WhichCountry.ToUpper <> "CA_DB") OrElse (ImpFile.currentCountryMode = "US_DB" AndAlso .WhichCountry.ToUpper <> "US_DB") OrElse (ImpFile.currentCountryMode = "INT_DB" AndAlso .WhichCountry.ToUpper <> "INT_DB") Then
                            MsgBox(Lt(("Template country does not match with merged files")), MsgBoxStyle.OkOnly, "iAddress™")
                            Exit Sub
                        End If
                    End If

                    Select Case .WhichCountry.ToUpper
                        Case "CA_DB"
                            optCA.Checked = True
                            optUS.Checked = False
                            optInternational.Checked = False
                        Case "US_DB"
                            ' A US template falls back to the Canadian option when no US data
                            ' product is verified. A country value not listed here leaves the
                            ' options unchanged.
                            If Subscription.VerifyAnyUSDataProduct() Then
                                optCA.Checked = False
                                optUS.Checked = True
                                optInternational.Checked = False
                            Else
                                optCA.Checked = True
                                optUS.Checked = False
                                optInternational.Checked = False
                            End If
                        Case "INT_DB"
                            optCA.Checked = False
                            optUS.Checked = False
                            optInternational.Checked = True
                    End Select

                    If chkFirstLineHeader.Visible Then
                        ' Changing this state raises the header handler, which reopens the file
                        ' before any field is mapped below. The box is only set when it is
                        ' visible.
                        chkFirstLineHeader.CheckState = If(GetAnyBoolean(.RemoveHeader), CheckState.Checked, CheckState.Unchecked)
                    End If
                    ' Each box unchecks the others through its handler. If the template sets
                    ' several of them, the last one set wins, with PCList over OneField over
                    ' CityProv.
                    chkCityProv.Checked = GetAnyBoolean(.OneFieldCityProv)
                    chkOneField.Checked = GetAnyBoolean(.OnefieldCityProvPC)
                    chkPCList.Checked = GetAnyBoolean(.OneFieldPCList)

                    If optCA.Checked Then
                        txtEnglish.Text = .English.Trim
                        txtFrench.Text = .French.Trim
                    End If
                    ' A merged slot shows its list without brackets and keeps the bracketed text
                    ' in entriesMerged. A plain slot stores the field position returned by
                    ' PositionInList.
                    If String.IsNullOrWhiteSpace(.Address2) = False Then
                        If GetAnyBoolean(.Add2Merge) = True Then
                            Me.LstOptions(1).Text = CleanMergeFields(.Address2.Trim)
                            entriesMerged(1) = .Address2.Trim
                            LeaveChecking(1)
                        Else
                            Me.LstOptions(1).Text = .Address2.Trim
                            Entries(1) = PositionInList(.Address2.Trim)
                        End If
                    End If
                    If String.IsNullOrWhiteSpace(.City) = False Then
                        ' City is the only field checked with ValidateTemplate. A failure offers
                        ' to delete the template and stops the load.
                        If ValidateTemplate(.City.Trim) Then
                            Me.LstOptions(2).Text = .City.Trim
                            Entries(2) = PositionInList(.City.Trim)
                        Else
                            ProblemTemplateCleanup()
                            Exit Sub
                        End If
                    Else
                        Me.LstOptions(2).Text = String.Empty
                    End If
                    If String.IsNullOrWhiteSpace(.Province.Trim) = False Then
                        Me.LstOptions(3).Text = .Province.Trim
                        Entries(3) = PositionInList(.Province.Trim)
                    Else
                        Me.LstOptions(3).Text = String.Empty
                    End If
                    ' Slots 4, 1, 7, 8 and 0 are the ones that can hold merged lists, each guarded
                    ' by its own merge flag.
                    If String.IsNullOrWhiteSpace(.Address1) = False Then
                        If GetAnyBoolean(.IsMergedAddress) Then
                            Me.LstOptions(4).Text = CleanMergeFields(.Address1)
                            entriesMerged(4) = .Address1
                            LeaveChecking(4)
                        Else
                            Me.LstOptions(4).Text = .Address1.Trim
                            Entries(4) = PositionInList(.Address1.Trim)
                        End If
                    Else
                        Me.LstOptions(4).Text = String.Empty
                    End If
                    If String.IsNullOrWhiteSpace(.FirstName) = False Then
                        Me.LstOptions(5).Text = .FirstName.Trim
                        Entries(5) = PositionInList(.FirstName.Trim)
                    End If
                    If String.IsNullOrWhiteSpace(.LastName) = False Then
                        Me.LstOptions(6).Text = .LastName.Trim
                        Entries(6) = PositionInList(.LastName.Trim)
                    End If
                    If String.IsNullOrWhiteSpace(.Name1) = False Then
                        If GetAnyBoolean(.IsMergedName) Then
                            LstOptions(7).Text = CleanMergeFields(.Name1)
                            entriesMerged(7) = .Name1
                            LeaveChecking(7)
                        Else
                            LstOptions(7).Text = .Name1
                            Entries(7) = PositionInList(.Name1.Trim)
                        End If
                    End If
                    If String.IsNullOrWhiteSpace(.Name2) = False Then
                        If GetAnyBoolean(.Name2Merge) Then
                            Me.LstOptions(8).Text = CleanMergeFields(.Name2)
                            entriesMerged(8) = .Name2
                            LeaveChecking(8)
                        Else
                            Me.LstOptions(8).Text = .Name2.Trim
                            Entries(8) = PositionInList(.Name2.Trim)
                        End If
                    End If
                    If String.IsNullOrWhiteSpace(.Name3) = False Then
                        If GetAnyBoolean(.Name3Merge) Then
                            Me.LstOptions(0).Text = CleanMergeFields(.Name3)
                            entriesMerged(0) = .Name3
                            LeaveChecking(0)
                        Else
                            Me.LstOptions(0).Text = .Name3.Trim
                            Entries(0) = PositionInList(.Name3.Trim)
                        End If
                    End If
                    If String.IsNullOrWhiteSpace(.PostalCode) = False Then
                        Me.LstOptions(9).Text = .PostalCode.Trim
                        Entries(9) = PositionInList(.PostalCode.Trim)
                    Else
                        Me.LstOptions(9).Text = String.Empty
                    End If
                    If String.IsNullOrWhiteSpace(.Country) = False Then
                        Me.LstOptions(11).Text = .Country.Trim
                        Entries(11) = PositionInList(.Country.Trim)
                    End If
                    ' Bag/bundle, DMC and language are read only for Canada, and the US postal
                    ' fields only for the US. For other countries these slots stay cleared from
                    ' the reset above.
                    If optCA.Checked Then
                        If String.IsNullOrWhiteSpace(.BagBun) = False Then
                            Me.LstOptions(12).Text = .BagBun.Trim
                            Entries(12) = PositionInList(.BagBun.Trim)
                        End If
                        If String.IsNullOrWhiteSpace(.DMC) = False Then
                            Me.LstOptions(13).Text = .DMC.Trim
                            Entries(13) = PositionInList(.DMC.Trim)
                        End If
                        If String.IsNullOrWhiteSpace(.Language) = False Then
                            Me.LstOptions(10).Text = .Language.Trim
                            Entries(10) = PositionInList(.Language.Trim)
                        End If
                    ElseIf optUS.Checked Then
                        If String.IsNullOrWhiteSpace(.Zip4) = False Then
                            Me.LstOptions(16).Text = .Zip4.Trim
                            Entries(16) = PositionInList(.Zip4.Trim)
                        End If
                        If String.IsNullOrWhiteSpace(.DeliveryPoint) = False Then
                            Me.LstOptions(14).Text = .DeliveryPoint.Trim
                            Entries(14) = PositionInList(.DeliveryPoint.Trim)
                        End If
                        If String.IsNullOrWhiteSpace(.CarrierRoute) = False Then
                            Me.LstOptions(15).Text = .CarrierRoute.Trim
                            Entries(15) = PositionInList(.CarrierRoute.Trim)
                        End If
                        If String.IsNullOrWhiteSpace(.FirmName.Trim()) = False Then
                            Me.LstOptions(17).Text = .FirmName.Trim
                            Entries(17) = PositionInList(.FirmName.Trim)
                        End If
                        If String.IsNullOrWhiteSpace(.Urbanization.Trim()) = False Then
                            Me.LstOptions(18).Text = .Urbanization.Trim
                            Entries(18) = PositionInList(.Urbanization.Trim)
                        End If
                        If String.IsNullOrWhiteSpace(.FirmCount) = False Then
                            Me.LstOptions(27).Text = .FirmCount.Trim
                            Entries(27) = PositionInList(.FirmCount.Trim)
                        End If
                    End If
                    ' Thickness and weight are mapped whatever country is selected.
                    If String.IsNullOrWhiteSpace(.Thickness.Trim) = False Then
                        Me.LstOptions(24).Text = .Thickness.Trim
                        Entries(24) = PositionInList(.Thickness.Trim)
                    Else
                        Me.LstOptions(24).Text = String.Empty
                    End If
                    If String.IsNullOrWhiteSpace(.Weight.Trim) = False Then
                        Me.LstOptions(25).Text = .Weight.Trim
                        Entries(25) = PositionInList(.Weight.Trim)
                    Else
                        Me.LstOptions(25).Text = String.Empty
                    End If
                End With
            End With
            ' LeaveChecking runs once for every slot after all of them are filled.
            For i = 0 To LstOptions.Count - 1
                LeaveChecking(i)
            Next
            ' Exit Sub inside Try still runs the Finally block.
            Exit Sub
        Catch ex As Exception
            ' Any exception during loading gives the same cleanup prompt as a failed city check.
            ProblemTemplateCleanup()
            Exit Sub
        Finally
            ' Refreshes the preview, clears the update flag and restores the cursor on every exit
            ' path.
            DBScroll_Change(0)
            UpdatingTemplate = False
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Cleans the merge fields
    ''' </summary>
    ''' <param name="MergedFieldText"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function CleanMergeFields(MergedFieldText As String) As String
        ' For example, " [First] , [Last]" gives "First,Last". Only one bracket is removed from
        ' each end of a part.
        Dim mergedNames = MergedFieldText.Split(","c)
        For i = 0 To mergedNames.Length - 1
            mergedNames(i) = mergedNames(i).Trim
            If mergedNames(i).StartsWith("[") Then mergedNames(i) = mergedNames(i).Substring(1)
            If mergedNames(i).EndsWith("]") Then mergedNames(i) = mergedNames(i).Substring(0, mergedNames(i).Length - 1)
        Next
        Return String.Join(",", mergedNames)
    End Function

    ''' <summary>
    ''' problem removal of template
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ProblemTemplateCleanup()
        ' Answering Yes calls DeleteTemplate, which asks for its own confirmation before deleting
        ' anything.
        If MsgBoxResult.Yes = MsgBox(Lt(("There was a problem loading the chosen template.")) + vbCrLf +
                        Lt(("Please select columns manually.")) + vbCrLf +
                        Lt("Do you want to remove this template?"), MsgBoxStyle.Question + MsgBoxStyle.YesNo, Me.Text) Then
            DeleteTemplate()
        End If

        ' The slot texts are cleared in every case, and the template combo is reset to its first
        ' item.
        For i = 0 To LstOptions.Count - 1
            LstOptions(i).Text = String.Empty
        Next
        txtJobName.Focus()
        cmbTemplates.Text = cmbTemplates.Items(0).ToString
        lastvalue = 1
        DBScroll.Value = 0
        flipbit = True
    End Sub
#End Region

#Region "Customer Data"

    ''' <summary>
    ''' Handles the add customer request. 
    ''' </summary>
    ''' <param name="eventSender"></param>
    ''' <param name="eventArgs"></param>
    ''' <remarks></remarks>
    Private Sub CmdAddCustomer_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmdAddCustomer.Click
        ' After the customer form closes, the customer combo is refilled so a newly added customer
        ' appears, and ImpFile.mailOnBeHalf.CustomerName is selected again.
        Using fcd2 = New FormCustomerData2
            fcd2.FormLoadToTab(1, True)
        End Using
        Customer.FillComboBoxCompanyAndCustomerAndSet(cmbCustomer, ImpFile.mailOnBeHalf.CustomerName, True)
    End Sub
#End Region

#Region "Delete template"
    ''' <summary>
    ''' Handles the delete template here
    ''' </summary>
    ''' <param name="eventSender"></param>
    ''' <param name="eventArgs"></param>
    ''' <remarks></remarks>
    Private Sub CmdDelete_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmdDelete.Click
        DeleteTemplate()
    End Sub

    ''' <summary>
    ''' Simply deletes a template no details
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub DeleteTemplate()
        Dim DB As DBADO = Nothing
        Try
            ' The button is re-enabled in the outer Finally, including when the user answers No.
            cmdDelete.Enabled = False

            Dim message As String = ("Are you sure you want to delete this template? ")
            If MsgBox(Lt(message), MsgBoxStyle.YesNo, "iAddress™") = MsgBoxResult.No Then
                Exit Sub
            End If

            Dim template As New Template
            ' The server copy is deleted only if the template loads by name. The local row below
            ' is deleted in either case.
            If template.SetTemplateByTemplateName(cmbTemplates.Text, String.Empty, Template.TemplateType.AddressMapping) Then
                template.DeleteTemplateOnServer()
            End If
            Try
                DB = DBADO.OpenDatabaseSettings()
                ' Single quotes are doubled so that a name such as "Shop's list" becomes "Shop''s
                ' list" and the SQL literal stays intact.
                DB.Execute("Delete * from TemplateTable where templatename = '" & Replace(cmbTemplates.Text, "'", "''") & "'")
            Finally
                ' The inner Finally closes the connection even if Execute throws.
                If DB IsNot Nothing Then DB.Close()
            End Try
            Application.DoEvents()
            ' Rebuilds the template list with the new-template placeholder selected.
            SetTemplateList(Template.STR_NEW_TEMPLATE)
        Finally
            cmdDelete.Enabled = True
        End Try
    End Sub
#End Region

#Region "SeedRecords"

    ''' <summary>
    ''' Shows the seed records here.
    ''' </summary>
    ''' <param name="eventSender"></param>
    ''' <param name="eventArgs"></param>
    ''' <remarks></remarks>
    Private Sub CmdLaunchSeeds_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmdLaunchSeeds.Click
        ShowSeedGroups()
    End Sub

    ''' <summary>
    ''' Displays the seed groups
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ShowSeedGroups()
        Using f As New FormSelectSeedGroup
            ' The current seed text is passed to the group picker and replaced by the text it
            ' returns.
            txtSeedRecords.Text = f.ShowSeedGroups(txtSeedRecords.Text)
        End Using
    End Sub
#End Region

#Region "Merging fields"
    ''' <summary>
    ''' Each merge button opens the same chooser for one slot: Address 1 uses slot 4, Address 2 slot
    ''' 1, Names slot 7, Name 2 slot 8 and Name 3 slot 0.
    ''' </summary>
    Private Sub CmdMergeAdd1_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmdMergeAdd1.Click
        DoMore(4)
    End Sub

    Private Sub CmdMergeAdd2_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmdMergeAdd2.Click
        DoMore(1)
    End Sub

    Private Sub CmdMergeNames_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmdMergeNames.Click
        DoMore(7)
    End Sub

    Private Sub CmdMergeName2_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmdMergeName2.Click
        DoMore(8)
    End Sub

    Private Sub CmdMergeName3_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmdMergeName3.Click
        DoMore(0)
    End Sub

    ''' <summary>
    ''' The chooser gets the slot's list, the current scroll position, FieldNames and the existing
    ''' merged list. A Nothing result keeps the earlier list, and LeaveChecking runs either way.
    ''' </summary>
    Private Sub DoMore(ByRef id As Short)
        Dim s As String
        Using f As New FormAddress
            s = f.ChooseMergeFields(Me.LstOptions(id), DBScroll.Value, FieldNames, entriesMerged(id))
        End Using
        If s IsNot Nothing Then entriesMerged(id) = s
        Me.LeaveChecking(id)
        Application.DoEvents()
    End Sub

#End Region

End Class
