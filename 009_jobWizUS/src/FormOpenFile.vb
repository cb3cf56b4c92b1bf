' Collects the path of one input data file for the current wizard job, records it in the job's
' file list, and decides which wizard forms come next. Browse fills the text box and sets the
' shared globalFilter. Next checks that the file exists, pads the job's jfi list up to numFiles,
' and calls OpenFileInfo. OpenFileInfo reclassifies the file, may copy it into the work path, and
' queues follow-on forms with AddNextForm before MoveNextForm runs. Back removes the newest file
' slot. State is shared through typeAutomate.JobFlow(JobNumber) and globalFilter.
Imports System.Windows.Forms.DialogResult
Imports System.Windows.Forms

Friend Class FormOpenFile
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The slot used for this step is always index numFiles - 1, so jfi is padded until that index
    ''' exists. For example, with numFiles = 2 and jfi.Count = 1, one InputFileOptions is added and
    ''' jfi(1).InputFile receives the path. OpenFileInfo runs before MoveNextForm so the forms it
    ''' queues are registered before the wizard advances.
    ''' </summary>
    Private Sub CmdNext_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles cmdNext.Click

        Dim filename As String

        ' An empty box gets the same "does not exist" message as a missing file.
        If txtFileName.Text = "" Then
            MsgBox(Lt("This file does not exist, please check the file name entered"), 0, Lt("Error"))
            Exit Sub
        End If

        'If the filename has changed, then insert a new file in our list
        If System.IO.File.Exists(txtFileName.Text) Then
            ' With no slot yet, numFiles is forced to 1 so the first file lands at index 0.
            If typeAutomate.JobFlow(modJWiz_GlobalsUS.JobNumber).jfi.Count = 0 Then
                typeAutomate.JobFlow(modJWiz_GlobalsUS.JobNumber).numFiles = 1
            End If
            While typeAutomate.JobFlow(modJWiz_GlobalsUS.JobNumber).jfi.Count < typeAutomate.JobFlow(modJWiz_GlobalsUS.JobNumber).numFiles
                typeAutomate.JobFlow(modJWiz_GlobalsUS.JobNumber).jfi.Add(New InputFileOptions())
            End While
            typeAutomate.JobFlow(modJWiz_GlobalsUS.JobNumber).jfi(typeAutomate.JobFlow(modJWiz_GlobalsUS.JobNumber).numFiles - 1).InputFile = txtFileName.Text
        Else
            MsgBox(Lt("This file does not exist, please check the file name entered"), 0, Lt("Error"))
            Exit Sub
        End If

        ' The text box's Text property is passed to a ByRef parameter, so VB writes the final
        ' working path back into the box when the call returns.
        OpenFileInfo(txtFileName.Text)


        MoveNextForm()
        Me.Close()

    End Sub

    ''' <summary>
    ''' numFiles is decremented first so its new value is the index of the slot being removed. For
    ''' example, 2 becomes 1 and RemoveAt(1) runs. doMerge stays True only while more than one file
    ''' remains.
    ''' </summary>
    Private Sub CmdBack_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles cmdBack.Click

        typeAutomate.JobFlow(modJWiz_GlobalsUS.JobNumber).numFiles -= 1
        typeAutomate.JobFlow(modJWiz_GlobalsUS.JobNumber).jfi.RemoveAt(typeAutomate.JobFlow(modJWiz_GlobalsUS.JobNumber).numFiles)
        typeAutomate.JobFlow(modJWiz_GlobalsUS.JobNumber).doMerge = (typeAutomate.JobFlow(modJWiz_GlobalsUS.JobNumber).numFiles > 1)


        Me.Close()
        MovePreviousForm()
    End Sub
    ''' <summary>
    ''' Rebuilds globalFilter from the file itself, replacing whatever Browse stored. Known
    ''' extensions map to fixed codes, and any other extension falls back to SigToInt of the file's
    ''' signature.
    ''' </summary>
    Private Sub OpenFileInfo(ByRef filename As String)

        Dim tempFileName As String
        Dim IsTextFile As Boolean
        Dim f As System.Windows.Forms.Form

        ' For example, "list.CSV" is lowercased to ".csv" and gives 21, which later routes it down
        ' the text-file path.
        Select Case LCase(modStandardUtils.StripButExtension(filename))
            Case ".dbf"
                globalFilter = 4
            Case ".db"
                globalFilter = 11
            Case ".mdb", ".adm", ".accdb"
                globalFilter = 12
            Case ".xls"
                globalFilter = 15
            Case ".xlsx"
                globalFilter = 16
            Case ".txt", ".asc", ".csb", ".csv", ".tab"
                globalFilter = 21
            Case Else
                globalFilter = SigToInt(getFileSignature(filename))
        End Select


        'if filename has . in the middle of it then copy it string the . into its text representation
        'doing this will avoid aadress errors from ADO
        If InStr(1, StripPathAndExtension(filename), ".") > 0 Then
            'create a modified file name
            tempFileName = Replace(StripPathAndExtension(filename), ".", "_") & StripButExtension(filename)
            'make the actual file copy
            FileCopy(filename, GetWorkPath(tempFileName))
            'and store it for the original name
            typeAutomate.JobFlow(modJWiz_GlobalsUS.JobNumber).jfi(typeAutomate.JobFlow(modJWiz_GlobalsUS.JobNumber).numFiles - 1).originalInputFile = filename
            'make the new name of the INT's current input file
            filename = GetWorkPath(tempFileName)
        End If

        ' InputFile still holds the path set in CmdNext here; the working path is only stored at
        ' the end of this method.
        typeAutomate.JobFlow(modJWiz_GlobalsUS.JobNumber).jfi(typeAutomate.JobFlow(modJWiz_GlobalsUS.JobNumber).numFiles - 1).originalInputFile = typeAutomate.JobFlow(modJWiz_GlobalsUS.JobNumber).jfi(typeAutomate.JobFlow(modJWiz_GlobalsUS.JobNumber).numFiles - 1).InputFile
        IsTextFile = False

        ' Text files are marked for FormSelectTextFormat. Other files queue FormJobNameDate for a
        ' single-file job, or FormSelectFields when files are being merged.
        Select Case globalFilter
            Case 1
                ' Code 1 is split by the last three characters of the stored InputFile; for
                ' example, "notes.tab" gives "tab" and counts as text.
                Select Case LCase(Strings.Right(typeAutomate.JobFlow(JobNumber).jfi(typeAutomate.JobFlow(modJWiz_GlobalsUS.JobNumber).numFiles - 1).InputFile, 3))
                    Case "txt", "asc", "csb", "csv", "tab"
                        IsTextFile = True
                    Case Else
                        If typeAutomate.JobFlow(modJWiz_GlobalsUS.JobNumber).doMerge = False Then
                            f = New FormJobNameDate()
                            AddNextForm(f)
                        Else
                            f = New FormSelectFields()
                            AddNextForm(f)
                        End If
                End Select

            Case 17, 18, 19, 20, 21
                IsTextFile = True


            Case Else
                If typeAutomate.JobFlow(modJWiz_GlobalsUS.JobNumber).doMerge = False Then
                    f = New FormJobNameDate()
                    AddNextForm(f)
                Else
                    f = New FormSelectFields()
                    AddNextForm(f)
                End If

        End Select


        If IsTextFile = True Then

            'has to be a txt file for all subsequent architechture
            filename = CopyToTempFile(filename, GetWorkPath(""), StripPathName(filename), ".txt", True)

            ' Text input is copied to a .txt file in the work path, and the box shows the copy's
            ' path.
            txtFileName.Text = filename
            typeAutomate.JobFlow(modJWiz_GlobalsUS.JobNumber).jfi(typeAutomate.JobFlow(modJWiz_GlobalsUS.JobNumber).numFiles - 1).originalInputFile = typeAutomate.JobFlow(modJWiz_GlobalsUS.JobNumber).jfi(typeAutomate.JobFlow(modJWiz_GlobalsUS.JobNumber).numFiles - 1).InputFile


            f = New FormSelectTextFormat()
            AddNextForm(f)


        End If
        ' Stores the final working path, which may be a copy, as the slot's InputFile.
        typeAutomate.JobFlow(modJWiz_GlobalsUS.JobNumber).jfi(typeAutomate.JobFlow(modJWiz_GlobalsUS.JobNumber).numFiles - 1).InputFile = filename

    End Sub
    Private Sub CmdBrowse_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles cmdBrowse.Click
        'Used to have an error handler, using it will cause 70036634, requires more testing

        Try
            '70176216. rewrote the filename stuff below.
            Using OpenFormTag As New OpenFileDialog

                With OpenFormTag

                    ' FilterIndex is the 1-based position of the chosen entry in this list. For
                    ' example, "Comma Separated" is entry 21.
                    .Filter = "All Data Files |*.xls;*.xlsx;*.dbf;*.db;*.mdb;*.accdb;*.txt;*.asc;*.tab;*.csv|" &
                                          "Dbase III (*.dbf)|*.dbf|" &
                                          "Dbase VI (*.dbf)|*.dbf|" &
                                          "Dbase 5.0 (*.dbf)|*.dbf|" &
                                          "FoxPro 2.0 (*.dbf)|*.dbf|" &
                                          "FoxPro 2.5 (*.dbf)|*.dbf|" &
                                          "FoxPro 2.6 (*.dbf)|*.dbf|" &
                                          "FoxPro 3.0 (*.dbf)|*.dbf|" &
                                          "Paradox 3.X (*.db)|*.db|" &
                                          "Paradox 4.X (*.db)|*.db|" &
                                          "Paradox 5.X (*.db)|*.db|" &
                                          "Access Files (*.mdb)|*.mdb|" &
                                          "Accdb Files (*.accdb)|*.accdb|" &
                                          "Excel 3.0 (*.xls)|*.xls|" &
                                          "Excel 4.0 (*.xls)|*.xls|" &
                                          "Excel 5.0 (*.xls)|*.xls|" &
                                          "Excel 2007 (*.xlsx)|*.xlsx|" &
                                          "Text Files (*.txt)|*.txt|" &
                                          "Ascii Files (*.txt)|*.asc|" &
                                          "Tab Delimited (*.tab)|*.tab|" &
                                          "Comma Separated (*.csv)|*.csv|" &
                                          "All Files [Handled as Text] (*.*)|*.*"

                    .FilterIndex = 1
                    .CheckFileExists = True
                    .CheckPathExists = True
                    .InitialDirectory = modIAddressSaveCompatible.GetUserInputPath()
                    ' Cancelling leaves both the text box and globalFilter unchanged.
                    If DialogResult.Cancel = OpenFormTag.ShowDialog(Me) Then Exit Sub
                    'Save this specific path, all subsequent browse retrys  will start here
                    SaveUserInputPath(StripFileName(.FileName))

                    ' This value is provisional; OpenFileInfo recomputes globalFilter from the
                    ' extension or signature when Next is pressed.
                    globalFilter = .FilterIndex        'used to disambugate input data for two text files whose extensions are identical, had to pick one example
                    txtFileName.Text = .FileName                'load data base info

                End With

            End Using

            With txtFileName
                ' A ".XXX" file is copied to a uniquely named .txt file in the work path and given
                ' code 21, so the rest of the wizard handles it as text.
                If ".XXX" = StripButExtension(.Text) Then
                    Dim fn = GenerateUniqueFileName(GetWorkPath(""), "pjf64", ".txt")
                    globalFilter = 21
                    System.IO.File.Copy(txtFileName.Text, fn)
                    txtFileName.Text = fn
                End If
            End With

        Catch ex As Exception
            ' Any failure while browsing is reported as fatal through GenericError with the
            ' current Err object.
            GenericError(Err, "IADD:2023", MessageType.mtFatal, False)
            Exit Sub
        End Try

    End Sub
    Private Sub CmdCancel_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click

        ' The form closes only when CancelWizard returns True; otherwise the user stays on this
        ' step.
        If CancelWizard() Then
            Me.Close()
        End If

    End Sub

    ''' <summary>
    ''' Back is enabled only from the second file onward. Assigning the text box raises TextChanged,
    ''' which enables Next, so the explicit Enabled settings after each assignment decide the final
    ''' state. Next stays off when the slot's saved path is empty.
    ''' </summary>
    Private Sub FormOpenFile_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        UpdateCaptions(Me)
        cmdBack.Enabled = (typeAutomate.JobFlow(modJWiz_GlobalsUS.JobNumber).numFiles > 1)
        If typeAutomate.JobFlow(modJWiz_GlobalsUS.JobNumber).numFiles > 0 Then
            ' Re-shows the path originally entered for this slot, not any working copy.
            txtFileName.Text = typeAutomate.JobFlow(modJWiz_GlobalsUS.JobNumber).jfi(typeAutomate.JobFlow(modJWiz_GlobalsUS.JobNumber).numFiles - 1).originalInputFile
            If typeAutomate.JobFlow(modJWiz_GlobalsUS.JobNumber).jfi(typeAutomate.JobFlow(modJWiz_GlobalsUS.JobNumber).numFiles - 1).originalInputFile <> "" Then
                cmdNext.Enabled = True
            Else
                cmdNext.Enabled = False
            End If
        Else
            txtFileName.Text = ""
            cmdNext.Enabled = False
        End If
    End Sub
    Private Sub JWiz_frmOpenFile_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        'When job wizard supports more than 1 job at a time then JobNumber should be replaced with a 
        'variable number that identifies the curret job.

        Me.Text = HeaderStepText(1)
        ' MailingDate is reset to the current time every time this form loads.
        typeAutomate.JobFlow(modJWiz_GlobalsUS.JobNumber).MailingDate = Now

        Me.Size = New System.Drawing.Size(500, 450)

    End Sub
    Private Sub TxtFilename_TextChanged(eventSender As Object, eventArgs As EventArgs) Handles txtFileName.TextChanged
        ' Any edit enables Next, even clearing the box; CmdNext rejects an empty name itself.
        If Not cmdNext.Enabled Then cmdNext.Enabled = True
    End Sub

End Class
