Option Compare Text

''' <summary>
''' USPS Domestic zone matrix
''' Zone matrix are stored a one dimenesional array using a formula to identify the index.
''' 6 letters represent the zones and a '0' represents a no-price for that zone
''' </summary>
Public Class ZoneMatrix
    ''' <summary>
    ''' Complete list. May be null until it is loaded or if out of memory
    ''' </summary>
    ''' <remarks></remarks>
    Private preload() As Char = Nothing
    Private zmDate As String
    ''' <summary>
    ''' Indexed by the three-digit origin prefix, which stays below 1000, so 2000 slots always
    ''' suffice.
    ''' </summary>
    Private statsCount(ZONEMATRIXMAX - 1) As UInt32
    ''' <summary>
    ''' Holds the zone digits 0 to 9 and the DDU, DSCF and DADC entry counters, which share slots 1
    ''' to 3.
    ''' </summary>
    Private zonesCount(ZONECOUNTMAX - 1) As UInt32
    ''' <summary>
    ''' Each origin row is 2000 chars, a zone and an info char for each of 1000 destinations; the
    ''' highest index used is just under 2,000,000.
    ''' </summary>
    Const ZONEMATRIXSIZE As Integer = 8000000
    Const ZONEMATRIXMAX As Integer = 2000
    Const ZONECOUNTMAX As Integer = 10
    Const ZONECOUNTDDU As Integer = 1
    Const ZONECOUNTDSCF As Integer = 2
    Const ZONECOUNTDADC As Integer = 3

    ''' <summary>
    ''' Loads the Zone matrix
    ''' </summary>
    ''' <param name="path">Full path of the ZONEMATRIX.dat file</param>
    ''' <remarks>Throws exception on error</remarks>
    Public Sub Load(path As String)
        'Processing on single loads is temporary until a plan is is made for the performance hit for the 
        'server version. The full load is much faster but requires more memeory for the duration of the load
        If preload Is Nothing Then
            ' The buffer is reused on a reload; the fill below clears rows from an earlier file.
            ReDim preload(ZONEMATRIXSIZE - 1)
        End If

        'Check for out of memory
        If preload Is Nothing Then
            Throw New OverflowException("Out of Memory")
        End If

        'init matrix
        For i As Integer = 0 To preload.Length - 1
            preload(i) = "*"c
        Next

        ' The first line is a header; zone rows start at the second line.
        Dim lines() As String = IO.File.ReadAllLines(path)
        'May contain empty lines at EOF
        If lines.Length > 0 Then zmDate = lines(0).Substring(0, Math.Min(8, lines(0).Length))
        For i As Integer = 1 To lines.Length - 1
            Dim line As String = lines(i)
            If Not String.IsNullOrEmpty(line) Then
                Dim sZipCode As Integer = Integer.Parse(line.Substring(0, 3))
                Dim sZones As String = line.Substring(3)
                ' Each row is copied from destination 001 onward, so the row's chars must be in
                ' destination order. Origin 005 starts at 4 * 2000 = 8000.
                Dim index As Integer = ZipPositionIndex(sZipCode, 1)
                For j As Integer = 0 To sZones.Length - 1
                    preload(index + j) = sZones(j)
                Next
            End If
        Next

    End Sub

    ''' <summary>
    ''' Return the zone answer for a given zip-to-zip
    ''' </summary>
    ''' <param name="zip"></param>
    ''' <param name="zipDestination"></param>
    ''' <returns>A character but returned as string to allow for no result, default")")</returns>
    Public Function FindZoneAns(zip As String, zipDestination As String, entryZone As String) As String
        'Not loaded
        If preload Is Nothing Then
            Return ""
        End If

        ' Only the three-digit prefix is used; Integer.Parse throws if it is not numeric.
        zip = zip.Substring(0, Math.Min(3, zip.Length))
        zipDestination = zipDestination.Substring(0, Math.Min(3, zipDestination.Length))
        Dim z1 As Integer = Integer.Parse(zip)
        Dim z2 As Integer = Integer.Parse(zipDestination)
        Dim zone As String
        'Local matrix zone 8
        If z1 < 5 OrElse z2 < 5 Then
            Return "8"
        Else
            statsCount(z1) += 1UI

            Dim idx As Integer = ZipPositionIndex(z1, z2)
            Dim zmZone As Char = preload(idx)
            Dim zmInfo As Char = preload(idx + 1)
            Select Case zmInfo
                Case "*"c, "1"c, "a"c, "e"c, "b"c
                    zone = CStr(zmZone)
                Case " "c
                    zone = CStr(zmZone)
                Case Else
                    zone = CStr(zmZone) & CStr(zmInfo)
            End Select
            ' Option Compare Text makes these matches case-insensitive.
            Select Case entryZone
                Case "DDU"
                    zonesCount(ZONECOUNTDDU) += 1UI
                Case "DSCF"
                    zonesCount(ZONECOUNTDSCF) += 1UI
                Case "DADC"
                    zonesCount(ZONECOUNTDADC) += 1UI
                Case Else
                    'stats
                    Dim val As Integer
                    ' Two-char zones fail the parse and are not counted.
                    If Integer.TryParse(zone, val) Then
                        zonesCount(val) += 1UI
                    End If
            End Select
            ' This runs after counting, so a "0" zone is still counted in slot 0.
            If zone = "0" Then zone = "8" 'When we use the price as zone this will force a range in the range slider on geo chart
            Return zone
        End If
    End Function

    Private Function ZipPositionIndex(z1 As Integer, z2 As Integer) As Integer
        ' Origin 100 to destination 200 gives 99 * 2000 + 2 * 199 = 198,398; the info char sits at
        ' 198,399.
        Return (z1 - 1) * 2000 + 2 * (z2 - 1)
    End Function
End Class
