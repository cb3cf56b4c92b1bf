' Turns numeric error codes into fixed English messages for database, file-path and printer
' failures. When a number is not in the list, it builds a text block from the current Err object
' instead. SETERRORCODE checks the number against a fixed case list, and each match returns its
' constant at once. Any other number falls through to three labelled lines whose labels pass
' through Lt from modInternationalization. That path relies on Err still holding the failure when
' the function is called.
Imports lormeza.modInternationalization

Module modErrorCodes
    Public Const GENERICERRORCODE As String = "Unknown error occurred."
    Public Const OPENDATABASEERROR As String = "Database failed to open."
    Public Const OPENRECORDSETERROR As String = "Recordset failed to open."
    Public Const DATABASEOPEN As String = "Database access error because the database was already open."
    Public Const FIELDDOESNOTEXIST As String = "Specified field does not exist."
    Public Const PRINTERSETERROR As String = "Printer is not setup on the system."
    Public Const NOORIGINZIP As String = "When reading in origin zip code, none existed."
    Public Const TOOMANYZIPS As String = "When reading in the origin zip code too many zip codes were returned."
    Public Const INVALIDFILENAME As String = "An invalid name was passed."
    Public Const OBJECTNOLONGERSET As String = "Tried to close a database that wasn't set."
    Public Const PRINTERERROR As String = "The printer returned an error while trying to print 'printer.print'"
    Public Const INVALIDENTRY As String = "A bad value was passed to a sub or function."
    Public Const INVALIDPATHNAME As String = "A bad file path was passed to a function."
    Public Const INVALIDLETTERSIZE As String = "The piece size passed in from the database does not meet USPS minimum standards."
    Public Const INVALIDCOUNTRYCODE As String = "A country was not properly specified for label printing."
    Public Const NORECORDS As String = "The database tried to load labels but there were no labels available to print."
    ''' <summary>
    ''' num is passed ByRef but only read here, and two codes, 3055 and 3043, both give
    ''' INVALIDFILENAME.
    ''' </summary>
    Function SETERRORCODE(ByRef num As Integer) As String
        Select Case num
            Case 3024
                Return OPENDATABASEERROR
            Case 3078
                Return OPENRECORDSETERROR
            Case 3343
                Return DATABASEOPEN
            Case 3265
                Return FIELDDOESNOTEXIST
            Case 3420
                Return OBJECTNOLONGERSET
            Case 3001
                Return INVALIDENTRY
            Case 91
                Return PRINTERSETERROR
            Case 3055
                Return INVALIDFILENAME
            Case 482
                Return PRINTERERROR
            Case 3043
                Return INVALIDFILENAME
            Case 3044
                Return INVALIDPATHNAME
        End Select

        ' The fallback reads Err.Number, not num, so it reports whatever error Err currently holds
        ' rather than the number that was passed in.
        Dim number As Integer = Err.Number
        Dim description As String = Err.Description
        Dim source As String = Err.Source

        ' Joins three lines with Environment.NewLine, each made of a translated label, one space
        ' and a value. For example, with Err.Number 5 the first line is Lt's text for
        ' "ErrorNumber:", a space, then 5. No newline follows the source line.
        Return String.Concat(
               New String() {
               Lt("ErrorNumber:") _
                   , Space(1), CStr(number), Environment.NewLine,
               Lt("Description:") _
                   , Space(1), description, Environment.NewLine,
               Lt("Source:") _
                   , Space(1), source
               })
    End Function
End Module
