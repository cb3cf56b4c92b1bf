''' <summary>
''' Holds job-level state for automation and merged input files, and wraps two job wizard members.
''' AutomateSettings carries a queue of PROCESS_ step codes. JobInformation gathers the per-job
''' option objects and creates most of them in its constructor. MergedFiles hands out increasing
''' merge ids and tracks files that are flagged as removed as well as files deleted outright.
''' jobWizard and JobWizardUS create their wizard member when constructed, leave it Nothing on
''' failure (which ObjectNull reports), and wrap their Execute calls in Setup_Disable and
''' Setup_RestoreState.
''' </summary>
<Serializable()>
Public Class AutomateSettings

    Public Const PROCESS_LOADFILE As Short = 0

    Public Const PROCESS_UNDOJOB As Short = 1

    Public Const PROCESS_DUPLICATES As Short = 2

    Public Const PROCESS_FIELDFORMATTING As Short = 3

    Public Const PROCESS_CORRECTION As Short = 4

    Public Const PROCESS_MOVEUPDATE As Short = 5

    Public Const PROCESS_GEOCODING As Short = 6

    Public Const PROCESS_FILTER As Short = 7
    Public Const PROCESS_PCT As Short = 8

    Public Const PROCESS_SORT As Short = 9
    Public Const PROCESS_GENDERIZE As Short = 10

    Public Const PROCESS_DEMOGRAPHICSREPORT As Short = 11

    Public Const PROCESS_QRCAMPAIGN As Short = 12
    Public Const PROCESS_EMAIL_VALIDATION As Short = 13
    Public Const PROCESS_PHONE_VALIDATION As Short = 14
    Public Const PROCESS_EXTENDEDEXPORT As Short = 15
    Public Const PROCESS_SQLEXPORT As Short = 16
    Public Const PROCESS_REGULAREXPORT As Short = 17
    Public Const PROCESS_SAVEJOB As Short = 18

    ''' <summary>
    ''' filterIndex is set to -1 by the constructor rather than by an initializer.
    ''' </summary>
    Public Property filterIndex As Integer
    ''' <summary>
    ''' The language is read once, when the settings are created, so a later language change does
    ''' not update it.
    ''' </summary>
    Public Property reportLanguage As Integer = GetWhatIsCurrentLanguage()
    Public Property filterMailingLegacy As Boolean = False
    ''' <summary>
    ''' ProcessOrder holds the PROCESS_ codes above in a first-in-first-out queue, so steps are
    ''' dequeued in the order they were enqueued.
    ''' </summary>
    Public Property ProcessOrder As New Queue(Of Short)
    Public Sub New()
        filterIndex = -1
    End Sub
End Class

<Serializable()>
Public Class UndoOptions

    Public Property correction As Boolean = False
    Public Property moveUpdate As Boolean = False
    Public Property geocode As Boolean = False
    Public Property filter As Boolean = False
    Public Property sort As Boolean = False
    Public Sub New()

    End Sub
End Class

Public Class JobInformation
    Public JOBNAME As String
#Disable Warning IDE0044 ' Add readonly modifier
    ''' <summary>
    ''' ScriptIgnore keeps jobLoaded out of JSON produced by JavaScriptSerializer; the same applies
    ''' to filename, WorkName and path below.
    ''' </summary>
    <Web.Script.Serialization.ScriptIgnore>
    Public jobLoaded As Boolean
    <Web.Script.Serialization.ScriptIgnore>
    Public filename, WorkName, path As String
#Enable Warning IDE0044 ' Add readonly modifier
    Public DupeDone As Boolean
    Public LastState As Short
    Public PreviousState As Short
    Public DisabledState As Boolean
    Public addressFields As String
    Public recordcount As Long
    Public fieldCount As Integer

    Public mailingDate As Date
    Public dmdValidFrom, dmdValidTo As Date
    Public dmdAuditCode As String
    Public DMDSerialNum As String
    Public containerPrintJobName, containerPrintFileName As Boolean

    Public currentCountryMode As String
    Public ucaseCompleted As Boolean
    Public filterCompleted As Boolean
    Public PCTMode As Boolean
    Public dontRenameFields As Boolean
    Public dupeCheckCompleted As Boolean
    Public abortDupeProgressing As Boolean
    Public CustomerIndex As Short
    Public company, mailOnBeHalf As Customer
    'automation
    Public sortCustomText As String
    Public sortCustomerReference As String


    'Ireland only


    Public SOMId As String
    'Bulgaria only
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
    Public geoCodeOptions As New GeocodingOptions

    Public QRCampaignID As Integer
    Public lookupAutoSaveFileName As String
    Public mdo As EFileOptions
    Public soptions As USSortOptions

    Public USCorrectionOptions As USCorrectionOptions
    Public UNDOCUMENTED_OVERIDE_AND_CREATE_MAILING_PLAN As Boolean

    Public caCorrectionOptions, postalCACorrectionOptions As CACorrectionOptions
    Public CASortOptions As CASortOptions
    Public CASortResults As CASortResults
    ''' <summary>
    ''' The constructor does not create inputFileOptions, so it stays Nothing until it is assigned.
    ''' </summary>
    Public inputFileOptions() As InputFileOptions
    Public dupeOptions As DupeOptions
    Public mergedFiles As New MergedFiles

    Public Sub New()
        ' The option objects are created here so a new job starts with non-null defaults. If any
        ' step throws, the message box is shown and the fields after the failing step stay
        ' Nothing.
        Try
            company = New Customer()
            mailOnBeHalf = New Customer()

            caCorrectionOptions = New CACorrectionOptions()
            postalCACorrectionOptions = New CACorrectionOptions
            CASortOptions = New CASortOptions()
            CASortResults = New CASortResults()
            USCorrectionOptions = New USCorrectionOptions()
            ' The US correction options are filled from their defaults straight after creation.
            USCorrectionOptions.LoadFromDefaults()
            dupeOptions = New DupeOptions()
            soptions = New USSortOptions
            mdo = New EFileOptions
            jobLoaded = False
            abortDupeProgressing = False
            mailingDate = Now()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, "iAddress™")
        End Try

    End Sub

    ''' <summary>
    ''' Joins the input file names of the non-null entries with single spaces. The first entry keeps
    ''' originalInputFile as stored, and each later one goes through StripPathName, so entries A,
    ''' Nothing, B give A followed by a space and StripPathName(B). inputFileOptions must be
    ''' assigned first, because For Each over Nothing throws.
    ''' </summary>
    Public Function GetAllInputFilesSeperatedByASpace() As String
        Dim allfiles As String = ""
        For Each inputOpt As InputFileOptions In inputFileOptions
            If inputOpt IsNot Nothing Then
                If String.IsNullOrEmpty(allfiles) Then
                    allfiles = inputOpt.originalInputFile
                Else
                    allfiles = allfiles & " " & StripPathName(inputOpt.originalInputFile)
                End If
            End If
        Next
        D.FileLog(D.LOG_FILE_GENERIC, "GetAllInputFiles=" & allfiles)
        Return allfiles
    End Function

End Class

Public Class MergedFileDetails
    ''' <summary>
    ''' FileName and MergeId can be set only by a constructor; Removed can later change through
    ''' remove().
    ''' </summary>
    Public ReadOnly FileName As String
    Public ReadOnly MergeId As Integer
    Public Removed As Boolean

    ''' <summary>
    ''' This constructor leaves FileName as Nothing, MergeId as 0 and Removed as False.
    ''' </summary>
    Public Sub New()

    End Sub

    Public Sub New(inFileName As String, inMergeId As Integer)
        Me.New(inFileName, inMergeId, False)
    End Sub

    Public Sub New(inFileName As String, inMergeId As Integer, inRemoved As Boolean)
        FileName = inFileName
        MergeId = inMergeId
        Removed = inRemoved
    End Sub

    Public Sub remove()
        Removed = True
    End Sub

End Class

Public Class MergedFiles
    ''' <summary>
    ''' Entries stay in insertion order, flagged ones included, so a list position and a merge id
    ''' are different numbers.
    ''' </summary>
    Public ReadOnly list As New List(Of MergedFileDetails)
    ''' <summary>
    ''' lastMergeID is the highest id handed out or loaded; only clear() lowers it.
    ''' </summary>
    Public lastMergeID As Integer = 0
    Public ReadOnly Property activeCount As Integer
        Get
            Return list.Where(Function(md) Not md.Removed).Count()
        End Get
    End Property

    Public Sub New()
    End Sub

    ''' <summary>
    ''' The counter is incremented before use, so the first id is 1, then 2, and so on.
    ''' </summary>
    Public Sub add(inFileName As String)
        lastMergeID += 1
        list.Add(New MergedFileDetails(inFileName, lastMergeID))
    End Sub

    ''' <summary>
    ''' lastMergeID keeps the maximum, so adding ids 3 and then 1 leaves it at 3, and the next
    ''' add(name) gets 4.
    ''' </summary>
    Public Sub add(mfd As MergedFileDetails)
        list.Add(mfd)
        If mfd.MergeId > lastMergeID Then lastMergeID = mfd.MergeId
    End Sub

    Public Function countIncludingRemoved() As Integer
        Return list.Count
    End Function

    Public Function countActive() As Integer
        Return activeCount
    End Function

    Public Function GetLastMergeID() As Integer
        Return lastMergeID
    End Function

    ''' <summary>
    ''' This only looks ahead; it does not reserve the id.
    ''' </summary>
    Public Function GetNextMergeID() As Integer
        Return lastMergeID + 1
    End Function

    ''' <summary>
    ''' Deletes the first entry with the id, unlike removeLast, which only flags it. The method
    ''' returns straight after list.Remove, so the For Each never continues over the changed list.
    ''' An unknown id does nothing.
    ''' </summary>
    Public Sub Remove(inMergFileID As Integer)
        For Each md As MergedFileDetails In list
            If md.MergeId = inMergFileID Then
                list.Remove(md)
                Return
            End If
        Next
    End Sub

    ''' <summary>
    ''' The last entry is flagged rather than deleted, so its id still counts in lastMergeID and
    ''' getListOfMergeFileID. On an empty list, Last throws InvalidOperationException.
    ''' </summary>
    Public Sub removeLast()
        list.Last.remove()
    End Sub

    ''' <summary>
    ''' Maps a merge id to its index in list. A negative value comes back unchanged (-1 gives -1),
    ''' and any other id that is not found throws. With ids [1,2,4], an argument of 4 returns 2.
    ''' </summary>
    Public Function GetListPosition(mergeFileNumber As Integer) As Integer
        If mergeFileNumber < 0 Then Return mergeFileNumber
        For i As Integer = 0 To list.Count - 1 Step 1
            If list(i).MergeId = mergeFileNumber Then Return i
        Next
        Throw New IndexOutOfRangeException(String.Format(Lt("{0} is not a valid merge file number"), mergeFileNumber))
    End Function

    ''' <summary>
    ''' Reverses GetListPosition. A position outside 0 to Count-1 comes back unchanged, so with 3
    ''' entries, 5 returns 5.
    ''' </summary>
    Public Function GetMergeNumberFromListPosition(listPosition As Integer) As Integer
        If (listPosition < 0) OrElse (listPosition >= list.Count) Then Return listPosition
        Return list(listPosition).MergeId
    End Function

    ''' <summary>
    ''' Resetting lastMergeID makes ids restart at 1 after clear.
    ''' </summary>
    Friend Sub clear()
        list.Clear()
        lastMergeID = 0
    End Sub

    ''' <summary>
    ''' Flagged entries are still found; an unknown id gives "".
    ''' </summary>
    Friend Function getFileName(inMergFileID As Integer) As String
        Dim fd As MergedFileDetails = list.Find(Function(md) md.MergeId = inMergFileID)

        If fd IsNot Nothing Then Return fd.FileName

        Return ""
    End Function

    ''' <summary>
    ''' The ids of flagged entries are included.
    ''' </summary>
    Friend Function getListOfMergeFileID() As Integer()
        Return (From md As MergedFileDetails In list Select md.MergeId).ToArray
    End Function

    ''' <summary>
    ''' Builds a new list of only the unflagged entries, whereas getListWithRemoved returns the live
    ''' list itself.
    ''' </summary>
    Friend Function getList() As IEnumerable(Of Object)
        Dim activeMergedFileList As New List(Of MergedFileDetails)

        For Each mergeFile As MergedFileDetails In list
            If Not mergeFile.Removed Then activeMergedFileList.Add(mergeFile)
        Next

        Return activeMergedFileList
    End Function

    Friend Function getListWithRemoved() As IEnumerable(Of Object)
        Return list
    End Function

    ''' <summary>
    ''' Rows are appended through add(md), so lastMergeID follows the highest fileNumber. When there
    ''' is no "removed" column, every row loads as active. fileNumber is parsed from its text, so
    ''' non-numeric text makes Convert.ToInt32 throw FormatException.
    ''' </summary>
    Friend Sub load(dt As DataTable)
        For Each row As DataRow In dt.Rows
            Dim md As MergedFileDetails

            If dt.Columns.Contains("removed") Then
                md = New MergedFileDetails(inFileName:=row("fileName").ToString,
                                           inMergeId:=Convert.ToInt32(row("fileNumber").ToString),
                                           inRemoved:=GetAnyBoolean(row("removed").ToString))
            Else
                md = New MergedFileDetails(inFileName:=row("fileName").ToString,
                                           inMergeId:=Convert.ToInt32(row("fileNumber").ToString),
                                           inRemoved:=False)
            End If
            add(md)
        Next
    End Sub

    ''' <summary>
    ''' With a.csv active, b.csv flagged and c.csv active, the result is "a.csv c.csv". Trim drops
    ''' the trailing space, and with no active files the result is "".
    ''' </summary>
    Friend Function getFileNameStringList() As String
        Dim allFiles As String = ""

        For Each mergeFile As MergedFileDetails In list
            If Not mergeFile.Removed Then
                allFiles &= mergeFile.FileName & " "
            End If
        Next

        Return allFiles.Trim
    End Function

End Class

Friend Class jobWizard
    Implements IDisposable


    ''' <summary>
    ''' EObj is Nothing after a failed construction or after Dispose, so each public method checks
    ''' it first.
    ''' </summary>
    Private EObj As jobWiz.member

    ''' <summary>
    ''' Unlike Execute, this forwards the call without Setup_Disable or Setup_RestoreState, and it
    ''' returns String.Empty when there is no member.
    ''' </summary>
    Public Function ExecutePart(ByRef part As Short, ByRef subSection As Short, ByRef inputOptions As String) As String


        If EObj IsNot Nothing Then
            Return EObj.ExecutePart(part, subSection, inputOptions)
        Else : Return String.Empty
        End If

    End Function

    ''' <summary>
    ''' Setup_RestoreState runs in Finally whether or not EObj existed and whether or not Execute
    ''' threw.
    ''' </summary>
    Public Sub Execute(ByRef val_Renamed As String, inputOptions As String)

        Try
            If EObj IsNot Nothing Then
                Setup_Disable()
                EObj.Execute(val_Renamed, inputOptions)
            End If
        Finally
            Setup_RestoreState()
        End Try

    End Sub

    Public Function GetFilename() As String


        If EObj IsNot Nothing Then
            Return EObj.GetFilename
        Else : Return String.Empty
        End If

    End Function

    Public Function GetRunAutomation() As Boolean


        If EObj IsNot Nothing Then
            Return EObj.GetRunAutomation
        Else : Return False
        End If

    End Function

    ''' <summary>
    ''' On any failure EObj becomes Nothing and a fatal message is raised, after which ObjectNull
    ''' returns True.
    ''' </summary>
    Private Sub Class_Initialize_Renamed()

        Try
            EObj = New jobWiz.member


        Catch
            EObj = Nothing
            IAddressMessage(Err, MessageType.mtFatal, Lt("Unable to Create CA Job Wizard Control"), Lt("Failed to Load CA Job Wizard"))
        End Try

    End Sub

    Sub New()

        MyBase.New()
        Class_Initialize_Renamed()

    End Sub

    Protected Overrides Sub Finalize()
        MyBase.Finalize()
    End Sub

    Private Sub Class_Terminate_Renamed()

        EObj = Nothing

    End Sub

    Public Function ObjectNull() As Boolean

        Return EObj Is Nothing

    End Function

#Region "IDisposable Support"
    ''' <summary>
    ''' disposedValue makes repeated Dispose calls do nothing.
    ''' </summary>
    Private disposedValue As Boolean = False ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                ' Disposing only drops the reference; no cleanup method is called on the member.
                EObj = Nothing
            End If
            Me.disposedValue = True
        End If
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
#Disable Warning IDE1006 ' Naming Styles
    Public Sub Dispose() Implements IDisposable.Dispose
#Enable Warning IDE1006 ' Naming Styles

        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
        ' Finalization is suppressed because Dispose has already run.
        GC.SuppressFinalize(Me)
    End Sub
#End Region




End Class

Friend Class JobWizardUS
    Implements IDisposable

    Private JWizUS As jobWizUS.member

    Public Function ExecutePart(ByVal part As Short, ByRef inputOptions As String, parentCentreLocation As Point) As String

        ' The DisabledState is captured before Setup_Disable, so a call made while already
        ' disabled does not restore state an outer caller still needs; state is restored only if
        ' it was False on entry.
        Dim previousPauseState As Boolean = ImpFile.DisabledState
        Try
            Setup_Disable()
            If JWizUS IsNot Nothing Then
                ' A Return inside Try still runs the Finally block.
                Return JWizUS.ExecutePart(part, inputOptions, parentCentreLocation)
            Else : Return System.String.Empty
            End If
        Finally
            If previousPauseState = False Then Setup_RestoreState()
        End Try
    End Function

    Public Sub Execute(ByRef val_Renamed As String, ByRef inputOptions As String, parentCentreLocation As Point)

        Dim previousPauseState As Boolean = ImpFile.DisabledState
        ' When JWizUS is Nothing, nothing is disabled or restored.
        If JWizUS IsNot Nothing Then
            Try
                Setup_Disable()
                'Note: update JobWizardUS.vb too.
                JWizUS.Execute(val_Renamed, inputOptions, parentCentreLocation)
            Catch ex As Exception
                ' Only error number 450 produces the out-of-date message; other exceptions end in
                ' this Catch without a message.
                If Err.Number = 450 Then
                    GenericError(Err, "US Job Wizard is out of date, please update.")
                End If
            Finally
                If previousPauseState = False Then Setup_RestoreState()
            End Try
        End If
    End Sub

    Public Sub CancelWizard()
        If JWizUS IsNot Nothing Then
            JWizUS.CancelWizard()
        End If
    End Sub

    Public Function GetFilename() As String
        ' The default stays "" when there is no member, as GetRunAutomation below stays False.
        GetFilename = ""

        If JWizUS IsNot Nothing Then
            GetFilename = JWizUS.GetFilename
        End If
    End Function

    Public Function GetRunAutomation() As Boolean
        GetRunAutomation = False

        If JWizUS IsNot Nothing Then
            GetRunAutomation = JWizUS.GetRunAutomation
        End If
    End Function

    Sub New()
        MyBase.New()
        Try
            JWizUS = New jobWizUS.member

        Catch ex As Exception
            ' On failure the member is left as Nothing and the error is reported with code
            ' IADDUSJW:0001.
            JWizUS = Nothing
            GenericException(ex, "IADDUSJW:0001", Lt("Unable to Create US Job Wizard Control"), Lt("Failed to Load US Job Wizard"))
        End Try
    End Sub

    Function ObjectNull() As Boolean
        ObjectNull = False
        ' This is True after a failed construction or after Dispose.
        If JWizUS Is Nothing Then
            ObjectNull = True
        End If
    End Function

#Region "IDisposable Support"
    Private disposedValue As Boolean = False ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                ' As in jobWizard, disposing only drops the reference to the member.
                JWizUS = Nothing
            End If
            Me.disposedValue = True
        End If
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose

        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
