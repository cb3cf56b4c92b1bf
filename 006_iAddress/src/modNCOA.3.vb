Option Compare Text

' modNCOA, third piece -- NOT DONE: the client of the Canadian move update (NCOA) service.
' The first commit calls AutoSetupNcoaProcessing (the automation's CA move update, modAutomate.10)
' and UpdateNCOA (WebClientArray.ProcessReturnNCOA: one reply page of the service, applied through
' an OleDb UPDATE command and UpdateLineResult per record, answering the next page's continuation
' number or -1), but no file holds the request the program sends, the reply's layout or the
' routine that runs them (nothing creates a WebClientArray of PROCESS_TYPE.NCOA), and no
' stand-in of the service exists yet (issue 6). These two members only let the program compile:
' the automation's CA move update reports that the service client is missing (a failed step), and
' UpdateNCOA, which nothing reaches, throws. They are to be replaced when the protocol is known.
Partial Module modNCOA

    ''' <summary>
    ''' NOT DONE (see the file's header): logs and answers a failure (1), so the automation reports
    ''' the CA move update step as failed and runs no later step of that job.
    ''' </summary>
    Public Function AutoSetupNcoaProcessing(ByRef nameinfo As NcoaNameInfo, ByVal doNcoa As Boolean, ByVal runCMA As Boolean, ByVal runCDL As Boolean,
                                            ByVal options As Short, ByVal jobName As String, ByVal endUserName As String, ByVal endUserTous As String,
                                            ByVal serviceProviderTous As String, ByVal isTest As String, ByVal ncoaAcctID As String, ByVal createAccount As String) As Integer
        LogIt(Lt("The Canadian move update (NCOA) client is not in this build; the job's move update was not run."), 2, False)
        FileLog(LOG_FILE_GENERIC, "AutoSetupNcoaProcessing: the CA NCOA client is not in this build")
        Return 1
    End Function

    ''' <summary>NOT DONE (see the file's header). Nothing reaches it: nothing starts a CA NCOA WebClientArray.</summary>
    Public Function UpdateNCOA(ByVal text As String, ByRef commandUpdate As OleDb.OleDbCommand, ByRef updatesToApply As Dictionary(Of String, UpdateLineResult)) As Integer
        Throw New NotImplementedException("The reply of the Canadian move update (NCOA) service is not known to this build.")
    End Function

End Module
