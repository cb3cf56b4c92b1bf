' Shows a validation summary and two address reports (corrected and uncorrectable) for the current
' mailing, and lets the user print or save each one or all three. SetDisplayValues fills the
' customer fields and rebuilds the three report texts from ImpFile. It runs on load and again
' after any dialog that can change the records or the mailing-on-behalf customer. The print
' handlers share the pft field so that "print all" asks for a printer once and reuses it for all
' three reports. Option Compare Text makes the string comparisons in this class case-insensitive,
' including the ".txt" extension check.
Option Compare Text

Friend Class FormValidationReport2
    Inherits System.Windows.Forms.Form

    Public NotYetValCount As Integer
    Public ValCount As Integer
    Public CorCount As Integer
    Public qValidRCount As Integer
    Public qCorRCount As Integer
    Public questionableLVRCount As Integer
    Public ForeignCount As Integer
    Public sysFailCount As Integer
    Public excludedCount As Integer
    Private CustAddressLastLine As String
    Private cust As Customer

    ''' <summary>
    ''' Print settings shared by the print handlers. Nothing means no print run is in progress. A
    ''' handler that finds it Nothing creates it, collects options and a printer, and clears it when
    ''' done. CmdPrintAllReports fills it first, so each report handler finds it set and skips the
    ''' setup.
    ''' </summary>
    Dim pft As PrintFileType = Nothing

    Private Sub CmdClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Splits a "first second" string at its first space. For "X Y", the space is at 2, so "dated"
    ''' returns Mid(…,1,1) = "X" and "timed" returns Mid(…,3) = "Y". Any other value of which
    ''' returns an empty string.
    ''' </summary>
    Private Function Datetime(ByRef thedate As String, ByRef which As String) As String

        Dim space As Short

        space = InStr(thedate, " ", CompareMethod.Text)

        If which = "dated" Then

            Return Mid(thedate, 1, space - 1)

        ElseIf which = "timed" Then

            Return Mid(thedate, space + 1)

        End If
        Return ""

    End Function

    Private Sub CmdCorrectedAddresses_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCorrectedAddresses.Click
        ' The viewer opens filtered to corrected records. The reports are rebuilt afterwards
        ' because edits made in the viewer can change their contents.
        Using f = New FormViewDatabase2()
            f.optCorrected.Checked = True
            f.ViewWhich()
            f.ShowDialog(Me)
        End Using
        SetDisplayValues()
    End Sub

    Private Sub CmdFilterRecords_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdFilterRecords.Click
        Using fm As New FormFilterMailing2()

            ' Opens the filter dialog on the tab named here. SetDisplayValues then regenerates the
            ' reports, since filtering can change which records they cover.
            fm.StartFilterWithOptions(Me, "_SSTab1_TabPage3")

        End Using
        SetDisplayValues()
    End Sub

    Private Sub CmdIncorrectable_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdIncorrectable.Click
        Using f = New FormViewDatabase2()
            f.optUncorrectable.Checked = True
            f.ViewWhich()
            f.ShowDialog(Me)
        End Using
        SetDisplayValues()
    End Sub
    Public Sub CmdPrint_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdPrint.Click
        Dim created As Boolean = False
        Try
            ' A set pft means the caller (print all) has already chosen the printer. In that case
            ' the field check, option load and printer prompt are all skipped.
            If pft Is Nothing Then
                pft = New PrintFileType()
                created = True
                ' If a required customer field is empty, the print is abandoned. The user must
                ' click print again after filling the field in.
                If Not areFieldsEntered() Then
                    Exit Sub
                End If

                Dim regPath As String = "SOFTWARE\Flagship\iAddress\Printing\ValidationReport"
                ' Loads the saved options from the registry key before the printer prompt, then
                ' writes the confirmed choices back under the same key so they are offered next
                ' time.
                GetReportFormPrintOptions(regPath, pft)
                If Not GetFormPrinterSelect.SelectPrinter(pft) Then
                    Exit Sub
                End If
                regPath = "SOFTWARE\Flagship\iAddress\Printing\ValidationReport"
                SetReportFormPrintOptions(regPath, pft)
            End If
            DoValidationPrint(pft)
        Catch ex As Exception

            ' These two error numbers are treated as the user cancelling the print, not as a
            ' failure, so only a short notice is shown.
            If Err.Number = 2 Or Err.Number = 32755 Then
                MsgBox(Lt("Print Cancelled"), MsgBoxStyle.OkOnly, "iAddress™")
            Else
                GenericException(ex, "IADD:2183")
            End If
        Finally
            ' Clears pft only if this handler created it. When called from print all, the shared
            ' object must survive for the next report.
            If created Then
                'if it was created here, then set it as null to release resources
                pft = Nothing
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Checks the name, the telephone and the address in that order. At the first empty field it
    ''' warns the user, opens the customer data form modally with focus on that box, and returns
    ''' False. The values are read from c before the form opens, so edits made there are not
    ''' rechecked in this call.
    ''' </summary>
    Public Function areFieldsEntered() As Boolean
        Dim c As New Customer(0)
        Using f = New FormCustomerData2()
            If c.jsonCustomer.customername = "" Then
                MsgBox(Lt("Please enter a customer name"), MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, Lt("NO INPUT"))
                f.ActiveControl = f.txtname
                f.ShowDialog(Me)
                Return False
            End If

            If c.jsonCustomer.telephonenum = "" Then
                MsgBox(Lt("Please enter the customer telephone number"), MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, Lt("NO INPUT"))
                f.ActiveControl = f.txttele
                f.ShowDialog(Me)
                Return False
            End If

            If c.jsonCustomer.address = "" Then
                MsgBox(Lt("Please enter an address for  your company"), MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, Lt("NO INPUT"))
                f.ActiveControl = f.txtcustomeradd
                f.ShowDialog(Me)
                Return False
            End If
        End Using
        Return True
    End Function

    Private Sub CmdPrintAllReports_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdPrintAllReports.Click
        Try
            ' Chooses the printer once for all three reports. Because pft is already set, the
            ' three handlers below reuse it and skip their own prompts and customer checks.
            If pft Is Nothing Then
                pft = New PrintFileType()
                Dim regPath = "SOFTWARE\Flagship\iAddress\Printing\ValidationReport"
                GetReportFormPrintOptions(regPath, pft)
                If Not GetFormPrinterSelect.SelectPrinter(pft) Then
                    MsgBox(Lt("Failed to set printer."), MsgBoxStyle.Exclamation, Text)
                    Exit Sub
                End If
            End If

            ' Prints in the order validation, corrected, uncorrectable. Each handler catches its
            ' own errors, so a failure in one does not stop the next.
            CmdPrint_Click(cmdPrint, New System.EventArgs())

            CmdPrintCorrectedReport_Click(cmdPrintCorrectedReport, New System.EventArgs())

            CmdPrintUnCorrectableReport_Click(cmdPrintUnCorrectableReport, New System.EventArgs())
        Finally
            ' Always cleared, whether or not the printer choice succeeded, so that a later single
            ' print starts its own setup.
            pft = Nothing
        End Try
    End Sub
    Private Sub CmdPrintCorrectedReport_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdPrintCorrectedReport.Click
        Dim created As Boolean = False
        Try
            If pft Is Nothing Then
                pft = New PrintFileType()
                created = True
                If Not areFieldsEntered() Then
                    Exit Sub
                End If

                Dim regPath = "SOFTWARE\Flagship\iAddress\Printing\ValidationReport"
                GetReportFormPrintOptions(regPath, pft)
                If Not GetFormPrinterSelect.SelectPrinter(pft) Then
                    Exit Sub
                End If

                regPath = "SOFTWARE\Flagship\iAddress\Printing\ValidationReport"
                SetReportFormPrintOptions(regPath, pft)
            End If
            DoCorrectedReportPrint(pft)
        Catch ex As Exception
            If Err.Number = 2 Or Err.Number = 32755 Then
                MsgBox(Lt("Print Cancelled"), MsgBoxStyle.OkOnly, "iAddress™")
            Else
                GenericError(Err, "IADD:2188")
            End If
        Finally
            If created Then
                'if it was created here, then set it as null to release resources
                pft = Nothing
            End If
        End Try
    End Sub

    Private Sub CmdPrintUnCorrectableReport_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdPrintUnCorrectableReport.Click
        Dim created As Boolean = False
        Try
            If pft Is Nothing Then
                created = True
                pft = New PrintFileType()
                If Not areFieldsEntered() Then
                    Exit Sub
                End If

                Dim regPath = "SOFTWARE\Flagship\iAddress\Printing\ValidationReport"
                GetReportFormPrintOptions(regPath, pft)
                If Not GetFormPrinterSelect.SelectPrinter(pft) Then
                    Exit Sub
                End If

                regPath = "SOFTWARE\Flagship\iAddress\Printing\ValidationReport"
                SetReportFormPrintOptions(regPath, pft)
            End If
            DoUnCorrectedReportPrint(pft)
        Catch ex As Exception
            If Err.Number = 2 Or Err.Number = 32755 Then
                MsgBox(Lt("Print Cancelled"), MsgBoxStyle.OkOnly, "iAddress™")
            Else
                GenericException(ex, "IADD:2189")
            End If
        Finally
            If created Then
                'if it was created here, set it to nothing to release resources
                pft = Nothing
            End If
        End Try
    End Sub

    Private Sub CmdSaveAllReports_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSaveAllReports.Click
        ' Saves in the order validation, uncorrectable, corrected. Each handler shows its own save
        ' dialog, and cancelling one does not stop the others.
        CmdSaveToFile_Click(cmdSaveToFile, New System.EventArgs())
        CmdSaveUncorrectableReportToFile_Click(cmdSaveUncorrectableReportToFile, New System.EventArgs())
        CmdSaveCorrectedToFile_Click(cmdSaveCorrectedToFile, New System.EventArgs())
    End Sub
    Private Sub CmdSaveCorrectedToFile_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSaveCorrectedToFile.Click
        Dim FileName As String
        Dim result As MsgBoxResult

        Dim command1DialogBox As New SaveFileDialog

        ' Repeats the save dialog while the user answers No to overwriting. Yes or Cancel leaves
        ' the loop, and so does choosing a file that does not exist.
        Do
            With command1DialogBox
                .Title = Lt("Save Corrected Report")
                .InitialDirectory = AddDirSep((GetUserOutputPath))
                .FileName = "Corrected.txt"
                .Filter = "Text File (*.txt)|*.txt"
                If .ShowDialog() = DialogResult.Cancel Then
                    Exit Sub
                End If
                FileName = .FileName
                ' Remembers the chosen folder so that the next save dialog opens there.
                SaveUserOutputPath(StripFileName(.FileName))
            End With
            If FileName = "" Then
                Exit Sub
            End If
            If System.IO.File.Exists(FileName) = True Then
                result = MsgBox(Lt("The file selected already exists, overwrite?"), CType(MsgBoxStyle.Exclamation + MsgBoxStyle.YesNoCancel, MsgBoxStyle), Lt("OVERWRITE?"))
                If result = MsgBoxResult.No Then
                Else
                    Exit Do
                End If
            Else
                Exit Do
            End If
        Loop
        ' If the file did not exist, result keeps its default value and neither branch runs. Yes
        ' deletes the old file before the report is written.
        If result = MsgBoxResult.Yes Then ' User chose Yes.
            Kill(FileName)
        ElseIf result = MsgBoxResult.Cancel Then
            Exit Sub
        End If
        ' The comparison ignores case under Option Compare Text, so "X.TXT" is left as it is,
        ' while "X" becomes "X.txt".
        If Microsoft.VisualBasic.Right(FileName, 4) <> ".txt" Then
            FileName = FileName & ".txt"
        End If
        SaveCorrectedToFile(FileName)
    End Sub
    Private Sub CmdSaveToFile_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSaveToFile.Click

        Dim FileName As String

        ' Holds the MsgBox answer as a Short. The comparisons below still work because the enum
        ' values convert to numbers.
        Dim result As Short

        Dim command1DialogBox As New SaveFileDialog

        Do
            With command1DialogBox
                .Title = Lt("Save Validation Report")
                .InitialDirectory = AddDirSep((GetUserOutputPath))
                .FileName = "Validation.txt"
                .Filter = "Text File (*.txt)|*.txt"
                If .ShowDialog() = DialogResult.Cancel Then
                    Exit Sub
                End If
                FileName = .FileName
                SaveUserOutputPath(StripFileName(.FileName))
            End With
            If FileName = "" Then
                Exit Sub
            End If
            If System.IO.File.Exists(FileName) = True Then
                result = CShort(MsgBox(Lt("The file selected already exists, overwrite?"), CType(MsgBoxStyle.Exclamation + MsgBoxStyle.YesNoCancel, MsgBoxStyle), Lt("OVERWRITE?")))
                If result = MsgBoxResult.No Then
                Else
                    Exit Do
                End If
            Else
                Exit Do
            End If
        Loop
        If result = MsgBoxResult.Yes Then
            Kill(FileName)
        ElseIf result = MsgBoxResult.Cancel Then
            Exit Sub
        End If
        If Microsoft.VisualBasic.Right(FileName, 4) <> ".txt" Then
            FileName = FileName & ".txt"
        End If
        SaveValidationReportToFile(FileName)
    End Sub
    Private Sub CmdSaveUncorrectableReportToFile_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSaveUncorrectableReportToFile.Click
        Dim FileName As String
        Dim result As MsgBoxResult
        Dim command1DialogBox As New SaveFileDialog

        Do
            With command1DialogBox
                .Title = Lt("Save Uncorrectable Report")
                .InitialDirectory = AddDirSep(GetUserOutputPath)
                .FileName = ("UncorrectableReport.txt")
                .Filter = "Text File (*.txt)|*.txt"
                If .ShowDialog() = DialogResult.Cancel Then
                    Exit Sub
                End If
                FileName = .FileName
                SaveUserOutputPath(StripFileName(.FileName))
            End With
            If FileName = "" Then
                Exit Sub
            End If
            If System.IO.File.Exists(FileName) = True Then
                result = MsgBox(Lt("The file selected already exists, overwrite?"), CType(MsgBoxStyle.Exclamation + MsgBoxStyle.YesNoCancel, MsgBoxStyle), Lt("OVERWRITE?"))
                If result = MsgBoxResult.No Then
                Else
                    Exit Do
                End If
            Else
                Exit Do
            End If
        Loop
        If result = MsgBoxResult.Yes Then
            Kill(FileName)
        ElseIf result = MsgBoxResult.Cancel Then
            Exit Sub
        End If
        If Microsoft.VisualBasic.Right(FileName, 4) <> ".txt" Then
            FileName = FileName & ".txt"
        End If
        SaveUncorrectableToFile(FileName)
    End Sub

    ''' <summary>
    ''' Refreshes every display value from ImpFile and rebuilds the three report texts in order:
    ''' validation, corrected, uncorrectable. Any runtime error jumps to Bum, which reports it and
    ''' skips the remaining steps. Each report step is timed, and its duration is written to the
    ''' stopwatch log.
    ''' </summary>
    Public Sub SetDisplayValues()

        On Error GoTo Bum
        CorrectIncorrect = False
        ' Declared as Object, so Elapsed, reset and start are late-bound calls on the Stopwatch.
        ' Calling reset and then start before each step makes every logged time cover only that
        ' step.
        Dim watch As Object = Stopwatch.StartNew()

        Me.cmdPrint.Enabled = True

        Me.txtname.Text = ImpFile.company.CustomerName
        Me.txttele.Text = PhoneFormatV2(ImpFile.company.Telephone)
        Me.txtcustomeradd.Text = ImpFile.company.Address
        CustAddressLastLine = ImpFile.company.City & " " & ImpFile.company.ProvState & "  " & ImpFile.company.PCZip

        Me.txtDMDSerial.Text = "P3102025561101"

        ' Once the job has reached the after-sort state, filtering is turned off and the tooltip
        ' explains why. Before that state, the button is re-enabled.
        If ImpFile.LastState >= modSetProgramState.StateAfterSort Then
            Me.cmdFilterRecords.Enabled = False
            Me.ToolTip1.SetToolTip(cmdFilterRecords, Lt("Unable to filter mailing. Filtering the job after sort will invalidate the sort"))
        Else
            Me.cmdFilterRecords.Enabled = True
            Me.ToolTip1.SetToolTip(cmdFilterRecords, Lt("Filter Records"))
        End If

        On Error GoTo Bum

        ' The checkbox is the inverse of the stored notification setting: checked means
        ' notifications are off. FormClosed writes the inverse back.
        If Not GetCorrectionNotification() Then
            Me.chkDisableWindow.CheckState = CheckState.Checked
        Else
            Me.chkDisableWindow.CheckState = CheckState.Unchecked
        End If
        D.FileLog(D.LOG_FILE_STOPWATCH, "FromValidationReport SetDisplayValues Before generating reports took:" & watch.Elapsed.ToString)
        watch.reset()

        watch.start()
        SetMainCaption(Lt("Generating validation report"))
        Me.rtbValidationReport.Text = CreateCAValidationReport(ImpFile.caCorrectionOptions)
        D.FileLog(D.LOG_FILE_STOPWATCH, "FromValidationReport SetDisplayValues CreateValidataionReport took:" & watch.Elapsed.ToString())
        watch.reset()

        watch.start()
        SetMainCaption(Lt("Generating corrected report"))
        Me.rtbCorrectReport.Text = CreateCorrectedReport()
        D.FileLog(D.LOG_FILE_STOPWATCH, "FromValidationReport SetDisplayValues CreateCorrectReport took:" & watch.Elapsed.ToString())
        watch.reset()

        watch.start()
        SetMainCaption(Lt("Generating uncorrected report"))
        Me.rtbUncorrectReport.Text = CreateUncorrectReport()


        ' Clears the main caption that the report steps set along the way.
        SetMainCaption("")
        D.FileLog(D.LOG_FILE_STOPWATCH, "FromValidationReport SetDisplayValues CreateUncorrectReport took:" & watch.Elapsed.ToString())

        Exit Sub
Bum:

        GenericError(Err, "IADD:2190")

    End Sub

    Private Sub FormValidationReport2_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        UpdateCaptions(Me)
        ' Fills the on-behalf combo and selects the current mailing-on-behalf customer before the
        ' reports are built. The first tab is selected after the reports are filled.
        Customer.FillComboBoxCompanyAndCustomerAndSet(Me.cmbMailingOnBehalfOf, ImpFile.mailOnBeHalf.CustomerName, True)

        SetDisplayValues()
        Me.SSTab1.SelectedIndex = 0

    End Sub

    Private Sub FormValidationReport2_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        ' Stores "False" when the box is checked, which matches how SetDisplayValues reads the
        ' setting.
        If chkDisableWindow.CheckState = CheckState.Checked Then
            SetCorrectionNotification("False")
        Else
            SetCorrectionNotification("True")
        End If
    End Sub

    Private Sub cmbMailingOnBehalfOf_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbMailingOnBehalfOf.SelectedIndexChanged
        ' Acts only when the selected name differs from the current customer, so setting the combo
        ' to the same name (as the load does) does not rebuild the reports again. A new customer
        ' changes the reports, so they are regenerated.
        If cmbMailingOnBehalfOf.Text <> ImpFile.mailOnBeHalf.CustomerName Then
            ImpFile.mailOnBeHalf.SetCustomerByCustomerName(cmbMailingOnBehalfOf.Text)
            SetDisplayValues()
        End If
    End Sub

End Class
