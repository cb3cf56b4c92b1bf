' Defines Address Miner error codes as offsets from ADMERR_BASE and shows them to the user.
Option Explicit On
Option Strict Off

Module modError
    Public Const ADMERR_BASE As Decimal = -2147211504


    Public Const ADMERR_NOLICENSE As Decimal = -2147211503
    Public Const ADMERR_COR_MISSING As Decimal = -2147211502
    Public Const ADMERR_INVALID_FILE_TYPE As Decimal = -2147210503
    Public Const ADMERR_INVALID_TEXT_FILE_TYPE As Decimal = -2147210502
    Public Const ADMERR_EXCEL_CORRUPT_INVALID As Decimal = -2147210501
    Public Const ADMERR_OFFICE2K7_MISSING As Decimal = -2147210500
    Public Const ADMERR_OLD_OS As Decimal = -2147210499
    ''' <summary>
    ''' The number shown is Err.Number minus the base, so ADMERR_COR_MISSING shows as 2. The number
    ''' and description come from the global Err and the source from the argument, and the Abort,
    ''' Retry or Ignore choice is returned.
    ''' </summary>
    Public Function HandleError(ByRef err_Renamed As ErrObject) As Short
        Dim i As Integer
        i = Err.Number - ADMERR_BASE
        HandleError = MsgBox("An error has occurred: " & vbCrLf & vbCrLf & _
                    Lt("Error ") & i & " in " & err_Renamed.Source _
                    & vbCrLf & vbCrLf & Err.Description _
                    , MsgBoxStyle.Critical + MsgBoxStyle.AbortRetryIgnore, _
                    "Error (" & i & ") - Address Miner")
    End Function

End Module
