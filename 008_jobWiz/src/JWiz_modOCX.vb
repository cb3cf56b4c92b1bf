' Drives the job wizard's screen sequence. LoadStack rebuilds, for the active jobs in JobFlow, a
' history of the screens already passed, stored as a pipe-delimited string. WizScreenController
' pops that history to decide where to resume. Each screen that completes is pushed back and
' control falls through to the next enabled screen, while a screen that returns False makes the
' loop pop again, which is how Back works. Both routines read and set the shared JobNumber, which
' selects the JobFlow entry that every option check uses. GotoNextScreenWiz is a separate
' forward-only chain that opens the next enabled dialog after a named screen.
Imports System.IO
Module JWiz_modOCX


    Public regularMode, professionalMode As Boolean
    Public customerNames() As String
    Public customerNumbers() As String
    Public wizFileName As String


    Public shouldRunAutomation As Boolean
    Public Sub Load_Job(ByRef filename As String, ByRef saveToRegistry As Boolean)


    End Sub
    Public Sub autoView(Optional ByRef str_Renamed As String = "", Optional ByRef visible As Object = Nothing)


    End Sub

    Public Sub LogIt(ByRef strS As String, Optional ByRef clear As Boolean = False, Optional ByRef OverwriteFile As Boolean = False)

    End Sub

    Public Sub LogIt(ByRef strS As String, ByVal fileOrScreen As Short, Optional ByRef clear As Boolean = False, Optional ByRef OverwriteFile As Boolean = False)

    End Sub

    Public Const LastState As Short = 0,
                 StateBeforeJob As Short = 0

    Public Sub Setup_After_Save()

    End Sub


    Public Sub Setup_Before_Job()

    End Sub

    Public Sub Setup_RestoreState()

    End Sub
    Public Sub SetHourGlass()

    End Sub
    Public Sub RestoreCursor()

    End Sub

    Public Sub INDICATORS(ByRef frame As Boolean, ByRef textbox As Boolean, ByRef pbar As Boolean, Optional ByRef texttext As String = "", Optional ByVal Pbarvalue As Short = 0)

    End Sub
    Public Sub SetProgressBar(value As Integer)

    End Sub

    Public Sub SetupSelectAddressScreen(ByRef DBType As String)

    End Sub

    Public Sub AbortProgram()

    End Sub

    ''' <summary>
    ''' UCase makes the match case-insensitive, and the method jumps to the label named after the
    ''' screen just finished. Each label sits before the check for the following screen, so control
    ''' falls through the options of typeAutomate.JobFlow(JobNumber) in order, shows the first
    ''' enabled one modally over parent, and returns. A name that matches no case falls into EXTRAS
    ''' and starts at the duplicates check. For example, "filter" with genderize off and
    ''' doUpperLower on shows the upper/lower form.
    ''' </summary>
    Public Sub GotoNextScreenWiz(ByRef parent As Windows.Forms.Form, ByRef previousScreen As String)

        Select Case UCase(previousScreen)
            Case "EXTRAS"
                GoTo EXTRAS
            Case "DUPLICATES"
                GoTo DUPLICATES
            Case "FILTER"
                GoTo FILTER
            Case "GEN"
                GoTo GEN
            Case "UPPER_LOWER"
                GoTo UPPER_LOWER
            Case "DEMOGRAPHICS"
                GoTo DEMOGRAPHICS
            Case "EXPORTS"
                GoTo EXPORTS
            Case "EVENT_MANAGER"
                GoTo EVENT_MANAGER
        End Select

' Each label names the screen just left, not the screen whose option is checked below it.
EXTRAS:
        If typeAutomate.JobFlow(JobNumber).dupeOption.doDupe Then

            GetFormDuplicates.ShowDialog(parent)
            Exit Sub
        End If
DUPLICATES:
        If typeAutomate.JobFlow(JobNumber).filterOptionsList.Count > 0 AndAlso typeAutomate.JobFlow(JobNumber).filterOptionsList(0).doFilterMailing Then
            GetFormFilterMailing.ShowDialog(parent)
            Exit Sub
        End If
FILTER:
        If typeAutomate.JobFlow(JobNumber).genderOption.genderize Then

            GetFormGenderize.ShowDialog(parent)
            Exit Sub
        End If
GEN:
        If typeAutomate.JobFlow(JobNumber).fieldFormattingOption.doUpperLower Then

            GetFormUpperLower.ShowDialog(parent)
            Exit Sub
        End If

UPPER_LOWER:
        If typeAutomate.JobFlow(JobNumber).demographicOption.demographic Then

            GetFormDemographic.ShowDialog(parent)
            Exit Sub
        End If

DEMOGRAPHICS:
        If typeAutomate.JobFlow(JobNumber).automationExportOption.DoNormalExport Then

            ' Export type 0 is set before the form is shown, just as the controller's EXPORTS step
            ' does.
            GetFormExport.SetExportType(0)
            GetFormExport.ShowDialog(parent)
            Exit Sub
        End If

EXPORTS:
' EXPORTS, EVENT_MANAGER, and a chain with no option left enabled all end at the save-job dialog.
EVENT_MANAGER:
        GetFormSaveJob.ShowDialog(parent)

    End Sub
    ''' <summary>
    ''' Appends a separator and then the value, so every entry, the first included, is preceded by
    ''' "|". Pushing OPEN_FILE and then JOB_NAME_DATE onto "" gives "|OPEN_FILE|JOB_NAME_DATE", and
    ''' a Nothing stack concatenates as empty.
    ''' </summary>
    Private Sub StackPush(ByRef stack As String, ByVal newVal As Object)

        stack = stack & "|" & newVal

    End Sub
    ''' <summary>
    ''' Returns the text after the last "|" and cuts the stack just before it. "|A|B" returns "B"
    ''' and leaves "|A", while "|A" returns "A" and leaves "". An empty stack returns "", which the
    ''' controller treats as the end of the history.
    ''' </summary>
    Private Function StackPop(ByRef stack As String) As String
        StackPop = ""
        If Len(stack) = 0 Then Exit Function
        Dim x As Short
        x = InStrRev(stack, "|")
        StackPop = Mid(stack, x + 1)
        stack = Mid(stack, 1, x - 1)
    End Function
    ''' <summary>
    ''' Rebuilds the screen history for a loaded job, so the wizard resumes at its last recorded
    ''' screen and Back can walk the earlier ones. If no job is active, the result is "".
    ''' </summary>
    Private Function LoadStack() As String
        LoadStack = ""

        Dim validFileExists As Boolean = True 'Make sure all the input files exist


        Dim i As Integer
        For i = 0 To JobFlow.Length - 1

            Dim thisJob As JobFlowClass = JobFlow(i)
            If thisJob.Active Then
                ' JobNumber ends as the index of the last active job visited, and that job drives
                ' the controller's option checks.
                JobNumber = i

                StackPush(LoadStack, "OPEN_FILE")
                validFileExists = True
                For j As Short = 0 To thisJob.jfi.Count - 1
                    If File.Exists(thisJob.jfi(j).InputFile) = False Then
                        validFileExists = False
                        Exit For
                    End If
                Next

                ' A missing input file stops the whole scan right after OPEN_FILE, so the wizard
                ' resumes at that job's open-file screen and later jobs add nothing.
                If validFileExists = False Then
                    Exit For
                End If


                If thisJob.jfi.Count > 0 Then
                    StackPush(LoadStack, "JOB_NAME_DATE")
                End If

                If thisJob.JOBNAME <> "" Then StackPush(LoadStack, "SELECT_FIELDS")
                If thisJob.jfi.Count > 0 Then
                    ' SELECT_OPTIONS is recorded only when the INPUT_FILE entry has a non-empty
                    ' add1Column.
                    If thisJob.jfi(FILES.INPUT_FILE).add1Column <> "" Then StackPush(LoadStack, "SELECT_OPTIONS")
                End If

                ' Optional screens are pushed in a fixed order, and the last one pushed is the
                ' first the controller pops.
                If thisJob.fieldFormattingOption.doUpperLower Then StackPush(LoadStack, "UPPER_LOWER")
                If thisJob.caCorrectionOption.DoCorrection Then StackPush(LoadStack, "CORRECTION")
                If thisJob.dupeOption.doDupe Then StackPush(LoadStack, "DUPLICATES")
                If thisJob.moveUpdateOption.NcoaDoNcoa Or thisJob.moveUpdateOption.NcoaOnlyCMA Then StackPush(LoadStack, "NCOA")
                If thisJob.geocodingOption.geoDoGeocode Then StackPush(LoadStack, "GEOCODE")
                If thisJob.filterOptionsList.Count > 0 Then
                    If thisJob.filterOptionsList(0).doFilterMailing Then StackPush(LoadStack, "FILTER_1")
                End If

                If thisJob.caSortOptions.doSortation Then StackPush(LoadStack, "SORT")
                If thisJob.genderOption.genderize Then StackPush(LoadStack, "GENDERIZE")

                If thisJob.emailOption.DoEmailValidation Then StackPush(LoadStack, "EMAIL_VALIDATION")
                If thisJob.phoneOption.DoPhoneValidation Then StackPush(LoadStack, "PHONE_VALIDATION")

                If thisJob.automationExportOption.DoExport Or thisJob.automationExportOption.DoNormalExport Then StackPush(LoadStack, "EXPORTS")
                ' SAVE_JOB is recorded when any processing option is on. This test also counts
                ' anyFilterOptions and demographic, which push no screen of their own here.
                If thisJob.fieldFormattingOption.doUpperLower Or thisJob.caCorrectionOption.DoCorrection Or thisJob.dupeOption.doDupe Or _
                 thisJob.moveUpdateOption.NcoaDoNcoa Or thisJob.moveUpdateOption.NcoaOnlyCMA Or thisJob.geocodingOption.geoDoGeocode Or thisJob.anyFilterOptions Or _
                 thisJob.caSortOptions.doSortation Or thisJob.genderOption.genderize Or thisJob.demographicOption.demographic Or _
                 thisJob.automationExportOption.DoExport Or thisJob.automationExportOption.DoNormalExport Then
                    StackPush(LoadStack, "SAVE_JOB")
                End If

                ' COMPLETE_JOB is recorded when a save path is set or the next JobFlow entry is
                ' also active. AndAlso keeps JobFlow(i + 1) from being read past the end of the
                ' array.
                If thisJob.saveFileSort <> "" Or thisJob.saveFileCorrect <> "" Or thisJob.saveCompleteJob <> "" Or (i + 1 < JobFlow.Length AndAlso _
                    JobFlow(i + 1).Active = True) Then
                    StackPush(LoadStack, "COMPLETE_JOB")
                End If
            End If
        Next


    End Function

    ''' <summary>
    ''' Returns True only when the completion screen ends the loop. An empty pop or a set cancel
    ''' flag exits with the default False. For example, Back on the first open-file screen pops an
    ''' empty stack, gets "", and ends the wizard with False.
    ''' </summary>
    Public Function WizScreenController() As Boolean

        Dim stack As String = LoadStack()

        ' The flag becomes True whenever a screen's DoPart returns False and False again once a
        ' screen completes. It is passed to the select-fields, correction, NCOA and sort screens.
        Dim partNotComplete As Boolean = False  ' IS true when the user hits next without making choices, or processing something

        Do
            If globalJwizCancel Then Exit Function
            ' The popped entry is now off the stack and is pushed again only if its screen
            ' completes.
            Select Case StackPop(stack)

                Case "OPEN_FILE"
                    GoTo OPEN_FILE
                Case "JOB_NAME_DATE"
                    GoTo JOB_NAME_DATE
                Case "SELECT_FIELDS"
                    GoTo SELECT_FIELDS
                Case "SELECT_OPTIONS"
                    GoTo SELECT_OPTIONS
                Case "CORRECTION"
                    GoTo CORRECTION
                Case "NCOA"
                    GoTo NCOA
                Case "GEOCODE"
                    GoTo GEOCODE
                Case "SORT"
                    GoTo SORT
                Case "DUPLICATES"
                    GoTo DUPLICATES
                Case "FILTER_1"
                    GoTo FILTER_1
                Case "FILTER_2"
                    GoTo FILTER_2
                Case "GENDERIZE"
                    GoTo GENDERIZE
                Case "UPPER_LOWER"
                    GoTo UPPER_LOWER
                Case "EMAIL_VALIDATION"
                    GoTo EMAIL_VALIDATION
                Case "PHONE_VALIDATION"
                    GoTo PHONE_VALIDATAION
                Case "EXPORTS"
                    GoTo EXPORTS
                Case "SAVE_JOB"
                    GoTo SAVE_JOB
                Case "COMPLETE_JOB"
                    GoTo COMPLETE_JOB
                Case Else
                    Exit Function

            End Select

OPEN_FILE:
            ' From here on, a completed screen falls through to the next label. A screen returning
            ' False loops back to pop the previous entry, which is the Back path.
            If GetFormOpenFile.DoPart Then
                StackPush(stack, "OPEN_FILE")
                partNotComplete = False
            Else
                partNotComplete = True
                Continue Do
            End If
JOB_NAME_DATE:
            If GetFormJobNameDate.DoPart Then
                StackPush(stack, "JOB_NAME_DATE")
                partNotComplete = False
            Else
                partNotComplete = True
                Continue Do
            End If
SELECT_FIELDS:
            If GetFormSelectFields.DoPart(partNotComplete) Then
                StackPush(stack, "SELECT_FIELDS")
                partNotComplete = False
            Else
                partNotComplete = True
                Continue Do
            End If
SELECT_OPTIONS:
            If GetFormSelectWizardOptions.DoPart Then
                StackPush(stack, "SELECT_OPTIONS")
                partNotComplete = False
            Else
                partNotComplete = True
                Continue Do
            End If

UPPER_LOWER:
            ' Screens whose option is off are skipped without being recorded, so Back never lands
            ' on them.
            If JobFlow(JobNumber).fieldFormattingOption.doUpperLower Then
                If GetFormUpperLower.DoPart Then
                    StackPush(stack, "UPPER_LOWER")
                    partNotComplete = False
                Else
                    partNotComplete = True
                    Continue Do
                End If

            End If

CORRECTION:
            If JobFlow(JobNumber).caCorrectionOption.DoCorrection Then
                If GetFormCorrectionValidation.DoPart(partNotComplete) Then

                    StackPush(stack, "CORRECTION")
                    partNotComplete = False
                Else
                    partNotComplete = True
                    Continue Do
                End If
            End If

DUPLICATES:
            If JobFlow(JobNumber).dupeOption.doDupe Then
                If GetFormDuplicates.DoPart Then

                    StackPush(stack, "DUPLICATES")
                    partNotComplete = False
                Else
                    partNotComplete = True
                    Continue Do
                End If
            End If

FILTER_1:
            If JobFlow(JobNumber).filterOptionsList.Count > 0 AndAlso _
                JobFlow(JobNumber).filterOptionsList(0).doFilterMailing Then
                ' DoPart(0) and DoPart(1) handle the first and second filter entries. FILTER_2
                ' runs only when a second entry exists with doFilterMailing on.
                If GetFormFilterMailing.DoPart(0) Then

                    StackPush(stack, "FILTER_1")
                    partNotComplete = False
                Else
                    partNotComplete = True
                    Continue Do
                End If
            End If

NCOA:
            If JobFlow(JobNumber).moveUpdateOption.NcoaDoNcoa Or JobFlow(JobNumber).moveUpdateOption.NcoaOnlyCMA Then
                If GetFormNCOA.DoPart(partNotComplete) Then

                    StackPush(stack, "NCOA")
                    partNotComplete = False
                Else
                    partNotComplete = True
                    Continue Do
                End If
            End If

FILTER_2:
            If JobFlow(JobNumber).filterOptionsList.Count > 1 AndAlso _
                JobFlow(JobNumber).filterOptionsList(1).doFilterMailing Then
                If GetFormFilterMailing.DoPart(1) Then

                    StackPush(stack, "FILTER_2")
                    partNotComplete = False
                Else
                    partNotComplete = True
                    Continue Do
                End If
            End If

GEOCODE:
            If JobFlow(JobNumber).geocodingOption.geoDoGeocode Then
                If GetFormGeoCode.DoPart Then

                    StackPush(stack, "GEOCODE")
                    partNotComplete = False
                Else
                    partNotComplete = True
                    Continue Do
                End If
            End If

SORT:
            If JobFlow(JobNumber).caSortOptions.doSortation Then
                ' A new form is created for each visit and disposed by Using, even when Continue
                ' Do leaves the block.
                Using sortdialog As New FormSortation2011()
                    If sortdialog.DoPart(partNotComplete) Then
                        StackPush(stack, "SORT")
                        partNotComplete = False
                    Else
                        partNotComplete = True
                        Continue Do
                    End If
                End Using
            End If

GENDERIZE:
            If JobFlow(JobNumber).genderOption.genderize Then
                If GetFormGenderize.DoPart Then

                    ' The option is read again after the dialog, so GENDERIZE is recorded only if
                    ' genderize is still on once the screen completes.
                    If JobFlow(JobNumber).genderOption.genderize Then StackPush(stack, "GENDERIZE")

                    partNotComplete = False
                Else
                    partNotComplete = True
                    Continue Do
                End If
            End If

EMAIL_VALIDATION:
            If JobFlow(JobNumber).emailOption.DoEmailValidation Then
                Using emv As New FormEmailValidation
                    If emv.DoPart Then
                        StackPush(stack, "EMAIL_VALIDATION")
                        partNotComplete = False
                    Else
                        partNotComplete = True
                        Continue Do
                    End If
                End Using
            End If

PHONE_VALIDATAION:
            If JobFlow(JobNumber).phoneOption.DoPhoneValidation Then
                Using phv As New FormPhoneValidation
                    If phv.DoPart Then
                        StackPush(stack, "PHONE_VALIDATION")
                        partNotComplete = False
                    Else
                        partNotComplete = True
                        Continue Do
                    End If
                End Using
            End If

            '** Below is only DoNormalExport,  DoExport means automation and is handled when the user chooses automation
EXPORTS:
            If JobFlow(JobNumber).automationExportOption.DoNormalExport Then
                GetFormExport.SetExportType(0) 'Regular export
                If GetFormExport.DoPart Then

                    StackPush(stack, "EXPORTS")
                    partNotComplete = False
                Else
                    partNotComplete = True
                    Continue Do
                End If
            End If

SAVE_JOB:
            ' The save-job screen has no option guard and always runs when reached.
            If GetFormSaveJob.DoPart Then

                StackPush(stack, "SAVE_JOB")
                partNotComplete = False
            Else
                partNotComplete = True
                Continue Do

            End If

COMPLETE_JOB:
            ' The result chooses the exit. 2 or 3 record the screen and end with True, 0 pops back
            ' to the last recorded screen, 1 starts the next job, and any other value ends with
            ' True without recording.
            Select Case GetFormComplete.DoPart

                Case 2, 3  'Do the save again
                    StackPush(stack, "COMPLETE_JOB")
                    partNotComplete = False
                    Exit Do
                Case 0 'Go back to the previous screen 
                    partNotComplete = True
                    Continue Do

                Case 1
                    'Go on to make another file 
                    JobNumber = JobNumber + 1
                    ' The history is replaced by a single OPEN_FILE, so the next pop opens a file
                    ' for the next JobFlow index and Back cannot return to the previous job.
                    stack = Nothing
                    StackPush(stack, "OPEN_FILE")
                Case Else
                    Exit Do
            End Select
        Loop

        WizScreenController = True
    End Function

    ''' <summary>
    ''' Closes and releases the shared database handle as CancelWizard does. It leaves
    ''' globalJwizCancel and the job flow untouched and lets a Close error propagate.
    ''' </summary>
    Public Sub FinishJobWizard()

        If dbJobWiz IsNot Nothing Then
            dbJobWiz.Close()
            dbJobWiz = Nothing
        End If


    End Sub

    Public Sub GotoNextScreenWiz(ByRef previousScreen As String)

    End Sub



End Module
