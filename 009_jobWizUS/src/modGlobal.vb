Option Strict Off
Option Explicit On
Module modGlobal

    ' The following may never be implemented. Keep in case NCOA overrides possible in future.
    Public ncoaServerOverride As String

    Public Const NO_DSF_ORDER_FORM_SERIAL_NUMBER_LIST As String = ""
    Public Const NO_DEMOGRAPHIC_ORDER_FORM_SERIAL_NUMBER_LIST As String = ""

    Public globalTableNameVariable As String
    Public fieldsLoaded As Boolean

    ''' <summary>
    ''' Copying this structure copies the counts and strings, but both matrix fields still refer to
    ''' the same arrays.
    ''' </summary>
    Structure Duplicate
        Dim dupeMatrix(,) As Integer 'results of dupeTestMatrix()
        Dim dupeMultiMatrix(,) As Integer 'results of dupeMultiTestMatrix()
        Dim remainRec As String
        Dim deFlaggedDupes As String
        Dim percent As String
        Dim subtractCount As Integer
        Dim file2count As Integer
    End Structure

    ''' <summary>
    ''' This is the single shared instance. Both matrices are Nothing until they are filled.
    ''' </summary>
    Public dupes As Duplicate

End Module
