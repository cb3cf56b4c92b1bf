''' <summary>
''' Holds application-wide constants for the display name, code, registry location and an error
''' message, plus the shared C instance.
''' </summary>
Module modCustom

    Public Const APPLICATION_NAME As String = "iAddress™"
    Public Const APP_CODE As String = "iaddress"

    Public Const REGISTRY_BASE_PATH As String = "SOFTWARE\Flagship\"
    Public Const REGISTRY_APP_SECTION As String = "iAddress"

    Public Const PATH_ACCESS_ERROR As String = "Path access error"

    Public C As New Constants

End Module
