Imports System.IO
Imports Xunit

''' <summary>
''' The Canadian correction of a job through the program's own code (modCACorrection): a work file
''' with three addresses, the CA engine (the CanPocadCLI stand-in) given one reference record, the
''' batch that writes the answers into addlist, the share of valid addresses, and the undo.
''' </summary>
Public Class CACorrectionTests
    Implements IDisposable

    Private ReadOnly root As String = Path.Combine(Path.GetTempPath(), "iaddressca" & Guid.NewGuid.ToString("N"))
    Private ReadOnly workFile As String

    Public Sub New()
        Dim data As String = Path.Combine(root, "data")
        Directory.CreateDirectory(data)
        ' One address range, in the engine's reference layout (20 fields joined by "~"): a street
        ' range 100-200 MAIN ST in OTTAWA ON K1A 0B1.
        File.WriteAllText(Path.Combine(data, "CAPCAD.txt"), "S~~~100~200~~~B~MAIN~ST~~~OTTAWA~ON~K1A0B1~~~~~~" & Environment.NewLine)
        workFile = Path.Combine(root, "job.pjf64")
        ' An empty file is an empty database to the OleDb stand-in.
        File.WriteAllBytes(workFile, {})
        Using db As New iAddress.DBOLE(workFile, iAddress.DBOLE.DatabaseTypeEnum.Accdb, iAddress.DBOLE.OpenModeEnum.READWRITE)
            db.Execute("CREATE TABLE addlist ([iAddressID] AUTOINCREMENT PRIMARY KEY, [ADD] varchar(60), [ADD2] varchar(60), [CITY] varchar(60), [PROV] varchar(2), [PC] varchar(7), " &
                       "[ORIGADD] varchar(60), [ORIGADD2] varchar(60), [ORIGCITY] varchar(60), [ORIGPROV] varchar(2), [ORIGPC] varchar(7), " &
                       "[Valid] varchar(1) DEFAULT 'U', [iAddStatus] varchar(10), [Correct] varchar(40), [Correct_Text] varchar(255))")
            For Each a As String() In {New String() {"150 MAIN ST", "OTTAWA", "ON", "K1A 0B1"},
                                        New String() {"150 MAIN ST", "OTTAWA", "ON", ""},
                                        New String() {"1 NOWHERE RD", "TORONTO", "ON", "M1M 1M1"}}
                db.Execute("INSERT INTO addlist ([ADD], [ADD2], [CITY], [PROV], [PC], [ORIGADD], [ORIGADD2], [ORIGCITY], [ORIGPROV], [ORIGPC], [Valid]) VALUES (?, '', ?, ?, ?, ?, '', ?, ?, ?, 'U')",
                           a(0), a(1), a(2), a(3), a(0), a(1), a(2), a(3))
            Next
        End Using
        iAddress.modSettings.forceRootData = data
        iAddress.modStartUp.iAddSettings.quietMode = True
        ' The job of an earlier test may still be open in the program's shared job (ImpFile).
        iAddress.modStartUp.ImpFile.CloseADO()
        iAddress.modStartUp.ImpFile.WorkName = workFile
    End Sub

    Private Function Rows() As DataTable
        Using db As New iAddress.DBOLE(workFile, iAddress.DBOLE.DatabaseTypeEnum.Accdb, iAddress.DBOLE.OpenModeEnum.READ)
            Return db.GetDataTable("SELECT [iAddressID], [PC], [Valid] FROM addlist ORDER BY [iAddressID]")
        End Using
    End Function

    <Fact>
    Public Sub TheBatchCorrectsTheJobAndTheUndoPutsTheInputBack()
        Assert.Equal("", iAddress.modCACorrection.DoPOCADCorrectionBatch(New iAddress.CACorrectionOptions, False))

        Dim r As DataTable = Rows()
        Assert.Equal("V", r.Rows(0)("Valid").ToString())
        Assert.Equal("C", r.Rows(1)("Valid").ToString())
        Assert.Equal("K1A 0B1", r.Rows(1)("PC").ToString())
        Assert.Equal("U", r.Rows(2)("Valid").ToString())

        Using db As New iAddress.DBOLE(workFile, iAddress.DBOLE.DatabaseTypeEnum.Accdb, iAddress.DBOLE.OpenModeEnum.READWRITE)
            Assert.Equal(66.67, iAddress.modCACorrection.GetPercentValid(db))
            iAddress.modCACorrection.DoUncorrect(db, False, False)
        End Using

        r = Rows()
        Assert.Equal("", r.Rows(1)("PC").ToString())
        Assert.All(r.Rows.Cast(Of DataRow), Sub(row) Assert.Equal("U", row("Valid").ToString()))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        iAddress.modSettings.forceRootData = ""
        Try
            Directory.Delete(root, True)
        Catch ex As IOException
        End Try
    End Sub

End Class
