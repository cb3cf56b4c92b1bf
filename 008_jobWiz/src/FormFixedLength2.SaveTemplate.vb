' The wizard's entry to the program's fixed-length template form (linked from 006): the text format
' page calls doSaveTemplate and then reads cancelled, which the form itself names DoFixedLength and
' its DialogResult.
Option Strict Off
Option Explicit On
Partial Friend Class FormFixedLength2

    ''' <summary>True when the last doSaveTemplate closed without creating the template.</summary>
    Public cancelled As Boolean

    Public Sub doSaveTemplate(ByVal fixedName As String, ByVal fixedPath As String)
        With JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1)
            cancelled = DoFixedLength(Nothing, JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1), fixedName, fixedPath, globalTextHeader, .characterSet) <> DialogResult.OK
        End With
    End Sub
End Class
