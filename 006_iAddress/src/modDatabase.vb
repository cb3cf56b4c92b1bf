Option Compare Text
Option Explicit On


Imports System.IO.Directory
Imports System.IO.File
Imports IADConstants
Imports System.ComponentModel
Imports System.Web.UI.WebControls
Imports System.Data.Common
Imports System.IO
Imports System.Web.Script.Serialization

Module modDatabase

    ''' <summary>
    ''' Only ever set to True in this module; a later load that finds nothing leaves an earlier True
    ''' in place.
    ''' </summary>
    Public CACorrectionDataAvailableOnTheComputer As Boolean = False
    Public CASortDataAvailableOnTheComputer As Boolean = False

    ''' <summary>
    ''' Deletes the data file types and logfiles2.txt from one folder; a folder that does not exist
    ''' is ignored.
    ''' </summary>
    Public Sub DeleteFSCFiles(ByVal inPath As String)
        'NOTE: inPath must end in '\'
        'NOTE: Files have already be put into a backup path if needed

        inPath = AddDirSep(inPath)

        If DirectoryExists(inPath) Then
            DeleteFilesOfType(inPath, Le("*.fsc"))
            DeleteFilesOfType(inPath, Le("*.fsu"))
            DeleteFilesOfType(inPath, Le("*.fsi"))
            DeleteFilesOfType(inPath, Le("*.fsl"))
            DeleteFilesOfType(inPath, Le("*.fsd"))

            DeleteSpecificFile(inPath, Le("logfiles2.txt"))
        End If

    End Sub

    ''' <summary>
    ''' Only the last three characters of FileType are used, so "*.fsc" becomes "fsc" and the
    ''' pattern is rebuilt. Being ByRef, the caller's variable is changed too.
    ''' </summary>
    Private Sub DeleteFilesOfType(ByRef filepath As String, ByRef FileType As String)

        'This routine can delete all files of a type in a specific folder 

        FileType = Right(FileType, 3)
        Dim TempName As String
        TempName = Dir(filepath & "*." & FileType, vbNormal)
        Do While TempName <> ""
            ' Kill fails on read-only files, so the attributes are reset first.
            SetAttr(filepath & TempName, vbNormal) 'Strip out attributes
            Kill(filepath & TempName) 'Delete File
            ' Dir with no arguments continues the previous search.
            TempName = Dir() ' Get next file.
        Loop

    End Sub

    Private Sub DeleteSpecificFile(ByRef filepath As String, ByRef filename As String)

        ' Dir returns an empty string when nothing matches, so a missing file is skipped.
        If (Dir(filepath & filename, vbNormal) <> "") Then
            SetAttr(filepath & filename, vbNormal) 'Strip out attributes
            Kill(filepath & filename) 'Delete File
        End If

    End Sub

    Private Function GetFSCStartDateFromHeader(ByRef header As String) As String

        Dim TestIndex As Short
        Dim x As String

        TestIndex = InStr(header, "|", CompareMethod.Text)
        If TestIndex > 0 And Left(header, TestIndex) = "13373|" Then
            x = Left(Mid(header, TestIndex + 1), InStr(TestIndex + 1, Mid(header, TestIndex + 1), "|", CompareMethod.Text) - 1)
        Else
            x = ""
        End If
        Return x
    End Function

    'this procedure reads the start date, end date and DMAC code from the header of a compressed data file
    Private Function LoadFSCDate(ByRef filename As String) As Boolean

        ' Header fields are the marker, start date, end date and DMAC code, separated by "|".
        ' Returns False without touching the ret fields when the marker differs.
        Dim header As String
        Dim x As Short

        header = New GZip().ReadFileHeaderToString(filename, System.Text.Encoding.ASCII)
        x = InStr(header, "|", CompareMethod.Text)
        ' For "13373|S|E|C|" this yields start "S", end "E" and code "C".
        If Left(header, x) = "13373|" Then
            header = Mid(header, x + 1)
            x = InStr(header, "|", CompareMethod.Text)
            retStartDate = Left(header, x - 1)
            header = Mid(header, x + 1)
            x = InStr(header, "|", CompareMethod.Text)
            If x > 0 Then
                retEndDate = Left(header, x - 1)
                header = Mid(header, x + 1)
                x = InStr(header, "|", CompareMethod.Text)
                retDMACcode = Left(header, x - 1)
            Else
                retEndDate = header
            End If
            LoadFSCDate = True
        Else
            LoadFSCDate = False
        End If

    End Function

    ''' <summary>
    ''' Scratch results of LoadFSCDate, shared by every call, so read them right after the call that
    ''' set them. A header without the expected marker leaves the previous file's values in place.
    ''' </summary>
    Dim retEndDate As String
    Dim retStartDate As String
    Dim retDMACcode As String

    Private lDMACcode As String
    Private lDMDStartDate As String
    Private lDMDEndDate As String
    Private lDMACcode1 As String
    Private lDMDStartDate2 As String
    Private lDMDStartDate1 As String
    Private lDMDEndDate1 As String
    Private lDMDEndDate2 As String
    Private lDMACcode2 As String
    Private lCORStartDate2 As String
    Private lCORStartDate1 As String
    Private lCOREndDate1 As String
    Private lCOREndDate2 As String
    Private lDMDSDate2 As DateTime
    Private lDMDSDate1 As DateTime
    Private lDMDSDate As DateTime
    Private lDMDEDate As DateTime
    Private lDMDEDate1 As DateTime
    Private lDMDEDate2 As DateTime
    Private lCORSDate2 As DateTime
    Private lCORSDate1 As DateTime
    Private lCOREDate1 As DateTime
    Private lCOREDate2 As DateTime
    Private lLCPDBFullName As String
    Private lLCPDBPath As String
    Private lmailDate As DateTime

    Private lLCPDBFullNameCurrent As String

    Private lAddCorStartDate As String

    Private lAddCorrectDBPath1 As String
    Private lAddCorrectDBPath2 As String

    Private lAddCorEndDate As String


    Public usCorDBDate As Date
    Public usCorValidToDate As Date
    Public USLookupDBPresent As Boolean
    Public USSortDBPresent As Boolean

    Public LLStartDate As Date
    Public LLEndDate As Date


    ''' <summary>
    '''  This procedure and everything it calls is being designed to fix the CA Sort database problem, where the newer one becomes the first one
    ''' </summary>
    ''' <remarks>
    ''' There are only 4 different scenarios that we need to address:
    ''' 1. Both DMD's present
    ''' 2. Only current is present - does not happen, no point to chekc this
    ''' 3. Only future present - happens when manager is worried
    ''' 4. Current has flipped with the future (both if them are still CD folders before the flip)
    ''' 
    ''' If a DMD is no longer present this procedure will not be called
    ''' </remarks>
    Public Sub FixCADataOrder(ByRef pBar As ProgressBar)

        Dim CDS1 As String = DMDStartDate1() 'Current Sort starts
        Dim CDE1 As String = DMDEndDate1() 'Current Sort End date 

        Dim DNE1 As String = DMDStartDate2() 'Next sort starts
        Dim DNE2 As String = DMDEndDate2() 'Next sort end dates 

        Dim CDSD1 As Date = DMDStartDate1asDate() 'Start Current Date
        Dim CDED1Dummy As Date = DMDEndDate1asDate() 'End Current Date

        Dim DNSD1 As Date = DMDStartDate2asDate() 'Start Next sort date 
        Dim DNED1 As Date = DMDEndDate2asDate() 'End next sort Date

        ' When a set has no sort dates, its correction dates decide whether that set exists.
        If CDS1 = "" And CDE1 = "" Then
            CDS1 = CORStartDate1()
            CDE1 = COREndDate1()
        End If
        If DNE1 = "" And DNE2 = "" Then
            DNE1 = CORStartDate2()
            DNE2 = COREndDate2()
        End If


        ' Only the current set is missing: the future set is promoted once today lies inside its
        ' range; otherwise both folders stay as they are.
        If CDS1 = "" And DNE1 <> "" Then  'the current sort isn't avaliable anymore and the future one exists
            If Date.Now.Date >= DNSD1.Date And Date.Now.Date <= DNED1.Date Then 'If we switch to the new file
                ' The old current data files are cleared before the future folder is moved onto
                ' the current path.
                DeleteFSCFiles(GetDataCurrentPath())

                moveDirectory(GetDataFuturePath(), GetDataCurrentPath(), pBar)
            End If
        ElseIf CDS1 <> "" And DNE1 <> "" Then 'both DMD's exist
            ' Equal start dates mean both folders hold the same edition, so the future copy is
            ' removed. The "Invalid Data Files" marker is excluded because two corrupt sets would
            ' also compare equal.
            If CDS1 = DNE1 And CDS1 <> "Invalid Data Files" Then
                Dim tmpCDFolder As String = AddDirSep(GetDataFuturePath())

                If Dir(tmpCDFolder & "*.*", vbNormal) <> "" Then 'delete the legacy future files
                    ' Files that cannot be deleted are skipped silently; error handling is
                    ' switched back off right after.
                    On Error Resume Next
                    Kill(tmpCDFolder & "*.*")
                    On Error GoTo 0
                End If

            End If

            ' A current set that starts after the future one means the folders are in reverse
            ' order, so they are swapped through a temporary folder. The three moves must keep
            ' this order, since each one frees the path the next one fills.
            If CDSD1 > DNSD1 And DNSD1 <> Date.FromOADate(0) Then 'If the future file is now the current
                Dim MyFolder As String = AddDirSep(GetDataCurrentPath())
                Dim tmpCDFolder As String = MyFolder & Le("tmp")
                MakeDirectory(tmpCDFolder)
                moveDirectory(GetDataCurrentPath(), tmpCDFolder, pBar)
                moveDirectory(GetDataFuturePath(), GetDataCurrentPath(), pBar)
                moveDirectory(tmpCDFolder, GetDataFuturePath(), pBar)

                ' Directory.Delete without recursion removes only an empty folder and throws if
                ' anything remains in it.
                If IO.Directory.Exists(tmpCDFolder) Then
                    IO.Directory.Delete(tmpCDFolder)
                End If
            End If
        End If

    End Sub

    Public Sub DMDLoadInfo(ByRef inDate As DateTime)

        ' Records the stage reached, so the handler at L4 can decide which set to invalidate and
        ' where to resume. It must be updated before each stage's first file access.
        Dim l As String = "1"

        On Error GoTo L4
        ' The invalidation routines store the OLE-automation zero date, which falls in 1899; a
        ' date taken from those fields is replaced by now.
        If inDate.Year = 1899 Then
            inDate = DateTime.Now
        End If

        ' Cached mailing date; the date-taking accessors reload only when the requested day
        ' differs from this one.
        lmailDate = inDate

        Dim tDefaultMsgBox As Boolean
        Dim ShortErrorNumber As Short
        Dim ErrorDescription As String
        Dim errorsource As String

        'Check the CA correction information
        l = Le("GetDataCurrentPath")
        ' With no current folder the current sort stage is skipped too, and execution continues at
        ' the future checks.
        If Not (Directory.Exists(GetDataCurrentPath())) Then
            InvalidateCurrent()
            GoTo L1
        End If

        ' A missing rcode.fsc is not treated as corruption: the current correction fields keep
        ' whatever they held before.
        If Not File.Exists(AddDirSep(GetDataCurrentPath()) & "rcode.fsc") Then
            tDefaultMsgBox = True
        Else
            tDefaultMsgBox = False
            ' And does not short-circuit in VB, so the integrity check and LoadFSCDate both run
            ' even when an earlier test fails. LoadFSCDate fills retStartDate, retEndDate and
            ' retDMACcode, and the lines below copy them before the next LoadFSCDate call replaces
            ' them.
            If File.Exists(AddDirSep(GetDataCurrentPath()) & "rcode.fsc") And CheckCADataFolderIntegrity(GetDataCurrentPath()) And LoadFSCDate(GetDataCurrentPath() & "\rcode.fsc") Then

                lAddCorrectDBPath1 = GetDataCurrentPath()
                lDMDStartDate = retStartDate
                ' Assigning the header text to a Date converts it with the current culture. Text
                ' that cannot be read as a date raises a runtime error that reaches the final Else
                ' of the handler, marking all four sets corrupt and showing the message.
                lDMDSDate = retStartDate
                lDMDEndDate = retEndDate
                lDMDEDate = retEndDate

                lDMDSDate1 = lDMDSDate
                lDMDEDate1 = lDMDEDate

                lCORSDate1 = lDMDSDate
                lCOREDate1 = lDMDEDate

                lCORStartDate1 = lDMDStartDate
                lCOREndDate1 = lDMDEndDate

                lAddCorrectDBPath1 = GetDataCurrentPath()

                'Always flag this as a success so we dont write over the screen with an error
                CACorrectionDataAvailableOnTheComputer = True

                tDefaultMsgBox = True
            End If
            If Not tDefaultMsgBox Then
                CorruptCurrentCorrection()
            End If
        End If

L0:
        'Sort DB loading
        l = Lt("Current DMD")
        tDefaultMsgBox = False

        ' Existence is tested on dmddmd.fsc but the dates come from dmdDO.fsc; if only dmddmd.fsc
        ' exists the current sort is marked corrupt.
        If File.Exists(AddDirSep(GetDataCurrentPath()) & "dmddmd.fsc") = False Then
            '  ' current doesn't exist
            tDefaultMsgBox = True

        Else

            If File.Exists(AddDirSep(GetDataCurrentPath()) & "dmdDO.fsc") And CheckCADataFolderIntegrity(GetDataCurrentPath()) And LoadFSCDate(AddDirSep(GetDataCurrentPath()) & "\dmdDO.fsc") Then
                ' A failed correction load leaves lDMDStartDate as "Invalid Data Files", which
                ' skips the sort load and lets the check below mark the current sort corrupt as
                ' well.
                If lDMDStartDate <> "Invalid Data Files" Then

                    ' The current folder becomes the default database even when inDate lies
                    ' outside its range; the future block below replaces it only when inDate falls
                    ' inside the future range.
                    lLCPDBPath = GetDataCurrentPath()
                    lLCPDBFullName = GetDataCurrentPath() & "\DMD.mdb"
                    lLCPDBFullNameCurrent = lLCPDBFullName
                    lDMDStartDate = retStartDate
                    lDMDSDate = retStartDate
                    lDMDSDate1 = lDMDSDate
                    lDMDEndDate = retEndDate
                    lDMDEDate = retEndDate
                    lDMDEDate1 = lDMDEDate

                    lDMDStartDate1 = lDMDStartDate
                    lDMDEndDate1 = lDMDEndDate
                    If retDMACcode <> "" Then
                        lDMACcode = retDMACcode
                        lDMACcode1 = lDMACcode
                    End If

                    If inDate >= retStartDate And inDate <= retEndDate Then
                        lLCPDBPath = GetDataCurrentPath()
                        lLCPDBFullName = GetDataCurrentPath() & "\DMD.mdb"
                        lDMDStartDate = retStartDate
                        lDMDSDate = retStartDate
                        lDMDEndDate = retEndDate
                        lDMDEDate = retEndDate
                        lDMACcode = retDMACcode
                    End If
                    If File.Exists(AddDirSep(GetDataCurrentPath()) & "dmdDO.fsc") Then
                        tDefaultMsgBox = True
                        CASortDataAvailableOnTheComputer = True
                    End If
                End If
            End If
        End If
        If Not tDefaultMsgBox Then
            CorruptCurrentSort()
        End If

L1:
        l = Le("GetDataFuturePath")
L2:
        If Not (Directory.Exists(GetDataFuturePath())) Then
            InvalidateFuture()
            Exit Sub
        End If

        If Not (File.Exists(AddDirSep(GetDataFuturePath()) & "rcode.fsc")) Then
            '  Next database doesn't exist
            tDefaultMsgBox = True
        Else
            tDefaultMsgBox = False
            If File.Exists(AddDirSep(GetDataFuturePath()) & "rcode.fsc") And CheckCADataFolderIntegrity(GetDataFuturePath()) And LoadFSCDate(AddDirSep(GetDataFuturePath()) & "rcode.fsc") Then

                lAddCorrectDBPath2 = GetDataFuturePath()
                lDMDStartDate2 = retStartDate
                lDMDSDate2 = retStartDate
                lDMDEndDate2 = retEndDate
                lDMDEDate2 = retEndDate

                lCORSDate2 = retStartDate
                lCOREDate2 = retEndDate
                lCORStartDate2 = retStartDate
                lCOREndDate2 = retEndDate

                CACorrectionDataAvailableOnTheComputer = True
                tDefaultMsgBox = True
            End If
            If Not tDefaultMsgBox Then
                CorruptFutureCorrection()
            End If
        End If
L3:

        'sort data
        l = Lt("Future DMD")
        tDefaultMsgBox = False


        If File.Exists(AddDirSep(GetDataFuturePath()) & "dmdDO.fsc") = False Then

            ' Future sort doesn't exist
            tDefaultMsgBox = True
        Else

            If File.Exists(AddDirSep(GetDataFuturePath()) & "dmdDO.fsc") And CheckCADataFolderIntegrity(GetDataFuturePath()) And LoadFSCDate(AddDirSep(GetDataFuturePath()) & "dmdDO.fsc") Then
                If lDMDStartDate2 <> "Invalid Data Files" Then

                    lDMDStartDate2 = retStartDate
                    lDMDSDate2 = retStartDate
                    lDMDEndDate2 = retEndDate
                    lDMDEDate2 = retEndDate
                    lDMACcode2 = retDMACcode

                    If inDate >= retStartDate And inDate <= retEndDate Then
                        lLCPDBPath = GetDataFuturePath()
                        lLCPDBFullName = GetDataFuturePath() & "\DMD.mdb"
                        lDMDStartDate = retStartDate
                        lDMDSDate = retStartDate
                        lDMDEndDate = retEndDate
                        lDMDEDate = retEndDate
                        lDMACcode = retDMACcode
                        If retDMACcode <> "" Then lDMACcode2 = retDMACcode
                    End If

                    tDefaultMsgBox = True
                    CASortDataAvailableOnTheComputer = True
                End If
            End If
        End If
        If Not (tDefaultMsgBox) Then
            CorruptFutureSort()
        End If
        Exit Sub

L4:

        ' 52 and 76 are the runtime's bad-file-name and path-not-found errors, handled as a
        ' missing folder.
        If Err.Number = 52 Or Err.Number = 76 Then

            Select Case l
                Case Le("GetDataCurrentPath")
                    InvalidateCurrent()
                    ' Resumes at the future-folder check, so the current sort stage is skipped
                    ' rather than retried.
                    Resume L2
                Case Le("GetDataFuturePath")
                    InvalidateFuture()
                Case Else
            End Select
            Exit Sub
        ElseIf Err.Number = 3343 Or Err.Number = 3078 Or Err.Number = 3021 Then

            Select Case l
                Case Le("GetDataCurrentPath")
                    CorruptCurrentCorrection()
                    Resume L0
                Case Le("Current DMD")
                    CorruptCurrentSort()
                    Resume L2
                Case Le("GetDataFuturePath")
                    CorruptFutureCorrection()
                    Resume L3
                Case Le("Future DMD")
                    CorruptFutureSort()
                Case Else
                    CorruptCurrentCorrection()
                    CorruptCurrentSort()
                    CorruptFutureCorrection()
                    CorruptFutureSort()
            End Select

        Else
            ' Every other error marks all four sets corrupt and reports the error together with
            ' the stage name held in l.
            CorruptCurrentCorrection()
            CorruptCurrentSort()
            CorruptFutureCorrection()
            CorruptFutureSort()

            ShortErrorNumber = CShort(Err.Number)
            ErrorDescription = Err.Description
            errorsource = Err.Source

            Dim tmpString As String() = {Lt("Error In DMDLoadInfo: "), ErrorDescription, Environment.NewLine,
                                         Lt(" Error Number: "), CStr(ShortErrorNumber), Environment.NewLine,
                                         Lt("Error Source: "), errorsource, Environment.NewLine,
                                         Lt("Error File Name: "), l}

            MsgBox(String.Concat(tmpString), vbOKOnly, "iAddress™")
        End If

    End Sub

    ''' <summary>
    ''' The "Invalid Data Path" markers are non-empty, so the string accessors do not reload after
    ''' an invalidation; only ResetReLoadDates empties them again.
    ''' </summary>
    Private Sub InvalidateCurrent()
        ' the settings say there's no current dbase, so clear all variables
        lDMDStartDate = "Invalid Data Path"
        lDMDSDate = Date.FromOADate(0)
        lDMDSDate1 = Date.FromOADate(0)
        lDMDEndDate = "Invalid Data Path"
        lDMDEDate = Date.FromOADate(0)
        lDMDEDate1 = Date.FromOADate(0)
        lDMDStartDate1 = "Invalid Data Path"
        lDMDEndDate1 = "Invalid Data Path"
        lDMACcode = ""
        lDMACcode1 = ""
        lCORSDate1 = Date.FromOADate(0)
        lCOREDate1 = Date.FromOADate(0)
        lCORStartDate1 = "Invalid Data Path"
        lCOREndDate1 = "Invalid Data Path"
    End Sub

    ''' <summary>
    ''' Same rule as InvalidateCurrent, for the future set only.
    ''' </summary>
    Private Sub InvalidateFuture()
        ' the settings say there's no 'next' dbase, so clear all variables
        lDMDSDate2 = Date.FromOADate(0)
        lDMDEDate2 = Date.FromOADate(0)
        lDMDStartDate2 = "Invalid Data Path"
        lDMDEndDate2 = "Invalid Data Path"
        lDMACcode2 = ""
        lCORSDate2 = Date.FromOADate(0)
        lCOREDate2 = Date.FromOADate(0)
        lCORStartDate2 = "Invalid Data Path"
        lCOREndDate2 = "Invalid Data Path"
    End Sub

    ''' <summary>
    ''' Besides the correction fields this resets every current sort field and code, because the
    ''' current set keeps both in the lDMD fields.
    ''' </summary>
    Private Sub CorruptCurrentCorrection()
        ' If the correction file is missing or corrupt, invalidate current correciton files, leave the rest untouched
        lDMDStartDate = "Invalid Data Files"
        lDMDSDate = Date.FromOADate(0)
        lDMDSDate1 = Date.FromOADate(0)
        lDMDEndDate = "Invalid Data Files"
        lDMDEDate = Date.FromOADate(0)
        lDMDEDate1 = Date.FromOADate(0)
        lDMDStartDate1 = "Invalid Data Files"
        lDMDEndDate1 = "Invalid Data Files"
        lDMACcode = ""
        lDMACcode1 = ""
        lCORSDate1 = Date.FromOADate(0)
        lCOREDate1 = Date.FromOADate(0)
        lCORStartDate1 = "Invalid Data Files"
        lCOREndDate1 = "Invalid Data Files"
    End Sub

    Private Sub CorruptFutureCorrection()
        ' If the correction file is missing or corrupt, invalidate future correciton files, leave the rest untouched
        lDMDSDate2 = Date.FromOADate(0)
        lDMDEDate2 = Date.FromOADate(0)
        lDMDStartDate2 = "Invalid Data Files"
        lDMDEndDate2 = "Invalid Data Files"
        lDMACcode2 = ""
        lCORSDate2 = Date.FromOADate(0)
        lCOREDate2 = Date.FromOADate(0)
        lCORStartDate2 = "Invalid Data Files"
        lCOREndDate2 = "Invalid Data Files"
    End Sub

    ''' <summary>
    ''' Leaves the lCOR fields alone, so the correction dates stay usable when only the sort data is
    ''' bad.
    ''' </summary>
    Private Sub CorruptCurrentSort()
        ' If the sort file is missing or corrupt, invalidate current sort files, leave the rest untouched
        lDMDStartDate = "Invalid Data Files"
        lDMDSDate = Date.FromOADate(0)
        lDMDSDate1 = Date.FromOADate(0)
        lDMDEndDate = "Invalid Data Files"
        lDMDEDate = Date.FromOADate(0)
        lDMDEDate1 = Date.FromOADate(0)
        lDMDStartDate1 = "Invalid Data Files"
        lDMDEndDate1 = "Invalid Data Files"
        lDMACcode = ""
        lDMACcode1 = ""
    End Sub

    Private Sub CorruptFutureSort()
        ' If the sort file is missing or corrupt, invalidate future sort files, leave the rest untouched
        lDMDSDate2 = Date.FromOADate(0)
        lDMDEDate2 = Date.FromOADate(0)
        lDMDStartDate2 = "Invalid Data Files"
        lDMDEndDate2 = "Invalid Data Files"
        lDMACcode2 = ""
    End Sub

    Public Function DMDStartDate(Optional ByRef inDate As DateTime = Nothing) As String
        If inDate = New Date() Then inDate = DateTime.Now()
        ' Reloads on first use and whenever the requested day differs from the cached mailing
        ' date; a reload replaces the state read by every other accessor.
        If lDMDStartDate = "" Or inDate.Date <> lmailDate.Date Then DMDLoadInfo(inDate)
        DMDStartDate = lDMDStartDate
    End Function

    Public Function DMDStartDateAsDate(ByRef inDate As DateTime) As DateTime
        If IsNothing(inDate) Then inDate = DateTime.Now()
        If lDMDStartDate = "" Or inDate.Date <> lmailDate.Date Then DMDLoadInfo(inDate)
        DMDStartDateAsDate = lDMDSDate

    End Function

    Public Function DMDStartDate1() As String
        ' Reloads only when the field is empty, which happens before the first load or after
        ' ResetReLoadDates.
        If lDMDStartDate1 = "" Then DMDLoadInfo(DateTime.Now())
        DMDStartDate1 = lDMDStartDate1
    End Function

    Public Function DMDStartDate2() As String
        If lDMDStartDate2 = "" Then DMDLoadInfo(DateTime.Now())
        DMDStartDate2 = lDMDStartDate2

    End Function

    Public Function DMDEndDate(ByRef inDate As DateTime) As String
        If IsNothing(inDate) Then inDate = DateTime.Now()
        If lDMDEndDate = "" Or inDate.Date <> lmailDate.Date Then DMDLoadInfo(inDate)
        DMDEndDate = lDMDEndDate

    End Function

    Public Function DMDEndDateAsDate(ByRef inDate As DateTime) As DateTime
        If IsNothing(inDate) Then inDate = DateTime.Now()
        If lDMDEndDate = "" Or inDate.Date <> lmailDate.Date Then DMDLoadInfo(inDate)
        DMDEndDateAsDate = lDMDEDate

    End Function
    Public Function DMDEndDate1() As String

        If lDMDEndDate1 = "" Then DMDLoadInfo(DateTime.Now())
        DMDEndDate1 = lDMDEndDate1

    End Function

    Public Function DMDEndDate2() As String

        If lDMDEndDate2 = "" Then DMDLoadInfo(DateTime.Now())
        DMDEndDate2 = lDMDEndDate2

    End Function

    Public Function IsDateValidWithCurrentData(ByRef inDate As Date) As Boolean
        ' this function was created to verify that a date is between the valid range for the current sort data
        ' you can call this before calling DMDDMACcode for the supplied date and verify that it is valid to do so

        If inDate.Date >= DMDStartDate1asDate.Date And inDate.Date <= DMDEndDate1asDate.Date Then
            IsDateValidWithCurrentData = True
        Else
            IsDateValidWithCurrentData = False
        End If

    End Function

    Public Function IsDateValidWithAllLoadedData(ByRef inDate As Date) As Boolean
        ' this function was created to verify that a date is between the valid range for the current or future sort data loaded
        ' you can call this before calling DMDDMACcode for the supplied date and verify that it is valid to do so

        If inDate.Date >= DMDStartDate1asDate.Date Then
            If inDate.Date <= DMDEndDate1asDate.Date Then
                IsDateValidWithAllLoadedData = True
                Exit Function
            End If
        End If

        If inDate.Date >= DMDStartDate2asDate.Date Then
            If inDate.Date <= DMDEndDate2asDate.Date Then
                IsDateValidWithAllLoadedData = True
                Exit Function
            End If
        End If

        IsDateValidWithAllLoadedData = False
    End Function

    Public Function CORStartDate1() As String

        If lCORStartDate1 = "" Then DMDLoadInfo(DateTime.Now())
        CORStartDate1 = lCORStartDate1

    End Function

    Public Function CORStartDate2() As String

        If lCORStartDate2 = "" Then DMDLoadInfo(DateTime.Now())
        CORStartDate2 = lCORStartDate2

    End Function

    Public Function CorStartDate1asDate() As Date

        ' New Date() is DateTime.MinValue, while invalidation stores the 1899 zero date, so an
        ' invalidated set does not trigger a reload here.
        If lCORSDate1 = New Date() Then DMDLoadInfo(DateTime.Now())
        CorStartDate1asDate = lCORSDate1

    End Function

    Public Function CorStartDate2asDate() As Date

        If lCORSDate2 = New Date() Then DMDLoadInfo(DateTime.Now())
        CorStartDate2asDate = lCORSDate2

    End Function

    Public Function COREndDate1() As String

        If lCOREndDate1 = "" Then DMDLoadInfo(DateTime.Now())
        COREndDate1 = lCOREndDate1

    End Function

    Public Function COREndDate2() As String

        If lCOREndDate2 = "" Then DMDLoadInfo(DateTime.Now())
        COREndDate2 = lCOREndDate2

    End Function

    Public Function CorEndDate1asDate() As Date

        If lCOREDate1 = New Date() Then DMDLoadInfo(DateTime.Now())
        CorEndDate1asDate = lCOREDate1

    End Function

    Public Function CorEndDate2asDate() As Date

        If lCOREDate2 = New Date() Then DMDLoadInfo(DateTime.Now())
        CorEndDate2asDate = lCOREDate2

    End Function

    ' They are letting something slip through here (07/23/08) after the flip where this would happen
    Public Function CORSDate(Optional ByRef inDate As DateTime = Nothing) As Date
        'this function gives the Correction file current date (or future) 
        If IsNothing(inDate) Then inDate = DateTime.Now()
        If IsNothing(lCORSDate1) Or inDate.Date <> lmailDate.Date Then DMDLoadInfo(inDate)
        'If DMD1 is invalidated, LCPDb_DMD_Startdate will equal lCOR1
        If lCORStartDate1 <> "" And lCORSDate1 <> Date.FromOADate(0) Then
            CORSDate = lCORSDate1
        ElseIf lCORStartDate2 <> "" Then
            CORSDate = lCORSDate2
        Else
            CORSDate = DateTime.Now()
        End If

    End Function

    ' They are letting something slip through here (07/23/08) after the flip where this would happen
    Public Function COREDate(Optional ByRef inDate As DateTime = Nothing) As Date
        'this function gives the Correction file current date (or future) 
        If IsNothing(inDate) Then inDate = DateTime.Now()
        If IsNothing(lCOREndDate1) Or IsNothing(lCOREndDate2) Or inDate.Date <> lmailDate.Date Then DMDLoadInfo(inDate)
        'If DMD1 is invalidated, LCPDb_DMD_Startdate will equal lCOR1
        If lCOREndDate2 <> "" And lCOREDate2 <> Date.FromOADate(0) Then
            COREDate = lCOREDate2
        ElseIf lCOREndDate1 <> "" Then
            COREDate = lCOREDate1
        Else
            COREDate = DateTime.Now()
        End If

    End Function

    Public Function DMDSDate(ByRef inDate As DateTime) As DateTime
        If IsNothing(inDate) Then inDate = DateTime.Now()
        If IsNothing(lDMDSDate) Then DMDLoadInfo(inDate)
        If Not IsNothing(inDate) Then
            If inDate.Date <> lmailDate.Date Then DMDLoadInfo(inDate)
        End If
        DMDSDate = lDMDSDate

    End Function

    Public Function DMDEDate(ByRef inDate As DateTime) As DateTime
        If IsNothing(inDate) Then inDate = DateTime.Now()

        If IsNothing(lDMDEDate) Or inDate.Date <> lmailDate.Date Then DMDLoadInfo(inDate)
        DMDEDate = lDMDEDate
    End Function

    Public Function DMDStartDate1asDate() As DateTime
        If lDMDSDate1 = New Date() Then DMDLoadInfo(DateTime.Now())
        DMDStartDate1asDate = lDMDSDate1
    End Function

    Public Function DMDEndDate1asDate() As DateTime
        If lDMDEDate1 = New Date() Then DMDLoadInfo(DateTime.Now())
        DMDEndDate1asDate = lDMDEDate1
    End Function

    Public Function DMDStartDate2asDate() As DateTime
        If lDMDSDate2 = New Date() Then DMDLoadInfo(DateTime.Now())
        DMDStartDate2asDate = lDMDSDate2
    End Function

    Public Function DMDEndDate2asDate() As DateTime
        If lDMDEDate2 = New Date() Then DMDLoadInfo(DateTime.Now())
        DMDEndDate2asDate = lDMDEDate2
    End Function

    Public Function DMDDMACcode(ByRef inDate As DateTime, ByRef Restructure As Boolean) As String

        DMDDMACcode = ""
        ' Works only on fields already loaded and never reloads; the current set wins where ranges
        ' overlap. With Restructure, dates after the future end still get the future code.
        If inDate.Date >= lDMDSDate1.Date And inDate.Date <= lDMDEDate1.Date Then
            DMDDMACcode = lDMACcode1
        ElseIf inDate.Date >= lDMDSDate2.Date And inDate.Date <= lDMDEDate2.Date Then
            DMDDMACcode = lDMACcode2
        ElseIf Restructure = True Then
            If inDate.Date > lDMDEDate2.Date Then
                DMDDMACcode = lDMACcode2
            End If
        End If

    End Function

    Public Function DMDDMACcode1() As String

        If lDMACcode1 = "" Then DMDLoadInfo(DateTime.Now())
        DMDDMACcode1 = lDMACcode1

    End Function

    Public Function DMDDMACcode2() As String

        If lDMACcode2 = "" Then DMDLoadInfo(DateTime.Now())
        DMDDMACcode2 = lDMACcode2

    End Function

    Public Function GetLCPDBFullName(ByRef inDate As DateTime) As String

        ' A set without a DMAC code reloads on every call, because an empty lDMACcode is treated
        ' as not loaded.
        If lDMACcode = "" Or inDate.Date <> lmailDate.Date Then DMDLoadInfo(inDate)
        GetLCPDBFullName = lLCPDBFullName

    End Function

    Public Function GetLCPDBPath(ByRef inDate As DateTime) As String

        If lDMACcode = "" Or inDate.Date <> lmailDate.Date Then DMDLoadInfo(inDate)
        GetLCPDBPath = lLCPDBPath

    End Function

    Public Function GetDMDDBFullName(ByRef inDate As DateTime) As String

        GetDMDDBFullName = GetLCPDBPath(inDate)
        If GetDMDDBFullName = "" Then Exit Function
        GetDMDDBFullName = AddDirSep(GetDMDDBFullName) & "dmddmd.fsc"

    End Function

    Public Function GetDMDDBFullNameCurrent() As String

        GetDMDDBFullNameCurrent = GetDataCurrentPath()
        If GetDMDDBFullNameCurrent = "" Then Exit Function
        GetDMDDBFullNameCurrent = AddDirSep(GetDMDDBFullNameCurrent) & "dmddmd.fsc"

    End Function

    Public Function GetDMDDBFullNameFuture() As String

        GetDMDDBFullNameFuture = GetDataFuturePath()
        If GetDMDDBFullNameFuture = "" Then Exit Function
        GetDMDDBFullNameFuture = AddDirSep(GetDMDDBFullNameFuture) & "dmddmd.fsc"

    End Function

    Public Function GetAnyDMDDBFullName(ByRef inDate As DateTime) As String

        GetAnyDMDDBFullName = GetDMDDBFullName(inDate)
        ' An unset path is Nothing, which equals "" in VB string comparison, so the fallbacks also
        ' cover a load that never set it. The order is selected folder, then future, then current.
        If GetAnyDMDDBFullName = "" Then GetAnyDMDDBFullName = GetDMDDBFullNameFuture()
        If GetAnyDMDDBFullName = "" Then GetAnyDMDDBFullName = GetDMDDBFullNameCurrent()

    End Function

    Public Function GetAnyDMDDBPath(ByRef inDate As DateTime) As String

        GetAnyDMDDBPath = GetLCPDBPath(inDate)
        If GetAnyDMDDBPath = "" Then GetAnyDMDDBPath = GetDataFuturePath()
        If GetAnyDMDDBPath = "" Then GetAnyDMDDBPath = GetDataCurrentPath()

    End Function

    Public Function GetAddCorrectDBFullName(ByRef inDate As DateTime) As String

        GetAddCorrectDBFullName = GetAddCorrectDBPath(inDate, False)
        If Not String.IsNullOrWhiteSpace(GetAddCorrectDBFullName) Then GetAddCorrectDBFullName &= "\smpostal.mdb"
    End Function

    Public Function GetAddCorrectDBPath(ByRef inDate As DateTime, ByRef mustReturn As Boolean) As String

        If lAddCorrectDBPath1 = "" And lAddCorrectDBPath2 = "" Then DMDLoadInfo(inDate)

        ' Adding one OLE day to the end date makes the range cover the whole end day at any time
        ' of day. Current is checked first, so it wins where the ranges overlap.
        If inDate >= lCORSDate1 And inDate < Date.FromOADate(lCOREDate1.ToOADate() + 1) Then
            GetAddCorrectDBPath = lAddCorrectDBPath1
        ElseIf inDate >= lCORSDate2 And inDate < Date.FromOADate(lCOREDate2.ToOADate() + 1) Then
            GetAddCorrectDBPath = lAddCorrectDBPath2
        ElseIf mustReturn Then
            If lAddCorrectDBPath1 <> "" Then
                Return lAddCorrectDBPath1
            ElseIf lAddCorrectDBPath2 <> "" Then
                Return lAddCorrectDBPath2
            Else
                GetAddCorrectDBPath = ""
            End If
        Else
            GetAddCorrectDBPath = ""
        End If

    End Function

    Public Function GetNewestCorrectDBPath() As String

        If lAddCorrectDBPath1 = "" And lAddCorrectDBPath2 = "" Then DMDLoadInfo(DateTime.Now())

        ' The future folder counts as the newest whenever it has loaded.
        If "" <> lAddCorrectDBPath2 Then
            GetNewestCorrectDBPath = lAddCorrectDBPath2
        ElseIf "" <> lAddCorrectDBPath1 Then
            GetNewestCorrectDBPath = lAddCorrectDBPath1
        Else
            GetNewestCorrectDBPath = ""
        End If

    End Function

    Public Function GetCorrectDBFullNameCurrent() As String
        Return GetDataCurrentPath() & "\smpostal.mdb"
    End Function

    Public Function GetCorrectDBFullNameFuture() As String
        Return GetDataFuturePath() & "\smpostal.mdb"
    End Function


    ''' <summary>
    ''' Clears only the string fields; the Date fields, lLCPDBPath and lmailDate keep their values,
    ''' so the Date accessors do not reload because of this.
    ''' </summary>
    Public Sub ResetReLoadDates()
        lDMDStartDate = String.Empty
        lDMDEndDate = String.Empty
        lDMACcode = String.Empty
        lDMDStartDate1 = String.Empty
        lDMDEndDate1 = String.Empty
        lDMDStartDate2 = String.Empty
        lDMDEndDate2 = String.Empty
        lDMACcode1 = String.Empty
        lDMACcode2 = String.Empty
        lCORStartDate1 = String.Empty
        lCOREndDate1 = String.Empty
        lCORStartDate2 = String.Empty
        lCOREndDate2 = String.Empty
        lLCPDBFullName = String.Empty
        lAddCorrectDBPath1 = String.Empty
        lAddCorrectDBPath2 = String.Empty
        lAddCorStartDate = String.Empty
        lAddCorEndDate = String.Empty
    End Sub


    'this procedure gets the file header from a compressed data file (CODE.FSC, DMDDO.FSC)
    Private Function GetCompressedDataFileHeader(ByRef filename As String) As String
        If Not File.Exists(filename) Then Return ""

        Dim gz As New GZip
        Dim header As String
        Dim x As Short

        header = gz.ReadFileHeaderToString(filename, System.Text.Encoding.ASCII)
        x = InStr(header, vbNullChar)
        ' The header ends at the first NUL; a header with no NUL counts as empty.
        If x > 0 Then
            Return Left(header, x - 1)
        Else
            Return ""
        End If

    End Function

    'this procedure gets the file header from an uncompressed data file (.FSU)
    Private Function GetUnCompressedDataFileHeader(ByVal FileName As String) As String

        Dim header As String
        Dim x As Integer

        header = ReadBinaryFileAndWait(FileName, 100, 50, 50)
        x = InStr(header, vbNullChar)
        If x > 0 Then
            Return Left(header, x - 1)
        Else
            Return ""
        End If

    End Function

    Public Function CheckCADataFolderIntegrity(ByRef DBPath As String) As Boolean

        ' The static list lives for the whole process; a folder that passed once is never checked
        ' again, even if its files change later.
        Static CorrectPCodeList As New List(Of String) 'this prevents needless loops and tests, and helps speed up error fixing
        Dim tmpHeader As String
        Dim tmpAllHeader As String
        Dim tmpNonASCIIPath As String
        Dim tmpAllFilesHaveTheCorrectHeader As Boolean
        Dim tmpNonCompressedFilePath As String
        Dim ExceptionMessage As String
        tmpAllFilesHaveTheCorrectHeader = True

        If CorrectPCodeList.Contains(DBPath) Then Return True 'If we have already checked if this is True then we know we are fine

        tmpAllHeader = ""
        Try
            Dim MyDir As New IO.DirectoryInfo(DBPath)
            For Each x As IO.FileInfo In MyDir.GetFiles
                ' Every .fsu and .fsc file not excluded below must carry the same header as the
                ' first one read.
                If x.Extension.ToLower.Equals(".fsu") Or x.Extension.ToLower.Equals(".fsc") Then 'Only test files that should always have the same header, some files have variable headers, those are excluded, and intermediate files
                    If Not (x.Name.ToLower Like "pcode*.fs*" Or x.Name.ToLower.Equals("mapll.fsc") Or x.Name.ToLower.Equals("mappre.fsc") Or x.Name.ToLower.Equals("mapst.fsc") Or x.Name.ToLower.Equals("flggeo.fsc") Or x.Name.ToLower.Equals("pcstreet.fsu") Or x.Name.ToLower.Equals("dbip.fsc")) Then
                        If x.Extension.ToLower.Equals(".fsu") Then
                            tmpHeader = GetUnCompressedDataFileHeader(x.FullName())
                        Else
                            tmpHeader = GetCompressedDataFileHeader(x.FullName())
                        End If

                        ' An empty header, including a compressed one with no NUL, does not become
                        ' the baseline; the next file's header does.
                        If String.IsNullOrWhiteSpace(tmpAllHeader) Then 'If we do not yet have a baseline header set it
                            tmpAllHeader = tmpHeader
                        ElseIf Not tmpAllHeader.Equals(tmpHeader) Then 'If we have a baseline header and this header does not match it then we know that we need to delete the problem file
                            ' Only files matching these names may be deleted to restore agreement;
                            ' any other mismatch fails the check.
                            If x.Name.ToUpper Like "?CODE?.FS?" Or x.Name.ToUpper Like "?CODE.FSU" Or x.Name.ToUpper Like "MALT?.FS?" Then 'These files are OK to delete, if they are of the wrong type
                                tmpNonCompressedFilePath = ""
                                ' Mid(DBPath, 3) drops the drive letter and colon, so "C:\Data\CA"
                                ' contributes "\Data\CA\" to the path under the user
                                ' application-data folder.
                                If InStr(DBPath, ":") = 2 Then 'Account For the fact that windows users represent their drive letters differently in user folders, however all code still uses the drive letter
                                    tmpNonCompressedFilePath = AddDirSep(GetUserAppDataPath()) & Le("VirtualStore") & AddDirSep(Mid(DBPath, 3))
                                End If
                                ' When that redirected copy exists, only it is deleted, and
                                ' failing to delete it does not fail the check.
                                If Not tmpNonCompressedFilePath = "" And My.Computer.FileSystem.FileExists(tmpNonCompressedFilePath & x.Name) Then 'If this file exists in the other location then let it govern, this holds true to be true if the file is compressed
                                    If Not (DeleteFile(tmpNonCompressedFilePath & x.Name)) Then
                                        'a failure here does not affect the integrity of the CA data folder
                                    End If
                                Else
                                    If Not (DeleteFile(x.FullName)) Then
                                        tmpAllFilesHaveTheCorrectHeader = False 'if we fail to delete the unwanted file we have failed to ensure integrity of the CA data folder
                                    End If
                                End If
                            Else
                                tmpAllFilesHaveTheCorrectHeader = False 'File is wrong type but was not in the correct location or in our list of OK files
                            End If
                        End If
                    End If
                End If
            Next
        Catch ex As Exception
            ExceptionMessage = Le("Error in checkCADataFolderIntegrity: ") & ex.Message
            GenericException(ex, Le("IADD:2400"), ExceptionMessage)
            ' Any exception fails the check without caching the folder.
            Return False
        End Try

        ' Only a passing folder is cached; a failing one is checked again on the next call.
        If tmpAllFilesHaveTheCorrectHeader Then CorrectPCodeList.Add(DBPath)
        Return tmpAllFilesHaveTheCorrectHeader

    End Function

    ''' <summary>
    ''' Creates the CADate.tab file used everywhere else in case they need to install the data again
    ''' </summary>
    ''' <remarks>If the sort data is not current or future the file either does not get generated or is deleted</remarks>
    Public Sub CreateCADatesFile()
        Dim tmp32datafile As String = ""
        ' Writes one tab-separated line per set whose dates parse; the invalid markers do not
        ' parse and leave that set out.
        If IsDate(DMDStartDate1) And IsDate(DMDEndDate1) Then
            tmp32datafile = GetStandardDateTextFromDate(CType(DMDStartDate1, Date)) & vbTab & GetStandardDateTextFromDate(CType(DMDEndDate1, Date)) & Environment.NewLine
        End If
        If IsDate(DMDStartDate2) And IsDate(DMDEndDate2) Then
            tmp32datafile &= GetStandardDateTextFromDate(CType(DMDStartDate2, Date)) & vbTab & GetStandardDateTextFromDate(CType(DMDEndDate2, Date)) & Environment.NewLine
        End If

        ' With no valid set the file is removed, so an outdated one never remains.
        If String.IsNullOrWhiteSpace(tmp32datafile) Then
            If File.Exists(AddDirSep(My.Application.Info.DirectoryPath) & Le("CADATE.tab")) Then
                File.Delete(AddDirSep(My.Application.Info.DirectoryPath) & Le("CADATE.tab"))
            End If
        Else
            File.WriteAllText(AddDirSep(My.Application.Info.DirectoryPath) & Le("CADATE.tab"), tmp32datafile)
        End If
    End Sub

    Public Function GetDMDSMFullFilePath() As String
        D.FileLog(D.LOG_FILE_GENERIC, "GetDMDSMFullFilePath=" & AddDirSep(GetDataPath()) & "dmdsm.mdb")
        Return AddDirSep(GetDataPath()) & "dmdsm.mdb"
    End Function

    Public Function GetSizeSpecsFullFilePath() As String
        D.FileLog(D.LOG_FILE_GENERIC, "GetSizeSpecsFullFilePath=" & AddDirSep(GetDataPath()) & "SizeSpecs.mdb")
        Return AddDirSep(GetDataPath()) & "SizeSpecs.mdb"
    End Function

    Public Function GetUSDatabaseEndDate() As String
        ReadUSCorrectionDBDate()
        If USLookupDBPresent Then
            ' ShortDate formatting follows the regional settings of the machine.
            GetUSDatabaseEndDate = FormatDateTime(usCorValidToDate, DateFormat.ShortDate)
        Else
            GetUSDatabaseEndDate = String.Empty
        End If
    End Function

    Public Sub ReadUSCorrectionDBDate()
        Try
            ' A missing header.dat marks the lookup data absent; the date fields keep their
            ' previous values.
            If My.Computer.FileSystem.FileExists(GetUSDataCurrentPath() & "\header.dat") = False Then
                USLookupDBPresent = False
                Exit Sub
            End If
            ' Set before parsing, so a malformed header leaves the data counted as present.
            USLookupDBPresent = True
            Using sr As StreamReader = My.Computer.FileSystem.OpenTextFileReader(GetUSDataCurrentPath() & "\header.dat")
                Dim s As String = sr.ReadLine()
                Dim month = Mid(s, 1, 2)
                ' The first line holds the month in characters 1-2 and a two-digit year in 3-4;
                ' the day is fixed at the 15th.
                usCorDBDate = DateSerial(CType(Mid(s, 3, 2), Short), CType(month, Short), 15)
            End Using
            ' Valid-to is the first day of the third month after the data month: mid-March plus
            ' four months is mid-July, moved to July 1, then back one month to June 1.
            usCorValidToDate = usCorDBDate.AddMonths(4)
            usCorValidToDate = DateSerial(usCorValidToDate.Year, usCorValidToDate.Month, 1)
            usCorValidToDate = usCorValidToDate.AddMonths(-1)
        Catch ex As Exception
            'do not update USLookupDBPresent
        End Try
    End Sub

End Module
