''' <summary>
''' Holds shared automation flags and the JobFlow array, which has MAXJOBS+1 slots (0 to 32).
''' clearJobFlow puts a new JobFlowClass in every slot.
''' </summary>
Module typeAutomate

    Public Automation_ON As Boolean = False
    Public QuietMode As Boolean = False
    Public Const MAXJOBS As Integer = 32
    Public AddressMinerLoad As Boolean
    Public JobFlow(MAXJOBS) As JobFlowClass

    Public Sub clearJobFlow()
        For ifx As Short = 0 To MAXJOBS
            JobFlow(ifx) = New JobFlowClass
        Next
    End Sub

End Module
