''' <summary>
''' Holds program-wide state: two string constants, a server override, a fieldsLoaded flag and a
''' table name. The Duplicate structure groups two integer matrices, counts and strings. Its
''' instance, dupes, is a module field, so every caller shares one copy.
''' </summary>
Module modGlobal

    Public Const NO_DSF_ORDER_FORM_SERIAL_NUMBER_LIST As String = ""

    Public Const NO_DEMOGRAPHIC_ORDER_FORM_SERIAL_NUMBER_LIST As String = ""

    Public ncoaServerOverride As String
    Public Structure Duplicate

        Dim dupeMatrix(,) As Integer
        Dim dupeMultiMatrix(,) As Integer
        Dim remainRec As String
        Dim deFlaggedDupes As String
        Dim percent As String
        Dim subtractCount As Integer
        Dim file2count As Integer

    End Structure

    Public dupes As Duplicate


    Public fieldsLoaded As Boolean '7.0.2506.68

    Public globalTableNameVariable As String
End Module
