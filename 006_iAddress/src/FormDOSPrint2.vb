' Dialog that sets up plain-text ("DOS") label printing for a FormDOSLabels2 form and then prints,
' test-prints or saves the labels. UserPrintOptions must be called first: it keeps the parent
' form, fills the controls from the stored options and the passed DosPrintOptions, and shows the
' dialog modally. DoPrint writes rows of labels, with optional Epson or HP setup codes, to a file,
' then moves it or sends it raw to the printer. While it runs the controls are disabled; cmdExit
' stays enabled and sets cancelPrint, which the loop checks after DoEvents. Option Compare Text
' makes the "=" string tests below ignore case, such as the printer-name match and the "FILE:"
' port test.
Option Compare Text

Imports System.ComponentModel
Imports System.Drawing.Printing
Imports System.IO
Imports System.Management
Imports System.Runtime.InteropServices
Imports System.Text

Partial Friend Class FormDOSPrint2
	Inherits System.Windows.Forms.Form
	
	Private Const DOS_PRINT_INKJET As String = "PrintInkJet"
    Private Const DOS_PRINT_CONTINOUS As String = "PrintContinous"
	Private Const DOS_PRINT_NO_DRIVER As String = "PrintNoDriver"
	Private Const DOS_PRINT_EPSON As String = "PrintEpson"
	Private Const DOS_PRINT_EPSON_COMPRESS As String = "PrintEpsonCompress"
	Private Const DOS_PRINT_HP As String = "PrintHP"
	Private Const DOS_PRINT_PRINTER As String = "Printer"

    ''' <summary>
    ''' Empty until cmdExit sets it to "1"; DoPrint stops the label loop when it is not empty.
    ''' </summary>
    Private cancelPrint As String
    Private printer As PrinterSettings
    ''' <summary>
    ''' Label lines handed to AssembleLabel at most; taller labels are padded with blank lines after
    ''' it.
    ''' </summary>
    Private Const NUM_OF_LINES As Short = 9
    ''' <summary>
    ''' Set by UserPrintOptions; every print path reads the label settings and rows from it.
    ''' </summary>
    Private dosLabelsForm As FormDOSLabels2
    ''' <summary>
    ''' Starts True and only cmdExit clears it, so UserPrintOptions copies the choices back into
    ''' printOptions only when the dialog was left by that button.
    ''' </summary>
    Dim cancel As Boolean = True

    Declare Function CreateFile Lib "kernel32" Alias "CreateFileA" (ByVal lpFileName As String, ByVal dwDesiredAccess As Integer, ByVal dwShareMode As Integer, ByVal lpSecurityAttributes As Integer, ByVal dwCreationDisposition As Integer, ByVal dwFlagsAndAttributes As Integer, ByVal hTemplateFile As Integer) As Integer

    ''' <summary>
    ''' Loads the dialog, shows it modally over parent and, if it was closed through cmdExit, writes
    ''' the choices into printOptions, which is passed ByRef and updated in place.
    ''' </summary>
    Sub UserPrintOptions(ByRef parent As FormDOSLabels2, ByRef printOptions As FormDOSLabels2.DosPrintOptions)
		
		Dim intItem As Integer
        Dim intAcross As Short
		Dim strPrintString As String
        Dim prntVal As Integer

        dosLabelsForm = parent
        Try
			If IsNumeric(dosLabelsForm.txtLabelAcross.Text) Then
                intAcross = GetAnyShort(dosLabelsForm.txtLabelAcross.Text)
            Else
				intAcross = 1
			End If


            ' One label across suggests ink-jet output; more than one suggests continuous forms.
            If intAcross = 1 Then
                optContForm.Checked = False
                optInkJet.Checked = True
            Else
                optContForm.Checked = True
                optInkJet.Checked = False
            End If

            prntVal = printOptions.PrintStart
            txtStart.Text = prntVal.ToString()

            ' A PrintEnd of 0 means all rows; with 250 rows in dt the end box shows 250.
            If printOptions.PrintEnd = 0 Then
                txtEnd.Text = dosLabelsForm.dt.Rows.Count
            Else
                prntVal = printOptions.PrintEnd
                txtEnd.Text = prntVal.ToString()
            End If
            cancelPrint = String.Empty

            ' Preference: the printer in printOptions, else the one stored under "Printer"; the
            ' name must equal an installed printer, ignoring case, or the first printer is
            ' selected.
            If String.IsNullOrWhiteSpace(printOptions.PrinterName) Then
                strPrintString = GetDosPrintStringOption(DOS_PRINT_PRINTER)
            Else
                strPrintString = printOptions.PrinterName
            End If
            lstPrinters.Items.Clear()
            For Each strPrinter As String In PrinterSettings.InstalledPrinters

                intItem = lstPrinters.Items.Add(strPrinter)
                If strPrinter = strPrintString Then
                    lstPrinters.SelectedIndex = intItem
                End If

            Next

            If lstPrinters.SelectedIndex < 0 And lstPrinters.Items.Count > 0 Then
                lstPrinters.SelectedIndex = 0
            End If

            ' Runs after the across-based choice above, so stored ink-jet and continuous settings
            ' override it; with none stored the ink-jet default wins.
            SetFormOptions()
        Catch ex As Exception
            ' On error the dialog is never shown and printOptions stays unchanged.
            MsgBox(Lt("Error: ") & Err.Description & Environment.NewLine & Lt("Error Number: ") & Err.Number, MsgBoxStyle.OkOnly, "iAddress™")
            Exit Sub

        End Try

        ShowDialog(parent)

        If cancel = False Then
            SaveFormOptions()

            With printOptions
                If lstPrinters.SelectedIndex >= 0 Then
                    .PrinterName = lstPrinters.SelectedItem.ToString()
                End If
                ' Reverse is stored as 1 and forward as 0; continuous forms as PrintType 1 and ink
                ' jet as 0.
                .PrintDirection = If(optForward.Checked = False, 1, 0)
                .PrintEnd = GetAnyInteger(txtEnd.Text)
                .PrintStart = GetAnyInteger(txtStart.Text)
                .PrintType = If(optInkJet.Checked = False, 1, 0)
                .CodePage = If(optAnsi.Checked, "1252", "437")
                .DelimitedCharacter = txtDelimiter.Text

                ' If no driver option is checked, Driver keeps its earlier value.
                If optNoDriver.Checked Then
                    .Driver = FormDOSLabels2.DosPrintOptions.DRIVER_NODRIVER
                ElseIf optEpson.Checked Then
                    If chkCompress.Checked Then
                        .Driver = FormDOSLabels2.DosPrintOptions.DRIVER_EPSONCOMPRESS
                    Else
                        .Driver = FormDOSLabels2.DosPrintOptions.DRIVER_EPSON
                    End If
                ElseIf optHPJet.Checked Then
                    .Driver = FormDOSLabels2.DosPrintOptions.DRIVER_DESKJETPCL
                End If

            End With

        End If
    End Sub

    ''' <summary>
    ''' Also stops a print in progress, as it is the one control DisableAllFeatures leaves enabled.
    ''' </summary>
    Private Sub CmdExit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdExit.Click

        cancelPrint = "1"
        cancel = False
        Me.Close()

    End Sub
	
	
	
	Private Sub EnableAllFeatures()
		Frame1.Enabled = True
		Frame2.Enabled = True
		Frame3.Enabled = True
		optContForm.Enabled = True
		optEpson.Enabled = True
		optForward.Enabled = True
		optHPJet.Enabled = True
		optInkJet.Enabled = True
		optNoDriver.Enabled = True
		optReverse.Enabled = True
        cmdPrint.Enabled = True
        cmdTestPrint.Enabled = True
		cmdSaveFile.Enabled = True
		lstPrinters.Enabled = True
		cmdExit.Enabled = True
	End Sub
	
	''' <summary>
	''' cmdExit stays enabled so that a running print can be cancelled.
	''' </summary>
	Private Sub DisableAllFeatures()
		Frame1.Enabled = False
		Frame2.Enabled = False
		Frame3.Enabled = False
		optContForm.Enabled = False
		optEpson.Enabled = False
		optForward.Enabled = False
		optHPJet.Enabled = False
		optInkJet.Enabled = False
		optNoDriver.Enabled = False
		optReverse.Enabled = False
        cmdPrint.Enabled = False
        cmdTestPrint.Enabled = False
		cmdSaveFile.Enabled = False
		lstPrinters.Enabled = False
		cmdExit.Enabled = True
	End Sub
	
	Private Sub CmdPrint_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdPrint.Click
        DoPrint("", False)
    End Sub

    ''' <summary>
    ''' An empty inFName sends the output to the selected printer (for a printer on the FILE: port,
    ''' to the file that the user picks); otherwise it goes to that file.
    ''' testPrint leaves out the continuous-form trailer. The Finally block always restores the
    ''' parent's current row and closes the dialog.
    ''' </summary>
    Private Sub DoPrint(ByVal inFName As String, ByVal testPrint As Boolean)
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        ' The loop below moves dtCurrentRow along the rows; this value is what the Finally block
        ' puts back.
        Dim startRow As Integer = dosLabelsForm.dtCurrentRow
        Dim intAcross As Short
        Dim intx As Integer
        Dim intLabelCnt As Integer
        Dim intLabelLeft As Integer
        Dim start As Integer
        Dim intNoLines As Integer
        Dim strPrintStr As String = ""
        Dim strPrintString As String = ""
        Dim strDel As String = ""
        Dim streamWriter As StreamWriter = Nothing
        Dim portText As String = ""
        ' Set once the output is written to its end; only then is it moved or printed.
        Dim written As Boolean = False

        ' Options are saved before printing, so they are kept even if the run fails.
        SaveFormOptions()

        DisableAllFeatures()

        Try

            portText = SelectedPrinterPort()

            INDICATORS(True, False, True, Lt("DOS Printing"), 0)

            ' A new temporary file; for printer output the labels are written here and sent raw
            ' later.
            strPrintStr = GenerateUniqueFileName(Path.GetTempPath(), "Labels", ".txt")

            If inFName <> "" Then
                strPrintStr = inFName
                ' The delimiter is only used when saving to a file; it is written after each row
                ' of labels.
                If Trim(txtDelimiter.Text) <> "" Then
                    strDel = Trim(txtDelimiter.Text)
                End If
            Else
                ' A printer on the FILE: port needs a file name; if the user cancels, Exit Sub
                ' still runs the Finally block, which closes the dialog.
                If portText = "FILE:" Then
                    strPrintStr = GetPrintFileName("Labels.txt")
                    If strPrintStr = "" Then
                        Call INDICATORS(False, False, False, "-1", -1)
                        Exit Sub
                    End If
                ElseIf Not (portText.StartsWith("LPT") Or portText.ToUpper.StartsWith("COM") Or portText.ToUpper.StartsWith("D-LINK")) AndAlso Not portText.StartsWith("\\") Then
                    If Not portText.ToUpper.StartsWith("NE") Then
                        If lstPrinters.SelectedItem.ToString.Length <= 0 Then
                            MsgBox(Lt("Can not print to port ") & portText & Environment.NewLine &
                                Lt("Device Name ") & lstPrinters.SelectedItem.ToString & Environment.NewLine &
                                Lt("Try another Printer"), MsgBoxStyle.OkOnly, "iAddress™")
                            Call INDICATORS(False, False, False, "-1", -1)
                            Exit Sub
                        End If
                    End If
                End If
            End If

            ' FileMode.Create empties a file that already exists.
            Dim wFile As FileStream = File.Open(strPrintStr, FileMode.Create)


            ' ANSI (1252), as Encoding.Default is on an English Windows, so that the OEM option's text lands as its 437 bytes.
            streamWriter = New StreamWriter(wFile, Encoding.GetEncoding(1252))

            If optHPJet.Checked Or optEpson.Checked Then

                '  Do setup

                If optHPJet.Checked Then

                    ' PCL setup: ESC &k0S, 4S and 2S select 10, 12 and compressed pitch; ESC &l6D
                    ' or 8D sets six or eight lines per inch.
                    strPrintString = ChrW(27) + "&k" & (If(dosLabelsForm.opt10Char.Checked, "0", If(dosLabelsForm.opt12Char.Checked, "4", "2"))) & "S"
                    strPrintString = strPrintString & ChrW(27) & "&l" & (If(dosLabelsForm.opt6Line.Checked, "6", "8")) & "D"

                ElseIf optEpson.Checked Then
                    ' ESC/P setup: DC2 and DC4 cancel condensed and double-width, then ESC P, M or
                    ' g selects 10, 12 or 15 cpi; ESC SI adds condensed, and ESC 2 or ESC 0 sets
                    ' 1/6 or 1/8 inch line spacing.
                    strPrintString = ChrW(18) & ChrW(20) & ChrW(27) & (If(dosLabelsForm.opt10Char.Checked, "P", If(dosLabelsForm.opt12Char.Checked, "M", "g")))
                    If chkCompress.CheckState = System.Windows.Forms.CheckState.Checked Then
                        strPrintString = strPrintString & (ChrW(27) & ChrW(15))
                    End If
                    strPrintString = strPrintString & (ChrW(27) & (If(dosLabelsForm.opt6Line.Checked, "2", "0")))
                End If

                streamWriter.WriteLine(strPrintString)

            End If

            ' Rows are zero-based: a start of 1 is row 0, and reverse printing begins at the end
            ' row.
            If optReverse.Checked Then
                dosLabelsForm.dtCurrentRow = CInt(txtEnd.Text) - 1
            Else
                dosLabelsForm.dtCurrentRow = CInt(txtStart.Text) - 1
            End If


            ' Number of labels to print, e.g. 5 to 12 gives 8.
            intLabelLeft = (CInt(txtEnd.Text) - CInt(txtStart.Text) + 1)
            start = 0

            ' Lines left for text after the top margin, e.g. 9 lines with a margin of 1 gives 8.
            intNoLines = CInt(dosLabelsForm.txtLinesPerLabel.Text) - CInt(dosLabelsForm.txtTopMargin.Text)

            ' And binds tighter than Or, so this reads (reverse and row >= 0) or (forward and row
            ' < count).
            Do While (optReverse.Checked = True And dosLabelsForm.dtCurrentRow >= 0 Or optForward.Checked = True And dosLabelsForm.dtCurrentRow < dosLabelsForm.dt.Rows.Count)

                TimeOfDay.ToString()

                ' Percent done by row; row 50 of 200 shows 25, and in reverse the figure falls.
                INDICATORS(True, False, True, Lt("DOS Printing"), CInt((dosLabelsForm.dtCurrentRow / dosLabelsForm.dt.Rows.Count) * 100))

                ' For each row of labels the parent is cleared, filled by RenderLabel one column
                ' at a time, and then joined by AssembleLabel.
                dosLabelsForm.ClearLabel()

                If CDbl(dosLabelsForm.txtTopMargin.Text) > 0 Then
                    For intx = 1 To CInt(dosLabelsForm.txtTopMargin.Text)
                        streamWriter.WriteLine("")
                    Next
                End If

                If IsNumeric(dosLabelsForm.txtLabelAcross.Text) Then
                    intAcross = GetAnyShort(dosLabelsForm.txtLabelAcross.Text)
                Else
                    intAcross = 1
                End If

                ' Up to four labels across; each one rendered moves dtCurrentRow one step in the
                ' print direction. With 3 across and 7 labels the rows hold 3, 3 and 1 labels.
                For intLabelCnt = 0 To 3
                    If intAcross > intLabelCnt Then

                        dosLabelsForm.RenderLabel(intLabelCnt)

                        If optReverse.Checked Then
                            ' The row never goes below 0 or above the row count; intLabelLeft
                            ' reaching 0 ends the run.
                            If dosLabelsForm.dtCurrentRow > 0 Then dosLabelsForm.dtCurrentRow -= 1
                        Else
                            If dosLabelsForm.dtCurrentRow < dosLabelsForm.dt.Rows.Count Then dosLabelsForm.dtCurrentRow += 1
                        End If
                        start += 1

                        intLabelLeft -= 1

                        If intLabelLeft = 0 Then Exit For
                    End If
                Next

                ' Labels of fewer than 9 lines are assembled at their own height; taller ones are
                ' built at 9 lines and padded, e.g. 12 lines adds blank lines for 8 to 10, three
                ' in all.
                If intNoLines < NUM_OF_LINES Then

                    If optOem.Checked Then
                        streamWriter.WriteLine(AnsiToOem(dosLabelsForm.AssembleLabel(intNoLines, optContForm.Checked)))
                    Else
                        streamWriter.WriteLine(dosLabelsForm.AssembleLabel(intNoLines, optContForm.Checked))
                    End If
                Else
                    If optOem.Checked Then
                        streamWriter.WriteLine(AnsiToOem(dosLabelsForm.AssembleLabel(NUM_OF_LINES, optContForm.Checked)))
                    Else
                        streamWriter.WriteLine(dosLabelsForm.AssembleLabel(NUM_OF_LINES, optContForm.Checked))
                    End If
                    ' Formfeed will not line up page.
                    '
                    For intx = 8 To intNoLines - 2
                        streamWriter.WriteLine("")
                    Next
                End If

                If strDel <> "" Then
                    streamWriter.WriteLine(strDel)
                End If

                ' Ink jet: a form feed after each row of labels.
                If optInkJet.Checked Then
                    streamWriter.WriteLine(Chr(12))
                End If

                ' Tested before the cancel check, so a finished run never reports a cancel.
                If intLabelLeft = 0 Then Exit Do

                ' Lets a cmdExit click run and set cancelPrint; the message gives the count of
                ' labels already rendered.
                System.Windows.Forms.Application.DoEvents()

                If cancelPrint <> "" Then
                    MsgBox(Lt("Print Cancelled on address ") & start, MsgBoxStyle.OkOnly, "iAddress™")
                    Exit Do
                End If

            Loop

            ' Continuous-form trailer: a separator, the label count, blank lines for intNoLines -
            ' 4 lines, then the parent's option text; a test print leaves it out.
            If optContForm.Checked And Not testPrint Then
                streamWriter.WriteLine("")
                streamWriter.WriteLine("")
                streamWriter.WriteLine("-----------------------------")
                streamWriter.WriteLine("Labels Printed " & start)

                For intLabelCnt = 4 To intNoLines - 1
                    streamWriter.WriteLine("")
                Next

                'store print options

                streamWriter.WriteLine(dosLabelsForm.GetOptions())

            End If
            written = True


        Catch ex As Exception
            ' written is still False here, so the Finally block removes the temporary file without
            ' printing it.
            GenericException(ex, Le("IADD:2050") & Environment.NewLine & Lt("Please check the status of your printer"))
            Exit Sub
        Finally
            ' Closing flushes the output before the file is moved or sent.
            If streamWriter IsNot Nothing Then
                streamWriter.Close()
                streamWriter = Nothing
            End If

            If inFName <> "" Then
                If written Then File.Move(strPrintStr, inFName)
            ElseIf portText <> "FILE:" AndAlso strPrintStr <> "" Then
                ' The temporary file of a run that failed or stopped before the end is removed unprinted.
                If written Then RawPrinterHelper.SendFileToPrinter(lstPrinters.SelectedItem.ToString(), strPrintStr)
                File.Delete(strPrintStr)

            End If
            ' The parent's row goes back to where it was before printing, whatever the outcome.
            dosLabelsForm.dtCurrentRow = startRow

            INDICATORS(False, False, False, "-1", -1)

            EnableAllFeatures()

            Me.Cursor = System.Windows.Forms.Cursors.Default
            ' Every print path closes the dialog when it ends, including test prints and saving to
            ' a file.
            Me.Close()
        End Try

    End Sub


	''' <summary>
	''' Writes the labels to a dated file in the work folder, then spools it to the printer if it is
	''' on an LPT port.
	''' </summary>
	Private Sub CmdPrintFast_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdPrintFast.Click
        Dim inFName As String

        inFName = GenerateFileNameWithDate(GetWorkPath(""), ".txt")

        DoPrint(inFName, False)

        DoPrintFile(inFName)
    End Sub
	
	Private Sub CmdSaveFile_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSaveFile.Click
		
		Dim fileName As String

		' If the user cancels the file dialog, nothing is written.
		fileName = GetPrintFileName("Labels.txt")
		If Not String.IsNullOrWhiteSpace(fileName) Then
            DoPrint(fileName, False)
        End If
		
	End Sub
    ''' <summary>
    ''' Prints only the first row of labels: start 1 and end equal to the across count, so 3 across
    ''' prints labels 1 to 3. The user's range is put back afterwards.
    ''' </summary>
    Private Sub CmdTestPrint_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdTestPrint.Click

        Dim intAcross As Short
        Dim startPos As String
        Dim endPos As String

        If IsNumeric(dosLabelsForm.txtLabelAcross.Text) Then
            intAcross = GetAnyShort(dosLabelsForm.txtLabelAcross.Text)
        Else
            intAcross = 1
        End If

        startPos = txtStart.Text
        endPos = txtEnd.Text

        txtStart.Text = 1
        txtEnd.Text = intAcross

        DoPrint("", True)

        txtEnd.Text = endPos
        txtStart.Text = startPos

    End Sub
	
	''' <summary>
	''' The compress box is set again each time the dialog becomes active.
	''' </summary>
	Private Sub FrmDOSPrint_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated
		
		CheckCompressOptions()
	End Sub
	
	Private Sub FrmDOSPrint_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		UpdateCaptions(Me)
	End Sub
	
	Private Sub FrmDOSPrint_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
		
	End Sub
	
	''' <summary>
	''' Unset options (-1) fall back to ink jet and no driver checked, continuous forms, Epson and
	''' HP unchecked, and compress checked.
	''' </summary>
	Private Sub SetFormOptions()
		
		GetOptionRadio(DOS_PRINT_INKJET, optInkJet, True)
        GetOptionRadio(DOS_PRINT_CONTINOUS, optContForm, False)
        GetOptionRadio(DOS_PRINT_NO_DRIVER, optNoDriver, True)
		
		GetOptionRadio(DOS_PRINT_EPSON, optEpson, False)
		
		GetOptionRadio(DOS_PRINT_HP, optHPJet, False)
		
		GetOptionCheckBox(DOS_PRINT_EPSON_COMPRESS, chkCompress, True)

    End Sub

    ''' <summary>
    ''' Each option is stored as 1 or 0; the printer name is stored only when the printer field is
    ''' set.
    ''' </summary>
    Private Sub SaveFormOptions()
        Dim optionValue As Integer

        optionValue = If(optInkJet.Checked = True, 1, 0)
        SaveDosPrintOption(DOS_PRINT_INKJET, optionValue)

        optionValue = If(optContForm.Checked = True, 1, 0)
        SaveDosPrintOption(DOS_PRINT_CONTINOUS, optionValue)

        optionValue = If(optNoDriver.Checked = True, 1, 0)
        SaveDosPrintOption(DOS_PRINT_NO_DRIVER, optionValue)
        optionValue = If(optEpson.Checked = True, 1, 0)
        SaveDosPrintOption(DOS_PRINT_EPSON, optionValue)
        optionValue = If(optHPJet.Checked = True, 1, 0)
        SaveDosPrintOption(DOS_PRINT_HP, optionValue)

        optionValue = If(chkCompress.CheckState = System.Windows.Forms.CheckState.Checked, 1, 0)
        SaveDosPrintOption(DOS_PRINT_EPSON_COMPRESS, optionValue)

        If printer IsNot Nothing Then
            With printer
                SaveDosPrintStringOption(DOS_PRINT_PRINTER, .PrinterName)
            End With
        End If

    End Sub
    ''' <summary>
    ''' A stored -1 means the option was never saved, so the default is used; otherwise the stored
    ''' number goes through GetAnyBoolean.
    ''' </summary>
    Private Sub GetOptionRadio(ByRef optName As String, ByRef chkName As RadioButton, ByRef defaultValue As Boolean)
        Dim optionValue As Short
        optionValue = GetDosPrintOption(optName)
        If optionValue = -1 Then
            chkName.Checked = defaultValue
        Else
            chkName.Checked = GetAnyBoolean(optionValue)
        End If
    End Sub

    Private Sub GetOptionCheckBox(ByRef optName As String, ByRef chkName As CheckBox, ByRef defaultValue As Boolean)
        Dim optionValue As Short
        optionValue = GetDosPrintOption(optName)
        If optionValue = -1 Then
            chkName.Checked = defaultValue
        Else
            chkName.Checked = GetAnyBoolean(optionValue)
        End If
    End Sub
	
	
    ''' <summary>
    ''' The file is spooled only when the printer's port starts with "LPT"; otherwise it stays where
    ''' it was written. The dialog closes whether spooling works or fails.
    ''' </summary>
    Private Sub DoPrintFile(ByRef inFName As String)

        Dim portText As String

        Try
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            SaveFormOptions()
            DisableAllFeatures()

            INDICATORS(True, False, True, Lt("DOS Printing"), 0)

            portText = SelectedPrinterPort()

            If portText.StartsWith("LPT") Then
                MSpool.SpoolFile(inFName, lstPrinters.SelectedItem.ToString, "")
            End If

            INDICATORS(False, False, False, "-1", -1)

            EnableAllFeatures()
            Me.Close()

            Me.Cursor = System.Windows.Forms.Cursors.Default

        Catch ex As Exception
            GenericException(ex, Le("IADD:2126") & Environment.NewLine & Lt("Please check the status of your printer"))
            INDICATORS(False, False, False, "-1", -1)

            EnableAllFeatures()
            Me.Close()

            Me.Cursor = System.Windows.Forms.Cursors.Default
            Exit Sub
        End Try


    End Sub

    ''' <summary>
    ''' The WMI port of the selected printer. Empty if WMI has no printer with that name, and off
    ''' Windows, which has no WMI: the labels then go to the printer's queue.
    ''' </summary>
    Private Function SelectedPrinterPort() As String
        If Environment.OSVersion.Platform = PlatformID.Unix Then Return ""
        ' String.Equals needs an exact match, case included; with no selected item nothing matches
        ' and the port is empty.
        For Each winObj As Management.ManagementObject In New Management.ManagementClass("Win32_Printer").GetInstances()
            If CStr(winObj.Item("name")).Equals(lstPrinters.SelectedItem) Then Return winObj.Item("PortName").ToString()
        Next
        Return ""
    End Function

    ''' <summary>
    ''' Compression only applies to the Epson driver, so the box is enabled only for it.
    ''' </summary>
    Private Sub CheckCompressOptions()
        If optEpson.Checked Then
            chkCompress.Enabled = True
        Else
            chkCompress.Enabled = False
        End If
    End Sub

    Private Sub FormDOSPrint2_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        ' dosLabelsForm is only set by UserPrintOptions, so showing the form any other way leaves
        ' the print paths without a parent.
        If dosLabelsForm Is Nothing Then
            MsgBox(Lt("Invalid use of form"), MsgBoxStyle.OkOnly, "iAddress™")
        End If
    End Sub
    ''' <summary>
    ''' Each driver handler acts only for the option that became checked, so the compress box is
    ''' updated once per change.
    ''' </summary>
    Private Sub optEpson_CheckedChanged(sender As Object, e As EventArgs) Handles optEpson.CheckedChanged
        If optEpson.Checked Then
            CheckCompressOptions()
        End If

    End Sub

    Private Sub optNoDriver_CheckedChanged(sender As Object, e As EventArgs) Handles optNoDriver.CheckedChanged
        If optNoDriver.Checked Then
            CheckCompressOptions()
        End If

    End Sub

    Private Sub optHPJet_CheckedChanged(sender As Object, e As EventArgs) Handles optHPJet.CheckedChanged
        If optHPJet.Checked Then
            CheckCompressOptions()
        End If

    End Sub

End Class
