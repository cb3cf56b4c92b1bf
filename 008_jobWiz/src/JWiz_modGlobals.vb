''' <summary>
''' Holds the state that the job wizard screens share as module-level fields: the open database
''' handle in dbJobWiz, the current job index, the cancel flag and the per-run option flags.
''' FilesToBeDeleted starts as an empty array, so its Length is 0 rather than the array being
''' Nothing. CancelWizard asks for confirmation only when globalRunningPart is off, because a
''' running part is treated as a Yes. On Yes it sets globalJwizCancel, which the screen loop checks
''' before each pop, clears the job flow, and closes and drops the database handle, ignoring any
''' close error. On No it resets the flag to False. StandardErrorMessage shows the caller's text
''' with the description and number of the current Err object.
''' </summary>
Module JWiz_modGlobals

    Public dbJobWiz As DBADO
    Public FilesToBeDeleted As String() = New String(-1) {}
    Public currentFieldList As New List(Of String)
    Public ImpFile As New JobInformationDB
    Public globalAutoMateTableName As String
    Public globalJwizCancel As Boolean
    Public globalFilter As Short 'FILTER THE MAILABLES OR NON-MAILABLES
    Public globalTextHeader As Boolean 'Append in text files
    Public globalSERPTestMode As Boolean 'Test

    Public globalRunningPart As Boolean
    Public ncoaAccount_Renamed As NCOAaccount

    Public globalCAGeocodeSub As Boolean
    Public globalCACorrectionSub As Boolean
    Public globalCASortSub As Boolean
    Public globalCANcoaSub As Boolean
    Public globalCACMAOnlySub As Boolean


    Public Function CancelWizard() As Boolean
        Dim result As MsgBoxResult
        If globalRunningPart Then
            result = MsgBoxResult.Yes
        Else
            result = MsgBox(Lt("Are you sure you want to cancel the job wizard?"), MsgBoxStyle.YesNo Or MsgBoxStyle.Question, Lt("Cancel"))
        End If
        If result = MsgBoxResult.Yes Then
            globalJwizCancel = True
            clearJobFlow()
            Try
                If dbJobWiz IsNot Nothing Then
                    dbJobWiz.Close()
                    dbJobWiz = Nothing
                End If
            Catch ex As Exception
            End Try
            Return True
        Else
            globalJwizCancel = False
            Return False
        End If
    End Function

    Sub StandardErrorMessage(ByRef Comment As String)

        MsgBox(Comment & Environment.NewLine & Lt("Error: ") & Err.Description & Environment.NewLine & _
               Lt("Error Number: ") & Err.Number, MsgBoxStyle.Critical, Lt("Error"))

    End Sub

    Public JobNumber As Short

    ''' <summary>
    ''' Where the stars of the OEL go on container labels, as the sortation page offers them
    ''' (Last, First, First and Last); the numbers are those of CASortOptions.OELStarsPosition.
    ''' </summary>
    Public Class CASort
        Public Enum enumOELPosition As Short
            Front = 4001
            Back = 4002
            NoPref = 4003
        End Enum
    End Class

End Module
