Imports ADODB

Module JWiz_modGlobals
    Public dbJobWiz As DBADO = Nothing
    Public impfile As JobInformation = New JobInformation
    Public globalAutoMateTableName As String
    Public globalJwizCancel As Boolean
    Public lastTemplateNameLoaded As String
    Public globalSpecialExit As String
    ''' <summary>
    ''' The upper bound is 32, so there are 33 slots, indexes 0 to 32.
    ''' </summary>
    Public Jobs(32) As JobFlowClass
    Public JobNumber As Short
    Public globalFilter As Short
    Public globalTextHeader As Boolean
    Public globalSERPTestMode As Boolean
    Public globalRunningPart As Boolean
    Public globalRecordCount As Integer
    Public globalNCOAUSSubscription As Boolean
    Public globalOverrideCaption As String
    Public globalDPVStart As Date
    Public globalDPVEnd As Date

    Public Function CancelWizard() As Boolean
        Dim msgResult As Short
        Dim x As JobFlowClass
        ' While a part is running, the question is skipped and treated as Yes.
        If globalRunningPart Then
            msgResult = 6 'yes
        Else
            msgResult = MsgBox(Lt("Are you sure you want to cancel the job wizard?"), MsgBoxStyle.YesNo + MsgBoxStyle.Question, Lt("Cancel"))
        End If
        ' 6 is the MsgBox result for Yes.
        If msgResult = 6 Then
            CancelWizard = True
            ' Every slot must hold an object, because Clear is called on all 33.
            For Each x In Jobs
                x.Clear()
            Next
        Else
            CancelWizard = False
        End If

    End Function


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
