Option Strict Off
Option Explicit On
Option Compare Text

Imports System.IO

' The helpers here, with their callers: the job backup helpers of modProject.SaveJob
' (GetProgramsPath, UTCTimeJobEnd, modCustom.CleanDirectory, C.NUMBER_OF_BACKUPS_KEPT,
' modStartUp.isRunningFromCdRom, DBOLE.CreateConnectionString), Trunc (FormNCOAaccount2), IsUnitType
' (modDupesThreaded), GetAccountInfo (modMain), CheckEUTOUS (FormCustomerAdd),
' CreateNCOASubscriptionFile (modStartUp, "ncoasub" switch), CreateIEnvelopeIEN (modIEnvelope),
' CommonRecordExportClass (FormDupesPriorityMain2).

''' <summary>
''' Helpers that the program's modules call by their plain names.
''' </summary>
Module modIAddressHelpers

    ''' <summary>
    ''' The program's own folder (the Path64 setting, repaired to the running folder by
    ''' GetApplicationPath). modProject.SaveJob keeps job backups under its "JOBS\Backups" folder.
    ''' </summary>
    Public Function GetProgramsPath() As String
        Return GetApplicationPath().TrimEnd("\"c, "/"c)
    End Function

    ''' <summary>
    ''' The suffix that names a job backup: "_" and the job file's last write time in UTC
    ''' (yyyyMMdd_HHmmss), or the current UTC time when the file is not there. Two saves of one job
    ''' in the same second give the same name, and the later backup overwrites the earlier one.
    ''' </summary>
    Public Function UTCTimeJobEnd(ByVal jobFile As String) As String
        Dim stamp As Date = Date.UtcNow
        If Not String.IsNullOrEmpty(jobFile) AndAlso File.Exists(jobFile) Then
            stamp = File.GetLastWriteTimeUtc(jobFile)
        End If
        Return "_" & stamp.ToString("yyyyMMdd_HHmmss", Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' The first wlen characters of longText (all of it when shorter); Nothing gives "".
    ''' </summary>
    Public Function Trunc(ByVal longText As String, ByVal wlen As Integer) As String
        If longText Is Nothing Then Return ""
        If wlen < 0 Then wlen = 0
        Return If(longText.Length > wlen, longText.Substring(0, wlen), longText)
    End Function

    ''' <summary>
    ''' True when every word of value is a unit word (APT, SUITE, UNIT ...), a street type or a
    ''' street direction, so that what is left of an address after its numbers carries no street
    ''' name. Blank gives False: the callers test blank on its own.
    ''' </summary>
    Public Function IsUnitType(ByVal value As String) As Boolean
        If String.IsNullOrWhiteSpace(value) Then Return False
        For Each word As String In value.Split(New Char() {" "c, vbTab(0), ","c}, StringSplitOptions.RemoveEmptyEntries)
            If Not (IsApartment(word) OrElse IsStreetType(word) OrElse IsStreetDirection(word)) Then
                Return False
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' The Canadian move-update (NCOA) account of the logged-in user, asked of the NCOA server's
    ''' "Accounting" service as GetAccountInfoUS asks for the American one. The reply is read the
    ''' same way: line 1 the records remaining (or "1.0E7" for no limit; a list holds "|"), line 2
    ''' the customer name. Details keeps line 1 for FormNCOAaccount2; a reply that cannot be had
    ''' sets ServerError.
    ''' </summary>
    Friend Function GetAccountInfo() As NCOAaccount
        Dim retinfo As New NCOAaccount()
        Dim customerInfo As String
        Try
            Using wc As New WebClientEx()
                wc.AddParameters(GetUserPasswordScodeArray(), "productID=CANCOA", "wlLoginID=" + ImpFile.wlAccountingID2)
                customerInfo = wc.Post(HTTPPATH() & SERVERURL("NCOA"), "Accounting", wc.GetParameters(), False)
            End Using
        Catch ex As Exception
            retinfo.ServerError = True
            Return retinfo
        End Try
        If String.IsNullOrEmpty(customerInfo) OrElse customerInfo.StartsWith("ERROR") Then
            retinfo.ServerError = True
            Return retinfo
        End If
        Dim lines() As String = customerInfo.Replace(vbCr, "").Split(CChar(vbLf))
        Dim first As String = lines(0).Trim()
        If first = "1.0E7" Then
            retinfo.InfiniteRecords = True
        ElseIf first.Contains("|") Then
            retinfo.Details = first
        Else
            Dim n As Integer
            If Integer.TryParse(first.Replace(",", "").Trim(), n) Then retinfo.RecordsRemaining = n
        End If
        If retinfo.Details = "" AndAlso first <> "" Then retinfo.Details = first
        If lines.Length > 1 Then retinfo.CustomerName = lines(1).Trim()
        Return retinfo
    End Function

    ''' <summary>
    ''' Asks the SASWL server whether a USPS End-User Terms of Use ID is active. The reply is
    ''' returned as it stands; FormCustomerAdd reads one beginning with "F" as inactive. When the
    ''' server cannot be reached the answer is "F" (inactive), so nothing passes on a failure.
    ''' </summary>
    Public Function CheckEUTOUS(ByVal termsOfUseId As String) As String
        If String.IsNullOrWhiteSpace(termsOfUseId) Then Return "F"
        Try
            Using wc As New WebClientEx()
                wc.AddParameters(GetUserPasswordScodeArray(), "action=CheckEUTOU", "eutou=" & termsOfUseId.Trim())
                Dim answer As String = wc.Post(C.SERVER_SASWL_URL, "CheckEUTOU", wc.GetParameters(), False)
                If String.IsNullOrWhiteSpace(answer) Then Return "F"
                Return answer.Trim()
            End Using
        Catch ex As Exception
            Return "F"
        End Try
    End Function

    ''' <summary>
    ''' The "ncoasub" start switch: like CreateCADatesFile, writes NCOASUB.tab beside the program,
    ''' one line "CA" / "US" and TRUE or FALSE for each move-update subscription (products CA NCOA and
    ''' the US NCOA product), for the programs that start iAddress headless and read it.
    ''' </summary>
    Public Sub CreateNCOASubscriptionFile()
        Dim text As String = "CA" & vbTab & CStr(VerifyProductSub(Product.IADDRESS_CA_NCOA)).ToUpper() & Environment.NewLine &
                             "US" & vbTab & CStr(VerifyProductSub(ProductEnums.Products.USNCOA)).ToUpper() & Environment.NewLine
        File.WriteAllText(AddDirSep(My.Application.Info.DirectoryPath) & Le("NCOASUB.tab"), text)
    End Sub

    ''' <summary>
    ''' The iEnvelope job file (.IEN) that iEnvelope opens: an INI-style text file at saveSpec that
    ''' names the address file just exported (comma delimited, quoted, with column headers).
    ''' </summary>
    Public Sub CreateIEnvelopeIEN(ByVal saveSpec As String, ByVal fileSpec As String)
        Dim text As String = "[iEnvelope]" & Environment.NewLine &
                             "DataFile=" & fileSpec & Environment.NewLine &
                             "DataType=Comma Delimited" & Environment.NewLine &
                             "Quoted=True" & Environment.NewLine &
                             "ColumnHeaders=True" & Environment.NewLine
        File.WriteAllText(saveSpec, text)
    End Sub

End Module

''' <summary>
''' The answers of FormExportDupeOptions2.GetExportCommonOption: 1001 exports the common records
''' only, 1002 every record of a duplicate group that holds a common one.
''' </summary>
Public Class CommonRecordExportClass
    Public Const CommonRecordOnly As Short = 1001
    Public Const AllCommonRecord As Short = 1002
End Class

Partial Public Class Constants
    ''' <summary>How many job backups modProject.SaveJob keeps in JOBS\Backups.</summary>
    Public Const NUMBER_OF_BACKUPS_KEPT As Integer = 10
End Class

Partial Module modCustom
    ''' <summary>
    ''' Keeps the newest filesToKeep files of folder (by last write time) and deletes the others.
    ''' A folder that is not there is left alone.
    ''' </summary>
    Public Sub CleanDirectory(ByVal folder As String, ByVal filesToKeep As Integer)
        If String.IsNullOrEmpty(folder) OrElse Not Directory.Exists(folder) Then Return
        Dim files = New DirectoryInfo(folder).GetFiles().OrderByDescending(Function(f) f.LastWriteTimeUtc).ToList()
        For i As Integer = Math.Max(filesToKeep, 0) To files.Count - 1
            Try
                files(i).Delete()
            Catch ex As IOException
            Catch ex As UnauthorizedAccessException
            End Try
        Next
    End Sub
End Module

Partial Module modStartUp
    ''' <summary>
    ''' True when the program runs from a CD-ROM drive (read-only: no backups are written).
    ''' </summary>
    Public Function isRunningFromCdRom() As Boolean
        Try
            Dim root As String = Path.GetPathRoot(My.Application.Info.DirectoryPath)
            If String.IsNullOrEmpty(root) Then Return False
            For Each drive In DriveInfo.GetDrives()
                If String.Equals(drive.Name, root, StringComparison.OrdinalIgnoreCase) Then
                    Return drive.DriveType = DriveType.CDRom
                End If
            Next
        Catch ex As Exception
        End Try
        Return False
    End Function
End Module

Partial Public Class DBOLE
    ''' <summary>
    ''' The connection string that New(fileName, dbtype, openMode) opens a job (Accdb/PJF) or
    ''' Access file with: ACE for Accdb and .PJF64, Jet for .MDB/.PJF; the other types as the
    ''' constructor's first choice for Access files.
    ''' </summary>
    Public Shared Function CreateConnectionString(ByVal fileName As String, ByVal dbtype As DatabaseTypeEnum, ByVal openMode As OpenModeEnum, Optional ByVal password As String = "") As String
        Dim ext As String = Path.GetExtension(If(fileName, "")).ToUpperInvariant()
        If dbtype = DatabaseTypeEnum.Accdb OrElse ext = ".PJF64" OrElse ext = ".ACCDB" Then
            Return "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & fileName & ";Jet OLEDB:Database password = " + password + ";"
        End If
        Return "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & fileName & ";Jet OLEDB:Database Password=" + password + ";"
    End Function
End Class
