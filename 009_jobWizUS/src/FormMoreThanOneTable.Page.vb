Option Strict Off
Option Explicit On
''' <summary>
''' The US wizard's part of FormMoreThanOneTable (the form is linked from 008_jobWiz): FormSelectFields
''' fills the table list and asks the user for one table with DoTableSelection. The form stores the
''' choice as the current file's currentTableName; the field selection reads it as the job's
''' multiTableRS.
''' </summary>
Partial Friend Class FormMoreThanOneTable

    ''' <summary>
    ''' Shows the list over the parent; True when a table was chosen.
    ''' </summary>
    Public Function DoTableSelection(ByRef parent As Form) As Boolean
        With JobFlow(JobNumber)
            .jfi(.numFiles - 1).currentTableName = String.Empty
            Me.ShowDialog(parent)
            If String.IsNullOrEmpty(.jfi(.numFiles - 1).currentTableName) Then Return False
            .multiTableRS = .jfi(.numFiles - 1).currentTableName
        End With
        Return True
    End Function
End Class
