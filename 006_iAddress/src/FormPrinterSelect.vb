' Lets the user choose an installed printer, paper tray and copy count in a modal dialog, and
' writes the choice back into a PrintFileType. SelectPrinter fills the printer list with the
' system default preselected, loads that printer's trays through ListPaperBins, applies any values
' already stored in pft, then shows the form. The Print and Cancel handlers set retCopies before
' hiding the form, and SelectPrinter treats a nonzero retCopies as acceptance. Option Compare Text
' makes the = and <> string tests case-insensitive.
Option Compare Text

Partial Friend Class FormPrinterSelect
    Inherits System.Windows.Forms.Form

    Dim numBin() As Short
    Public printRange As Short
    ''' <summary>
    ''' Copy count confirmed by the dialog; zero means the dialog was cancelled or given no valid
    ''' positive number.
    ''' </summary>
    Dim retCopies As Short

    ''' <summary>
    ''' Returns True and updates pft only when the user confirms with a positive copy count.
    ''' </summary>
    Function SelectPrinter(ByRef pft As PrintFileType) As Boolean
        Dim myPrintDocument As New System.Drawing.Printing.PrintDocument
        Dim myPrinterSettings As New System.Drawing.Printing.PrinterSettings
        Dim strPrinter As String

        ' Reset so that a value left over from an earlier call is not read as acceptance.
        retCopies = 0
        ' Clear comboboxes
        cmbPrinters.Items.Clear()

        ' List printers
        For Each strPrinter In System.Drawing.Printing.PrinterSettings.InstalledPrinters
            cmbPrinters.Items.Add(strPrinter)
            ' A new PrintDocument's settings name the default printer, so this preselects the
            ' default, which also raises the index-changed handler and loads its trays.
            If strPrinter.Equals(myPrintDocument.PrinterSettings.PrinterName) Then
                cmbPrinters.SelectedIndex = cmbPrinters.Items.IndexOf(myPrintDocument.PrinterSettings.PrinterName)
                myPrinterSettings.PrinterName = strPrinter
            End If
        Next

        ' With no printers the form is never shown and the result is False.
        If cmbPrinters.Items.Count = 0 Then
            modIAddressMessage.MsgBox(Lt("No printer setup on this computer"), MsgBoxStyle.OkOnly, "iAddress™")
            SelectPrinter = False
        Else
            With myPrinterSettings
                strPrinter = .PrinterName
                ListPaperBins(myPrintDocument, strPrinter)
                .PrinterName = strPrinter
            End With

            myPrintDocument.Dispose()
            myPrintDocument = Nothing
            myPrinterSettings = Nothing

            ' A stored count of zero leaves the copy box as it is.
            If pft.NumCopies <> 0 Then
                txtNumCopies.Text = CStr(pft.NumCopies)
            End If
            ' Selecting the stored printer reloads the trays and picks the first one, so the
            ' stored tray must be applied after this.
            If Trim(pft.PrinterName) <> "" Then
                cmbPrinters.SelectedItem = pft.PrinterName
                cmbPrinters.Text = pft.PrinterName
            End If
            If Trim(pft.Tray) <> "" Then
                cmbPaperBins.SelectedItem = pft.Tray
                cmbPaperBins.Text = pft.Tray
            End If

            ' Display form
            Me.ShowDialog()

            If retCopies <> 0 Then
                pft.PrinterName = cmbPrinters.Text
                pft.Tray = cmbPaperBins.Text
                pft.NumCopies = retCopies
                SelectPrinter = True
            Else
                SelectPrinter = False
            End If
        End If
    End Function

    ''' <summary>
    ''' Reloads the trays for the chosen printer, disabling the tray box when there are none,
    ''' otherwise showing the first tray in place of the default one that ListPaperBins selected.
    ''' </summary>
    Private Sub CmbPrinters_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbPrinters.SelectedIndexChanged
        Dim myPrintDocument As New System.Drawing.Printing.PrintDocument
        With cmbPrinters
            Dim Printer As String = .SelectedItem

            ListPaperBins(myPrintDocument, Printer)

            .SelectedItem = Printer
        End With

        If cmbPaperBins.Items.Count = 0 Then
            cmbPaperBins.Text = ""
            cmbPaperBins.Enabled = False
        Else
            cmbPaperBins.Enabled = True
            cmbPaperBins.Text = cmbPaperBins.Items.Item(0).ToString
        End If

        myPrintDocument.Dispose()
        myPrintDocument = Nothing
    End Sub

    Private Sub CmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        ' Zero makes SelectPrinter return False.
        retCopies = 0
        Me.Hide()
    End Sub

    Private Sub CmdPrint_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdPrint.Click
        ' Non-numeric, zero or negative text leaves retCopies at zero, so the dialog ends as if
        ' cancelled; "3" gives 3 copies, and "2.6" converts to the Short 3.
        If IsDecimal(txtNumCopies.Text) Then
            If txtNumCopies.Text > 0 Then retCopies = txtNumCopies.Text
        End If

        ' Hiding the form ends ShowDialog, so SelectPrinter continues with the values set above.
        Me.Hide()

        If IsArrayInitialized(numBin) = True Then
            If numBin.Length - 1 >= cmbPaperBins.SelectedIndex + 1 And LBound(numBin) <= cmbPaperBins.SelectedIndex + 1 Then
                On Error GoTo DidError
                Exit Sub
DidError:
                If Err.Number = 484 Then
                    modIAddressMessage.MsgBox(Lt("IADD:2059 PaperBin not supported. Printing to default bin"), MsgBoxStyle.OkOnly, "iAddress™")
                    Err.Clear()
                End If
            Else
                ' Reports the selected tray number against the bin count, for example "(3/2)" when
                ' the third tray is chosen but numBin holds two bins past index zero.
                Dim tMessage(5) As String

                tMessage(0) = Lt("IADD:2058 No PaperBins Supported. Printing to default bin ")
                tMessage(1) = Le("(")
                tMessage(2) = CStr(cmbPaperBins.SelectedIndex + 1)
                tMessage(3) = Le("/")
                tMessage(4) = CStr(numBin.Length - 1)
                tMessage(5) = Le(")")

                modIAddressMessage.MsgBox(String.Concat(tMessage), MsgBoxStyle.OkOnly, "iAddress™")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Names of paper sources that are empty are skipped. The tray that matches the default page
    ''' settings of myPrintDocument is selected.
    ''' </summary>
    Private Sub ListPaperBins(ByRef myPrintDocument As Printing.PrintDocument, ByRef printerName As String)
        ' Lists all the available paper bins for the specified printer.
        Dim myPaperSource As New Printing.PaperSource
        Dim myPrinterSettings As New Printing.PrinterSettings()
        Dim paperSource As Printing.PaperSource

        ' Set the PrinterName property to the selected printer.
        myPrinterSettings.PrinterName = printerName

        ' Clear the paper bins list.
        cmbPaperBins.Items.Clear()

        ' Loop through all the paper sources available for the printer.
        For Each paperSource In myPrinterSettings.PaperSources
            ' Add the SourceName to the paper bins list.
            If paperSource.SourceName <> "" Then
                cmbPaperBins.Items.Add(paperSource.SourceName)

                ' Select default tray
                If myPrintDocument.PrinterSettings.DefaultPageSettings.PaperSource.SourceName = paperSource.SourceName Then
                    cmbPaperBins.SelectedIndex = cmbPaperBins.Items.IndexOf(paperSource.SourceName)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' SelectPrinter resets retCopies to zero when it starts, so only a value set while the dialog
    ''' is open affects its result.
    ''' </summary>
    Sub SetNumCopies(ByRef num As Short)
        retCopies = num
    End Sub

    ''' <summary>
    ''' Captions are refreshed each time the form is shown.
    ''' </summary>
    Private Sub FormPrinterSelect_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        UpdateCaptions(Me)
    End Sub
End Class
