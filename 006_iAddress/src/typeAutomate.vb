Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System
Module typeAutomate
    'the largest number of jobs AddressMiner can run at once
    Public Const MAXJOBS As Integer = 32


    Public AddressMinerLoad As Boolean

    'each job has a record of pertinent information
    'there is only one change method and that is called when jobs complete
    'or are initiaized/started.  there is one reset method that clears all cells
    Public JobFlow(MAXJOBS) As JobFlowClass 'last term is data passing cell

    Public Automation_ON As Boolean = False 'is the program running with an instruction file?

    Public QuietMode As Boolean = False

    Public Sub clearJobFlow()
        Dim i As Short
        For i = 0 To MAXJOBS
            JobFlow(i) = New JobFlowClass
        Next
    End Sub
End Module
