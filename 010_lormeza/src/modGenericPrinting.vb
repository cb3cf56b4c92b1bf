''' <summary>
''' Lays out the rows of a DataTable as labels on a grid of XPERPAGE by YPERPAGE cells per page,
''' drawing each label through RenderLabel on an OBJPrinter while updating a progress bar and its
''' caption. Sequential mode fills cells row by row in table order. Stackable mode puts the record
''' at slot k times PrintEndPage plus page minus one in cell k of each page, so the same cell taken
''' from each page in page order gives consecutive records. The method sets PrintStartPage and
''' PrintEndPage on the LabelInfo, reads spacing, grid size and header text from module globals, and
''' sets errorInfo on an exception. A separate function prints one fixed line of test text.
''' </summary>
Module modGenericPrinting

    Public Function CreateTrayLabels(ByRef objPrint As OBJPrinter) As Boolean

        ' Prints one fixed line of text in 10-point Helvetica at position 1,1 and nothing else.
        objPrint.Setfont("helvetica", 10, False, False)
        objPrint.PrintText(Le("Test Data"), 1, 1)

    End Function

    Public Function GenericDoPrinting(ByRef objPrint As OBJPrinter, ByRef li As LabelInfo, ByRef dataTable As DataTable, ByRef pbar As ProgressBar, ByRef pbarLabel As Label, ByVal ExtraLabelInformation As LabelExtraneousInformation) As Boolean

        Try

            ' Starting at -1 means the first stackable pass finds a page change and draws the
            ' header, unless the printer reports page -1.
            Dim iCurrentPage As Short = -1

            'HERE STARTS THE PRINTING
            li.PrintStartPage = CInt(1)
            ' The page count is the row count divided by ten, rounded up. For example, 23 rows
            ' give 23 \ 10 = 2, and 2.3 differs from 2, so the count becomes 3. An empty table
            ' gives 0.
            li.PrintEndPage = CInt(dataTable.Rows.Count \ 10)
            If dataTable.Rows.Count / 10 <> dataTable.Rows.Count \ 10 Then
                li.PrintEndPage += 1
            End If

            'We are going to print in the same order as the file was read, for the total number of pages
            Dim PrintCount As Integer = CInt(0)
            If li.PrintStackable = False Then

                'Initilaize progress bar
                pbar.Maximum = 100
                pbar.Minimum = 0
                pbar.Value = 0

                pbarLabel.Text = Lt("Printing Page:") + Le(" 1 ") + Lt("of") + Space(1) + CStr(li.PrintEndPage)

                'Generate Every Page in Order
                Do
                    'Print the label header information
                    objPrint.SetScaleMode(6)
                    ' The page indicator is counted from PrintStartPage. With a start of 1, page 3
                    ' of 3 shows "3 / 3".
                    objPrint.PrintCenteredReduceFontIfNeeded(CStr((objPrint.GetCurrentPageNum - li.PrintStartPage) + 1) & " / " & CStr(li.PrintEndPage), 10, 20, 15, "arial", 11, True, False)

                    objPrint.Setfont("arial", 7, False, False)
                    ' The job name and input file run down the page edge at x positions 10 and 14
                    ' in scale mode 6. Mode 5 is set again before the labels are placed.
                    objPrint.PrintRotatedText(JOBNAME, 10, 20, 270)
                    objPrint.PrintRotatedText(INPUT_FILE, 14, 20, 270)
                    objPrint.SetScaleMode(5)

                    Dim i As Short
                    Dim j As Short

                    'Loop Top to Bottom
                    For i = 0 To YPERPAGE - 1

                        'Loop Left to Right
                        For j = 0 To XPERPAGE - 1

                            'Print the label
                            If PrintCount < dataTable.Rows.Count Then
                                ' The fraction of records reached is clamped to the bar's 0 to 100
                                ' range. For example, index 4 of 20 rows gives 5 / 20 * 100 = 25.
                                Dim percent As Double = ((PrintCount + 1) / dataTable.Rows.Count) * 100
                                If percent < 0 Then percent = 0
                                If percent > 100 Then percent = 100
                                pbar.Value = CInt(percent)
                                pbar.Invalidate()
                                pbar.Update()
                                ' A cell's corner is the page spacing plus whole label sizes. For
                                ' example, column 2 with LeftSpacing 0.25 and width 2.5 starts at
                                ' 5.25.
                                Dim iLabelLeftStart As Double = LeftSpacing + (j * li.Labelwidth)
                                Dim iLabelTopStart As Double = TopSpacing + (i * li.Labelheight)
                                ' A nonzero result from RenderLabel aborts the whole document and
                                ' reports failure.
                                If (RenderLabel(objPrint, li, dataTable.Rows(PrintCount), iLabelLeftStart, iLabelTopStart, ExtraLabelInformation)) <> 0 Then
                                    objPrint.KillDoc()
                                    Return False
                                End If

                                'Do Print?
                                If li.PrintDoPrint = CBool(False) Then
                                    Return True
                                End If

                                ' PrintLabelEnd caps the number of labels. A value of 5 stops
                                ' after index 4. A value of 0, or one beyond the row count, never
                                ' matches, so printing runs until the rows run out.
                                If PrintCount = li.PrintLabelEnd - 1 Then
                                    Exit Do
                                Else
                                    PrintCount += 1
                                End If

                            Else
                                ' Exit Do leaves both For loops and the page loop at once.
                                Exit Do
                            End If

                        Next

                    Next

                    ' The last page ends without NewPage. Because the "Page:" text below is
                    ' written before NewPage, it lands on every page except the last.
                    If objPrint.GetCurrentPageNum = li.PrintEndPage Then 'end
                        Exit Do
                    ElseIf li.PrintNumberPages = True Then 'not end
                        'this puts the page number on each page after the first
                        Dim lastFontSize As Short = objPrint.GetFontSize()
                        objPrint.Setfont(String.Empty, 10, False, False)
                        objPrint.PrintText(Lt("Page:") + Space(1) + CStr(objPrint.GetCurrentPageNum + (li.PrintStartPage - 1)), -1, -1)
                        ' The earlier size is put back so that labels on the next page keep their
                        ' font size.
                        objPrint.Setfont(String.Empty, lastFontSize, False, False)
                    End If

                    'It is not the last page
                    objPrint.NewPage()

                    'Update the progress bar
                    pbarLabel.Text = Lt("Printing Page:") + "  " & CStr(objPrint.GetCurrentPageNum) + " " + Lt("of") + " " + CStr(li.PrintEndPage)
                    ' Invalidate and Update repaint the caption at once, because this loop does
                    ' not return to the message loop until printing ends.
                    pbarLabel.Invalidate()
                    pbarLabel.Update()

                Loop

            Else 'stackable - print each to get desired stack

                ' The stackable layout walks every cell of every page and skips cells whose
                ' computed record lies beyond the table.
                pbarLabel.Text = Lt("Printing Page:") + Le("  1 ") + Lt("of") + Space(1) + CStr(li.PrintEndPage)

                'Initilaize progress bar
                pbar.Maximum = 100
                pbar.Minimum = 0
                pbar.Value = 0

                'Store the initial value of the print count
                Dim initialValueCount As Integer = PrintCount

                'Loop Top to Bottom
                Dim topRow As Integer = 0
                Dim leftCol As Integer = 0
                Do

                    'If we are on a new page, print the header
                    If iCurrentPage <> objPrint.GetCurrentPageNum Then
                        'Print the label header information
                        objPrint.SetScaleMode(6)
                        ' This header uses the raw page number, which matches the sequential
                        ' header only while PrintStartPage is 1.
                        objPrint.PrintCenteredReduceFontIfNeeded(CStr(objPrint.GetCurrentPageNum) & " / " & CStr(li.PrintEndPage), 10, 20, 15, "arial", 11, True, False)

                        objPrint.Setfont("arial", 7, False, False)
                        objPrint.PrintRotatedText(JOBNAME, 10, 20, 270)
                        objPrint.PrintRotatedText(INPUT_FILE, 14, 20, 270)
                        ' Remembering the page means the header is drawn once per page, not once
                        ' per cell.
                        iCurrentPage = objPrint.GetCurrentPageNum()
                        objPrint.SetScaleMode(5)
                    End If

                    'Update the progress bar
                    Dim percent As Double = (initialValueCount + 1) / dataTable.Rows.Count * 100
                    If percent < 0 Then percent = 0
                    If percent > 100 Then percent = 100
                    pbar.Value = CInt(percent)
                    pbar.Invalidate()
                    pbar.Update()

                    'Calculate the record to output
                    PrintCount = ((initialValueCount Mod (CShort(XPERPAGE) * CShort(YPERPAGE))) * li.PrintEndPage) + (objPrint.GetCurrentPageNum - 1)
                    If PrintCount >= dataTable.Rows.Count Then
                        ' -1 marks an empty cell. The cell position still advances below.
                        PrintCount = -1
                    End If

                    If PrintCount <> -1 Then
                        Dim iLabelLeftStart As Double = LeftSpacing + (leftCol * li.Labelwidth)
                        Dim iLabelTopStart As Double = TopSpacing + (topRow * li.Labelheight)
                        If (RenderLabel(objPrint, li, dataTable.Rows(PrintCount), iLabelLeftStart, iLabelTopStart, ExtraLabelInformation)) <> 0 Then
                            objPrint.KillDoc()
                            Return False
                        End If
                    End If

                    initialValueCount += 1
                    leftCol += 1
                    ' Columns wrap at XPERPAGE and move down one row.
                    If leftCol + 1 > XPERPAGE Then
                        leftCol = 0
                        topRow += 1
                    End If
                    If topRow + 1 > YPERPAGE Then
                        leftCol = 0
                        topRow = 0
                        ' After the last row of a page, the loop stops once the page count reaches
                        ' PrintEndPage. Otherwise it starts a fresh page with the cell counters
                        ' reset.
                        If objPrint.GetCurrentPageNum() >= li.PrintEndPage Then
                            Exit Do
                        Else
                            objPrint.NewPage()
                            pbarLabel.Text = Lt("Printing Page:") + Space(2) + CStr(objPrint.GetCurrentPageNum) + Space(1) + Lt("of") + Space(1) + CStr(li.PrintEndPage)
                            pbarLabel.Invalidate()
                            pbarLabel.Update()

                            'this puts the page number on each page after the first
                            If li.PrintNumberPages = True Then
                                ' This runs once per page, right after the NewPage, and writes on
                                ' the new page.
                                Dim lastFontSize As Short = objPrint.GetFontSize()
                                objPrint.Setfont(String.Empty, 10, False, False)
                                objPrint.PrintText(Lt("Page:") + Space(1) + CStr(objPrint.GetCurrentPageNum + (li.PrintStartPage - 1)), -1, -1)
                                objPrint.Setfont(String.Empty, lastFontSize, False, False)
                            End If
                        End If
                    End If
                Loop

            End If

            Return True
        Catch ex As Exception
            ' Any exception records an error code and returns False. Unlike a RenderLabel failure,
            ' it does not call KillDoc.
            errorInfo = SETERRORCODE(Err.Number)
            Return False
        Finally

        End Try

    End Function

End Module
