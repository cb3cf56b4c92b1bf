' Turns a ZIP and entry type into a locale key through a table lookup, and reads the entry ZIP
' from pipe-delimited data.
Imports System.IO

Partial Module ussort_modMailDat24

    Private Function GetLocale(ByRef dt As DataTable, ByRef zip9 As String, ByRef entryType As String) As String
        Dim code As String = ""
        Dim rows() As DataRow

        If entryType = "NONE" Then Return ""
        ' DNDC, DASF and DADC use code B, DSCF uses S, other types use D; NONE gives an empty key.
        If entryType = "DNDC" Or entryType = "DASF" Or entryType = "DADC" Then
            code = "B"
        ElseIf entryType = "DSCF" Then
            code = "S"
        Else
            code = "D"
        End If
        rows = dt.Select("zip='" + Replace(zip9, "'", "''") + "' and code='" + code + "'")
        ' Only the first match is used: LOC plus the last six characters of its first column.
        If rows.Length > 0 Then Return "LOC" + Right(rows(0).Item(0).ToString, 6)
        Return ""
    End Function

    Private Function GetDestinationEntryZip(ByRef entryData As String) As String
        Dim items() As String = Split(entryData, "|")

        ' At least one pipe is needed, so "12345" alone yields empty.
        If UBound(items) > 0 Then Return items(0)
        Return ""
    End Function

    Private Sub GenerateOriginalContainerFile(ByRef db As DBOLE, ByRef soptions As USSortOptions, ByRef mdo As EFileOptions, ByRef oci As MailDatFilePiece)
        ' Only records the current section label.
        currentSection = Lt("OCI File")
    End Sub

End Module
