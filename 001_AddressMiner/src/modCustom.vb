''' <summary>
''' Defines shared constants for the application's display name, short code, registry base path and
''' section, and a path-access error message.
''' </summary>
Module modCustom
    Public Const APPLICATION_NAME As String = "iAddress™"
    Public Const APP_CODE As String = "iaddress"
    Public Const REGISTRY_BASE_PATH As String = "SOFTWARE\Flagship\"
    Public Const REGISTRY_APP_SECTION As String = "iAddress"

    Public Const PATH_ACCESS_ERROR As String = "Path access error"

    Public C As Constants = New Constants
End Module
