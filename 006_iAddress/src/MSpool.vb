' Prints files straight to a Windows printer and helps pick a printer in the UI.
' SelectDefaultPrinter reads the user's default printer from the Windows profile and selects the
' matching combo box entry. SpoolFile sends a file's bytes unchanged to a named printer through
' RawPrinterHelper, opening, writing and closing the printer handle in that order. IsFile tells a
' file apart from a folder or a missing path.
Option Compare Text
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Module MSpool
    Private Declare Function GetProfileString Lib "kernel32" Alias "GetProfileStringA" (ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As String, ByVal nSize As Integer) As Integer

    Public Sub SelectDefaultPrinter(ByRef Lst As System.Windows.Forms.ComboBox)
        Dim iTmp As Short
        Dim sLastUsed As String
        Dim lRet As Short

        sLastUsed = VB.Space(255)
        ' The [Windows] device entry has the form name,driver,port; a nonzero return is the count
        ' of characters copied, and zero means there was no entry.
        lRet = GetProfileString("Windows", "device", "", sLastUsed, Len(sLastUsed))
        If lRet Then
            sLastUsed = UCase(Left(sLastUsed, InStr(sLastUsed, ",") - 1))
            For iTmp = 0 To Lst.Items.Count - 1
                ' Matching is by prefix and case-insensitive, and the first matching item wins;
                ' with no match the selection is left as it was.
                If (UCase(Left(UCase(Lst.Items(iTmp)), Len(sLastUsed))) = sLastUsed) Then
                    Lst.SelectedIndex = iTmp
                    Exit For
                End If
            Next
        End If

    End Sub

    Public Sub SpoolFile(ByRef sFile As String, ByRef PrnName As String, Optional ByRef AppName As String = "")
        Dim B() As Byte
        Dim PrinterHandle As Integer
        Dim lReturn As Integer
        Dim i As Short
        Dim di As RawPrinterHelper.DOC_INFO_1
        Dim pd As RawPrinterHelper.PRINTER_DEFAULTS
        Dim lPosition As Integer

        di = New RawPrinterHelper.DOC_INFO_1
        pd = New RawPrinterHelper.PRINTER_DEFAULTS

        If InStr(sFile, "\") Then
            ' Walks backward from the end, prepending characters until the last backslash, so
            ' C:\out\job.prn gives job.prn, or iAddress: job.prn when AppName is iAddress.
            For lPosition = Len(sFile) To 1 Step -1
                If Mid(sFile, lPosition, 1) = "\" Then Exit For
                di.pDocName = Mid(sFile, lPosition, 1) & di.pDocName
            Next
        Else
            di.pDocName = sFile
        End If
        If Len(AppName) Then
            ' add the application as a prefix to the document name
            di.pDocName = AppName & ": " & di.pDocName
        End If
        di.pOutputFile = vbNullString
        ' RAW tells the spooler to pass the bytes to the printer without rendering them.
        di.pDataType = "RAW"
        ' Open the printer.
        RawPrinterHelper.OpenPrinter(PrnName, PrinterHandle, pd)
        Try
        ' Start a document.
        RawPrinterHelper.StartDocPrinter(PrinterHandle, 1, di)
        ' Start a page.
        RawPrinterHelper.StartPagePrinter(PrinterHandle)
        ' Write your printer-specific bytes to the printer.
        i = FreeFile()
        FileOpen(i, sFile, OpenMode.Binary, OpenAccess.Read)
        ReDim B(16383)
        ' Writes whole 16384-byte blocks, then the remainder: a 40000-byte file gives 40000 \
        ' 16384 = 2 full blocks, and a 7232-byte tail is written from a resized buffer.
        For lPosition = 0 To LOF(i) \ 16384 - 1
            ' FileGet fills the whole array from the current file position, so the buffer size
            ' sets how much each read takes.
            FileGet(i, B)
            RawPrinterHelper.WritePrinter(PrinterHandle, B(0), 16384, lReturn)
        Next
        If LOF(i) Mod 16384 Then
            ReDim B(LOF(i) Mod 16384 - 1)
            FileGet(i, B)
            RawPrinterHelper.WritePrinter(PrinterHandle, B(0), B.Length, lReturn)
        End If
        Finally
        ' Runs even if a step above throws, so the file is closed and the page, document and
        ' printer are ended in the reverse order of opening.
        If i <> 0 Then FileClose(i)

        RawPrinterHelper.EndPagePrinter(PrinterHandle)
        RawPrinterHelper.EndDocPrinter(PrinterHandle)
        RawPrinterHelper.ClosePrinter(PrinterHandle)
        End Try
    End Sub

    Public Function IsFile(ByRef SpecIn As String) As Boolean
        On Error Resume Next
        Dim J As Byte

        ' If GetAttr fails, as for a missing path, the error is swallowed and the function returns
        ' its default False; &H10 is the directory attribute bit.
        J = GetAttr(SpecIn)
        If Err.Number = 0 Then
            If (J And &H10) = &H10 Then
                IsFile = False
            Else
                IsFile = True
            End If
        End If
    End Function
End Module
