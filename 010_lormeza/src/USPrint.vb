''' <summary>
''' The US label component that the program creates by name (006 LCPUSLabels): tray and sack
''' labels, package labels, pallet labels and the IMpb encoding. Each print call takes the job's
''' words, the XML that 006's USLabelOptions.ToXML writes (the DATABASE and LABELINFO sections, the
''' US sort options and the e-file options), and hands the work on to the forms and modules beside
''' it. Progress goes to the CurrentStatus event.
''' </summary>
Public Class USPrint

    ''' <summary>
    ''' Arguments run percent then title, as the program's progress handler takes them;
    ''' SetCurrentStatus takes them the other way round.
    ''' </summary>
    Public Event CurrentStatus(ByVal percent As Double, ByVal title As String)

    Public Sub New()
        gReg = New WinRegistry
        InitInternationalization()
    End Sub

    Public Sub SetCurrentStatus(ByVal title As String, ByVal percent As Double)
        RaiseEvent CurrentStatus(percent, title)
    End Sub

    ''' <summary>
    ''' Tray and sack labels from the TRAY table. Interactive runs show the label form, from which
    ''' the user saves the PDF; automation writes the PDF named in the words. Returns an empty
    ''' string on success, otherwise a message.
    ''' </summary>
    Public Function PrintTrayLabel(ByRef words As String, ByRef isAutomation As Boolean) As String
        Dim info As New LabelInfo
        Dim dbPath As String = Input_From_Xml(words, info)
        If String.IsNullOrWhiteSpace(dbPath) Then Return Lt("Failed to load xml")

        SetCurrentStatus(Lt("Generating Tray Labels"), 0)
        Using form As New FormTrayLabels
            form.DBPath = dbPath
            Dim result As String = form.StartupTrayLabels(isAutomation, PDFFileName, info)
            SetCurrentStatus(Lt("Generating Tray Labels"), 100)
            Return result
        End Using
    End Function

    ''' <summary>
    ''' Package labels from the sorted ADDLIST rows. Interactive runs show the label form;
    ''' automation writes the PDF named in the words and sends the labels to the Zebra printer named
    ''' there. Returns an empty string on success, otherwise a message.
    ''' </summary>
    Public Function PrintPackageLabel(ByRef words As String, ByRef isAutomation As Boolean) As String
        Dim info As New LabelInfo
        Dim dbPath As String = Input_From_Xml(words, info)
        If String.IsNullOrWhiteSpace(dbPath) Then Return Lt("Failed to load xml")

        Using form As New FormPackageLabels
            If Not isAutomation Then
                Return form.ShowPackageLabels(dbPath, info)
            End If

            Dim recordCount As Integer = form.LoadDataObjects(dbPath, info)
            If recordCount = 0 Then Return Lt("No sorted records")

            If Not String.IsNullOrWhiteSpace(PDFFileName) Then
                Dim pdfLabel As PackageLabel
                Using dialog As New PDFLabelDialog
                    pdfLabel = dialog.LoadDefaults(Nothing, TemplateName)
                End Using
                If pdfLabel Is Nothing Then Return Lt("No label style matching the selection could be found.")
                ' A start or end of 0 means the whole range, as for the Zebra labels.
                pdfLabel.PrintStart = If(info.PrintLabelStart <> 0, info.PrintLabelStart, 1)
                pdfLabel.PrintEnd = If(info.PrintLabelEnd <> 0, info.PrintLabelEnd, recordCount)
                If info.Labelheight <> 0 Then pdfLabel.LabelHeight = info.Labelheight
                If info.Labelwidth <> 0 Then pdfLabel.LabelWidth = info.Labelwidth
                Dim result As String = form.DoSavePackageLabelsToPDF(pdfLabel, Me)
                If Not String.IsNullOrWhiteSpace(result) Then Return result
            End If

            If Not String.IsNullOrWhiteSpace(ZebraName) Then
                Dim printer As New PrinterProperties
                Dim zebraLabel As PackageLabel = LoadDefaults(Nothing, printer, info.Labelheight, info.Labelwidth, recordCount, info)
                If zebraLabel Is Nothing Then Return Lt("Printer not found:") & Space(1) & ZebraName
                Dim result As String = form.DoPrintZebraLabels(zebraLabel, printer)
                If Not String.IsNullOrWhiteSpace(result) Then Return result
            End If
        End Using
        Return String.Empty
    End Function

    ''' <summary>
    ''' Pallet placards from the PALLET table, two copies of each. PaperSize 1 is a 4x6 label, 5 a
    ''' letter sheet. Returns the PDF file name (the file is not written when the mailing has no
    ''' pallets), or "Failed".
    ''' </summary>
    Public Function PrintPalletLabel(ByRef words As String, ByRef PaperSize As Short, ByRef isAutomation As Boolean) As String
        Dim info As New LabelInfo
        Dim dbPath As String = Input_From_Xml(words, info)
        If String.IsNullOrWhiteSpace(dbPath) Then Return Le("Failed")

        ' Without a name in the words, an interactive run asks where to save.
        Dim fileName As String = PDFFileName
        If String.IsNullOrWhiteSpace(fileName) AndAlso Not isAutomation Then
            fileName = GetPDFFileName(Le("PalletLabels.pdf"), Lt("Save Pallet Labels"))
        End If
        If String.IsNullOrWhiteSpace(fileName) Then Return Le("Failed")

        SetCurrentStatus(Lt("Generating Pallet Labels"), 0)
        ' The PDFsharp variant, which answers with the file name or "Failed", as the program reads
        ' the answer.
        Dim result As String = DoSavePalletLabelsToPDFFS(dbPath, fileName, isAutomation, PaperSize)
        SetCurrentStatus(Lt("Generating Pallet Labels"), 100)
        Return result
    End Function

    ''' <summary>
    ''' The IMpb of a package as font characters for the Code 128 barcode font: start, FNC1, "420"
    ''' and the ZIP code, FNC1, the tracking number, check character and stop. Returns an empty
    ''' string when either part has an odd number of digits.
    ''' </summary>
    Public Function EncodeIMpb(ByVal zipCode As String, ByVal readableBarcode As String) As String
        Return EncodeIMpbPartsStr("420" & zipCode, readableBarcode)
    End Function

End Class
