' Declares a Friend class holding private string, flag, status, customer-array and row-counter
' fields, plus one public method that returns an empty string.
Option Strict On
Option Explicit On


Friend Class frmPDX

    Dim manifestPath As String
    Dim readString As String
    Dim SSLError As Boolean
    Dim wasError As Boolean
    Dim processing As Boolean
    Dim currentStatusCode As String
    Dim customersInfo() As String

    Dim lastRowUpload As Integer
    Dim lastRowOutbound As Integer

    Const padding_Renamed As Short = 100

    ''' <summary>
    ''' Returns an empty string on every call, whatever the field values.
    ''' </summary>
    Public Function launchPDX() As String
        Return ""
    End Function

End Class
