' Displays a mailing summary statement and sort report in a rich text box and rebuilds it from the
' shared ImpFile state whenever the customer, tax rate or mail-on-behalf selection changes. On
' load, SetDefaults fills the fields from ImpFile, and the text is then built. The tax rate is
' written back to ImpFile.CASortOptions before each rebuild. Deleting uncoded addresses closes the
' ADO connection, runs a delete against the work database, updates the main menu's record count
' and then reopens the connection. The summary can be saved to a text file or printed, and the
' sortation-notification choice is stored when the form closes.
Option Compare Text
Option Strict Off

Imports vb = Microsoft.VisualBasic
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices
Imports System.IO
Imports iAddress.SortTools
Imports iAddress.CPCCodeEnum
Imports System.Data.OleDb
Friend Class FormSummary2
    Inherits System.Windows.Forms.Form

    Private Sub CmbMailOnBeHalf_SelectedIndexChanged( _
        eventSender As System.Object, _
        eventArgs As System.EventArgs) _
        Handles cmbMailOnBeHalf.SelectedIndexChanged
        ' Under Option Compare Text this comparison ignores case, so re-selecting the current
        ' customer does not switch customers or rebuild the summary.
        If cmbMailOnBeHalf.Text <> ImpFile.mailOnBeHalf.CustomerName Then
            ImpFile.mailOnBeHalf.SetCustomerByCustomerName(cmbMailOnBeHalf.Text)
            Me.RefreshSummary()
        End If
    End Sub

    Private Sub CmdCancel_Click( _
        eventSender As System.Object, _
        eventArgs As System.EventArgs) _
        Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub CmdDeleteUncoded_Click( _
        eventSender As System.Object, _
        eventArgs As System.EventArgs) _
        Handles cmdDeleteUncoded.Click
        Dim ReOpen As Boolean
        If _
         MsgBox( _
            Lt("Delete all uncoded addresses?"), _
            vb.MsgBoxStyle.Exclamation + _
             vb.MsgBoxStyle.YesNo, _
            Lt("Warning")) = _
             vb.MsgBoxResult.Yes Then
            Try
                ' ReOpen holds what CloseADO returns, and the Finally block reopens the connection
                ' only when that is True, even if the delete fails.
                ReOpen = ImpFile.CloseADO()
                Using db As New DBOLE(ImpFile.WorkName, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.WRITE, False, "")
                    ' Rows whose BAGBUN is null count as uncoded and are removed, while rows that
                    ' have a BAGBUN value are left untouched.
                    db.Execute("DELETE addlist.* From addlist WHERE ISNULL(addlist.BAGBUN)")
                    ' The count is read through the same write connection, so the main menu
                    ' reflects the rows just deleted.
                    SetRecordCount(GetFormMainMenu(), db, False)
                End Using
            Catch ex As Exception
                IAddressMessageException(ex, _
                                         MessageType.mtFatal, _
                                         Lt("Failed to delete uncoded addresses"), _
                                         Lt("Delete uncoded"))
            Finally
                If ReOpen Then
                    ImpFile.OpenADO()
                End If
            End Try
            ' Only the statement text is rebuilt here, without the sort report that RefreshSummary
            ' appends.
            Me.rtbSummary.Text = ""
            Me.rtbSummary.Text = GetCASummaryStatementText()
        End If
    End Sub

    Private Sub CmdPrintAllReports_Click( _
        eventSender As System.Object, _
        eventArgs As System.EventArgs) _
        Handles cmdPrintAllReports.Click

        ' Reuses the main menu's print-all handler, passing no sender.
        GetFormMainMenu.MnuPrintAllReports_Click( _
            Nothing, New EventArgs)

    End Sub

    Private Sub CmdPrintFile_Click( _
          eventSender As System.Object, _
          eventArgs As System.EventArgs) _
          Handles cmdPrintFile.Click

        Dim strStatementFilename As String
        Dim result As vb.MsgBoxResult
        ' The main menu's record count is refreshed from a read-only connection before the file is
        ' chosen.
        Using db As New DBOLE(ImpFile.WorkName, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READ, False, "")
            SetRecordCount(GetFormMainMenu, db, False)
        End Using
        Dim CommonDialog1Save As System.Windows.Forms.SaveFileDialog = New System.Windows.Forms.SaveFileDialog
        ' The save dialog is shown again while the user answers No to overwriting. Yes deletes the
        ' existing file and Cancel abandons the save. For example, choosing an existing file and
        ' answering No reopens the dialog.
        Do
            CommonDialog1Save.Title = Lt("Save Mailing Summary Report")
            CommonDialog1Save.FileName = _
                GetUserOutputPath.AddDirSep & "S_Mailing.txt"
            CommonDialog1Save.Filter = "Text File (*.txt)|*.txt"
            CommonDialog1Save.FilterIndex = 1

            ' Any error raised while showing the dialog jumps to PrintErr, which ends the handler
            ' without a message.
            On Error GoTo PrintErr

            If CommonDialog1Save.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            End If

            On Error GoTo 0

            strStatementFilename = CommonDialog1Save.FileName
            SaveUserOutputPath(CommonDialog1Save.FileName.StripFileName())
            If strStatementFilename = "" Then Exit Sub
            ' When Dir finds no file, the loop exits with result still at its default, which is
            ' neither Yes nor Cancel, so nothing is deleted.
            If Dir(strStatementFilename) <> "" Then
                result = MsgBox("The file selected already exists, overwrite?", _
                                vb.MsgBoxStyle.Exclamation + vb.MsgBoxStyle.YesNoCancel + _
                                vb.MsgBoxStyle.DefaultButton1, "OVERWRITE?")
            Else
                Exit Do
            End If
        Loop While result = MsgBoxResult.No
        If result = vb.MsgBoxResult.Cancel Then Exit Sub
        If result = vb.MsgBoxResult.Yes Then
            Kill(strStatementFilename)
        End If
        ' The check ignores case, so "report" becomes "report.txt" while "Report.TXT" is kept as
        ' it is.
        If Not strStatementFilename.ToLower.EndsWith(".txt") Then
            strStatementFilename &= ".txt"
        End If
        On Error GoTo 0
        Call DoCASOMTextToFile(strStatementFilename)
        Exit Sub
PrintErr:
    End Sub


    Private Sub CmdPrint_Click( _
        eventSender As System.Object, _
        eventArgs As System.EventArgs) _
        Handles cmdPrint.Click


        ' Errors from choosing the printer or from printing are handled below as either a
        ' cancellation or a general error.
        On Error GoTo ErrHandler

        Dim CommonDialog1Printer As New FormPrinterSelect

        Dim reportFormsOption As New PrintFileType()

        ''Grab settings
        GetReportFormPrintOptions("SOFTWARE\Flagship\iAddress\Printing\StmtMailing", reportFormsOption)

        ' Options changed in the printer dialog are saved back to the registry only when
        ' SelectPrinter returns True, but printing still goes ahead with whatever options were
        ' loaded.
        If CommonDialog1Printer.SelectPrinter(reportFormsOption) Then
            SetReportFormPrintOptions("SOFTWARE\Flagship\iAddress\Printing\StmtMailing", reportFormsOption)
        End If

        Call DoCASOMTextPrint(reportFormsOption)
        Exit Sub

ErrHandler:
        ' Error numbers 2 and 32755 are reported as a cancelled print. Any other error shows its
        ' description and number.
        If Err.Number = 2 Or Err.Number = 32755 Then
            MsgBox(Lt("Print Cancelled"), MsgBoxStyle.OkOnly, "iAddress™")
        Else
            MsgBox(Lt("Error:") & " " & Err.Description & Environment.NewLine & Lt("Error Number:") & " " & Err.Number, MsgBoxStyle.OkOnly, "iAddress™")
        End If
    End Sub

    Private Sub CmdViewUncoded_Click( _
        eventSender As System.Object, _
        eventArgs As System.EventArgs) _
        Handles cmdViewUncoded.Click

        ' The uncoded filter is checked and ViewWhich is applied before the viewer opens modally,
        ' so it starts on uncoded rows.
        Using FormViewDatabase As New FormViewDatabase2
            FormViewDatabase.optUncoded.Checked = True
            FormViewDatabase.ViewWhich()
            FormViewDatabase.ShowDialog(Me)

        End Using
    End Sub

    Private Sub FormSummary2_Load( _
        eventSender As System.Object, _
        eventArgs As System.EventArgs) _
        Handles MyBase.Load

        UpdateCaptions(Me)
        SetDefaults()
        ' The save-to-file button appears only when the NOPASSWD environment variable is set to a
        ' non-empty value.
        If Environ("NOPASSWD") <> "" Then
            cmdPrintFile.Visible = True
        End If

        Me.rtbSummary.Text = GetCASummaryStatementText() & GetCANDGSortReport()
    End Sub

    ''' <summary>
    ''' Fills the customer fields, enables or disables the mail-on-behalf fields, sets the
    ''' notification checkbox and loads the customer combo box.
    ''' </summary>
    Sub SetDefaults()

        ' populate the customer data
        GetCustomerData()


        ' set the mailing on behalf of info available flags
        If ImpFile.company.CustomerName = vbNullString Or _
           ImpFile.company.CPCNumber = vbNullString Then
            txtBehalfCustomerName.Enabled = False
            txtBehalfCustomerNumber.Enabled = False
            Label2.Enabled = False
            Label5.Enabled = False

        Else
            txtBehalfCustomerName.Text = ImpFile.mailOnBeHalf.CustomerName
            txtBehalfCustomerNumber.Text = ImpFile.mailOnBeHalf.CPCNumber
        End If

        ' set the checkbox for sortation notifications
        If GetSortationNotification() = "False" Then
            chkDisableWindow.CheckState = CheckState.Checked
        Else
            chkDisableWindow.CheckState = CheckState.Unchecked
        End If


        ' The combo box is set to the current mail-on-behalf name, which keeps its selection in
        ' step with ImpFile.mailOnBeHalf.
        Customer.FillComboBoxCompanyAndCustomerAndSet(
            cmbMailOnBeHalf, ImpFile.mailOnBeHalf.CustomerName, True)


    End Sub

    Private Sub FormSummary2_FormClosed(sender As System.Object, e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed

        ' store whether to notify on sortation completion
        If chkDisableWindow.CheckState = CheckState.Checked Then
            SetSortationNotification("False")
        Else
            SetSortationNotification("True")
        End If
    End Sub

    Private Sub Txtcustomernum_Leave( _
        eventSender As System.Object, _
        eventArgs As System.EventArgs) _
        Handles txtcustomernum.Leave
        ' Leaving the name, number or office field only rebuilds the summary; these handlers write
        ' nothing to ImpFile themselves.
        Me.RefreshSummary()
    End Sub

    Private Sub Txtname_Leave( _
        eventSender As System.Object, _
        eventArgs As System.EventArgs) _
        Handles txtname.Leave
        Me.RefreshSummary()
    End Sub

    Private Sub Txtofficeof_Leave( _
        eventSender As System.Object, _
        eventArgs As System.EventArgs) _
        Handles txtofficeof.Leave
        Me.RefreshSummary()
    End Sub

    Private Sub TxtTaxRate_KeyPress( _
        eventSender As System.Object, _
        eventArgs As System.Windows.Forms.KeyPressEventArgs) _
        Handles txtTaxRate.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)

        ' TrapInvalidKey returns 0 for a rejected key, and the event is then marked handled so
        ' that no character is inserted.
        KeyAscii = TrapInvalidKey(KeyAscii)

        eventArgs.KeyChar = Chr(KeyAscii)

        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub TxtTaxRate_Leave( _
        eventSender As System.Object, _
        eventArgs As System.EventArgs) _
        Handles txtTaxRate.Leave
        ' GetAnySingle converts the text to a Single, which is stored in the sort options before
        ' the summary is rebuilt.
        ImpFile.CASortOptions.taxRate = GetAnySingle(txtTaxRate.Text)
        Me.RefreshSummary()
    End Sub

    Private Sub RefreshSummary()
        Me.rtbSummary.Text = GetCASummaryStatementText() & GetCANDGSortReport()
    End Sub

    Private Sub GetCustomerData()
        Try
            ' Only fields that are blank after trimming are filled, so values the user has typed
            ' survive repeated calls.
            If Trim(txtname.Text) = "" Then txtname.Text = ImpFile.company.CustomerName
            If Trim(txtcustomernum.Text) = "" Then txtcustomernum.Text = ImpFile.company.CPCNumber
            If Trim(txtofficeof.Text) = "" Then txtofficeof.Text = ImpFile.CASortOptions.officeOfDeposit
            If Trim(txtTaxRate.Text) = "" Then txtTaxRate.Text = ImpFile.CASortOptions.taxRate
        Catch ex As Exception
            ' Any exception is reported through GenericException with a fixed tag instead of
            ' stopping form setup.
            GenericException(ex, "IADD:2071")
        End Try
    End Sub

    Private Sub TxtTaxRate_TextChanged(sender As Object, e As EventArgs) Handles txtTaxRate.TextChanged
        ' Each keystroke stores the parsed rate and rebuilds the whole summary, so the Leave
        ' handler repeats the same work.
        ImpFile.CASortOptions.taxRate = GetAnySingle(txtTaxRate.Text)
        Me.RefreshSummary()
    End Sub
End Class
