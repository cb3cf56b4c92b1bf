' Runs Address Miner over the addlist table of a job's Access work file. CorrectCSV copies the
' job's settings into outSettings, which CorrectRecord reads, and then mines every row in memory.
' It counts rows left in state U against fixed ones and stops early if job.cancel is set. The rows
' are then written back in one transaction, the open database is handed to the job, and either the
' label export or the reject export runs before a report is shown.
Option Strict Off
Option Explicit On
Imports zalbeRiaCorp
Imports System.Data.OleDb
Imports CanPocadCLI


Module modCorrect
    Public outSettings As modVars.formatSettings
    ''' <summary>
    ''' These counters are module-level and CorrectCSV does not reset them, so trackFixed and
    ''' trackUnfixed keep growing across jobs run in one session.
    ''' </summary>
    Private tempRecordCount As Integer
    Private currentRecord As Integer
    Private trackUnfixed As Integer
    Private recordCount As Integer
    Private trackFixed As Integer
    Private tempOffset As Integer
    Private unfixedFF As Short
    Private fixedFF As Short
    Private Address As AddressRecord
    Private ReadOnly pcadEngine As New CAPcad

    Public Sub CorrectCSV(ByRef job As AutoJob)
        On Error GoTo ErrorHandler

        Dim pBar As pBar = job.pBar

        outSettings.inputFile = job.inputFile
        outSettings.outputFile = job.outputFile
        outSettings.postAddressFields = job.PostAdd
        outSettings.preAddressFields = job.PreAdd
        outSettings.resultFile = job.rejectFile.file
        outSettings.fileType_Renamed = job.fileType

        pBar.LogAdd(Lt("Beginning Address Miner on") & " [" & job.outputFile.fileName & "]")

        Using outfile As New DBOLE(job.outputFile.file, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.SHARE_EXCLUSIVE, False, "")
            Dim recSet As DataTable = outfile.GetDataTable("select * from addlist")
            Dim record As DataRow
            job.recordCount = recSet.Rows.Count
            pBar.pBarSetJobInfo(job.inputFile.fileNameOnly, recSet.Rows.Count)

            ' Returning here, like a cancel, skips the save, the export and the report; the Using
            ' block still closes the database.
            If recSet.Rows.Count = 0 Then Exit Sub 'No records return
            Dim tmpStatus As Boolean

            pBar.pBarSet(0, recSet.Rows.Count)
            tempOffset = 0
            pBar.LogAdd(Lt("Scanning") & Space(1) & recSet.Rows.Count & Space(1) & Lt("records") & ".")
            If job.cancel = False Then
                ' Rows are only changed in the DataTable here; nothing reaches the file until the
                ' update loop below.
                For Each record In recSet.Rows
                    CorrectRecord(record, recSet)

                    If (record("ADM_RECORD_STATE").ToString = "U") Then
                        trackUnfixed = trackUnfixed + 1
                        tmpStatus = False
                    Else
                        trackFixed = trackFixed + 1
                        tmpStatus = True
                    End If
                    Application.DoEvents()
                    pBar.pBarUpdate(tmpStatus)

                    If job.cancel Then
                        pBar.LogAdd(Lt("Job Cancelled."))
                        Exit Sub
                    End If

                    tempRecordCount = tempRecordCount + 1

                Next 'next record
            End If
            Dim cmd As OleDbCommand
            Dim i As Short
            pBar.pBarSet(0, recSet.Rows.Count)
            pBar.pBarUpdate(True)

            Dim UpdateCmd As String = "update addlist Set 
            ADM_RECORD_STATE = ?,
            ADM_ADDRESS_TYPE = ?,
            ADM_ADDRESS1 = ?,
            ADM_ADDRESS2 = ?,
            ADM_ADDRESS3 = ?,
            ADM_ADDRESS4 = ?,
            ADM_CITY = ?,
            ADM_PROVINCE = ?,
            ADM_POSTALCODE = ?,
            ADM_COUNTRY = ?,
            ADM_OTHER = ?
            where ADM_ID=?"
            tempOffset = 0
            pBar.LogAdd(Lt("Saving") & Space(1) & recSet.Rows.Count & Space(1) & Lt("records") & ".")
            cmd = New OleDbCommand(UpdateCmd, outfile.connection)
            ' Add Parameters to the Command's Parameters collection.
            For i = 0 To 10
                cmd.Parameters.Add("?", OleDbType.VarWChar, 255)
            Next
            cmd.Parameters.Add("?", OleDbType.Integer)
            Dim TransRecord As OleDbTransaction = outfile.connection.BeginTransaction
            cmd.Transaction = TransRecord
            currentRecord = 1
            For Each record In recSet.Rows
                For i = 1 To 11
                    ' Columns 1 to 11 of select * must be ADM_RECORD_STATE through ADM_OTHER in
                    ' the SET order; nulls are written as empty strings.
                    cmd.Parameters(i - 1).Value = If(IsDBNull(record(i)), "", record(i))
                Next
                ' ADM_ID comes from the row itself, so each row updates its own record whatever
                ' the IDs or the order returned.
                cmd.Parameters(11).Value = record("ADM_ID")
                currentRecord = currentRecord + 1
                cmd.ExecuteNonQuery()
                pBar.pBarUpdate(True)
            Next
            ' The single commit makes the save all-or-nothing: an error before it leaves the
            ' transaction uncommitted and is raised to the caller by the handler.
            TransRecord.Commit()

            job.db = outfile
            If job.labelFile Then ExportLabel() Else ExportReject()
        End Using

        If job.recordCount > 0 Then
            pBar.DoReport(Lt("Address Miner"), outSettings.outputFile.fileName, outSettings.outputFile.filepath, job.recordCount)
        Else
            pBar.LogAdd("No Records Processed")
        End If
        Exit Sub
ErrorHandler:
        ' An ActiveX creation failure is raised as ADMERR_COR_MISSING, which HandleError shows as
        ' error 2. Every other error is raised again unchanged.
        If Err.Number = 429 Then
            Err.Raise(modError.ADMERR_COR_MISSING, Lt("AddressMiner"), Lt("Error") & ": " & 2 & vbCrLf _
                        & Lt("Address Miner couldn't load zalbeRiaCorp.ocx. Please make sure it is correctly installed."))

        Else
            Err.Raise(Err.Number, Err.Source, Err.Description, Err.HelpFile, Err.HelpContext)
        End If
    End Sub

    ''' <summary>
    ''' Mines one work-file record: the input fields between the PreAdd and PostAdd fields are
    ''' searched (fixUncorrectable) for a postal code, a province, a city and the address lines.
    ''' A record where these are found gets them in its ADM_ fields and the state "F"; any other
    ''' record gets the state "U" and goes to the reject file.
    ''' </summary>
    Private Sub CorrectRecord(ByRef record As DataRow, ByRef recSet As DataTable)
        ' The mined text is split on |. Only a five-part result fills address 1, address 2, city,
        ' province and postal code, and a position is set only for a non-empty part.
        Dim found() As String = Split(fixUncorrectable(JoinAddressFields(record, recSet, outSettings.preAddressFields, outSettings.postAddressFields)), "|")
        Dim result() As String
        Dim i As Short

        Address = New AddressRecord
        If UBound(found) = 4 Then
            Address.Add1 = found(0) : If found(0) <> "" Then Address.add1Pos = 0
            Address.Add2 = found(1) : If found(1) <> "" Then Address.add2Pos = 1
            Address.city = found(2) : If found(2) <> "" Then Address.cityPos = 2
            Address.prov = found(3) : If found(3) <> "" Then Address.provPos = 3
            Address.pc = found(4) : If found(4) <> "" Then Address.pcPos = 4
        End If
        ' SetRecords gets the parts whatever their count.
        Address.SetRecords(found)

        result = Address.ReturnAddress(Address.recordState)
        record("ADM_RECORD_STATE") = IIf(Address.recordState = FIXED, "F", "U")
        ' Columns 2 to 10 take the matching entries of result, with Nothing stored as an empty
        ' string; column 1 is the state set above by name.
        For i = 2 To 10
            record(i) = If(result(i), "")
        Next
    End Sub

End Module
