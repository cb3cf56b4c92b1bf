Option Strict On
Option Explicit On

Imports System.Xml
Imports ADODB
Imports System.IO
Imports System.Collections.Generic
Imports System.Web.Script.Serialization
Imports canLCPCLI
Imports JobEnumerations

<Serializable()>
Public Class UndoOptions
    Public Property correction As Boolean
    Public Property moveUpdate As Boolean
    Public Property geocode As Boolean
    Public Property filter As Boolean
    Public Property sort As Boolean

    Public Sub New()
        correction = False
        moveUpdate = False
        geocode = False
        filter = False
        sort = False
    End Sub
End Class

Public Class JobInformation
    Public JOBNAME As String
    ''' <summary>
    ''' ScriptIgnore keeps these fields out of JavaScriptSerializer output.
    ''' </summary>
    <ScriptIgnore()>
    Public jobLoaded As Boolean
    <ScriptIgnore()>
    Public filename As String

    <ScriptIgnore()>
    Public WorkName As String
    <ScriptIgnore()>
    Public path As String
    Public DupeDone As Boolean
    Public LastState As Short
    Public PreviousState As Short
    Public DisabledState As Boolean
    Public addressFields As String
    Public recordcount As Long
    Public fieldCount As Integer
    Public mailingDate As Date
    Public dmdValidFrom As Date
    Public dmdValidTo As Date
    Public dmdAuditCode As String
    Public DMDSerialNum As String   'THIS IS THE CRID
    Public containerPrintJobName As Boolean
    Public containerPrintFileName As Boolean
    Public currentCountryMode As String
    Public ucaseCompleted As Boolean
    Public filterCompleted As Boolean
    Public PCTMode As Boolean
    Public dontRenameFields As Boolean
    Public dupeCheckCompleted As Boolean
    Public abortDupeProgressing As Boolean
    Public CustomerIndex As Short
    Public company As Customer
    Public mailOnBeHalf As Customer

    Public sortCustomText As String
    Public sortCustomerReference As String
    Public SOMId As String

    Public localRuralCount As Long
    Public regionalCount As Long
    Public nationalCount As Long
    Public printLargeContainerLabel As Boolean
    Public CorrectionDate As Date
    Public SERPCorrectionVersion As String
    Public dsf2ID As String
    Public dsf2Token As String
    Public wlAccountingID2 As String
    Public hasNCOA As Boolean
    Public hasCMA As Boolean
    Public hasMUExtra As Boolean
    Public hasCDL As Boolean
    Public hasCorrection As Boolean
    Public hasSort As Boolean
    Public hasGeoCode As Boolean
    Public IMpb As Boolean
    Public hasDSF2 As Boolean
    Public allUncoded As Boolean
    Public lookupAutoSaveFileName As String
    Public geoCodeOptions As New GeocodingOptions
    Public QRCampaignID As Integer

    Public mdo As EFileOptions
    Public soptions As USSortOptions

    ''' <summary>
    ''' Legacy. Virtually all processing still uses ImpFile.soptions etc. USCorrectionOptions
    ''' are only used by saving and loading, no processing logic
    ''' </summary>
    Public USCorrectionOptions As USCorrectionOptions

    Public UNDOCUMENTED_OVERIDE_AND_CREATE_MAILING_PLAN As Boolean

    Public caCorrectionOptions As CACorrectionOptions
    Public postalCACorrectionOptions As CACorrectionOptions

    Public CASortOptions As CASortOptions
    Public CASortResults As CASortResults

    Public inputFileOptions() As InputFileOptions
    Public dupeOptions As DupeOptions
    Public mergedFiles As New MergedFiles

    ''' <summary>
    ''' Initialize all objects in the ImpFile object. Caller is expected to
    ''' call loadJobInfoB if the jobInformation is being loaded from a XML file
    ''' </summary>
    Public Sub New()
        Try

            company = New Customer()
            mailOnBeHalf = New Customer()
            caCorrectionOptions = New CACorrectionOptions()
            postalCACorrectionOptions = New CACorrectionOptions()
            Me.CASortOptions = New CASortOptions
            Me.CASortResults = New CASortResults

            Me.USCorrectionOptions = New USCorrectionOptions()
            Me.USCorrectionOptions.LoadFromDefaults()

            dupeOptions = New DupeOptions()
            soptions = New USSortOptions()
            mdo = New EFileOptions()

            jobLoaded = False
            abortDupeProgressing = False

            ' Now includes the time of day, not just the date.
            mailingDate = Now    'Initially set to Today.

        Catch ex As Exception
            ' The error is only shown, not rethrown. Members after the failing step stay Nothing.
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, "iAddress™")
        End Try
    End Sub

    Function GetAllInputFilesSeperatedByASpace() As String
        Dim allinput As String = ""
        ' inputFileOptions is not created by the constructor and must be assigned before this
        ' runs. The first file keeps its full path; later files are path-stripped.
        For Each inFile As InputFileOptions In inputFileOptions
            If inFile IsNot Nothing Then
                If String.IsNullOrEmpty(allinput) Then
                    allinput = inFile.originalInputFile
                Else
                    allinput = allinput & " " & StripPathName(inFile.originalInputFile)
                End If
            End If

        Next
        D.FileLog(D.LOG_FILE_GENERIC, "GetAllInputFiles=" + allinput)
        Return allinput

    End Function

End Class


Public Class MergedFileDetails
    ''' <summary>
    ''' These are set only by the constructors. The parameterless one leaves FileName Nothing and
    ''' MergeId 0.
    ''' </summary>
    Public ReadOnly FileName As String
    Public ReadOnly MergeId As Integer
    Public Removed As Boolean

    Public Sub New()

    End Sub

    Public Sub New(ByVal inFileName As String, ByVal inMergeId As Integer)
        ' New entries start as not removed.
        Me.New(inFileName, inMergeId, False)
    End Sub

    Public Sub New(ByVal inFileName As String, ByVal inMergeId As Integer, ByVal inRemoved As Boolean)
        FileName = inFileName
        MergeId = inMergeId
        Removed = inRemoved
    End Sub

    Public Sub remove()
        Removed = True
    End Sub
End Class

''' <summary>
''' Use to keep track of input files that have been merged into a job.
'''
''' If MergeId is not 0, then there is at least one file that is a merged file
''' and every file (input or merged) is listed in this list by the filename
''' as the first entry. Each merged file increments the MergeId,  the highest
''' MergeId is the last. A file is removed by marking the Removed property.
''' </summary>
Public Class MergedFiles
    Public ReadOnly list As List(Of MergedFileDetails)
    Public lastMergeID As Integer
    Public ReadOnly Property activeCount As Integer
        Get
            Return list.Where(Function(md) Not md.Removed).Count()
        End Get
    End Property
    Public Sub New()
        list = New List(Of MergedFileDetails)
        lastMergeID = 0
    End Sub

    ''' <summary>
    ''' Add a file/merge id to the list. Assumes that no one has manually increased
    ''' Me.lastMergeID without calling Me.add().
    ''' </summary>
    ''' <param name="inFileName">The name of the input or merged file to place in the list</param>
    Public Sub add(ByVal inFileName As String)
        lastMergeID += 1
        list.Add(New MergedFileDetails(inFileName, lastMergeID))
    End Sub

    ''' <summary>
    ''' Add an existing object in the list
    ''' </summary>
    Public Sub add(ByVal mfd As MergedFileDetails)
        list.Add(mfd)
        ' lastMergeID only ever goes up. Loading IDs 3 then 1 leaves it at 3, so the next add uses
        ' 4. Duplicate IDs are not checked.
        If mfd.MergeId > lastMergeID Then lastMergeID = mfd.MergeId
    End Sub

    Public Function countIncludingRemoved() As Integer
        Return list.Count
    End Function

    Public Function countActive() As Integer
        Return activeCount
    End Function

    ''' <summary>
    ''' Get the last file added
    ''' </summary>
    Public Function GetLastMergeID() As Integer
        Return lastMergeID
    End Function

    ''' <summary>
    ''' Get the next merge ID to be used. Commonly, only useful when the next
    ''' merge file is added immediately after
    ''' </summary>
    Public Function GetNextMergeID() As Integer
        ' This only stays correct if nothing else is added before the ID is used.
        Return lastMergeID + 1
    End Function

    ''' <summary>
    ''' Remove a file given a specific merge id. Does nothing if the indicated
    ''' merge id is not in the list
    ''' </summary>
    ''' <param name="inMergFileID">The ID of the file to remove</param>
    Sub Remove(ByVal inMergFileID As Integer)
        For Each item In list
            If item.MergeId = inMergFileID Then
                ' Exit For stops the search once the entry is found. The entry is marked, not
                ' deleted, so the positions of later entries stay the same.
                item.remove()
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Remove the last file, probably the one just added
    ''' </summary>
    ''' <remarks>Throws an exception if no file to remove (list empty)</remarks>
    Public Sub removeLast()
        list.Last().remove() ' Will raise an exception if List empty or if Last is nothing
    End Sub

    ''' <summary>
    ''' Find where in the list a given merge file is. Only when a merge file has
    ''' been removed is the mergeFileNumber no longer equal to the array index.
    ''' Outside code should not track what array index is.
    ''' </summary>
    ''' <param name="mergeFileNumber">The ID of the file to look for</param>
    ''' <returns>the index the file is stored at</returns>
    ''' <exception cref="System.IndexOutOfRangeException">If the file ID is not
    ''' in the list</exception>
    Public Function GetListPosition(ByVal mergeFileNumber As Integer) As Integer
        ' Negative numbers come back unchanged and are never searched for. Merge IDs start at 1,
        ' so adding "a" then "b" gives IDs 1 and 2 at positions 0 and 1.
        If mergeFileNumber < 0 Then '0 -- to maintain legacy compatibility
            Return mergeFileNumber
        End If

        For listPositionNumber = 0 To list.Count - 1
            If list.Item(listPositionNumber).MergeId = mergeFileNumber Then
                Return listPositionNumber ' Found it!
            End If
        Next

        Throw New IndexOutOfRangeException(String.Format(Lt("{0} is not a valid merge file number"), mergeFileNumber)) ' Not found.
    End Function


    ''' <summary>
    ''' Find the merge file number given a list position. They may differ
    ''' when a merge file has been removed
    ''' </summary>
    ''' <param name="listposition">The array index in the list</param>
    ''' <returns>The ID of the merged file at that array index. Returns
    ''' listposition if listposition is out of range</returns>
    ''' <remarks>Only expect this to be called when listposition is valid but
    ''' and of UI convenience, programming should not call this</remarks>
    Public Function GetMergeNumberFromListPosition(ByVal listPosition As Integer) As Integer
        If listPosition < 0 Then Return listPosition
        ' Out-of-range positions come back unchanged instead of throwing.
        If listPosition >= list.Count Then Return listPosition
        Return list.Item(listPosition).MergeId
    End Function

    ''' <summary>
    ''' Be really sure you want to do this
    ''' </summary>
    Friend Sub clear()
        list.Clear()
        lastMergeID = 0
    End Sub

    ''' <summary>
    ''' Find the filename for a given merge ID
    ''' </summary>
    ''' <param name="inMergFileID">The file merge ID to find</param>
    ''' <returns>The filename for that ID, which may be the original file name</returns>
    Friend Function getFileName(ByVal inMergFileID As Integer) As String
        ' Removed entries are searched too. Returns "" when no entry has the ID.
        Dim mfd As MergedFileDetails = list.Find(Function(md) md.MergeId = inMergFileID)
        If (mfd IsNot Nothing) Then
            Return mfd.FileName
        End If
        Return ""
    End Function

    ''' <summary>
    ''' Get an array of the IDs of all files in this list including removed ones
    ''' </summary>
    ''' <returns>Array of IDs</returns>
    Friend Function getListOfMergeFileID() As Integer()
        Return list.Select(Function(md) md.MergeId).ToArray()
    End Function

    ''' <summary>
    ''' Get a list of all non-removed files
    ''' </summary>
    Friend Function getList() As IEnumerable(Of [Object])
        ' This returns a new list, so callers cannot change this object's entries through it.
        Dim FileList As New List(Of MergedFileDetails)
        For Each item In list
            If (Not item.Removed) Then
                FileList.Add(item)
            End If
        Next

        Return FileList
    End Function

    Friend Function getListWithRemoved() As IEnumerable(Of [Object])
        ' This returns the live list, removed entries included.
        Return list
    End Function

    ''' <summary>
    ''' Load the MergedFiles list from the given DataTable
    ''' </summary>
    ''' <param name="dt">The data table to use, must not be nothing</param>
    Friend Sub load(ByVal dt As DataTable)
        For Each row As DataRow In dt.Rows
            Dim mfd As MergedFileDetails
            ' Accept data tables from v1.7 where removed was not stored
            ' This supports the Mobile Processing Center not updating right away
            If (dt.Columns.Contains("removed")) Then
                mfd = New MergedFileDetails(row.Item("fileName").ToString(), Convert.ToInt32(row("fileNumber").ToString()), GetAnyBoolean(row("removed").ToString()))
            Else
                mfd = New MergedFileDetails(row.Item("fileName").ToString(), Convert.ToInt32(row("fileNumber").ToString()), False)
            End If
            ' Rows go through add, so lastMergeID ends at the highest fileNumber and activeCount
            ' counts only rows not removed. Existing entries are kept, not cleared. A non-numeric
            ' fileNumber throws FormatException.
            add(mfd)
        Next
    End Sub

    ''' <summary>
    ''' Get the list of non-removed merged files as a string of space separated filenames
    ''' </summary>
    ''' <returns>File list as a string</returns>
    Friend Function getFileNameStringList() As String
        Dim fileList As String = ""
        For Each item In list
            If Not item.Removed Then
                fileList = fileList + item.FileName + " "
            End If
        Next

        ' Trim drops the trailing separator. Returns "" when no file is active.
        Return fileList.Trim()
    End Function
End Class


<Serializable()>
Public Class JobInformationDB
    Inherits JobInformation
    <ScriptIgnore()>
    Public dbADO As DBADO = Nothing
    <ScriptIgnore()>
    Public rsADO As Recordset = Nothing

    Public Sub OpenJobDB(ByVal openAddlist As Boolean)
        ' Closing first means an earlier recordset and database are not left open when the new
        ' ones are assigned.
        CloseJobDB()

        DbTemp = DBADO.OpenDatabase(WorkName)
        If openAddlist = True Then
            Rstemp = DbTemp.OpenTable("addlist", False, False)
        End If
    End Sub

    Public Sub CloseJobDB()
        If Not Rstemp Is Nothing Then
            Rstemp.Close()
            Rstemp = Nothing
        End If

        If Not DbTemp Is Nothing Then
            DbTemp.Close()
            DbTemp = Nothing
        End If
    End Sub

    Public Function CloseCurrentJobDBHandle() As Boolean
        Dim success As Boolean

        ' Returns True if either handle was open and closed. It returns False if nothing was open
        ' or both closes threw. In that case jobLoaded stays True.
        success = CloseADO()
        If success = True Then
            ImpFile.jobLoaded = False
        End If
        Return success
    End Function

    Public Sub OpenCurrentJobDBHandle()
        ' This works on ImpFile's handles, not this instance's. CloseADO works on this instance's
        ' handles.
        OpenADO()

        ImpFile.jobLoaded = True
    End Sub

    Public Function CloseADO() As Boolean
        D.FileLog(D.LOG_FILE_STOPWATCH, "Enter JobInformationDB.CloseADO")
        Dim watch = System.Diagnostics.Stopwatch.StartNew()
        watch.Reset()
        watch.Start()
        CloseADO = False

        ' Each close has its own Try so the database is still closed when the recordset close
        ' throws. Both fields are set to Nothing in every case.
        Try
            If Not rsADO Is Nothing Then
                rsADO.Close()
                CloseADO = True
            End If
        Catch ex As Exception
            D.FileLog(D.LOG_FILE_GENERIC, ex, "In JobInformation.CloseADO - closing the recordset")
        Finally
            rsADO = Nothing
        End Try
        Try
            If Not dbADO Is Nothing Then
                dbADO.Close()
                CloseADO = True
            End If
        Catch ex As Exception
            D.FileLog(D.LOG_FILE_GENERIC, ex, "In JobInformation.CloseADO - closing the database")
        Finally
            dbADO = Nothing
        End Try
        GC.Collect()
        watch.Stop()
        D.FileLog(D.LOG_FILE_STOPWATCH, "Exit JobInfomationDB.CloseADO:" + watch.Elapsed.ToString())
    End Function

    Public Sub OpenADO()
        OpenADO(ImpFile.WorkName, "addlist")
    End Sub

    Public Sub OpenADO(ByVal databasePath As String, tablename As String)
        D.FileLog(D.LOG_FILE_STOPWATCH, "Enter JobInformation.OpenADO")
        Dim watch = System.Diagnostics.Stopwatch.StartNew()
        watch.Reset()
        watch.Start()
        ' Only missing handles are opened. If a database is already open it is reused, and
        ' databasePath is ignored.
        If ImpFile.DbTemp Is Nothing Then
            ImpFile.DbTemp = DBADO.OpenDatabaseRetry(databasePath)
        End If
        ' The table is opened only when a database handle exists.
        If ImpFile.DbTemp IsNot Nothing And ImpFile.Rstemp Is Nothing Then
            ImpFile.Rstemp = ImpFile.DbTemp.OpenTable(tablename, False, False)
        End If
        watch.Stop()
        D.FileLog(D.LOG_FILE_STOPWATCH, "Exit JobInforamtion.OpenADO:" + watch.Elapsed.ToString())
    End Sub

    ''' <summary>
    ''' These properties read and write the same fields as rsADO and dbADO, so setting either name
    ''' changes both.
    ''' </summary>
    Public Property Rstemp As Recordset
        Get
            Return rsADO
        End Get
        Set(ByVal value As Recordset)
            rsADO = value
        End Set
    End Property

    Public Property DbTemp As DBADO
        Get
            Return dbADO
        End Get
        Set(ByVal value As DBADO)
            dbADO = value
        End Set
    End Property

End Class
