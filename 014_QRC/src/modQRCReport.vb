Option Strict Off
Option Explicit On

Imports PdfSharp
Imports PdfSharp.Pdf
Imports PdfSharp.Drawing

Public Module modQRCReport
    Public Sub DoExportDump(ByRef grd As DataGridView, ByVal filename As String)

        Dim i As Integer
        Dim j As Integer
        Dim s As String
        Dim fn As Integer

        fn = FreeFile()
        FileOpen(fn, filename, OpenMode.Output)

        If grd.ColumnHeadersVisible Then
            s = ""
            For i = 0 To grd.ColumnCount - 1
                s = s & grd.Columns(i).HeaderText & vbTab
            Next
            ' Mid drops the trailing tab, so a line for N columns holds N-1 tabs.
            PrintLine(fn, Mid(s, 1, Len(s) - 1))
        End If

        ' Only selected rows are written, in grid order rather than the order they were
        ' selected.
        For i = 0 To grd.Rows.Count - 1
            s = ""
            If grd.Rows(i).Selected = True Then
                For j = 0 To grd.ColumnCount - 1
                    ' A cell whose value is Nothing is written as an empty field.
                    s = s & grd(j, i).Value & vbTab
                Next
                PrintLine(fn, Mid(s, 1, Len(s) - 1))
            End If
        Next
        FileClose(fn)

    End Sub

End Module
