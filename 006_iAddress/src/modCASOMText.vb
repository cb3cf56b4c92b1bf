Option Compare Text

Imports System.Drawing
Imports System.Drawing.Printing
Imports System.IO
Imports System.Text

' The Canadian sort's text reports and costs. The statement of mailing as text is
' modCASort.SummaryStatementText's private DoCASummaryStatementText, called only from here: as
' GetCASummaryStatementText, and for its total cost as GetCASortTotalCost; GetApproxNDGCost prices
' the same pieces as Publications Mail DFP, as GetPhantomPrice prices DFP. The delivery office
' volume summary (FormVolumeSummary2, modCASort.ServiceEntriesAndVolumeReport's print, text and PDF
' saves) is read from the sorted job's BUNDLE table (CaSort.vb).
Partial Module modCASort

    ''' <summary>The statement of mailing as text (FormSummary2, the report printing, "print all").</summary>
    Public Function GetCASummaryStatementText() As String
        Dim totalCost As Decimal = 0
        Return DoCASummaryStatementText(totalCost)
    End Function

    ''' <summary>The cost of the sorted mailing, before tax, as its statement of mailing adds it up.</summary>
    Public Function GetCASortTotalCost() As Decimal
        Dim totalCost As Decimal = 0
        DoCASummaryStatementText(totalCost)
        Return totalCost
    End Function

    ''' <summary>
    ''' An estimate of the same mailing's cost as Publications Mail DFP: its sorted pieces at the DFP
    ''' piece price of its mailing date ("ALL" size, "LOC" level, as GetPhantomPrice prices DFP).
    ''' </summary>
    Public Function GetApproxNDGCost() As Decimal
        Dim alreadyOpen As Boolean = ImpFile.CloseADO
        Try
            Using dbPrices As New DBOLE(GetDMDSMFullFilePath(), DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ, False, "DB_PASSWORD_PLACEHOLDER")
                Dim price As Decimal = GetCAPrice("Publications Mail DFP", ImpFile.mailingDate, "ALL", 1, "LOC", dbPrices)
                Return Math.Round(price * ImpFile.CASortResults.getTotalSortedCount, 2)
            End Using
        Finally
            If alreadyOpen Then ImpFile.OpenADO()
        End Try
    End Function


    ''' <summary>
    ''' The delivery office volume summary: pieces and bundles of each delivery facility
    ''' (BUNDLE.DFN) and province, with the total. "" when the job is not sorted.
    ''' </summary>
    Public Function GetCAVolumeSummaryReport() As String
        Dim sb As New StringBuilder
        Dim reopen As Boolean = False
        Try
            reopen = ImpFile.CloseADO
            Using db As New DBOLE(ImpFile.WorkName, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READ)
                If Not db.DoesTableExist("BUNDLE") Then Return String.Empty
                sb.AppendLine(Lt("Delivery Office Volume Summary"))
                sb.AppendLine(Lt("Job") & ": " & ImpFile.JOBNAME & "   " & Lt("Mailing Date") & ": " & GetStandardDateTextFromDate(ImpFile.mailingDate))
                sb.AppendLine()
                sb.AppendLine(Lt("Delivery Office").PadRight(30) & Lt("Prov").PadRight(6) & Lt("Pieces").PadLeft(10) & Lt("Bundles").PadLeft(10))
                Dim pieces As Long = 0, bundles As Long = 0
                For Each r As DataRow In db.GetDataTable("SELECT DFN, PROV, sum([count]) AS pieces, count(*) AS bundles FROM BUNDLE GROUP BY DFN, PROV ORDER BY PROV, DFN").Rows
                    Dim p As Long = CLng(GetAnyNumber(r("pieces"))), b As Long = CLng(GetAnyNumber(r("bundles")))
                    sb.AppendLine(Left(r("DFN").ToString(), 29).PadRight(30) & r("PROV").ToString().PadRight(6) & p.ToString().PadLeft(10) & b.ToString().PadLeft(10))
                    pieces += p : bundles += b
                Next
                sb.AppendLine(New String("-"c, 56))
                sb.AppendLine(Lt("Total").PadRight(36) & pieces.ToString().PadLeft(10) & bundles.ToString().PadLeft(10))
            End Using
        Catch ex As Exception
            FileLog(LOG_FILE_GENERIC, "GetCAVolumeSummaryReport: " & ex.Message)
        Finally
            If reopen Then ImpFile.OpenADO()
        End Try
        Return sb.ToString()
    End Function

    ''' <summary>The statement (and the DFP sort report) saved as text to fileName.</summary>
    Public Sub DoCASOMTextToFile(ByVal fileName As String)
        If String.IsNullOrEmpty(fileName) Then Return
        Try
            File.WriteAllText(fileName, GetCASummaryStatementText() & GetCANDGSortReport())
        Catch ex As Exception
            IAddressMessageException(ex, modIAddressMessage.MessageType.mtFatal, Lt("Failed to write Statement of Mailing"), Lt("Failed to write file"))
        End Try
    End Sub

    Private somText As String
    Private somFont As Font

    ''' <summary>The statement printed on the printer of pft, as the volume summary is (Courier New, one page each copy).</summary>
    Public Sub DoCASOMTextPrint(ByRef pft As PrintFileType)
        Try
            somText = GetCASummaryStatementText() & GetCANDGSortReport()
            somFont = New Font(New FontFamily("Courier New"), 10, FontStyle.Regular, GraphicsUnit.Point)
            Using doc As New PrintDocument
                doc.PrinterSettings = pft.LoadPrinter()
                doc.PrinterSettings.Copies = CShort(Math.Max(1, pft.NumCopies))
                AddHandler doc.PrintPage, AddressOf SomPrintPage
                doc.Print()
                RemoveHandler doc.PrintPage, AddressOf SomPrintPage
            End Using
        Catch ex As Exception
            GenericException(ex, Lt("Printing the Statement of Mailing failed."))
        End Try
    End Sub

    Private Sub SomPrintPage(ByVal sender As Object, ByVal args As PrintPageEventArgs)
        args.Graphics.DrawString(somText, somFont, Brushes.Black, 10, 10)
    End Sub

End Module
