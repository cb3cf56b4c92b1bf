''' <summary>
''' Exposes MergeFlag, one program-wide Boolean that any code can set or read.
''' </summary>
Module modFieldNames

    Public MergeFlag As Boolean

End Module
