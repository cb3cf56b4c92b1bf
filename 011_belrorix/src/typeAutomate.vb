' Holds process-wide automation flags and a job flow table that clearJobFlow resets.
Option Strict Off
Option Explicit On

Module typeAutomate
    Public Automation_ON As Boolean = False
    Public QuietMode As Boolean = False
    Public AddressMinerLoad As Boolean
    ''' <summary>
    ''' An upper bound of 32 gives 33 slots, from 0 to 32, all of which clearJobFlow refills.
    ''' </summary>
    Public JobFlow(MAXJOBS) As JobFlowClass
    Public Const MAXJOBS As Integer = 32

    Public Sub clearJobFlow()
        For i As Short = 0 To MAXJOBS
            JobFlow(i) = New JobFlowClass
        Next
    End Sub
End Module
