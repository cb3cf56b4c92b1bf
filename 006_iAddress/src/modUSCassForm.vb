''' <summary>
''' Shows the CASS report PDF for the current job, closing the job's ADO connection around the work
''' and reopening it afterwards. If the job database has no cassreport table, or CreateCASSReport
''' returns False, a message box appears instead of the PDF.
''' </summary>
Module modUSCassForm
    Sub ShowCassForm()
        Dim strCassPDF As String
        Dim restartADO As Boolean = False
        Dim strErrorMsg As String
        Try
            Windows.Forms.Cursor.Current = Cursors.WaitCursor
            ' The returned flag decides whether the Finally block reopens the connection, so it is
            ' restored even if report creation throws; with no Catch, that exception still reaches
            ' the caller.
            restartADO = ImpFile.CloseADO()
            strCassPDF = GetWorkPath("\CASS.pdf")
            Using JobDB As New DBOLE(ImpFile.WorkName,
                             DBOLE.DatabaseTypeEnum.Access2000,
                             DBOLE.OpenModeEnum.READ,
                             False,
                             "")
                If (JobDB.DoesTableExist("cassreport")) Then
                    If (CreateCASSReport(JobDB, strCassPDF)) Then
                        Windows.Forms.Cursor.Current = Cursors.Default
                        ShowPDF(strCassPDF)
                    Else
                        strErrorMsg = "Failed to create CASS report"
                        MsgBox(Lt(strErrorMsg), MsgBoxStyle.OkOnly, "iAddress™")
                    End If
                Else
                    strErrorMsg = "CASS Report does not exist for this job"
                    MsgBox(Lt(strErrorMsg), MsgBoxStyle.Exclamation, "iAddress™")
                End If
            End Using

        Finally
            If restartADO Then ImpFile.OpenADO()
            Windows.Forms.Cursor.Current = Cursors.Default
        End Try
    End Sub

End Module
