' Builds PDF reports from database tables whose rows carry text and layout fields.
' CreatePagePDFReport prints one Courier page per query row through OBJPrinter. The background
' routines extract a stationery PDF resource to a temporary file, add pages over it with
' PDFSharpW, print each row's text at its coordinates, and delete the temporary file in a Finally
' block. The public entry points delete any existing output file, open the writer in a Using
' block, and write content only when the table exists. Option Compare Text makes every string
' comparison here case-insensitive, including the "RIGHT" and table-name checks.
Option Compare Text
Imports System.IO

Module modGenericPDFReports

#Region "Lock Page Generic"

    ''' <summary>
    ''' Returns False when the table is missing or the query yields no rows. The existing report
    ''' file is deleted before the printer opens it.
    ''' </summary>
    Public Function CreatePagePDFReport(ByRef db As DBOLE, ByRef reportName As String, ByRef reportSQL As String, ByRef tableName As String) As Boolean

        If IO.File.Exists(reportName) Then IO.File.Delete(reportName)
        Using objprint As New OBJPrinter(7, Nothing, reportName)
            objprint.SetScaleMode(5)
            If db.DoesTableExist(tableName) Then
                Return CreatePagePDFReportContent(db, reportSQL, objprint)
            End If
        End Using
        Return False

    End Function
    ''' <summary>
    ''' Each row becomes its own page: a PortraitOrLandscape value of 2 gives orientation 2, and any
    ''' other value gives 1. Returns True only when at least one row was printed. Blank SQL returns
    ''' False.
    ''' </summary>
    Private Function CreatePagePDFReportContent(ByRef db As DBOLE, ByRef reportSQL As String, ByRef objprint As OBJPrinter) As Boolean

        If Not String.IsNullOrWhiteSpace(reportSQL) Then

            Dim orientation As Short
            Using dt As DataTable = db.GetDataTable(reportSQL)
                If dt.Rows.Count > 0 Then
                    For i As Integer = 0 To dt.Rows.Count - 1
                        If 2 = FVI(dt.Rows(i), "PortraitOrLandscape") Then
                            orientation = 2
                        Else
                            orientation = 1
                        End If

                        objprint.StartPage(1, orientation)
                        objprint.Setfont("Courier New", 8, False, False)
                        objprint.PrintParagraph(FVS(dt.Rows(i), "data"), 0.25, 0.25, 0.25, 0.25)

                    Next

                    Return True
                End If
            End Using
        End If

        Return False

    End Function
    ''' <summary>
    ''' Prints only rows whose pageNumber equals forcePage onto background page PDFpage. Unlike the
    ''' other entry points, it does not delete an existing output file first. It returns False when
    ''' the table is missing, the resource is empty, or anything throws.
    ''' </summary>
    Public Function CreateBackgroundPDFReportInternalByPage(ByRef db As DBOLE, ByVal tableName As String, ByVal PDFFileName As String, ByVal PDFpage As Short, ByVal forcePage As Short) As Boolean

        Dim cropDotPDF As String = String.Empty
        If db.DoesTableExist(tableName) = False Then
            Return False
        End If
        Try
            'Pages are set in centimeters
            Using PDFFile As New PDFSharpW(PDFFileName, PDFSharpW.Scale.Centimeters)
                'Copies the background stationery pdf to the temp folder and will be printed on the background of the work pdf
                Dim backgroundPDf As String = modUSUtility.GetPDFBackGround(db, tableName)

                'Bug Fix Condition Empty Resource
                cropDotPDF = modAcrobatStuff.GetResourcePDF(backgroundPDf)

                If String.IsNullOrWhiteSpace(cropDotPDF) Then
                    Return False
                End If

                Using dt As DataTable = db.GetDataTable("SELECT * FROM " & tableName & " WHERE pageNumber = " & forcePage & " ORDER BY Xcor desc, Ycor desc")
                    Dim rowPos As Integer = 0
                    ' PrintPageInternalHandler prints every remaining row and returns
                    ' dt.Rows.Count, so the loop body runs once when there are rows. With zero
                    ' rows it never runs, no page is added, and True is still returned.
                    While rowPos < dt.Rows.Count
                        rowPos = PrintPageInternalHandler(dt, PDFFile, cropDotPDF, PDFpage, rowPos)
                    End While
                End Using
            End Using

            Return True
        Catch ex As Exception
            Return False
        Finally
            ' Finally runs after the Return statements above, so the extracted background file is
            ' removed on every exit once it exists.
            If File.Exists(cropDotPDF) Then File.Delete(cropDotPDF)
        End Try

    End Function
    ''' <summary>
    ''' When the table does not exist, the PDF is opened and closed with nothing printed, and the
    ''' function still returns True.
    ''' </summary>
    Public Function CreateBackgroundPDFReport(ByRef db As DBOLE, ByRef tableName As String, ByRef PDFFileName As String) As Boolean
        If IO.File.Exists(PDFFileName) Then IO.File.Delete(PDFFileName)
        Using PDFFile As New PDFSharpW(PDFFileName, PDFSharpW.Scale.Centimeters)
            If db.DoesTableExist(tableName) = True Then
                Return CreateBackgroundPDFReportContent(db, tableName, PDFFile)
            End If
        End Using
        Return True

    End Function
    ''' <summary>
    ''' A positive lockPage makes every generated page use that one background page rather than each
    ''' row's page number.
    ''' </summary>
    Public Function CreateBackgroundPDFReportInternalLockPage(ByRef db As DBOLE, ByVal tableName As String, ByVal PDFFileName As String, ByVal lockPage As Integer) As Boolean
        If IO.File.Exists(PDFFileName) Then IO.File.Delete(PDFFileName)
        Using PDFFile As New PDFSharpW(PDFFileName, PDFSharpW.Scale.Centimeters)
            If db.DoesTableExist(tableName) = True Then
                Return CreateBackgroundPDFReportContentByPage(db, tableName, PDFFile, lockPage)
            End If
        End Using
        Return True

    End Function
    Public Function CreateBackgroundPDFReportContent(ByRef db As DBOLE, ByRef tableName As String, ByRef PDFFile As PDFSharpW) As Boolean
        Return CreateBackgroundPDFReportContentByPage(db, tableName, PDFFile, -1)
    End Function
    ''' <summary>
    ''' GetResourcePDF is called before the name check, so an empty name is reported as IADD:2212a
    ''' and a name that yields no file as IADD:2212b. The rows are ordered by pageNumber, then Ycor,
    ''' then Xcor, so each page's rows arrive together for PrintPageHandler.
    ''' </summary>
    Public Function CreateBackgroundPDFReportContentByPage(ByRef db As DBOLE, tableName As String, PDFFile As PDFSharpW, lockPage As Integer) As Boolean

        Dim cropDotPDF As String = String.Empty
        Dim backgroundPDf As String = modUSUtility.GetPDFBackGround(db, tableName)
        Try
            'Bug Fix Condition Empty Resource
            cropDotPDF = modAcrobatStuff.GetResourcePDF(backgroundPDf)

            If String.IsNullOrWhiteSpace(backgroundPDf) Then
                GenericException(Nothing, Le("IADD:2212a"), Lt("Your software is requesting an empty resource:") & Space(1) & tableName & Environment.NewLine & Lt("Try updating your software."))
                Return False
            End If
            If String.IsNullOrWhiteSpace(cropDotPDF) Then
                GenericException(Nothing, Le("IADD:2212b"), Lt("Your software is missing the following resource:") & Space(1) & backgroundPDf & Environment.NewLine & Lt("Try updating your software."))
                Return False
            End If

            Using dt As DataTable = db.GetDataTable("SELECT * FROM " & tableName & " ORDER BY pageNumber, Ycor asc, Xcor asc")
                PrintPageHandler(dt, PDFFile, cropDotPDF, lockPage, tableName)
            End Using
        Catch ex As Exception
            Return False
        Finally
            If File.Exists(cropDotPDF) Then File.Delete(cropDotPDF)
        End Try

        Return True

    End Function
    ''' <summary>
    ''' A page is added whenever PageNumber differs from the previous row; starting at -1 forces a
    ''' page for the first row. Example: CA_SOM_EN rows on pages 1, 1, 2, 3 produce three pages with
    ''' backgrounds 1, 2, 2. Otherwise a positive lockPage wins, else the row's own page number is
    ''' used.
    ''' </summary>
    Private Sub PrintPageHandler(ByRef dt As DataTable, ByRef PDFFile As PDFSharpW, ByVal backgroundPDF As String, ByVal lockPage As Integer, ByVal tableName As String)
        Dim pageNumber As Integer = -1
        Dim currentPage As Integer
        Dim i As Integer = 0

        If dt.Rows.Count > 0 Then
            While i < dt.Rows.Count
                Dim row As DataRow = dt.Rows(i)
                If pageNumber <> FVI(row, "PageNumber") Then
                    pageNumber = FVI(row, "PageNumber")
                    'Interim FIX Pages When processing first QC report Page 2 of CA_SOM_EN and CA_SOM_FR repeat Page 1
                    If (tableName = "CA_SOM_EN" Or tableName = "CA_SOM_FR") And pageNumber > 1 Then
                        currentPage = 2
                    ElseIf lockPage > 0 Then
                        currentPage = lockPage
                    Else
                        currentPage = pageNumber
                    End If
                    PDFFile.AddPage(backgroundPDF, currentPage)
                End If
                Dim data As String = FVS(row, "Data")
                If Not String.IsNullOrWhiteSpace(data) Then
                    Dim xCor As Double = FVD(row, "xCor")
                    Dim yCor As Double = FVD(row, "yCor")
                    PDFFile.SetFont("arial", FVD(row, "fontSize"), FVB(row, "FontBold"), False)
                    If "RIGHT" = FVS(row, "fontJustify") Then
                        ' For right-justified text, xCor is the right edge: with xCor 10 and a
                        ' text width of 3, printing starts at 7.
                        PDFFile.PrintText(data, xCor - PDFFile.TEXTWIDTH(data), yCor)
                    Else
                        PDFFile.PrintText(data, xCor, yCor)
                    End If
                End If
                i += 1
            End While
        End If
    End Sub
    ''' <summary>
    ''' Adds exactly one background page when there are rows, then prints every row from rowPos to
    ''' the end and returns the final position. fontJustify is first read through FVB, and it is
    ''' compared with RIGHT only when that is true.
    ''' </summary>
    Private Function PrintPageInternalHandler(ByRef dt As DataTable, ByRef PDFFile As PDFSharpW, ByVal backGroundPDF As String, ByVal printPage As Integer, ByVal rowPos As Integer) As Integer

        If dt.Rows.Count > 0 Then
            PDFFile.AddPage(backGroundPDF, printPage)

            While rowPos < dt.Rows.Count
                Dim row As DataRow = dt.Rows(rowPos)
                PDFFile.SetFont("helvetica", FVD(row, "fontSize"), FVB(row, "FontBold"), False)
                If Not String.IsNullOrWhiteSpace(FVS(row, "Data")) Then
                    If FVB(row, "fontJustify") Then
                        If "RIGHT" = FVS(row, "fontJustify") Then
                            PDFFile.PrintText(FVS(row, "Data"), FVD(row, "xCor") - PDFFile.TEXTWIDTH(FVS(row, "Data")), FVD(row, "yCor"))
                        Else
                            PDFFile.PrintText(FVS(row, "Data"), FVD(row, "xCor"), FVD(row, "yCor"))
                        End If
                    Else
                        PDFFile.PrintText(FVS(row, "Data"), FVD(row, "xCor"), FVD(row, "yCor"))
                    End If
                End If
                rowPos += 1
            End While
        End If
        Return rowPos
    End Function
#End Region

End Module
