' Builds the job wizard screen where the user picks which fields to recase and how. The
' constructor sets default options and fills the field list through ShowLoad, which runs again
' each time the form is shown. The radio-button handlers enable or disable the dependent controls.
' CmdNext_Click checks that something is selected, then writes the choices into
' JobFlow(JobNumber).fieldFormattingOption before closing and calling GotoNextScreenWiz. Cancel
' clears JobFlow and sets globalJwizCancel, and Previous calls MovePreviousForm.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic

Friend Class FormUpperLower
    Inherits System.Windows.Forms.Form
    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Defaults are Person, rule capitalization and ignored acronyms. Setting optDoubleCap here
        ' raises its CheckedChanged handler, which enables the Business, Person and address-case
        ' controls.
        optPerson.Checked = True
        optDoubleCap.Checked = True
        optIgnoreAcronyms.Checked = True
        chkCaseAcronyms.Checked = False
        optAllLowerCase.Checked = False
        optAllLowerCase.Checked = False
        optCapitalizeFirst.Checked = False
        optLengthenAcronyms.Checked = False
        optShortenAcronyms.Checked = False
        chkAddressCase.Checked = False
        chkAddressCase.Enabled = True

        ShowLoad()

    End Sub
    ''' <summary>
    ''' Each casing handler acts only when its button becomes checked. Unchecking changes nothing,
    ''' so control state always follows the newly checked option. All lower case and all upper case
    ''' disable Person, Business and address casing.
    ''' </summary>
    Private Sub OptAllLowerCase_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optAllLowerCase.CheckedChanged
        If CType(eventSender, System.Windows.Forms.RadioButton).Checked Then

            chkAddressCase.Enabled = False
            optBusiness.Enabled = False
            optPerson.Enabled = False

        End If
    End Sub

    Private Sub OptAllUpperCase_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optAllUpperCase.CheckedChanged
        If CType(eventSender, System.Windows.Forms.RadioButton).Checked Then

            chkAddressCase.Enabled = False
            optBusiness.Enabled = False
            optPerson.Enabled = False

        End If
    End Sub

    ''' <summary>
    ''' Capitalize-first keeps address casing available but disables the Person/Business choice.
    ''' </summary>
    Private Sub OptCapitalizeFirst_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optCapitalizeFirst.CheckedChanged
        If CType(eventSender, System.Windows.Forms.RadioButton).Checked Then

            chkAddressCase.Enabled = True
            optBusiness.Enabled = False
            optPerson.Enabled = False

        End If
    End Sub

    Private Sub OptDoubleCap_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optDoubleCap.CheckedChanged
        If CType(eventSender, System.Windows.Forms.RadioButton).Checked Then

            optBusiness.Enabled = True
            optPerson.Enabled = True
            chkAddressCase.Enabled = True

        End If
    End Sub

    Private Sub CmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        ' On Yes, every job in JobFlow is reset to its default values, not only the current one.
        ' The form then closes and the flag marks the wizard as cancelled. On No, the flag is set
        ' back to False.
        Dim response As System.Windows.Forms.DialogResult = modGenericError.MsgBox(Lt("Are you sure you want to cancel the job wizard?"), MsgBoxStyle.Question + MsgBoxStyle.YesNo, Lt("Cancel"))
        If response = System.Windows.Forms.DialogResult.Yes Then
            Array.Clear(JobFlow, 0, JobFlow.Length)
            Me.Close()
            globalJwizCancel = True
        Else
            globalJwizCancel = False
        End If
    End Sub

    Private Sub Jwiz_frmUpperLower_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Call UpdateCaptions(Me)
        ' The fixed size replaces whatever size the designer gave the form, after UpdateCaptions
        ' has run.
        Me.Size = New Drawing.Size(500, 450)
    End Sub
    Private Sub CmdNext_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdNext.Click
        Dim FBcount As Integer
        Dim NoneSelected As Boolean
        Dim item As String

        NoneSelected = False
        ' NoneSelected ends up True when at least one item is selected. Setting the counter past
        ' the end stops the loop at the first selected item. For example, with three items and
        ' only index 1 selected, FBcount jumps to 4, the loop exits and the flag stays True. With
        ' nothing selected, the flag stays False.
        For FBcount = 0 To DBFields.Items.Count - 1
            If DBFields.GetSelected(FBcount) = True Then
                FBcount = DBFields.Items.Count + 1
                NoneSelected = True
            Else
                NoneSelected = False
            End If
        Next

        If NoneSelected = False Then
            ' NONE SELECTED
            modGenericError.MsgBox(Lt("No fields have been selected."), MsgBoxStyle.Exclamation, "iAddress™")
        Else

            ' The list is cleared first, so going Next repeatedly does not add entries twice.
            JobFlow(JobNumber).fieldFormattingOption.fieldsSelected.Clear()
            ' Option Strict Off lets each Object in SelectedItems convert implicitly to String. An
            ' item whose text equals a mapped column of the last file (index numFiles - 1) is
            ' stored as its token. If two columns share a name, the first matching Case wins. Any
            ' other item is stored as it is.
            For Each item In DBFields.SelectedItems
                Select Case item
                    Case JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).cityColumn
                        JobFlow(JobNumber).fieldFormattingOption.fieldsSelected.Add("CITY")
                    Case JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).add1Column
                        JobFlow(JobNumber).fieldFormattingOption.fieldsSelected.Add("ADD")
                    Case JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).add2Column
                        JobFlow(JobNumber).fieldFormattingOption.fieldsSelected.Add("ADD2")
                    Case JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).stateColumn
                        JobFlow(JobNumber).fieldFormattingOption.fieldsSelected.Add("STATE")
                    Case JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).zipCodeColumn
                        JobFlow(JobNumber).fieldFormattingOption.fieldsSelected.Add("ZIP")
                    Case Else
                        JobFlow(JobNumber).fieldFormattingOption.fieldsSelected.Add(item)
                End Select
            Next
            ' The count is taken from the list after the Select loop, so it matches the entries
            ' actually stored.
            JobFlow(JobNumber).fieldFormattingOption.numFieldsSelected = JobFlow(JobNumber).fieldFormattingOption.fieldsSelected.Count

            ' All four casing flags are cleared first, so only the flag for the checked option
            ' stays True.
            JobFlow(JobNumber).fieldFormattingOption.allLowerCase = False
            JobFlow(JobNumber).fieldFormattingOption.allUpperCase = False
            JobFlow(JobNumber).fieldFormattingOption.capitalizeFirst = False
            JobFlow(JobNumber).fieldFormattingOption.ruleCapitalization = False
            If optAllLowerCase.Checked Then
                JobFlow(JobNumber).fieldFormattingOption.allLowerCase = True
                JobFlow(JobNumber).fieldFormattingOption.spacePostalCodes = False 'ensures no space if a zip4 = false is selected
            End If
            If optAllUpperCase.Checked Then
                JobFlow(JobNumber).fieldFormattingOption.allUpperCase = True
                JobFlow(JobNumber).fieldFormattingOption.spacePostalCodes = False 'ensures no space if a zip4 = false is selected
            End If
            If optCapitalizeFirst.Checked Then
                JobFlow(JobNumber).fieldFormattingOption.capitalizeFirst = True

            End If
            If optDoubleCap.Checked Then
                JobFlow(JobNumber).fieldFormattingOption.ruleCapitalization = True


            End If
            ' This is written even when the Person/Business buttons are disabled, so it keeps the
            ' last state of optBusiness.
            If optBusiness.Checked Then
                JobFlow(JobNumber).fieldFormattingOption.upperLower_Business = True
            Else
                JobFlow(JobNumber).fieldFormattingOption.upperLower_Business = False
            End If
            JobFlow(JobNumber).fieldFormattingOption.addressCasingRules = chkAddressCase.Checked
            JobFlow(JobNumber).fieldFormattingOption.caseAcronyms = chkCaseAcronyms.Checked
            ' The three acronym options share one group box, so at most one of them is checked.
            ' Ignore clears both flags, while each of the other two sets its own flag and clears the other.
            If optIgnoreAcronyms.Checked Then
                JobFlow(JobNumber).fieldFormattingOption.shortenAcronyms = False
                JobFlow(JobNumber).fieldFormattingOption.lengthenAcronyms = False
            End If
            If optShortenAcronyms.Checked Then
                JobFlow(JobNumber).fieldFormattingOption.shortenAcronyms = True
                JobFlow(JobNumber).fieldFormattingOption.lengthenAcronyms = False
            End If
            If optLengthenAcronyms.Checked Then
                JobFlow(JobNumber).fieldFormattingOption.lengthenAcronyms = True
                JobFlow(JobNumber).fieldFormattingOption.shortenAcronyms = False
            End If
            JobFlow(JobNumber).fieldFormattingOption.upperLower_FrenchCaps = chkFrenchMode.Checked

            ' The form closes before control moves on. "UPPER_LOWER" identifies this screen to
            ' GotoNextScreenWiz.
            Me.Close()
            GotoNextScreenWiz("UPPER_LOWER")
        End If


    End Sub

    Private Sub CmdPrevious_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdPrevious.Click
        ' The previous form is requested first, then this one closes.
        MovePreviousForm()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Because of this call, the list reflects JobFlow as it is when the form appears, not only at
    ''' construction time. Clearing the list also drops any earlier selection.
    ''' </summary>
    Private Sub FormUpperLower_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ShowLoad()

    End Sub

    ''' <summary>
    ''' Name tokens are added once if any input file maps that column. For example, with file 0
    ''' mapping the first name and file 1 mapping both first and last names, FNAM and LNAM each
    ''' appear once.
    ''' </summary>
    Private Sub ShowLoad()
        Dim file As Integer

        DBFields.Items.Clear()

        For file = 0 To JobFlow(JobNumber).jfi.Count - 1
            If JobFlow(JobNumber).jfi(file).fNameColumn <> "" Then
                If DBFields.Items.Contains("FNAM") = False Then
                    DBFields.Items.Add("FNAM")
                End If
            End If
            If JobFlow(JobNumber).jfi(file).lNameColumn <> "" Then
                If DBFields.Items.Contains("LNAM") = False Then
                    DBFields.Items.Add("LNAM")
                End If
            End If
            If JobFlow(JobNumber).jfi(file).name1Column <> "" Then

                If DBFields.Items.Contains("NAME1") = False Then
                    DBFields.Items.Add("NAME1")
                End If
            End If
            If JobFlow(JobNumber).jfi(file).name2Column <> "" Then

                If DBFields.Items.Contains("NAME2") = False Then
                    DBFields.Items.Add("NAME2")
                End If
            End If
            If JobFlow(JobNumber).jfi(file).name3Column <> "" Then

                If DBFields.Items.Contains("NAME3") = False Then
                    DBFields.Items.Add("NAME3")
                End If
            End If

        Next
        ' These ten address tokens are always listed, whether or not a file maps them.
        DBFields.Items.Add("ADD")
        DBFields.Items.Add("ADD2")
        DBFields.Items.Add("CITY")
        DBFields.Items.Add("STATE")
        DBFields.Items.Add("ZIP")
        DBFields.Items.Add("COUNTRY")
        DBFields.Items.Add("STREETNAME")
        DBFields.Items.Add("STREETTYPE")
        DBFields.Items.Add("POBOXTYPE")
        DBFields.Items.Add("ADD_EXTRA")
        ' Empty names are skipped. Names already in the list, including any equal to an address
        ' token above, are not added again.
        For file = 0 To JobFlow(JobNumber).nonMappedFields.Count - 1
            If JobFlow(JobNumber).nonMappedFields(file) <> "" Then
                If DBFields.Items.Contains(JobFlow(JobNumber).nonMappedFields(file)) = False Then
                    DBFields.Items.Add(JobFlow(JobNumber).nonMappedFields(file))
                End If
            End If
        Next file

    End Sub
End Class
