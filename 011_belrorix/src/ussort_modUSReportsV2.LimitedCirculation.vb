' Checks a limited-circulation option by counting address-list rows that have a ListOrder, split
' into inside and outside groups by zone.
#Region "Imports"

Imports System
Imports System.Data.OleDb
Imports System.Management
Imports Microsoft.VisualBasic.FileIO
Imports System.Net.Http
Imports System.Text.RegularExpressions
Imports System.Web.Script.Serialization
Imports Microsoft.Win32
Imports System.Drawing
#End Region


Partial Module ussort_modUSReportsV2
    Private Function IsValidLimitedCirculation(ByRef db As DBOLE, ByRef limitedCirculation As String) As Boolean
        If modStandardUtils.YesToBoolean(limitedCirculation) Then
            Dim inside, outside As Integer
            ' Zone IC or ICD counts as inside and any other zone as outside, giving at most two
            ' grouped rows.
            Using cmd As New OleDbCommand("SELECT IIF(Zone='IC' or Zone ='ICD', 'I', 'O') as county, Count(*) as cnt FROM addlist WHERE addlist.ListOrder Is Not Null group by IIF(Zone='IC' or Zone ='ICD', 'I', 'O')", db.connection)
                Using reader As OleDbDataReader = cmd.ExecuteReader()
                    While reader.Read()
                        If (modSTDRecordSetUtils.FVS(reader, "county") = "I") Then inside += modSTDRecordSetUtils.FVI(reader, "cnt") Else outside += modSTDRecordSetUtils.FVI(reader, "cnt")
                    End While
                End Using
            End Using
            ' For example, 3 inside and 4999 outside passes, while 0 inside or 5000 outside fails.
            If (inside > 0) And (outside < 5000) Then
                Return True
            End If
        End If
        ' Also reached when the option is off.
        Return False
    End Function

End Module
