' Generates label sheets into a PDF file through OBJPrinter and supports the label preview form
' with endorsement list editing, text fitting and record-position handling. PrintStandard walks
' the data table from label.PrintStart to label.PrintEnd, setting the shared dataRow before each
' PickRenderLabel call, then restores dataRow to currentRow when it finishes. The endorsement,
' position and timer handlers change shared form state (endorsements, currentRow, dataRow) and
' then call PreviewLabel so the preview reflects the change.
Imports System.Data
Imports System.Data.OleDb
Imports FLGPDFPrinter

Partial Friend Class FormPackageLabels
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns String.Empty on success or an error text otherwise. PrintStart and PrintEnd are
    ''' treated as 1-based inclusive, so zero-based rows PrintStart-1 through PrintEnd-1 are
    ''' printed; for example, PrintStart=1 and PrintEnd=10 on a 3x2 grid puts rows 0-5 on page 1 and
    ''' rows 6-9 on page 2.
    ''' </summary>
    Private Function PrintStandard(ByRef usp As USPrint, ByRef filename As String) As String
        Dim tLabel As String
        Dim tCol As Integer
        Dim currentLabel As Integer
        Dim pOrient As Short
        Dim paperSize As Short
        Dim tRow As Integer
        Dim tColP As Integer

        ' Checked before the printer object is created, so no output document is started without a
        ' target file.
        If String.IsNullOrWhiteSpace(filename) Then
            tLabel = "No output filename selected"
            PrintStandard = Lt(tLabel)
            Exit Function
        End If
        Using mainPrintHandle As New OBJPrinter(OBJPrinter.PDF_SHARP, Nothing, filename)
            Try
                mainPrintHandle.SetScaleMode(5)
                ' Only Letter (mapped to 1) and Legal (mapped to 5) are accepted; any other paper
                ' type ends the function with a message.
                Select Case label.PaperType
                    Case (CInt(PdfSharp.PageSize.Letter))
                        paperSize = 1
                    Case (CInt(PdfSharp.PageSize.Legal))
                        paperSize = 5
                    Case Else
                        tLabel = "Invalid paper size selected"
                        PrintStandard = Lt(tLabel)
                        ' Exit Function inside the Try still runs Finally, so EndDoc is called and
                        ' dataRow is restored even on this early exit.
                        Exit Function
                End Select
                Select Case label.PaperOrientation
                    Case (CInt(PdfSharp.PageOrientation.Landscape))
                        pOrient = 2
                    Case (CInt(PdfSharp.PageOrientation.Portrait))
                        pOrient = 1
                    Case Else
                        tLabel = "Invalid paper orientation selected"
                        PrintStandard = Lt(tLabel)
                        Exit Function
                End Select
                mainPrintHandle.StartPage(paperSize, pOrient)
                If label.PrintReverse = "Y" Then
                    ' Reverse Print End to Start

                    currentLabel = label.PrintEnd - 1
                    dataRow = dataTable.Rows(currentLabel)
                    Do
                        ' The first page comes from StartPage, so NewPage is issued only once the
                        ' first grid has been filled.
                        If currentLabel <> label.PrintEnd - 1 Then
                            mainPrintHandle.NewPage()
                        End If

                        For tRow = 0 To label.Rows - 1
                            For tCol = 0 To label.Columns - 1
                                ' Each cell's position is the margin plus whole label-and-gap
                                ' steps; for example, a top margin of 0.5, label height 1 and row
                                ' gap 0.25 put row 2 at 0.5 + 1.25*2 = 3.
                                PickRenderLabel(mainPrintHandle, label.PageTopMargin + (label.LabelHeight + label.SpaceBetweenRows) * tRow,
                                                label.PageLeftMargin + (label.LabelWidth + label.SpaceBetweenColumns) * tCol)
                                currentLabel -= 1
                                ' Exit Do leaves both For loops and the Do at once, so the last,
                                ' possibly partial, page skips the progress update below.
                                If currentLabel < label.PrintStart - 1 Then
                                    Exit Do
                                End If
                                dataRow = dataTable.Rows(currentLabel)
                            Next tCol
                        Next tRow

                        If Not usp Is Nothing Then
                            ' Reports the share printed so far: with PrintStart=1 and PrintEnd=10,
                            ' after six labels currentLabel is 3, giving (10-3-1)/9, or about 67
                            ' percent.
                            usp.SetCurrentStatus("Generating Package Labels", ((label.PrintEnd - currentLabel - label.PrintStart) / (label.PrintEnd - label.PrintStart)) * 100)
                        Else
                            ' CBool is False when PrintStart equals PrintEnd, which avoids
                            ' dividing by zero for a single-label run.
                            If CBool(label.PrintEnd - label.PrintStart) Then pBar.Value = CInt(Math.Round(CDbl(label.PrintEnd - currentLabel - label.PrintStart) / CDbl(label.PrintEnd - label.PrintStart) * 100, 0))
                        End If
                    Loop Until currentLabel < label.PrintStart - 1
                Else
                    ' Print Start to End
                    currentLabel = label.PrintStart - 1
                    dataRow = dataTable.Rows(currentLabel)
                    Do
                        If currentLabel <> label.PrintStart - 1 Then
                            mainPrintHandle.NewPage()
                        End If
                        For tRow = 0 To label.Rows - 1
                            For tColP = 0 To label.Columns - 1
                                PickRenderLabel(mainPrintHandle, label.PageTopMargin + (label.LabelHeight + label.SpaceBetweenRows) * tRow,
                                                    label.PageLeftMargin + (label.LabelWidth + label.SpaceBetweenColumns) * tColP)
                                currentLabel += 1
                                If currentLabel >= label.PrintEnd Then
                                    Exit Do
                                End If
                                dataRow = dataTable.Rows(currentLabel)
                            Next tColP
                        Next tRow
                        If Not usp Is Nothing Then
                            ' With PrintStart=1 and PrintEnd=10, after six labels currentLabel is
                            ' 6, giving (6-1)/9, or about 56 percent.
                            usp.SetCurrentStatus("Generating Package Labels", ((currentLabel - label.PrintStart) / (label.PrintEnd - label.PrintStart)) * 100)
                        Else
                            If CBool(label.PrintEnd - label.PrintStart) And (currentLabel > 0) Then pBar.Value = CInt(Math.Round(CDbl(currentLabel - label.PrintStart) / CDbl(label.PrintEnd - label.PrintStart) * 100, 0))
                        End If
                    Loop Until currentLabel >= label.PrintEnd
                End If
            Catch ex As Exception
                ' The VB Err object is filled from the caught exception, so its number and
                ' description describe that exception.
                PrintStandard = CStr(Err.Number) & ":" & Err.Description
                Exit Function
            Finally
                If mainPrintHandle IsNot Nothing Then mainPrintHandle.EndDoc()
                ' Puts the shared dataRow back on the record shown in the preview, because the
                ' print loops moved it.
                dataRow = dataTable.Rows(currentRow)
            End Try
        End Using
        PrintStandard = String.Empty
    End Function

    Private Sub PicPreview_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles picPreview.Click
        PreviewLabel()
    End Sub

    ''' <summary>
    ''' Inserts a space after every fourth character, so "123456789" becomes "1234 5678 9"; a length
    ''' that is a multiple of four leaves a trailing space.
    ''' </summary>
    Private Function ParseHumanReadable(ByRef barcode As String) As String
        Dim i As Integer
        Dim nLen As Integer

        ParseHumanReadable = String.Empty

        nLen = barcode.Length
        For i = 1 To nLen
            ParseHumanReadable = ParseHumanReadable & Mid(barcode, i, 1)
            If i Mod 4 = 0 Then ParseHumanReadable = ParseHumanReadable & Space(1)
        Next
    End Function

    ''' <summary>
    ''' Appends with a separator and then drops a leading separator, which only appears when the
    ''' list was empty before the call.
    ''' </summary>
    Private Sub EndorsementAdd(ByRef ed As String)
        endorsements = endorsements & Le("|") & ed
        If Microsoft.VisualBasic.Left(endorsements, 1) = Le("|") Then endorsements = Mid(endorsements, 2)
        PreviewLabel()
    End Sub

    Private Sub EndorsementRemove(ByRef ed As String)
        ' Removes every occurrence of the text as a substring, then folds the doubled separator
        ' left behind and trims separators at either end.
        endorsements = Replace(endorsements, ed, String.Empty)
        endorsements = Replace(endorsements, Le("||"), Le("|"))
        If Microsoft.VisualBasic.Left(endorsements, 1) = Le("|") Then endorsements = Mid(endorsements, 2)
        If Microsoft.VisualBasic.Right(endorsements, 1) = Le("|") Then endorsements = Mid(endorsements, 1, Len(endorsements) - 1)
        PreviewLabel()
    End Sub

    ''' <summary>
    ''' Clamps negative values to zero and passes zero and positive values through unchanged.
    ''' </summary>
    Private Function MinZero(ByRef value As Double) As Double
        MinZero = value

        If MinZero < 0 Then MinZero = 0

    End Function

    ''' <summary>
    ''' Shortens the text until its rendered width fits sizeLimit. It drops the last word at each
    ''' space, or one character when no space is left, and stops at one character even if that still
    ''' overflows. A limit of zero or less returns the text unchanged.
    ''' </summary>
    Private Function Chop(ByRef obj As OBJPrinter, ByVal chopText As String, ByVal sizeLimit As Double) As String
        Dim sp As Integer
        Chop = chopText

        If sizeLimit <= 0 Then Exit Function

        Do While obj.TEXTWIDTH(chopText) > sizeLimit And Len(chopText) > 1
            sp = InStrRev(chopText, Space(1))
            ' InStrRev returns 0 when there is no space, which converts to False and takes the
            ' character-trimming branch.
            If sp Then
                chopText = Mid(chopText, 1, sp - 1)
            Else
                chopText = Mid(chopText, 1, Len(chopText) - 1)
            End If
        Loop
        Chop = chopText
    End Function

    Private Function Zf(ByRef value As Double) As String
        ' Scales the value by 0.71 and rounds it to a whole number, so 100 gives "71".
        Return (Math.Round(value * 0.71, 0)).ToString
    End Function

    ''' <summary>
    ''' Pairs an image name with its extension.
    ''' </summary>
    Private Class ResourcePicture
        Public Property ImageName As String
        Public Property ImageExtension As String

        Public Sub New(ByVal imageName As String, ByVal imageExtension As String)
            Me.ImageName = imageName
            Me.ImageExtension = imageExtension
        End Sub
    End Class

    ''' <summary>
    ''' Builds a pipe-separated template of field placeholders. Name lines are added only when their
    ''' fields exist in dataTable, and the street, second address line and city/state/zip lines are
    ''' always added.
    ''' </summary>
    Private Function LoadDefaultDeliveryAddress() As String
        Dim stockAddress As String = String.Empty
        Dim firstNameField As Boolean = DoesFieldExist(dataTable, Le("FNAM"))
        Dim lastNameField As Boolean = DoesFieldExist(dataTable, Le("LNAM"))

        ' Adds a BAGBUN line at the top only when that field is present.
        If DoesFieldExist(dataTable, "BAGBUN") Then stockAddress = stockAddress & Le("<<BAGBUN>>|")

        If firstNameField And lastNameField Then
            stockAddress = stockAddress & Le("<<FNAM>> <<LNAM>>|")
        ElseIf firstNameField Then
            stockAddress = stockAddress & Le("<<FNAM>>|")
        ElseIf lastNameField Then
            stockAddress = stockAddress & Le("<<LNAM>>|")
        End If

        If DoesFieldExist(dataTable, Le("NAME1")) Then stockAddress = stockAddress & Le("<<NAME1>>|")
        stockAddress = stockAddress & Le("<<ADD>>|")
        stockAddress = stockAddress & Le("<<ADD2>>|")
        stockAddress = stockAddress & Le("<<CITY>> <<STATE>> <<ZIP>>")

        Return stockAddress
    End Function

    Private Sub TmrFirstPreview_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmrFirstPreview.Tick
        ' Shows the first preview once and then stops the timer so the tick does not repeat.
        PreviewLabel()
        tmrFirstPreview.Stop()
        tmrFirstPreview.Enabled = False
    End Sub

    Private Sub TxtPosition_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txtPosition.KeyDown
        ' Pressing Enter applies the typed position right away instead of waiting for focus to
        ' leave the box.
        If (e.KeyCode = Keys.Enter) Then
            CheckPositionData()
        End If
    End Sub

    Private Sub TxtPosition_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtPosition.KeyPress
        ' A zero result from TrapInvalidKeyInteger marks the key as handled, so the character is
        ' not entered in the box.
        If TrapInvalidKeyInteger(Asc(e.KeyChar)) = 0 Then e.Handled = True
    End Sub

    Private Sub TxtPosition_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles txtPosition.Leave
        CheckPositionData()
    End Sub

    ''' <summary>
    ''' Converts the 1-based position in the box to a zero-based currentRow. Non-numeric text means
    ''' row 0, and numbers past either end of the table are clamped to the first or last row.
    ''' </summary>
    Private Sub CheckPositionData()
        If Not IsNumeric(txtPosition.Text) Then
            currentRow = 0
        Else
            currentRow = GetAnyInteger(txtPosition.Text) - 1
        End If
        ' currentRow is already updated when there is no table; only the row lookup and preview
        ' are skipped.
        If dataTable Is Nothing Then Exit Sub
        If currentRow < 0 Then currentRow = 0
        If currentRow > dataTable.Rows.Count - 1 Then currentRow = dataTable.Rows.Count - 1

        dataRow = dataTable.Rows(currentRow)

        PreviewLabel()

    End Sub

End Class
