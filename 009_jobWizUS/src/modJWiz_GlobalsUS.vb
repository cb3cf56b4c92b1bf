Module modJWiz_GlobalsUS
    Public dbJobWiz As DBOLE = Nothing


    Public jobBufferDataTable As DataTable

    Public impfile As New JobInformation

    Public globalAutoMateTableName As String
    Public globalJwizCancel As Boolean
    Public globalSpecialExit As String
    Public globalFilter As Integer
    Public globalTextHeader As Boolean
    Public globalSERPTestMode As Boolean
    Public globalRunningPart As Boolean
    Public globalRecordCount As Integer


    Public JobNumber As Integer

    Public globalNCOAUSSubscription As Boolean
    Public globalOverrideCaption As String
    Public globalDPVStart As DateTime
    Public globalDPVEnd As DateTime

    ' files to clear should the user cancel the wizard
    Public FilesToBeDeleted() As String = {}

    ''' <summary>
    '''  Confirms with the user if they want to cancel or not.
    '''  If they want to cancel, this also clears out the jobflow
    ''' </summary>
    ''' <returns>A boolean flag for the user's choice; true for cancelling, false for staying</returns>
    Public Function CancelWizard() As Boolean
        Dim ans As DialogResult
        ' While a part is running, cancelling is accepted without asking the user.
        If globalRunningPart Then
            ans = DialogResult.Yes
        Else
            ans = MsgBox(Lt("Are you sure you want to cancel the job wizard?"), MsgBoxStyle.YesNo Or MsgBoxStyle.Question, Lt("Cancel"))
        End If

        If ans = DialogResult.Yes Then

            CancelWizard = True
            ' This flag ends the page loop in StartJobWiz once the current dialog closes.
            globalJwizCancel = True


            ' Clear the jobflow object in case the user decided to start
            ' the processing, but changed their mind ASAP
            For Each steps As JobFlowClass In JobFlow
                steps.Clear()
            Next steps

            ' After a cancel, GetFieldNames returns an empty array until fields are loaded again.
            currentFieldList = New List(Of String)

        Else
            CancelWizard = False
        End If
    End Function

    Public currentFieldList As New List(Of String)

    Public Function GetFieldNames() As String()
        ' ToArray gives a new array, so changes made by callers do not alter currentFieldList.
        Return currentFieldList.ToArray()
    End Function
    Public lastTemplateNameLoaded As String

End Module
