' Keeps running residential and business piece counts for each zip and carrier route pair in a
' dictionary that the caller owns. The key is the uppercased concatenation of zip and carrier
' route. AddCarrierRoute creates or updates an entry and adds to its counts, the Find functions
' read the totals back with the same key, and ClearMap empties the dictionary. The instance holds
' no map of its own, so the same dictionary must be passed to every call. Option Compare Text
' makes the rate code comparisons case-insensitive.
Option Compare Text
Imports System.Collections.Generic

Public Class CacheCarrierRoute


#Region "Properties"

    Private _Zip As String = String.Empty
    Public Property Zip() As String
        Get
            Return _Zip
        End Get
        Set(ByVal value As String)
            _Zip = value
        End Set
    End Property

    Private _CarrierRoute As String = String.Empty
    Public Property CarrierRoute() As String
        Get
            Return _CarrierRoute
        End Get
        Set(ByVal value As String)
            _CarrierRoute = value
        End Set
    End Property


    Private _RateCode As String = String.Empty
    Public Property RateCode() As String
        Get
            Return _RateCode
        End Get
        Set(ByVal value As String)
            _RateCode = value
        End Set
    End Property

    Private _TotalResPieces As Long = 0
    Public Property TotalResPieces() As Long
        Get
            Return _TotalResPieces
        End Get
        Set(ByVal value As Long)
            _TotalResPieces = value
        End Set
    End Property
    Private _TotalBusPieces As Long = 0
    Public Property TotalBusPieces() As Long
        Get
            Return _TotalBusPieces
        End Get
        Set(ByVal value As Long)
            _TotalBusPieces = value
        End Set
    End Property


#End Region




#Region "Public Functions"
    ''' <summary>
    ''' The return value flags a problem but never stops the counts from being added. It is False
    ''' when the eLot is blank on a non-FSS piece, or when the stored entry has a different rate
    ''' code. Example: zip "12345" and route "c001" with CR, 10 residential and 2 business pieces,
    ''' creates key "12345C001" holding 10 and 2. A later call with HD and 5 residential pieces
    ''' returns False and leaves 15 and 2.
    ''' </summary>
    Public Function AddCarrierRoute(ByVal zip As String, ByVal carrierRoute As String, ByVal eLot As String, ByVal resPieces As Long, ByVal busPieces As Long, ByVal rateCode As String, ByVal pieceLevel As String, ByRef cacheCarrierRouteMap As Dictionary(Of String, CacheCarrierRoute)) As Boolean

        Dim result As Boolean = True

        'Ensure only specific rate codes are being accounted for
        If rateCode <> "CR" AndAlso rateCode <> "HDP" AndAlso rateCode <> "HD" AndAlso rateCode <> "WS" Then
            ' Any rate code other than CR, HDP, HD or WS returns True at once, and the map is left
            ' unchanged.
            Return True
        End If

        'Check our buffer (Any C for instance will be buffered
        Dim lookupKey = (zip + carrierRoute).ToUpper
        If rateCode = "CR" OrElse rateCode = "HDP" OrElse rateCode = "HD" OrElse rateCode = "WS" Then
            ' A blank or whitespace eLot is accepted only when the piece level is FSS.
            If String.IsNullOrWhiteSpace(eLot) AndAlso pieceLevel <> "FSS" Then
                result = False
            End If
        End If
        'Abstract out totalResidential\business pieces.
        Dim totalResPieces As Long
        Dim totalBusPieces As Long
        If Not cacheCarrierRouteMap.ContainsKey(lookupKey) Then
            'Not Found, default values are set to 0
            If rateCode <> "CR" AndAlso rateCode <> "HDP" AndAlso rateCode <> "HD" AndAlso rateCode <> "WS" Then
                rateCode = ""
            End If
            totalResPieces = 0
            totalBusPieces = 0

            ' The new entry starts with empty strings and zero counts, and is filled in after the
            ' addition below.
            cacheCarrierRouteMap.Add(lookupKey, New CacheCarrierRoute)
        Else
            'Key Exists. Values must be assigned
            If cacheCarrierRouteMap(lookupKey).RateCode <> rateCode Then
                'Rate code buffer lookup
                If rateCode <> "CR" AndAlso rateCode <> "HDP" AndAlso rateCode <> "HD" AndAlso rateCode <> "WS" AndAlso Not String.IsNullOrWhiteSpace(cacheCarrierRouteMap(lookupKey).RateCode) Then
                    rateCode = cacheCarrierRouteMap(lookupKey).RateCode
                ElseIf rateCode <> "CR" AndAlso rateCode <> "HDP" AndAlso rateCode <> "HD" AndAlso rateCode <> "WS" AndAlso String.IsNullOrWhiteSpace(cacheCarrierRouteMap(lookupKey).RateCode) Then
                    rateCode = ""
                Else
                    result = False
                End If
            End If


            ' Existing totals are carried forward, so each call adds to what earlier calls stored
            ' for the same key.
            totalResPieces = cacheCarrierRouteMap(lookupKey).TotalResPieces
            totalBusPieces = cacheCarrierRouteMap(lookupKey).TotalBusPieces
        End If

        'We add together the values
        totalResPieces = totalResPieces + resPieces
        ' Both totals are Long, so large accumulated counts do not need Integer range.
        totalBusPieces = totalBusPieces + busPieces

        'reassign our map to reflect the counter
        cacheCarrierRouteMap(lookupKey).TotalResPieces = totalResPieces
        cacheCarrierRouteMap(lookupKey).TotalBusPieces = totalBusPieces
        cacheCarrierRouteMap(lookupKey).Zip = zip
        cacheCarrierRouteMap(lookupKey).CarrierRoute = carrierRoute
        ' The stored rate code is replaced by this call's code even when a mismatch has set the
        ' result to False.
        cacheCarrierRouteMap(lookupKey).RateCode = rateCode

        Return result
    End Function

    Public Function FindTotalPieces(ByVal zip As String, ByVal carrierRoute As String, ByRef cacheCarrierRouteMap As Dictionary(Of String, CacheCarrierRoute)) As Long
        Dim lookupKey = (zip + carrierRoute).ToUpper
        Dim result As CacheCarrierRoute = Nothing
        If cacheCarrierRouteMap.TryGetValue(lookupKey, result) Then
            ' Returns the combined count; with 15 residential and 2 business pieces stored, the
            ' result is 17.
            Return result.TotalResPieces + result.TotalBusPieces
        Else
            ' A pair that was never added returns 0, the same as a pair whose counts add up to
            ' zero.
            Return 0   'Not Found
        End If


    End Function

    ''' <summary>
    ''' Uses the same key rule as AddCarrierRoute, so case differences in the zip or route still
    ''' find the entry.
    ''' </summary>
    Public Function FindTotalResPieces(ByVal zip As String, ByVal carrierRoute As String, ByRef cacheCarrierRouteMap As Dictionary(Of String, CacheCarrierRoute)) As Long
        Dim lookupKey = (zip + carrierRoute).ToUpper
        Dim result As CacheCarrierRoute = Nothing
        If cacheCarrierRouteMap.TryGetValue(lookupKey, result) Then
            Return result.TotalResPieces
        Else
            Return 0   'Not Found
        End If


    End Function

    Public Function FindTotalBusPieces(ByVal zip As String, ByVal carrierRoute As String, ByRef cacheCarrierRouteMap As Dictionary(Of String, CacheCarrierRoute)) As Long
        Dim lookupKey = (zip + carrierRoute).ToUpper
        Dim result As CacheCarrierRoute = Nothing
        If cacheCarrierRouteMap.TryGetValue(lookupKey, result) Then
            Return result.TotalBusPieces
        Else
            Return 0   'Not Found
        End If

    End Function

    ''' <summary>
    ''' Removes every entry from the caller's dictionary; the counts start again from zero on the
    ''' next AddCarrierRoute.
    ''' </summary>
    Public Sub ClearMap(ByRef cacheCarrierRouteMap As Dictionary(Of String, CacheCarrierRoute))
        cacheCarrierRouteMap.Clear()
    End Sub
    ''' <summary>
    ''' Instances are used both to call these methods and as the dictionary values holding per-route
    ''' totals.
    ''' </summary>
    Public Sub New()

    End Sub

#End Region



End Class
