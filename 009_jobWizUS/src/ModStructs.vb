' Plain value structures with no behaviour: a company's name, address, contact and permit details,
' the parts of an outgoing mail message with its attachment, and a field described by name,
' numeric type code and size.
Option Strict Off
Option Explicit On
Module ModStructs
    Public Structure Company
        Dim Name As String
        Dim Address1 As String
        Dim Address2 As String
        Dim CITY As String
        Dim StateProvince As String
        Dim ZipPostal As String
        Dim EMail As String
        Dim telephone As String
        Dim USPermitNumber As String
    End Structure
    Public Structure MailObject
        Dim From As String
        Dim FromDisplayName As String
        Dim Recipient As String
        Dim Subject As String
        Dim Message As String
        Dim Attachment As String
    End Structure
    Public Structure VB6Field
        Dim name As String
        Dim type As Short
        Dim size As Integer
    End Structure
End Module
