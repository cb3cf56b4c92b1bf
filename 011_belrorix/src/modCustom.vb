' Holds module-wide constants: a registry base path and section name, the application's display
' name and short code, and one named error message text.
Option Strict Off
Option Explicit On

Friend Module modCustom


#Region "Constants and Member Variables"

    ' REGISTRY
    Public Const REGISTRY_BASE_PATH As String = "SOFTWARE\Flagship\"
    Public Const REGISTRY_APP_SECTION As String = "iAddress"

    ' APPLICATION NAME AND INFO
    Public Const APPLICATION_NAME As String = "iAddress™"
    Public Const APP_CODE As String = "iaddress"

    ' Named error messages
    Public Const PATH_ACCESS_ERROR As String = "Path access error"
    Public C As New Constants


#End Region

End Module
