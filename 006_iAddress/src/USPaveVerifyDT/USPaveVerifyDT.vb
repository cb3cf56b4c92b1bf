' Validates and normalizes the caller's US sort options, then runs sort verification on a work
' file. Because of Option Compare Text, string checks such as "NON_PROFIT", "PARCEL" and "F"
' ignore case. DoExecute calls FixUSSortOptions first and stops with an "F - " message if the
' settings are rejected. Next it fills price tables from the postage verify database. It then
' opens a DTManager on the work file, loads class-specific lookups through LoadAllCaches and loads
' city/state labels. Only then does it hand everything to the sort verifier and return "V".
Option Compare Text


Namespace USPaveVerifyDT
Public Class USPaveVerifyDT
    Implements IDisposable
    Dim cacheLookup As CachePriceTables

    Public Sub New()

    End Sub

    ''' <summary>
    ''' The result is "V" on success, an "F - " message for rejected settings, or LoadAllCaches'
    ''' error text; soptions is changed in place, so the caller keeps the normalized settings.
    ''' </summary>
    Public Function DoExecute(ByRef soptions As USSortOptions, ByRef mdo As EFileOptions, ByVal workFileName As String, ByVal postagePath As String) As String

        If Not FixUSSortOptions(soptions, mdo) Then
            'verify failed
            Return Le("F - ") & Lt("Invalid User Settings")
        End If
        cacheLookup = New CachePriceTables
        ' The verify database is opened read-only and only for caching, and it is closed before
        ' the work file is opened.
        Using pave As DBOLE = New DBOLE(postagePath & "US_POSTAGE_VERIFY.mdb", DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ, False, "")
            cacheLookup.CacheAll(soptions, pave)
        End Using
        'process each piece
        Using dtm As New DTManager(workFileName, postagePath)
            ' Any non-blank text here is returned as is, and verification never runs.
            Dim cacheError = LoadAllCaches(soptions, dtm, postagePath)
            If Not String.IsNullOrWhiteSpace(cacheError) Then Return cacheError
            Using clList As CacheLabelList = New CacheLabelList(postagePath & "Pave.mdb")
                dtm.LoadCityState(postagePath, clList, soptions)
                USSortVerify.DoSortVerify(soptions, mdo, dtm, clList)
                Return "V"
            End Using
        End Using


    End Function

    ''' <summary>
    ''' Returns False to reject the settings and fills in defaults as it checks them.
    ''' </summary>
    Private Function FixUSSortOptions(ByRef soptions As USSortOptions, ByRef mdo As EFileOptions) As Boolean

        'this will avoid setting different massage rules based on the disabled checkboxes
        With soptions
            ' Example: if only the Automation option is set, SimpleCarrierRoute becomes True. If
            ' SimpleCarrierRoute alone is set, Machinable is switched on, so the parent flag never
            ' stands without a sub-option.
            If Not .SimpleCarrierRoute Then
                .SimpleCarrierRoute = .SimpleCarrierRouteAutomation OrElse .SimpleCarrierRouteMachinable OrElse .SimpleCarrierRouteNonMachinable
            End If
            If .SimpleCarrierRoute AndAlso Not .SimpleCarrierRouteAutomation AndAlso Not .SimpleCarrierRouteMachinable AndAlso Not .SimpleCarrierRouteNonMachinable Then
                .SimpleCarrierRouteMachinable = .SimpleCarrierRoute
            End If
            .USContainerTypeCode = .USContainerTypeCode.ToUpper
        End With

        'perform initial post-menu verification
        If soptions.PercentAdvertising < 10 AndAlso soptions.PercentAdvertising <> 0 AndAlso soptions.Profit_nonProfit = "NON_PROFIT" Then
            'sort is usp, but won't be allowed due to % adv
            Return False
        End If

        'full service
        soptions.IsFullService = (mdo.SEG_FullService = "F")
        'validate advertising
        With soptions
            ' Sorts that are not variable-piece and not a parcel type need both group 2 limits to
            ' be nonzero.
            If Not .SimpleVariablePiece AndAlso .PieceType <> "PARCEL" AndAlso .PieceType <> "IRREGULARPARCEL" Then
                If .Groups(2).Max = 0 OrElse .Groups(2).Min = 0 Then
                    'sort is not allowed
                    Return False
                End If
            End If
            ' A zero group 1 limit takes the group 2 value; group 1 Max 0 with group 2 Max 10
            ' becomes 10.
            If .Groups(1).Max = 0 Then .Groups(1).Max = .Groups(2).Max
            If .Groups(1).Min = 0 Then .Groups(1).Min = .Groups(2).Min

            'parcels are not machinable
            If .MailClass = MailClass.Parcel_102 Then
                .Machinable = False
            End If
            'coTraying
            .CoTraying = .CoTraying OrElse .SimpleCotrayed OrElse .CoBundling
            ' A presorted co-trayed sort without automation is refused.
            If Not .SimpleAutomation AndAlso .Presorted AndAlso .CoTraying Then
                Return False
            End If
        End With
        Return True
    End Function

    ''' <summary>
    ''' Loads only the data the mail class or carrier route options need, and returns empty text on
    ''' success.
    ''' </summary>
    Private Function LoadAllCaches(ByRef soptions As USSortOptions, ByRef dtm As DTManager, postagePath As String) As String
        If soptions.MailClass = MailClass.Parcel_102 Then
            'zone slips
            dtm.CountyFile.OpenData(postagePath)

        End If
        If soptions.MailClass = MailClass.Parcel_102 OrElse soptions.MailClass = MailClass.BPM_103 Then
            'zone matrix
            dtm.ZoneMatrix.Load(AddDirSep(postagePath) & "\ZMFull.txt")
        End If

        ' Delivery statistics load only when a carrier route sub-option is set, and a failed load
        ' returns a message that ends in a line break.
        If soptions.SimpleCarrierRouteAutomation OrElse soptions.SimpleCarrierRouteMachinable OrElse soptions.SimpleCarrierRouteNonMachinable Then
            'carrier route sorts
            If Not dtm.DeliveryStatistics.Load(postagePath) Then
                'failed to load
                Return "Failed to properly load carrier route delivery statistics" & vbCrLf
            End If
        End If
        'load origin/dest map cache
        Using origDestPave As DBOLE = New DBOLE(AddDirSep(postagePath) & "pave.mdb", DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ, False, String.Empty)
            ' The pave database is opened for every class, but the map is filled only for
            ' bound_printed_100.
            If soptions.MailClass = MailClass.bound_printed_100 Then LoadAllOrigDest(origDestPave, soptions.OrigZip, cacheOrigDestMap)
        End Using
        Return String.Empty
    End Function
    ''' <summary>
    ''' Disposal only records that it happened, so repeated calls do nothing more.
    ''' </summary>
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not disposedValue Then
            disposedValue = True
        End If
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in 'Dispose(disposing As Boolean)' method
        Dispose(disposing:=True)
        GC.SuppressFinalize(Me)
    End Sub
    Private disposedValue As Boolean ' To detect redundant calls
End Class


End Namespace
