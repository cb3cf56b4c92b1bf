Imports ADODB

Module JWiz_modGlobals
    ' The job globals (dbJobWiz, impfile, JobNumber, globalJwizCancel, CancelWizard ...) are those of
    ' modJWiz_GlobalsUS; this module keeps only what that one lacks.
    ''' <summary>
    ''' The upper bound is 32, so there are 33 slots, indexes 0 to 32.
    ''' </summary>
    Public Jobs(32) As JobFlowClass

    ''' <summary>
    ''' Reads the global Err object, so call it while Err still holds the error being reported.
    ''' Style 16 shows the critical icon with only an OK button.
    ''' </summary>
    Public Sub StandardErrorMessage(ByRef Comment As String)
        MsgBox(Comment & Environment.NewLine &
               Lt("Error: ") & Err.Description & Environment.NewLine &
               Lt("Error Number: ") & Err.Number, 16 + 0, Lt("Error"))
    End Sub


End Module
