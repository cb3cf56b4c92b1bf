' A wizard step for choosing which fields of the current job receive case formatting and which
' casing options apply. It stores the choices in JobFlow(JobNumber).fieldFormattingOption. DoPart
' shows the form modally and returns True only when Next saves a valid selection. Previous and a
' confirmed Cancel return False, and Cancel also clears the job flow and sets the global cancel
' flag. Every activation rebuilds the field list and then calls SetJobToForm, which copies the
' stored options back onto the controls. Next writes the controls into the same options object, so
' the two are mirror images of each other.
Option Strict Off
Option Explicit On

Imports CanlcpCLI
Imports CanPocadCLI
Friend Class FormUpperLower
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only Next (True), Previous (False) and a confirmed Cancel (False) assign this, so closing
    ''' the form any other way leaves whatever value it last held.
    ''' </summary>
    Private wizProceed As Boolean
    ''' <summary>
    ''' ShowDialog blocks until one of the button handlers calls Close, and only then is wizProceed
    ''' read.
    ''' </summary>
    Public Function DoPart() As Boolean
        Me.ShowDialog()
        Return wizProceed

    End Function
    Private Sub AllLowerCase_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles AllLowerCase.CheckedChanged
        ' Only the option becoming checked changes the enabling; nothing happens on uncheck, so
        ' the enabled state follows the last checked option. Disabling only stops user edits: Next
        ' still reads Business and addressCase.
        If Me.AllLowerCase.Checked Then
            addressCase.Enabled = False
            Business.Enabled = False
            Person.Enabled = False
        End If
    End Sub

    Private Sub AllUpperCase_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles AllUpperCase.CheckedChanged
        If Me.AllUpperCase.Checked Then
            addressCase.Enabled = False
            Business.Enabled = False
            Person.Enabled = False

        End If
    End Sub

    Private Sub CapitalizeFirst_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CapitalizeFirst.CheckedChanged
        ' Capitalize-first leaves only address casing available, while Business and Person stay
        ' disabled.
        If Me.CapitalizeFirst.Checked Then
            addressCase.Enabled = True
            Business.Enabled = False
            Person.Enabled = False

        End If
    End Sub

    Private Sub DoubleCap_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles DoubleCap.CheckedChanged
        ' Rule-based capitalization is the only option that enables all three sub-options.
        If Me.DoubleCap.Checked Then
            Business.Enabled = True
            Person.Enabled = True
            addressCase.Enabled = True

        End If
    End Sub

    Private Sub CmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        ' Nothing is changed unless the user answers Yes.
        Select Case (MsgBox(Lt("Are you sure you want to cancel the job wizard?"), MsgBoxStyle.Question Or MsgBoxStyle.YesNo, Lt("Cancel")))
            Case MsgBoxResult.Yes
                wizProceed = False
                typeAutomate.clearJobFlow()
                Me.Close()
                JWiz_modGlobals.globalJwizCancel = True
            Case Else
                ' A declined cancel resets the global flag, so an earlier True does not linger.
                JWiz_modGlobals.globalJwizCancel = False
        End Select
    End Sub


    Private Sub DBFields_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles DBFields.SelectedIndexChanged
        Dim count As Integer
        ' The loop stops at the first item whose upper-cased text equals Le("PC"). If no such item
        ' exists, the checkbox is left untouched.
        For count = 0 To DBFields.Items.Count - 1
            If UCase(DBFields.Items(count).ToString) = Le("PC") Then
                If DBFields.GetSelected(count) = True Then
                    spaceInPostalCode.Enabled = True
                    ' Both branches force the box back to Checked, which is why SetJobToForm
                    ' restores the saved value after reselecting items.
                    spaceInPostalCode.CheckState = System.Windows.Forms.CheckState.Checked
                    Exit For
                Else
                    spaceInPostalCode.Enabled = False
                    spaceInPostalCode.CheckState = System.Windows.Forms.CheckState.Checked
                    Exit For
                End If
            End If
        Next
    End Sub
    Private Sub Next_Renamed_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Next_Renamed.Click
        Dim found As Boolean = False
        Dim count As Integer
        ' At least one field must be selected. Otherwise a warning is shown, the form stays open
        ' and nothing is saved.
        For count = 0 To DBFields.Items.Count - 1
            If DBFields.GetSelected(count) = True Then
                found = True
                Exit For
            End If
        Next
        If found = False Then
            MsgBox(Lt("No fields have been selected."), MsgBoxStyle.Exclamation, "iAddress™")
        Else
            With JobFlow(JobNumber).fieldFormattingOption
                ' The stored list is rebuilt from scratch on every successful Next, in list order.
                .fieldsSelected.Clear()
                .numFieldsSelected = 0
                For count = 0 To DBFields.Items.Count - 1
                    If DBFields.GetSelected(count) = True Then
                        ' Selected text is compared with the column names of the last file in jfi
                        ' (index numFiles - 1). For example, if that file's add1Column is "Street"
                        ' and "Street" is selected, "ADD" is stored and the count is not raised.
                        If DBFields.Items(count).ToString = JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).cityColumn Then
                            .fieldsSelected.Add("CITY")
                        ElseIf DBFields.Items(count).ToString = JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).add1Column Then
                            .fieldsSelected.Add("ADD")
                        ElseIf DBFields.Items(count).ToString = JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).add2Column Then
                            .fieldsSelected.Add("ADD2")
                        ElseIf DBFields.Items(count).ToString = JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).provinceColumn Then
                            .fieldsSelected.Add("PROV")
                        ElseIf DBFields.Items(count).ToString = JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).postalCodeColumn Then
                            .fieldsSelected.Add("PC")
                        Else
                            ' Any item that matches none of those columns is stored as its own
                            ' text, and only these items add to numFieldsSelected. Selecting
                            ' "NAME1" and "Notes" gives a count of 2.
                            .fieldsSelected.Add(DBFields.Items(count).ToString)
                            .numFieldsSelected += 1
                        End If
                    End If
                Next

                ' Every flag is cleared first, so an option unchecked since an earlier pass does
                ' not survive. The checks below only ever switch flags on.
                .allLowerCase = False
                .allUpperCase = False
                .capitalizeFirst = False
                .spacePostalCodes = False
                .addressCasingRules = False
                .caseAcronyms = False
                .shortenAcronyms = False
                .lengthenAcronyms = False
                .upperLower_FrenchCaps = False
                .removeAccents = False
                ' The all-lower and all-upper cases never space postal codes. Only
                ' capitalize-first or rule capitalization can set spacePostalCodes, and only when
                ' spaceInPostalCode is checked.
                If AllLowerCase.Checked Then
                    .allLowerCase = True
                    .spacePostalCodes = False
                End If
                If AllUpperCase.Checked Then
                    .allUpperCase = True
                    .spacePostalCodes = False
                End If
                If CapitalizeFirst.Checked = True Then
                    .capitalizeFirst = True
                    If spaceInPostalCode.Checked = True Then .spacePostalCodes = True
                End If
                If DoubleCap.Checked Then
                    .ruleCapitalization = True
                    If spaceInPostalCode.Checked = True Then .spacePostalCodes = True

                Else
                    ' ruleCapitalization and upperLower_Business are assigned in both branches, so
                    ' they need no reset above.
                    .ruleCapitalization = False
                End If
                'the businessrules case
                If Me.Business.Checked Then
                    .upperLower_Business = True
                Else : .upperLower_Business = False
                End If
                'next the address casing rule
                If addressCase.Checked Then
                    .addressCasingRules = True
                End If
                'next the smart acronym database
                If CaseAcronyms.Checked = True Then
                    .caseAcronyms = True
                End If
                'next the three RadioButtons ignore, shorten, lengthen 
                If IgnoreAcronyms.Checked = True Then
                    .shortenAcronyms = False
                    .lengthenAcronyms = False
                End If
                If shortenAcronyms.Checked = True Then
                    .shortenAcronyms = True
                End If
                If LengthenAcronyms.Checked = True Then
                    .lengthenAcronyms = True
                End If
                'next check to see if the French mode is turned on
                If (FrenchMode.Checked) Then
                    .upperLower_FrenchCaps = True
                End If
                If (chkRemoveAccents.Checked) Then
                    .removeAccents = True
                End If
            End With
            ' This must be set before Close so that DoPart returns True.
            wizProceed = True
            Me.Close()
        End If
    End Sub
    Private Sub Previous_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Previous.Click
        wizProceed = False
        Me.Close()
    End Sub
    Private Sub FormUpperLower_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated
        Dim count As Integer
        ' This runs on every activation, so selections not yet saved by Next are replaced by the
        ' stored ones through SetJobToForm.
        DBFields.Items.Clear()
        ' Each name token is added at most once, if any file in jfi maps that column. Exit For
        ' stops at the first file found, and an empty jfi adds no name tokens.
        For count = 0 To JobFlow(JobNumber).jfi.Count - 1
            If JobFlow(JobNumber).jfi(count).fNameColumn <> "" Then
                DBFields.Items.Add("FNAM")
                Exit For
            End If
        Next
        For count = 0 To JobFlow(JobNumber).jfi.Count - 1
            If JobFlow(JobNumber).jfi(count).lNameColumn <> "" Then
                DBFields.Items.Add("LNAM")
                Exit For
            End If
        Next
        For count = 0 To JobFlow(JobNumber).jfi.Count - 1
            If JobFlow(JobNumber).jfi(count).name1Column <> "" Then
                DBFields.Items.Add("NAME1")
                Exit For
            End If
        Next
        For count = 0 To JobFlow(JobNumber).jfi.Count - 1
            If JobFlow(JobNumber).jfi(count).name2Column <> "" Then
                DBFields.Items.Add("NAME2")
                Exit For
            End If
        Next
        For count = 0 To JobFlow(JobNumber).jfi.Count - 1
            If JobFlow(JobNumber).jfi(count).name3Column <> "" Then
                DBFields.Items.Add("NAME3")
                Exit For
            End If
        Next
        ' The address tokens are always listed, followed by the job's nonMappedFields in their
        ' stored order.
        DBFields.Items.Add("CITY")
        DBFields.Items.Add("PROV")
        DBFields.Items.Add("PC")
        DBFields.Items.Add("ADD")
        DBFields.Items.Add("ADD2")
        DBFields.Items.Add("STREETNAME")
        DBFields.Items.Add("STREETTYPE")
        DBFields.Items.Add("ADD_EXTRA")
        For Each field As String In JobFlow(JobNumber).nonMappedFields
            DBFields.Items.Add(field)
        Next field
        SetJobToForm()
    End Sub
    Public Sub SetJobToForm()
        With (JobFlow(JobNumber).fieldFormattingOption)
            AllUpperCase.Checked = .allUpperCase
            AllLowerCase.Checked = .allLowerCase
            CapitalizeFirst.Checked = .capitalizeFirst
            DoubleCap.Checked = .ruleCapitalization
            Business.Checked = .upperLower_Business
            ' Person is always shown as the inverse of Business.
            Person.Checked = Not .upperLower_Business
            addressCase.Checked = .addressCasingRules
            CaseAcronyms.Checked = .caseAcronyms
            FrenchMode.Checked = .upperLower_FrenchCaps
            ' Ignore is checked unless both flags are True. For example, shorten True and lengthen
            ' False gives Not (True And False) = True, and the next line then also checks
            ' shortenAcronyms.
            IgnoreAcronyms.Checked = Not (.shortenAcronyms And .lengthenAcronyms)
            shortenAcronyms.Checked = .shortenAcronyms
            LengthenAcronyms.Checked = .lengthenAcronyms
            chkRemoveAccents.Checked = .removeAccents

            ' Each stored entry selects every list item with identical text. Entries with no
            ' matching item are skipped, and no existing selection is cleared here.
            For Each item As String In .fieldsSelected
                For count As Integer = 0 To DBFields.Items.Count - 1
                    If DBFields.Items(count).ToString() = item Then
                        ' Each SetSelected raises SelectedIndexChanged. That handler re-checks
                        ' spaceInPostalCode, so the saved value is restored after the loop.
                        DBFields.SetSelected(count, True)
                    End If
                Next
            Next
            spaceInPostalCode.Checked = .spacePostalCodes
        End With
    End Sub

    Public Sub SetDefaults()
        ' These defaults are applied first, but the Activated call at the end runs SetJobToForm,
        ' so the final control state comes from the job's stored options.
        Person.Checked = True
        DoubleCap.Checked = True
        IgnoreAcronyms.Checked = True
        CaseAcronyms.Checked = False
        AllLowerCase.Checked = False
        AllLowerCase.Checked = False
        CapitalizeFirst.Checked = False
        LengthenAcronyms.Checked = False
        shortenAcronyms.Checked = False
        addressCase.CheckState = System.Windows.Forms.CheckState.Unchecked
        addressCase.Enabled = True
        spaceInPostalCode.CheckState = System.Windows.Forms.CheckState.Unchecked
        ' Calling the handler directly rebuilds the field list without waiting for the form to be
        ' activated.
        Me.FormUpperLower_Activated(Me, New System.EventArgs())
    End Sub

    Private Sub FormUpperLower_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        UpdateCaptions(Me)
    End Sub

    Private Sub FormUpperLower_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Stored options are applied at load, and Activated applies them again once the field list
        ' has been rebuilt.
        SetJobToForm()
    End Sub
End Class
