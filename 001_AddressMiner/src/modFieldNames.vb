''' <summary>
''' Holds shared counters, merge settings and flags as public module fields; each starts at its type
''' default and lives for the whole process run.
''' </summary>
Friend Module modFieldNames
    Public recCount As Double, countRep As Double
    Public ISITOversize As Boolean 'Set in import
    Public CancelValidate As Boolean
    Public MergeFlag As Boolean
    Public MergeCount, hasSeedDupes As Short
    Public MergeFileNames() As String
    Public MergeName As String
    Public AddedTime, IntervalTime, questionableCount As Integer 'variables for time estimations
    Public excludePer As Double
    Public TotalCount As Integer
End Module
