Option Compare Text

Imports System.IO
Imports System.Text

' modNCOA: the Canadian move update's cancel, undo, the filling of the NCOAupdate table's ORIG/CORR
' columns (called by the US run too) and the export of the move results, called by FormNCOAview2,
' FormNCOAexport2, modAutomate.RunAutomationCA and modAutomate.NcoaAndADM. They work like their US
' siblings in modNCOAUS (RegularUSNcoaCancel, RestoreNCOAUS, CreateNCOAUStable).
Partial Module modNCOA

    ''' <summary>1 once a cancel of the Canadian move update was asked for.</summary>
    Public ncoaCancelCA As Short

    ''' <summary>The cancel button of the main window, for the Canadian run.</summary>
    Public Sub RegularNcoaCancel()
        ncoaCancelCA = 1
    End Sub

    ''' <summary>
    ''' The address and name columns that NCOAupdate keeps of each moved record: the input (ORIG
    ''' columns of addlist into the same-named columns) and the address as it stood before the move
    ''' was applied (addlist's column into CORR + its name).
    ''' </summary>
    Private ReadOnly OrigColumns As String() = {"ORIGFIRM_NAME", "ORIGFNAM", "ORIGLNAM", "ORIGNAME1", "ORIGNAME2", "ORIGNAME3",
                                                "ORIGADD", "ORIGADD2", "ORIGCITY", "ORIGPROV", "ORIGPC", "ORIGSTATE", "ORIGZIP", "ORIGCNTRY"}
    Private ReadOnly CorrColumns As String() = {"FNAM", "LNAM", "NAME1", "NAME2", "NAME3", "ADD", "ADD2", "CITY", "PROV", "PC", "STATE", "ZIP", "COUNTRY"}

    Private Function CorrName(ByVal column As String) As String
        Return If(column = "COUNTRY", "CORRCNTRY", "CORR" & column)
    End Function

    ''' <summary>
    ''' Fills the ORIG and CORR columns of the job's NCOAupdate rows from their addlist records (by
    ''' iAddressID), for the columns that both tables hold, so that the undo (RestoreNCOA /
    ''' RestoreNCOAUS) can put them back. Run after the results are read and before they are applied.
    ''' </summary>
    Public Sub FillOutNcoaTableOLDNEEDSTOCHANGEFORUSNCOA()
        Dim db As DBADO = ImpFile.DbTemp
        If db Is Nothing OrElse Not db.DoesTableExist("NCOAupdate") Then Return
        Dim sets As New List(Of String)
        For Each col As String In OrigColumns
            If db.DoesFieldExist("NCOAupdate", col) AndAlso db.DoesFieldExist("addlist", col) Then sets.Add("n.[" & col & "] = a.[" & col & "]")
        Next
        For Each col As String In CorrColumns
            If db.DoesFieldExist("NCOAupdate", CorrName(col)) AndAlso db.DoesFieldExist("addlist", col) Then sets.Add("n.[" & CorrName(col) & "] = a.[" & col & "]")
        Next
        If sets.Count = 0 Then Return
        db.Execute("UPDATE NCOAupdate AS n, addlist AS a SET " & String.Join(", ", sets) & " WHERE n.iAddressID = a.iAddressID")
    End Sub

    ''' <summary>
    ''' Undoes the Canadian move update as RestoreNCOAUS does the American one: purged CMA and nixie
    ''' records go back into addlist, and every applied move (code starting with A) gets its address
    ''' (PROV, PC) and input back from NCOAupdate and is marked not applied (U).
    ''' </summary>
    Public Sub RestoreNCOA()
        Dim wasOpenADO As Boolean = False
        Try
            wasOpenADO = ImpFile.CloseADO
            Using db As New DBOLE(ImpFile.WorkName, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READWRITE, False, "")
                If db.DoesTableExist("purgedCMA") Then
                    db.Execute("insert into addlist select * from purgedCMA")
                    db.Execute("drop table purgedCMA")
                End If
                If db.DoesTableExist("purgedNixies") Then
                    db.Execute("insert into addlist select * from purgedNixies")
                    If db.DoesTableExist("NCOAupdate") Then db.Execute("update NCOAupdate set NCOA = 'UN' & mid(NCOA,3) where left(NCOA,2) = 'AN'")
                    db.Execute("drop table purgedNixies")
                End If
                If db.DoesTableExist("NCOAupdate") Then
                    Dim sets As New List(Of String)
                    For Each col As String In {"ADD", "ADD2", "CITY", "PROV", "PC", "COUNTRY"}
                        If db.DoesFieldExist("addlist", col) AndAlso db.DoesFieldExist("NCOAupdate", CorrName(col)) Then sets.Add("a.[" & col & "] = n.[" & CorrName(col) & "]")
                    Next
                    For Each col As String In {"ORIGADD", "ORIGADD2", "ORIGCITY", "ORIGPROV", "ORIGPC"}
                        If db.DoesFieldExist("addlist", col) AndAlso db.DoesFieldExist("NCOAupdate", col) Then sets.Add("a.[" & col & "] = n.[" & col & "]")
                    Next
                    If db.DoesFieldExist("addlist", "NCOA") Then sets.Add("a.NCOA = 'U'+mid(a.NCOA,2)")
                    If db.DoesFieldExist("addlist", "VALID") Then sets.Add("a.Valid = null")
                    If sets.Count > 0 Then
                        db.Execute("UPDATE addlist AS a, NCOAupdate AS n SET " & String.Join(", ", sets) &
                                   " WHERE mid(n.NCOA,1,1)='A' And n.Update='Y' and n.iAddressID = a.iAddressID")
                    End If
                    db.Execute("update NCOAupdate set NCOA = 'U'+mid(ncoa,2) where mid(NCOA,1,1)='A'")
                End If
                MsgBox(Lt("All modified records restored!"), MsgBoxStyle.OkOnly, "iAddress™")
            End Using
        Catch ex As Exception
            GenericException(ex, Lt("Failed to restore modified records."))
        Finally
            If wasOpenADO Then ImpFile.OpenADO()
        End Try
    End Sub

    ''' <summary>
    ''' Writes the move results (NCOAupdate joined to addlist) to fileName as the export form asks:
    ''' matches, nixies or all; the NCOA code, input (ORIG) and pre-move (CORR) columns as ticked; a
    ''' header row, quotes, and the delimiter of the type (comma, tab, the one given, or fixed-length
    ''' columns padded to their longest value); the database types (Access 2000, DBase) through the
    ''' program's database export (DoActualExport: a table addlist in the .mdb, or the .dbf). "" when
    ''' written, else the error.
    ''' </summary>
    Public Function ExportNCOA(ByRef dialog As FormNCOAexport2, ByVal exportType As String, ByVal fileName As String, ByVal fixedLengthTemplate As String) As String
        Dim delimiter As String
        Dim fixedLength As Boolean = False
        Select Case exportType
            Case "Comma Delimited" : delimiter = ","
            Case "Tab Delimited" : delimiter = vbTab
            Case "Specify Delimiter" : delimiter = dialog.txtDelimiter.Text
            Case "Fixed Length" : delimiter = "" : fixedLength = True
            Case "Access 2000", "DBase III", "DBase IV", "DBase V" : delimiter = Nothing
            Case Else
                Return Lt("This export type is not available for the move update results") & ": " & exportType
        End Select
        Try
            Using db As New DBOLE(ImpFile.WorkName, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READ, False, "")
                If Not db.DoesTableExist("NCOAupdate") Then Return Lt("This job has no move update results.")
                Dim cols As New List(Of String) From {"[iAddressID]"}
                If dialog.chkNCOA.Checked Then cols.Add("[NCOA]")
                For Each c As String In db.GetTableColumnNames("NCOAupdate")
                    If c.StartsWith("Ncoa_", StringComparison.OrdinalIgnoreCase) Then cols.Add("[" & c & "]")
                Next
                If dialog.chkOriginal.Checked Then
                    For Each c As String In OrigColumns
                        If db.DoesFieldExist("NCOAupdate", c) Then cols.Add("[" & c & "]")
                    Next
                End If
                If dialog.chkCorrect.Checked Then
                    For Each c As String In CorrColumns
                        If db.DoesFieldExist("NCOAupdate", CorrName(c)) Then cols.Add("[" & CorrName(c) & "]")
                    Next
                End If
                Dim where As String = ""
                If dialog.optMatches.Checked Then
                    where = "mid(NCOA,2,1) <> 'N'"
                ElseIf dialog.optNixies.Checked Then
                    where = "mid(NCOA,2,1) = 'N'"
                End If
                If delimiter Is Nothing Then
                    ' SELECT ... INTO makes the table, so a file chosen again is written anew.
                    If File.Exists(fileName) Then File.Delete(fileName)
                    Dim options As New ExportOptions With {.exportFileType = exportType, .exportFile = fileName, .exportTable = "NCOAupdate",
                                                           .exportSpecifiedFields = String.Join(", ", cols), .exportOriginalOrder = True}
                    Dim exportDB As DBADO = DBADO.OpenDatabase(ImpFile.WorkName, DBADO.DatabaseTypeEnum.Accdb, False, "", DBADO.OpenTypeEnum.STRICT)
                    Try
                        If DoActualExport(dialog, exportDB, Nothing, options, where, "") <> "SUCCESS" Then Return Lt("Failed to Export database.")
                    Finally
                        exportDB.Close()
                    End Try
                    Return ""
                End If
                Dim dt As DataTable = db.GetDataTable("SELECT " & String.Join(", ", cols) & " FROM NCOAupdate" & If(where = "", "", " WHERE " & where))
                WriteTable(dt, fileName, delimiter, fixedLength, dialog.chkHeaderRow.Checked, dialog.chkQuotes.Checked)
            End Using
            Return ""
        Catch ex As Exception
            Return ex.Message
        End Try
    End Function

    Private Sub WriteTable(ByVal dt As DataTable, ByVal fileName As String, ByVal delimiter As String, ByVal fixedLength As Boolean, ByVal header As Boolean, ByVal quotes As Boolean)
        Dim widths(dt.Columns.Count - 1) As Integer
        For i As Integer = 0 To dt.Columns.Count - 1
            widths(i) = If(header, dt.Columns(i).ColumnName.Length, 0)
            For Each r As DataRow In dt.Rows
                widths(i) = Math.Max(widths(i), r(i).ToString().Length)
            Next
        Next
        Dim line = Function(values As IEnumerable(Of String)) As String
                       Dim parts = values.Select(Function(v, i) If(fixedLength, v.PadRight(widths(i)), If(quotes, """" & v.Replace("""", """""") & """", v)))
                       Return String.Join(delimiter, parts)
                   End Function
        Using w As New StreamWriter(fileName, False, Encoding.Default)
            If header Then w.WriteLine(line(dt.Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName)))
            For Each r As DataRow In dt.Rows
                w.WriteLine(line(r.ItemArray.Select(Function(v) If(v Is Nothing OrElse IsDBNull(v), "", v.ToString()))))
            Next
        End Using
    End Sub

End Module
