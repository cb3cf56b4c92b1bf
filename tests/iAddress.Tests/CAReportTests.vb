Imports System.IO
Imports Xunit

''' <summary>
''' Two of the Canadian results written from a job file through the program's own code: the move
''' update export (modNCOA.ExportNCOA, with the choices of its export form) and the delivery office
''' volume summary of a sorted job (modCASort.GetCAVolumeSummaryReport).
''' </summary>
Public Class CAReportTests
    Implements IDisposable

    Private ReadOnly root As String = Path.Combine(Path.GetTempPath(), "iaddressrep" & Guid.NewGuid.ToString("N"))
    Private ReadOnly workFile As String

    Public Sub New()
        Directory.CreateDirectory(root)
        workFile = Path.Combine(root, "job.pjf64")
        File.WriteAllBytes(workFile, {})
        Using db As New iAddress.DBOLE(workFile, iAddress.DBOLE.DatabaseTypeEnum.Accdb, iAddress.DBOLE.OpenModeEnum.READWRITE)
            db.Execute("CREATE TABLE NCOAupdate ([Update] varchar(1), [IAddressID] integer, [NCOA] varchar(4), [Ncoa_add1] varchar(40), [Ncoa_City] varchar(40), " &
                       "[ORIGADD] varchar(100), [CORRADD] varchar(100))")
            db.Execute("INSERT INTO NCOAupdate VALUES ('Y', 1, 'AMA', '9 NEW RD', 'OTTAWA', '1 OLD ST', '1 OLD ST')")
            db.Execute("INSERT INTO NCOAupdate VALUES ('Y', 2, 'UN', '', '', '5 GONE AVE', '5 GONE AVE')")
            db.Execute("CREATE TABLE BUNDLE ([count] integer, DFN varchar(28), PROV varchar(2), RATE_CODE char(1))")
            db.Execute("INSERT INTO BUNDLE VALUES (40, 'OTTAWA STN B', 'ON', 'A')")
            db.Execute("INSERT INTO BUNDLE VALUES (25, 'OTTAWA STN B', 'ON', 'A')")
            db.Execute("INSERT INTO BUNDLE VALUES (12, 'HALIFAX', 'NS', 'B')")
        End Using
        ' The job of an earlier test may still be open in the program's shared job (ImpFile).
        iAddress.modStartUp.ImpFile.CloseADO()
        iAddress.modStartUp.ImpFile.WorkName = workFile
        iAddress.modStartUp.ImpFile.JOBNAME = "REPORTS"
    End Sub

    <Fact>
    Public Sub TheMoveUpdateExportWritesTheChosenRecordsAndColumns()
        Dim outFile As String = Path.Combine(root, "moves.csv")
        Using dialog As New iAddress.FormNCOAexport2
            dialog.chkNCOA.Checked = True
            dialog.chkOriginal.Checked = True
            dialog.chkCorrect.Checked = False
            dialog.chkHeaderRow.Checked = True
            dialog.chkQuotes.Checked = True
            dialog.optMatches.Checked = True
            Assert.Equal("", iAddress.modNCOA.ExportNCOA(dialog, "Comma Delimited", outFile, ""))
        End Using
        Dim lines As String() = File.ReadAllLines(outFile)
        Assert.Equal(2, lines.Length)
        Assert.Equal("""iAddressID"",""NCOA"",""Ncoa_add1"",""Ncoa_City"",""ORIGADD""", lines(0).Replace("IAddressID", "iAddressID"))
        Assert.Equal("""1"",""AMA"",""9 NEW RD"",""OTTAWA"",""1 OLD ST""", lines(1))
    End Sub

    <Fact>
    Public Sub TheVolumeSummaryAddsUpThePiecesOfEachDeliveryOffice()
        Dim report As String = iAddress.modCASort.GetCAVolumeSummaryReport()
        Dim lines As String() = report.Split({Environment.NewLine}, StringSplitOptions.None)
        Assert.Contains(lines, Function(l) l.StartsWith("HALIFAX") AndAlso l.Contains(" NS ") AndAlso l.TrimEnd().EndsWith("12         1"))
        Assert.Contains(lines, Function(l) l.StartsWith("OTTAWA STN B") AndAlso l.TrimEnd().EndsWith("65         2"))
        Assert.Contains(lines, Function(l) l.StartsWith("Total") AndAlso l.TrimEnd().EndsWith("77         3"))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Try
            Directory.Delete(root, True)
        Catch ex As IOException
        End Try
    End Sub

End Class
