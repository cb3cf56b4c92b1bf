' Builds a postage statement report from the temporary database table, one page per record, and
' hands the markup string to ReportGenerating for output.
Option Strict Off
Option Explicit On

Module modShowReports

    Public Sub ShowUSStatementOfMailing()
        Dim data As String
        Dim DB As ADODB.Recordset
        DB = ImpFile.DbTemp.OpenRecordSet("SELECT * FROM US_Mailing_Summary_Report_Table")

        If Not (DB.BOF And DB.EOF) Then
            ' Visiting the last row and coming back leaves the cursor on the first row for the
            ' loop that follows the count.
            DB.MoveLast()
            DB.MoveFirst()
        End If

        If DBADO.RecordCount(DB, ImpFile.DbTemp) < 1 Then
            MsgBox(Lt("Statement of Mailing does not exist"), MsgBoxStyle.OkOnly, "iAddress™")
            DB.Close()
            Exit Sub
        End If

        data = "<report>" & vbCrLf & "   <TotalPageNum>" & DBADO.RecordCount(DB, ImpFile.DbTemp) & "</TotalPageNum>" & vbCrLf & "   <title>Postage Statement</title>" & vbCrLf
        ' Each row becomes one data element: its id is the page number and its data text is the
        ' value, drawn at 0,0 in 8-point type.
        Do While (DB.EOF <> True)
            ' Insert Page Number Here
            data = data & "<data>" & vbCrLf & "<pagenum>" & FVADODB(DB.Fields("id")) & "</pagenum>" & vbCrLf & "<x>0</x>" & vbCrLf & "<y>0</y>" & vbCrLf & "<value>" & FVADODB(DB.Fields("data")) & "</value>" & vbCrLf & "<fontsize>8</fontsize>" & vbCrLf & "</data>" & vbCrLf
            DB.MoveNext()
        Loop
        DB.Close()

        data = data & "</report>"

        Dim RG As ReportGenerating
        RG = New ReportGenerating
        RG.Do_Report(data)

    End Sub

End Module
