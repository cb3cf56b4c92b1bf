Option Compare Text

Imports System.Drawing.Printing

Module modDraw2DDataMatrix
	Private printPage As Integer
	Private printCopy As Short
	Sub draw(ByRef inVal As String, ByRef picBox As PictureBox, ByRef size As Short)
		Dim objPDF As New OBJPrinter
		Dim param As New OBJPrinterParam
        param.objType = 7
        param.fileName = AddDirSep(My.Application.Info.DirectoryPath) & "DetailedPriceReport.pdf"

        If Not objPDF.Constructor(param) Then
            MsgBox("Unable to construct", MsgBoxStyle.OkOnly, "iAddress™")
            Return
        End If
        objPDF.NewPage()
        draw2DDataMatrix(objPDF, "C40", inVal, 3, 26, 26, size)
        objPDF.PrintParagraph(inVal, 20, 20)
        objPDF.EndDoc()
        ShowPDF(param.fileName)
        param = Nothing
        objPDF = Nothing
    End Sub
	''' <summary>
	''' This function is an interface for external programs to test the data matrix barcode function
	''' </summary>
	''' <param name="PDFFileName">path /filename for the file to be printed</param>
	''' <param name="PDFBackGround">full path /filename to a PDF form used as the page background image</param>
	''' <remarks>
	''' Physically a 2.25 inch data matrix is 21 by 87.5 mils (26 by 26)
	''' since this is a square code all we need to do is set one side in my 
	''' since most PDF programs work in mm we need to tell the object how 
	''' many MM is equal to one mil. In this case it is 0.0254 
	''' </remarks>
	Function PrintPCTFileToPDFFile(ByRef PDFFileName As String, ByRef PCTFileName As String, ByRef size As Double, ByRef PageSize As String, ByRef pageOrientation As String, ByRef xMM As Double, ByRef yMM As Double, ByRef startRecord As Integer, ByRef EndRecord As Integer, ByRef PDFBackGround As String) As String
		Dim ret As String = ""
		objprint = New OBJPrinter
		Dim param As New OBJPrinterParam
        param.objType = 7
        param.fileName = PDFFileName
        If Not objprint.Constructor(param) Then
            ret = "Unable to construct"
            Return ret
        End If
        Dim selPageSize As Short
        If PageSize = "LEGAL" Then selPageSize = 5 Else selPageSize = 1
        Dim selOrientation As Short
        If pageOrientation = "LANDSCAPE" Then selOrientation = 2 Else selOrientation = 1
        If Not IsNothing(PDFBackGround) And Dir(PDFBackGround) <> "" Then
            objprint.StartPageFromFile(PDFBackGround, 1)
        Else
            objprint.StartPage(selPageSize, selOrientation)
        End If
        ret = PrintPCTFile(objprint, PCTFileName, size, xMM, yMM, startRecord, EndRecord, PDFBackGround)
        objprint.EndDoc()
        param = Nothing
        objprint = Nothing
		Return ret
	End Function

    Private printList As List(Of String)
    Private _printDocument As PrintDocument
    Private _size As Double
    Private _xMM As Double
    Private _yMM As Double
    Private objprint As OBJPrinter
	''' <param name="size">Physically a 2.25 inch data matrix is 21 by 87.5 mils (26 by 26) 
	''' Since this is a square code all we need to do is set one side in my
	''' </param>
	''' <param name="xMM">Since most PDF programs work in mm we need to tell the object
	''' how many MM is equal to one mil. In this case it is 0.0254
	''' </param>
	Function PrintPCTFileToPrinter(ByRef printDoc As Printing.PrintDocument, ByRef PCTFileName As String, ByRef size As Double, ByRef xMM As Double, ByRef yMM As Double, ByRef BackgroundImageFile As String) As String
		_size = size
		_xMM = xMM
		_yMM = yMM
		_printDocument = printDoc
		objprint = New OBJPrinter
		Dim param As New OBJPrinterParam
        param.objType = 6
        If Not objprint.Constructor(param) Then
            Return "Unable to construct"
        End If

        printList = New List(Of String)
        Dim fnum As Short = FreeFile()
        Dim lnum As Integer = 0
        Dim inTxt As String
        FileOpen(fnum, PCTFileName, OpenMode.Input)
        Dim fromRecord As Short
        Dim toRecord As Integer
        If _printDocument.PrinterSettings.PrintRange = PrintRange.SomePages Then
            fromRecord = _printDocument.PrinterSettings.FromPage
            toRecord = _printDocument.PrinterSettings.ToPage
        Else
            fromRecord = 1
            toRecord = Integer.MaxValue
        End If
        Do While Not EOF(fnum)
            Application.DoEvents()
            lnum += 1
            inTxt = LineInput(fnum)
            If lnum >= fromRecord And lnum <= toRecord Then printList.Add(inTxt)
        Loop
        FileClose(fnum)


        AddHandler _printDocument.BeginPrint, AddressOf PrintBeginHandler
        AddHandler _printDocument.PrintPage, AddressOf PrintPageHandler
        AddHandler _printDocument.EndPrint, AddressOf PrintEndHandler

        printCopy = 1
        printPage = 1
        _printDocument.Print()
        RemoveHandler _printDocument.EndPrint, AddressOf PrintEndHandler
        RemoveHandler _printDocument.PrintPage, AddressOf PrintPageHandler
        RemoveHandler _printDocument.BeginPrint, AddressOf PrintBeginHandler
        Return ""
    End Function ' PrintPCTFileToPrinter
    Private Sub PrintBeginHandler(sender As Object, e As System.Drawing.Printing.PrintEventArgs)
        ' Initialise the progress form
        GetFormProgressBar.SetDefaults()
		GetFormProgressBar.SetCaption(Lt("Generating Barcodes"))
		GetFormProgressBar.Show()
    End Sub
    Private Sub PrintPageHandler(sender As Object, args As PrintPageEventArgs)
        Dim forCount As Single = printPage * printCopy
        Dim maxCount As Single = printList.Count * _printDocument.PrinterSettings.Copies
        draw2DDataMatrix(objprint, "C40", printList.Item(printPage - 1), _size, _xMM, _yMM, 22)
        GetFormProgressBar.SetCaption(Lt("Generating Barcodes " & forCount.ToString & "/" & maxCount.ToString))
        GetFormProgressBar.SetValue((forCount / maxCount) * 100)

        If printPage < printList.Count Then
            printPage += 1
            args.HasMorePages = True
            Exit Sub
        End If

        If printCopy < _printDocument.PrinterSettings.Copies Then
            printPage = 1
            printCopy += 1
            args.HasMorePages = True
        End If
    End Sub
    Private Sub PrintEndHandler(sender As Object, args As PrintEventArgs)
		GetFormProgressBar.SetCaption(Lt("Complete"))
        Threading.Thread.Sleep(1000)
        GetFormProgressBar.unloadForm()
    End Sub
	''' <param name="size">Physically a 2.25 inch data matrix is 21 by 87.5 mils (26 by 26). Since this is a square
	''' code all we need to do is set one side in my
	''' </param>
	''' <param name="xMM">Since most PDF programs work in mm we need to tell the object how many MM is equal to
	''' one mil. In this case it is 0.0254
	''' </param>
	Private Function PrintPCTFile(ByRef objprint As OBJPrinter, ByRef PCTFileName As String, ByRef size As Double, ByRef xMM As Double, ByRef yMM As Double, ByRef startRecord As Integer, ByRef EndRecord As Integer, ByRef BackgroundFile As String) As String
        Dim ret As String = ""
        If Not System.IO.File.Exists(PCTFileName) Then
            Return Lt("Unable to locate file") & " : " & PCTFileName
        End If
        ' Initialise the progress form
        GetFormProgressBar.SetDefaults()
		GetFormProgressBar.SetCaption(Lt("Generating Barcodes"))
		GetFormProgressBar.Show()
		Application.DoEvents()
		Dim fnum As Short = FreeFile()
		FileOpen(fnum, PCTFileName, OpenMode.Input)
		Dim maxRecords As Integer = LOF(fnum) / 36
		If startRecord <= 0 Then startRecord = 1
        If EndRecord = 0 Or EndRecord > maxRecords Then EndRecord = maxRecords
        Dim forCount As Integer = EndRecord - startRecord + 1
        Dim lCounter As Integer = 0
        Dim currentCount As Integer = 0
        Do While Not EOF(fnum)
            Application.DoEvents()
            lCounter += 1
			Dim str As String = LineInput(fnum)
			If lCounter >= startRecord And lCounter <= EndRecord Then
				If currentCount > 0 Then
					If BackgroundFile <> "" Then
						objprint.StartPageFromFile(BackgroundFile, 1)
					Else
						objprint.NewPage()
					End If
				Else
					objprint.NewPage()
				End If
				currentCount += 1
                draw2DDataMatrix(objprint, "C40", str, size, xMM, yMM, 22)
                GetFormProgressBar.SetCaption(Lt("Generating Barcodes " & lCounter & "/" & maxRecords))
                GetFormProgressBar.SetValue((currentCount / forCount) * 100)
            End If
        Loop
        FileClose(fnum)
        Application.DoEvents()
        GetFormProgressBar.SetCaption(Lt("Complete"))
        Application.DoEvents()
        Threading.Thread.Sleep(1000)
        GetFormProgressBar.unloadForm()
        Return ret
    End Function ' PrintPCTFile
End Module
