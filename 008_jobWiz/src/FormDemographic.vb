' Lets the user choose which demographic report sections go into a job's output, and which text
' file receives them, as one modal step of the job wizard. The caller runs DoPart, which shows the
' dialog and waits until a button handler closes it. Load splits the known sections between an
' available list and an included list, based on the names already saved in
' JobFlow(JobNumber).demographicOption. The Add, Remove and Clear buttons move entries between the
' two lists. Next writes the file name and the included list back to that same job entry, and sets
' the flag that DoPart returns.
Imports System.IO
Friend Class FormDemographic
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' The value DoPart returns. Next sets it True, while Previous and a confirmed Cancel set it
    ''' False; DoPart never resets it before showing the form.
    ''' </summary>
    Private wizProceed As Boolean
    ''' <summary>
    ''' ShowDialog blocks until a handler calls Close, so the flag is read only after the user has
    ''' left the step.
    ''' </summary>
    Public Function DoPart() As Boolean

        ShowDialog()
        DoPart = wizProceed

    End Function

    Private Sub CmdAdd_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAdd.Click
        Dim i As Short
        i = 0
        ' The index moves on only when the current item stays, because RemoveAt shifts later items
        ' down into slot i. For example, with A, B and C where A and B are selected, A moves, then
        ' B is at index 0 and moves, then C is at 0, is not selected, and i becomes 1, which ends
        ' the loop.
        Do While i < lstSelectFrom.Items.Count
            If lstSelectFrom.GetSelected(i) = True Then
                lstInReport.Items.Add(lstSelectFrom.Items.Item(i))
                lstSelectFrom.Items.RemoveAt(i)
            Else
                i = i + 1
            End If
        Loop
    End Sub

    Private Sub CmdBrowse_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdBrowse.Click

        On Error GoTo uiErrorHandler

        Dim dlgSaveFile As New SaveFileDialog
        With dlgSaveFile
            '* JCW 1285 : Change the title of the File Open dialog box to the Save dialog box.  "import" mistyped as "mport"
            '* JCW 1916 : MS Common Dialog title should start with uppercase letter.  Add Lt as file location will already exist, not static strings
            .Title = Lt("Save Graphic Analysis Report")
            .OverwritePrompt = False
            ' The saved path seeds the dialog only when it is non-empty and does not yet name an
            ' existing file; otherwise the dialog starts in the user output folder with a default
            ' name.
            If txtFilename.Text <> vbNullString And Not File.Exists(txtFilename.Text) Then
                .InitialDirectory = StripFileName(txtFilename.Text)
                .FileName = StripPathName(txtFilename.Text)
            Else
                .InitialDirectory = GetUserOutputPath()
                .FileName = "graphic_analysis.txt"
            End If
            .Filter = "Text File (*.txt)|*.txt"
            .FilterIndex = 1

            If (.ShowDialog(Me) = System.Windows.Forms.DialogResult.Cancel) Then
                Exit Sub
            End If

            If .FileName = vbNullString Then Exit Sub

            ' With OverwritePrompt turned off, this prompt is the only confirmation, and the
            ' existing file is deleted at once on Yes, before the path is stored in the text box.
            If File.Exists(.FileName) Then
                If MsgBox(Lt("The file selected already exists, overwrite?"), MsgBoxStyle.YesNo + MsgBoxStyle.Question, Lt("Overwrite?")) = System.Windows.Forms.DialogResult.No Then
                    Exit Sub
                End If

                'remove the file
                Kill(.FileName)
            End If

            ' Only an extension of ".txt", in any case, is kept. For example, "summary" becomes
            ' "summary.txt".
            If Not .FileName.EndsWith(".txt", StringComparison.OrdinalIgnoreCase) Then
                .FileName = .FileName & ".txt"
            End If

            txtFilename.Text = .FileName

        End With


        Exit Sub
' Reached from any failing statement in the handler; only the listed code is ignored, and all
' others are reported through GenericError.
uiErrorHandler:
        Select Case Err.Number
            Case 32755
                'don't report this error, this will occur if cancel is clciked in the File Dialog
            Case Else
                GenericError(Err, "IADD:2127", MessageType.mtFatal, False)
        End Select

    End Sub

    Private Sub CmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click

        ' On Yes the form closes with the flag False, so DoPart reports no progress; the global
        ' cancel marker is set after Close, and a No answer resets it to False.
        If MsgBox(Lt("Are you sure you want to cancel the job wizard?"), MsgBoxStyle.DefaultButton1 + MsgBoxStyle.Question + MsgBoxStyle.YesNo, Lt("Cancel")) = MsgBoxResult.Yes Then
            wizProceed = False
            clearJobFlow()
            Me.Close()
            globalJwizCancel = True
        Else
            globalJwizCancel = False
        End If

    End Sub

    Private Sub CmdClear_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdClear.Click
        Dim i As Short
        ' Every included entry is appended after the existing available entries, and the included
        ' list is emptied only after the copy has finished.
        For i = 0 To lstInReport.Items.Count - 1
            lstSelectFrom.Items.Add(lstInReport.Items.Item(i))
        Next i
        lstInReport.Items.Clear()
    End Sub

    Private Sub CmdRemove_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdRemove.Click
        Dim i As Short
        i = 0
        Do While i < lstInReport.Items.Count
            If lstInReport.GetSelected(i) = True Then
                ' An entry equal to the localized "Custom" is dropped instead of returned, because
                ' Load never puts it in the available list.
                If lstInReport.Items.Item(i) <> Lt("Custom") Then
                    lstSelectFrom.Items.Add(lstInReport.Items.Item(i))
                End If
                lstInReport.Items.RemoveAt(i)
            Else
                i = i + 1
            End If
        Loop
    End Sub

    Private Sub Next_Renamed_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Next_Renamed.Click
        Dim i As Int16
        ' The dialog stays open until at least one section is included; an empty file name is not
        ' checked here.
        If lstInReport.Items.Count = 0 Then
            MsgBox(Lt("Plese select Fields to include in Report"), MsgBoxStyle.Exclamation, "iAddress™")
        Else
            JobFlow(JobNumber).demographicOption.demoFileName = txtFilename.Text

            ' The saved list is rebuilt from scratch in display order, so entries the user removed
            ' do not survive from an earlier pass.
            JobFlow(JobNumber).demographicOption.demoFieldsIncluded.Clear()
            For i = 0 To lstInReport.Items.Count - 1
                JobFlow(JobNumber).demographicOption.demoFieldsIncluded.Add(CStr(lstInReport.Items.Item(i)))
            Next i
            wizProceed = True
            Me.Close()
        End If
    End Sub

    Private Sub Previous_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Previous.Click
        wizProceed = False
        Me.Close()

    End Sub


    Private Sub FormDemographic_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        Dim str_Provs_ByCount, str_Provs_ByAlpha, str_cities_ByCount, _
            str_cities_ByAlpha, str_AddType_ByCount, str_FSA_ByCount, _
            str_FSA_ByAlpha, str_firstLetterOfPC_ByCount, str_firstLetterOfPC_ByAlpha As String

        ' These localized captions also act as the keys that IsInReport matches against the saved
        ' names, so a saved name only reappears as included when it equals the caption in the
        ' current language.
        str_Provs_ByCount = Lt("Provinces, ordered by count")
        str_Provs_ByAlpha = Lt("Provinces, ordered alphabetically")
        str_cities_ByCount = Lt("Cities, ordered by count")
        str_cities_ByAlpha = Lt("Cities, ordered alphabetically")
        str_AddType_ByCount = Lt("Address Type, ordered by count")
        str_FSA_ByCount = Lt("FSAs, ordered by count")
        str_FSA_ByAlpha = Lt("FSAs, alphanumeric order")
        str_firstLetterOfPC_ByCount = Lt("1st letter of PC, ordered by count")
        str_firstLetterOfPC_ByAlpha = Lt("1st letter of PC, alphanumeric order")


        ' Both lists start empty so that each section lands in exactly one of them, even when the
        ' form is loaded again for the same job.
        lstSelectFrom.Items.Clear()
        lstInReport.Items.Clear()

        'load the original list
        'If the item is not in report, then add to the original list.
        'Else add the item to the output file list

        If IsInReport(DETAILED_VALID_REPORT) Then
            lstInReport.Items.Add(DETAILED_VALID_REPORT)
        Else
            lstSelectFrom.Items.Add(DETAILED_VALID_REPORT)
        End If

        If IsInReport(DETAILED_ADDRESS_TYPE_REPORT) Then
            lstInReport.Items.Add(DETAILED_ADDRESS_TYPE_REPORT)
        Else
            lstSelectFrom.Items.Add(DETAILED_ADDRESS_TYPE_REPORT)
        End If

        If IsInReport(Lt(str_Provs_ByCount)) Then
            lstInReport.Items.Add(str_Provs_ByCount)
        Else
            lstSelectFrom.Items.Add(str_Provs_ByCount)
        End If

        If IsInReport(str_Provs_ByAlpha) Then
            lstInReport.Items.Add(str_Provs_ByAlpha)
        Else
            lstSelectFrom.Items.Add(str_Provs_ByAlpha)
        End If

        If IsInReport(str_cities_ByCount) Then
            lstInReport.Items.Add(str_cities_ByCount)
        Else
            lstSelectFrom.Items.Add(str_cities_ByCount)
        End If

        If IsInReport(str_cities_ByAlpha) Then
            lstInReport.Items.Add(str_cities_ByAlpha)
        Else
            lstSelectFrom.Items.Add(str_cities_ByAlpha)
        End If

        If IsInReport(str_AddType_ByCount) Then
            lstInReport.Items.Add(str_AddType_ByCount)
        Else
            lstSelectFrom.Items.Add(str_AddType_ByCount)
        End If

        If IsInReport(str_FSA_ByCount) Then
            lstInReport.Items.Add(str_FSA_ByCount)
        Else
            lstSelectFrom.Items.Add(str_FSA_ByCount)
        End If

        If IsInReport(str_FSA_ByAlpha) Then
            lstInReport.Items.Add(str_FSA_ByAlpha)
        Else
            lstSelectFrom.Items.Add(str_FSA_ByAlpha)
        End If

        If IsInReport(str_firstLetterOfPC_ByCount) Then
            lstInReport.Items.Add(str_firstLetterOfPC_ByCount)
        Else
            lstSelectFrom.Items.Add(str_firstLetterOfPC_ByCount)
        End If

        If IsInReport(str_firstLetterOfPC_ByAlpha) Then
            lstInReport.Items.Add(str_firstLetterOfPC_ByAlpha)
        Else
            lstSelectFrom.Items.Add(str_firstLetterOfPC_ByAlpha)
        End If

        ' Shows the file name saved earlier, so returning to this step keeps the user's earlier
        ' choice.
        txtFilename.Text = JobFlow(JobNumber).demographicOption.demoFileName


    End Sub

    ''' <summary>
    ''' Exact linear match against the saved names; with no match, or an empty list, the function
    ''' falls through and returns its default False.
    ''' </summary>
    Private Function IsInReport(ByVal str_ As String) As Boolean
        Dim i As Short
        'JCW-8
        With JobFlow(JobNumber).demographicOption
            For i = 0 To .demoFieldsIncluded.Count - 1

                If .demoFieldsIncluded(i) = str_ Then Return True

            Next i
        End With
    End Function

    Private Sub FormDemographic_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Runs after Load has filled the lists, once the form is first displayed.
        UpdateCaptions(Me)
    End Sub

End Class
