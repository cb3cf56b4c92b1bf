' Builds one fixed-width header row by appending certification and processing fields to the import
' file's first line. The default permit value comes from the first line of ZMFull.txt, and the
' postage percent comes from the Job_Sort_Details recordset. The recordset is closed in the
' Finally block even if building the row throws.
Option Compare Text

Imports System.IO
Imports System.Text

Module modPAVEUtils


    Public Function CreatePAVEHeaderRow(ByRef dbADO As DBADO) As String
        Dim RowAsString As String
        Dim out As String
        Dim RS As ADODB.Recordset = Nothing
        Dim postageAppliedPercent As String
        Dim processingCategory As String = "1000"
        Dim softwareRelease As String = "0903"
        Dim betaRes As String = "0850"
        Dim ZPDFLT As String
        Dim uspsCertificateNum As String = "0000000"
        Dim certificationDate As String = Now.ToString("yyyyMMdd")

        ' The file is read before the Try, so a failure to open it propagates before any recordset
        ' is opened. Only the trimmed first line is kept.
        Using sr As New StreamReader(AddDirSep(GetUSDataCurrentPath()) & "ZMFull.txt", Encoding.ASCII)
            'ZPERMITS Only
            ZPDFLT = sr.ReadLine.Trim()
        End Using
        Try
            RS = dbADO.OpenRecordSet("Select MailClass, PercentAdvertising  FROM Job_Sort_Details ")
            ' Only mail class 102 gets a percent; any other class, or a NaN percent, yields four
            ' spaces.
            If FVIADODB(RS.Fields("MailClass"), 0) = 102 Then
                Dim pct As Double = FVDADODB(RS.Fields("percentAdvertising"))
                If Not Double.IsNaN(pct) Then
                    ' The value is rounded to two places and the decimal point is stripped. For
                    ' example, 45.5 becomes "455", which is then padded to "455 ".
                    postageAppliedPercent = Replace((Math.Round(pct, 2)).ToString, ".", String.Empty)
                Else
                    postageAppliedPercent = Space(4)
                End If
                If Len(postageAppliedPercent) < 4 Then
                    postageAppliedPercent = postageAppliedPercent & New String(" "c, (4 - Len(postageAppliedPercent)))
                End If
            Else
                postageAppliedPercent = Space(4)

            End If
            RowAsString = GetImportFirstLine()
            ' The trimmed import line is padded so the certification date starts at column 137.
            ' For example, a 100-character line gets 36 spaces. A line of 136 or more characters
            ' gets no padding, so the later fields shift right.
            If RowAsString.Trim().Length < 136 Then
                out = Trim(RowAsString) & Space(136 - (RowAsString.Trim()).Length) & certificationDate & Space(1) & postageAppliedPercent & Space(1) & processingCategory & Space(1) & softwareRelease & Space(4) & betaRes & Space(1) & ZPDFLT & Space(315) & uspsCertificateNum
            Else
                out = Trim(RowAsString) & certificationDate & Space(1) & postageAppliedPercent & Space(1) & processingCategory & Space(1) & softwareRelease & Space(4) & betaRes & Space(1) & ZPDFLT & Space(315) & uspsCertificateNum
            End If

            Return out
        Finally
            If Not RS Is Nothing Then
                RS.Close()
            End If
        End Try
    End Function

End Module
