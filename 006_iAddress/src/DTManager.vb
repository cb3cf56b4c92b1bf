' Loads a job's work database and two reference databases into in-memory DataTables and exposes
' them read-only, along with county, zone matrix and delivery statistics objects. The constructor
' either fills all nine tables or clears them all, so IsLoaded is a single success check.
' LoadCityState must then run on a loaded instance before the A/C and B/D lookups, because it
' builds the zip-keyed CR code maps those lookups read. It also merges CR codes across label list
' L001 mappings. Dispose releases the tables.
Imports System.Data.OleDb

Public Class DTManager
    Implements IDisposable

    Private disposedValue As Boolean ' To detect redundant calls

    ''' <summary>
    ''' These nine tables are filled only by the constructor and released by ClearDataTables. The
    ''' getters hand out these same instances, so callers hold tables that Dispose later releases.
    ''' </summary>
    Private _Addlist As DataTable
    Private _Pallet As DataTable
    Private _Tray As DataTable
    Private _Bundle As DataTable
    Private _SubSortDetails As DataTable
    Private _QualReportBody As DataTable
    Private _CityState_PreferedCityName As DataTable
    Private _CityState_DetailRecords As DataTable
    Private _CINInfo As DataTable
    Private _CountyFile As CacheCounty
    Private _ZoneMatrix As ZoneMatrix
    Private _DeliveryStatistics As DeliveryStatistics
    ''' <summary>
    ''' Zip-keyed maps built by LoadCityState. The L001 map starts with the CR codes from
    ''' Detail_Records and then gains codes copied across label-list mappings. The Pure map keeps
    ''' only the file values, and the name map holds preferred city names. All three are Nothing
    ''' until LoadCityState runs.
    ''' </summary>
    Private _CityStateMapL001 As Dictionary(Of String, String)
    Private _CityStateMapPure As Dictionary(Of String, String)
    Private _CityStateNameMap As Dictionary(Of String, String)

    Public ReadOnly Property Addlist As DataTable
        Get
            Return _Addlist
        End Get
    End Property

    Public ReadOnly Property Pallet As DataTable
        Get
            Return _Pallet
        End Get
    End Property

    Public ReadOnly Property Tray As DataTable
        Get
            Return _Tray
        End Get
    End Property

    Public ReadOnly Property Bundle As DataTable
        Get
            Return _Bundle
        End Get
    End Property

    Public ReadOnly Property SubSortDetails As DataTable
        Get
            Return _SubSortDetails
        End Get
    End Property

    Public ReadOnly Property QualReportBody As DataTable
        Get
            Return _QualReportBody
        End Get
    End Property

    Public ReadOnly Property CityState_PreferedCityName As DataTable
        Get
            Return _CityState_PreferedCityName
        End Get
    End Property

    Public ReadOnly Property CityState_DetailRecords As DataTable
        Get
            Return _CityState_DetailRecords
        End Get
    End Property

    Public ReadOnly Property CINInfo As DataTable
        Get
            Return _CINInfo
        End Get
    End Property

    Public Property CountyFile As CacheCounty
        Get
            Return _CountyFile
        End Get
        Set(ByVal value As CacheCounty)
            _CountyFile = value
        End Set
    End Property

    Public Property ZoneMatrix As ZoneMatrix
        Get
            Return _ZoneMatrix
        End Get
        Set(ByVal value As ZoneMatrix)
            _ZoneMatrix = value
        End Set
    End Property

    Public Property DeliveryStatistics As DeliveryStatistics
        Get
            Return _DeliveryStatistics
        End Get
        Set(ByVal value As DeliveryStatistics)
            _DeliveryStatistics = value
        End Set
    End Property

    Private Property CityStateMapL001 As Dictionary(Of String, String)
        Get
            Return _CityStateMapL001
        End Get
        Set(ByVal value As Dictionary(Of String, String))
            _CityStateMapL001 = value
        End Set
    End Property

    Private Property CityStateMapPure As Dictionary(Of String, String)
        Get
            Return _CityStateMapPure
        End Get
        Set(ByVal value As Dictionary(Of String, String))
            _CityStateMapPure = value
        End Set
    End Property

    Private Property CityStateNameMap As Dictionary(Of String, String)
        Get
            Return _CityStateNameMap
        End Get
        Set(ByVal value As Dictionary(Of String, String))
            _CityStateNameMap = value
        End Set
    End Property


    Public Sub New()
        ' Delegates to the main constructor with the current work file name and US data folder.
        Me.New(ImpFile.WorkName, GetUSDataCurrentPath())
    End Sub

    Public Sub New(workFileName As String, usDataFolder As String)
        Try
            ' The helper objects are created before any file is opened, so they exist even when
            ' the table load fails, unless one of their own constructors throws.
            Me.CountyFile = New CacheCounty
            Me.ZoneMatrix = New ZoneMatrix
            Me.DeliveryStatistics = New DeliveryStatistics
            ' Only a work file ending in .pjf64, compared case-insensitively, is read; any other
            ' name leaves every table Nothing.
            If workFileName.ToLower.EndsWith(".pjf64") Then
                'Addlist, Pallet, Tray, Bundle, SubSortDetails, QualReportBody
                Using DBO As New DBOLE(workFileName, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READ, False, "")
                    _Addlist = DBO.GetDataTable("SELECT * FROM [addlist]")
                    _Pallet = DBO.GetDataTable("SELECT * FROM [Pallet]")
                    _Tray = DBO.GetDataTable("SELECT * FROM [TRAY]")
                    _Bundle = DBO.GetDataTable("SELECT * FROM [BUNDLE]")
                    _SubSortDetails = DBO.GetDataTable("SELECT * FROM [SubSortDetails]")
                    _QualReportBody = DBO.GetDataTable("SELECT * FROM [Qual_Report_Body]")
                End Using
                'CityState_PreferedCityName, CityState_DetailRecords,
                Using dbo As New DBOLE(AddDirSep(usDataFolder) & "CityState.mdb", DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ, False, "")
                    _CityState_PreferedCityName = dbo.GetDataTable("SELECT * FROM Prefered_City_Name")
                    _CityState_DetailRecords = dbo.GetDataTable("SELECT * FROM Detail_Records")
                End Using
                'CINInfo
                Using DBO As DBOLE = New DBOLE(AddDirSep(usDataFolder) & "pave.mdb", DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ, False, String.Empty)
                    _CINInfo = DBO.GetDataTable("SELECT * FROM [CIN_INFOJ]")
                End Using
            Else
                ClearDataTables()
            End If

        Catch ex As Exception
            ' Any exception while opening or reading discards the tables already read, so IsLoaded
            ' returns False instead of reporting a partial load. The exception is not rethrown.
            ClearDataTables()
        End Try
    End Sub

    ''' <summary>
    ''' Disposes each table that exists and sets its field to Nothing. Repeated calls do nothing
    ''' further, because every field is already Nothing.
    ''' </summary>
    Private Sub ClearDataTables()
        If _Addlist IsNot Nothing Then _Addlist.Dispose()
        _Addlist = Nothing
        If _Pallet IsNot Nothing Then _Pallet.Dispose()
        _Pallet = Nothing
        If _Tray IsNot Nothing Then _Tray.Dispose()
        _Tray = Nothing
        If _Bundle IsNot Nothing Then _Bundle.Dispose()
        _Bundle = Nothing
        If _SubSortDetails IsNot Nothing Then _SubSortDetails.Dispose()
        _SubSortDetails = Nothing
        If _QualReportBody IsNot Nothing Then _QualReportBody.Dispose()
        _QualReportBody = Nothing
        If _CityState_PreferedCityName IsNot Nothing Then _CityState_PreferedCityName.Dispose()
        _CityState_PreferedCityName = Nothing
        If _CityState_DetailRecords IsNot Nothing Then _CityState_DetailRecords.Dispose()
        _CityState_DetailRecords = Nothing
        If _CINInfo IsNot Nothing Then _CINInfo.Dispose()
        _CINInfo = Nothing
    End Sub

    Public Function IsLoaded() As Boolean
        ' Because the constructor keeps either all nine tables or none, this returns True exactly
        ' when the constructor's load succeeded.
        Return Addlist IsNot Nothing AndAlso
            Pallet IsNot Nothing AndAlso
            Tray IsNot Nothing AndAlso
            Bundle IsNot Nothing AndAlso
            SubSortDetails IsNot Nothing AndAlso
            QualReportBody IsNot Nothing AndAlso
            CityState_PreferedCityName IsNot Nothing AndAlso
            CityState_DetailRecords IsNot Nothing AndAlso
            CINInfo IsNot Nothing
    End Function

    Public Class ValidSortDetailSummary
        Public Property JobDetailsID As Integer
        Public Property MailClass As String
        Public Property SortType As Integer
        Public Property PieceType As String
        Public Property BundleMin As Integer
        Public Property BundleMax As Integer
        Public Property Cnt As Integer
    End Class

    ''' <summary>
    ''' Requires a loaded instance, since it iterates CityState_DetailRecords. Each call replaces
    ''' all three maps with new ones, so codes propagated by an earlier call are not kept.
    ''' </summary>
    Public Sub LoadCityState(ByVal usDataFolder As String, ByRef cacheLabelList As CacheLabelList, ByRef soptions As USSortOptions)
        Me.CityStateMapL001 = New Dictionary(Of String, String)
        Me.CityStateMapPure = New Dictionary(Of String, String)
        Me.CityStateNameMap = New Dictionary(Of String, String)

        Dim fullZipstring As String
        Dim citystateFromFile As String
        Dim prefCityNameFromFile As String

        For Each DR As DataRow In Me.CityState_DetailRecords.Rows()
            fullZipstring = FVS(DR, "Zipcode")

            citystateFromFile = FVS(DR, "CR")
            prefCityNameFromFile = FVS(DR, "Prefered_City_Name")

            ' Rows with a blank zip or a blank CR code are skipped. For duplicate zips the last
            ' row read wins, and the name map may store a blank preferred name.
            If String.IsNullOrWhiteSpace(fullZipstring) = False AndAlso String.IsNullOrWhiteSpace(citystateFromFile) = False Then
                Me.CityStateMapL001(fullZipstring) = citystateFromFile
                Me.CityStateMapPure(fullZipstring) = citystateFromFile
                Me.CityStateNameMap(fullZipstring) = prefCityNameFromFile
            End If

        Next

        ' The result maps each label-list key to its list of ZipMapping entries for list L001.
        Dim allLabelListMaps = cacheLabelList.FindAllLabelListMappings("L001")

        ' First pass pushes outward: when a key's own code begins with A or C, every LabelZip
        ' listed under it receives that code. For example, if key K has code "C…" and lists zips
        ' Z1 and Z2, both end up with K's code.
        For Each labelListMapKey As String In allLabelListMaps.Keys
            For Each labelListZip As CacheLabelList.LabelList.ZipMapping In allLabelListMaps(labelListMapKey)
                If Me.IsAorCL001CR(labelListMapKey) AndAlso Me.CityStateMapL001.ContainsKey(labelListMapKey) Then
                    Me.CityStateMapL001(labelListZip.LabelZip) = Me.CityStateMapL001(labelListMapKey)
                End If
            Next
        Next

        ' Second pass pulls inward and sees the first pass's results: a key takes the code of any
        ' listed LabelZip whose code begins with A or C. This overwrites the key's own code, and
        ' when several listed zips qualify, the last one iterated wins.
        For Each labelListMapKey As String In allLabelListMaps.Keys
            For Each labelListZip In allLabelListMaps(labelListMapKey)
                If Me.IsAorCL001CR(labelListZip.LabelZip) AndAlso Me.CityStateMapL001.ContainsKey(labelListZip.LabelZip) Then
                    Me.CityStateMapL001(labelListMapKey) = Me.CityStateMapL001(labelListZip.LabelZip)
                End If
            Next
        Next

    End Sub

    Public Function GetBrokenCityName(ByVal zipCode As String) As String
        Return String.Empty
    End Function


    ''' <summary>
    ''' A zip missing from the map returns False. This checks the L001 map, so it includes codes
    ''' copied by LoadCityState. It throws if LoadCityState has not run, because the map is still
    ''' Nothing.
    ''' </summary>
    Public Function IsAorCL001CR(ByVal zipCode As String) As Boolean
        Dim fullcrRecord As String
        If Not Me.CityStateMapL001.ContainsKey(zipCode) Then
            Return False
        Else
            fullcrRecord = Me.CityStateMapL001(zipCode)
            Return (fullcrRecord.StartsWith("A") OrElse fullcrRecord.StartsWith("C"))
        End If
    End Function

    ''' <summary>
    ''' Reads the Pure map, which holds only the file's codes, so label-list propagation never
    ''' changes this answer.
    ''' </summary>
    Public Function IsAorC5DG(ByVal zipCode As String) As Boolean
        Dim fullcrRecord As String

        If Not Me.CityStateMapPure.ContainsKey(zipCode) Then
            Return False
        Else
            fullcrRecord = Me.CityStateMapPure(zipCode)
            Return (fullcrRecord.StartsWith("A") OrElse fullcrRecord.StartsWith("C"))
        End If
    End Function


    ''' <summary>
    ''' Same lookup as IsAorCL001CR on the L001 map, but it tests for codes beginning with B or D.
    ''' </summary>
    Public Function IsBorDL001CR(ByVal zipCode As String) As Boolean
        Dim fullcrRecord As String
        If Not Me.CityStateMapL001.ContainsKey(zipCode) Then
            Return False
        Else
            fullcrRecord = Me.CityStateMapL001(zipCode)
            Return (fullcrRecord.StartsWith("B") OrElse fullcrRecord.StartsWith("D"))
        End If
    End Function

    ''' <summary>
    ''' B/D counterpart of IsAorC5DG, reading only the file's own codes.
    ''' </summary>
    Public Function IsBorD5DG(ByVal zipCode As String) As Boolean
        Dim fullcrRecord As String
        If Not Me.CityStateMapPure.ContainsKey(zipCode) Then
            Return False
        Else
            fullcrRecord = Me.CityStateMapPure(zipCode)
            Return (fullcrRecord.StartsWith("B") OrElse fullcrRecord.StartsWith("D"))
        End If
    End Function

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        ' The flag makes a second Dispose call a no-op. When disposing is False nothing is
        ' released, since the tables are managed objects.
        If Not Me.disposedValue Then
            If disposing Then
                ClearDataTables()
            End If
            Me.disposedValue = True
        End If
    End Sub

#Region " IDisposable Support "
    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
