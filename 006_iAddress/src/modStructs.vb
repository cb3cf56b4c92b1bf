Module ModStructs
    ' Structures for COM Library

    ' Used to store information in templates that pertains to COM Layout
    ' variables.
    Public Structure VB6Field

        Dim name As String
        Dim type As Short
        Dim size As Integer

    End Structure

    ''' <summary>
    ''' Every member is a String, so an unset member is Nothing rather than an empty string.
    ''' </summary>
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
    ''' <summary>
    ''' One outgoing e-mail. All members stay Nothing until assigned.
    ''' </summary>
    Public Structure MailObject
        Dim From As String
        Dim FromDisplayName As String
        Dim Recipient As String
        Dim Subject As String
        Dim Message As String
        Dim Attachment As String
    End Structure
End Module
