Option Compare Text

''' <summary>
''' The job sources that FormUSSearch.UsLookupStart (line 756) compares ImpFile.LastState with, to
''' offer Save, Delete and Revert only where they write to the job's work file. LastState holds a
''' program state (modSetProgramState: 1 no job, 2 loaded, 3 corrected, 4 sorted). The two sources
''' are given the states in which a job's work file is open and not yet sorted (2 and 3), so the US
''' lookup edits records of a loaded or corrected job and not those of a sorted one, whose presort
''' the edit would break.
''' </summary>
Public Class ImportFile
    Public Enum JobSourceEnum As Short
        DBclone = modSetProgramState.StateBeforeValidation
        ExcelFile = modSetProgramState.StateAfterValidation
    End Enum
End Class
