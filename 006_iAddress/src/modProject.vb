Partial Module modProject

    Public Const FILTER_SAVE As String = "FilterSave"
    Public Const DUPES_SAVE As String = "DupesSave"
    Public Const AUTO_SAVE_LOOKUPEDIT As String = "LookupEdit"

    ''' <summary>
    ''' Private, so only code within the partial modProject module sees this.
    ''' </summary>
    Private Const JOB_CURRENT_VERSION As Short = 10 ' This value should be updated for every change on the structure

End Module
