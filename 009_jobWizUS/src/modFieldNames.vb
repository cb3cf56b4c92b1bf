Option Strict Off
Option Explicit On
''' <summary>
''' MergeFlag is one program-wide value and starts as False.
''' </summary>
Module modFieldNames
    'Field Names into database

    Public MergeFlag As Boolean

End Module
