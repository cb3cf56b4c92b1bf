' Closing a job resets the shared ImpFile job state, the per-flow sort customers and the main menu
' labels. Saving a job closes the job's ADO connection, writes the save table through a separate
' DBOLE connection to the work database, then reopens ADO only if it had been open. Sort-details
' XML is walked recursively, and each leaf element is stored under a "sortDetails." field name.
Imports System.IO
Imports System.Data.OleDb


Partial Module modProject
    Public Sub Close_Job()
        ' With no ImpFile, nothing is reset at all.
        If ImpFile IsNot Nothing Then
            Try
                If ImpFile.jobLoaded Then
                    'SETUP FOR NEW JOB
                    ImpFile.CloseADO()
                    ' If JobFlow is Nothing, Length throws, the empty Catch swallows it, and the
                    ' Finally block still applies the core resets.
                    For x As Integer = 0 To JobFlow.Length - 1
                        JobFlow(x).USSortOptions.PermitHolder = New Customer
                        JobFlow(x).USSortOptions.MailingAgent = New Customer
                        JobFlow(x).USSortOptions.PreparedFor = New Customer
                    Next
                    ' The job is closed through the old instance before it is replaced, so the old
                    ' connection is not left open.
                    ImpFile = New JobInformationDB
                    ImpFile.jobLoaded = False
                    ImpFile.JOBNAME = String.Empty
                    ImpFile.WorkName = String.Empty
                    ImpFile.path = String.Empty
                    ImpFile.filename = String.Empty
                    ImpFile.printLargeContainerLabel = False
                    ImpFile.recordcount = 0
                    ImpFile.currentCountryMode = String.Empty

                    ImpFile.mergedFiles.clear()

                    If Not iAddSettings.quietMode Then
                        GetFormMainMenu.lblJobName.Text = ""
                        GetFormMainMenu.lblImportFile.Text = ""
                        GetFormMainMenu.lblRecordCount.Text = ""
                        GetFormMainMenu.lblUnSortableRecordCount.Text = ""
                        GetFormMainMenu.lblUnSortableRecordCount.Text = ""
                        GetFormMainMenu.imgMergedFileExpand.Visible = False
                    End If
                    Setup_Before_Job()
                End If
                ' These resets run whether or not a job was loaded.
                ImpFile.dupeCheckCompleted = False
                ImpFile.company = New Customer("0")
                ImpFile.mailOnBeHalf.ClearValues()
                ImpFile.mergedFiles.clear()
                ImpFile.SOMId = ""
                ImpFile.localRuralCount = 0
                ImpFile.regionalCount = 0
                ImpFile.nationalCount = 0
                ImpFile.hasCMA = False
                ImpFile.hasNCOA = False
                ImpFile.hasDSF2 = False
                ImpFile.hasCorrection = False
                ImpFile.hasSort = False

                'Dont rename fields if running in automation mode
                If Not Automation_ON Then
                    ' In automation mode the existing dontRenameFields value is kept.
                    ImpFile.dontRenameFields = False
                End If


                ImpFile.allUncoded = False

                globalSERPTestMode = False
                ImpFile.PCTMode = False

            Catch ex As Exception
            Finally
                ' This block runs even after a swallowed exception, so the basic fields and
                ' Setup_Before_Job are reapplied in every case.
                If Not iAddSettings.quietMode Then
                    GetFormMainMenu.lblJobName.Text = ""
                End If
                ImpFile.jobLoaded = False
                ImpFile.JOBNAME = ""
                ImpFile.WorkName = ""
                ImpFile.path = ""
                ImpFile.filename = ""
                ImpFile.printLargeContainerLabel = False
                ImpFile.recordcount = 0
                Setup_Before_Job()
                ImpFile.dupeCheckCompleted = False
                ImpFile.SOMId = ""
            End Try
        End If
    End Sub

    Public Sub WriteSaveTable(jobInfo As JobInformationDB)

        D.FileLog(D.LOG_FILE_STOPWATCH, "Enter WriteSaveTable")
        Dim sw As Stopwatch = Stopwatch.StartNew()
        ' Restarting here means the elapsed time covers the work after the entry log line.
        sw.Reset()
        sw.Start()
        Dim wasLoaded As Boolean
        Try
            ' If CloseADO throws, wasLoaded stays False and Finally does not reopen the
            ' connection.
            wasLoaded = jobInfo.CloseADO()
            ' The Using block disposes this connection before Finally reopens ADO.
            Using db As New DBOLE(jobInfo.WorkName, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READWRITE, False, "")
                WriteSaveTableV4(db, jobInfo)
            End Using
        Finally
            If wasLoaded Then
                jobInfo.OpenADO()
            End If
        End Try
        sw.Stop()
        D.FileLog(D.LOG_FILE_STOPWATCH, "Exit WriteSavetable:" & sw.Elapsed.ToString)
    End Sub

    Private Sub Examine_Node(ByRef parentNode As System.Xml.XmlElement)
        For Each childNode As System.Xml.XmlElement In parentNode.ChildNodes
            ' An element with zero or one child node is treated as a leaf. For
            ' <a><b>1</b><c>2</c></a>, a has two children and is recursed into, and b is saved as
            ' SaveField("sortDetails.b", "1").
            If childNode.ChildNodes.Count > 1 Then
                Examine_Node(childNode)
            Else
                SaveField("sortDetails." & childNode.Name, If(childNode.InnerText Is Nothing, "", childNode.InnerText))
            End If
        Next
    End Sub
    ''' <summary>
    ''' This does the same walk as the overload above, but passes the given connection on to
    ''' SaveField.
    ''' </summary>
    Private Sub Examine_Node(ByRef db As DBOLE, ByRef parentNode As System.Xml.XmlElement)
        For Each childNode As System.Xml.XmlElement In parentNode.ChildNodes
            If childNode.ChildNodes.Count > 1 Then
                Examine_Node(db, childNode)
            Else
                SaveField(db, "sortDetails." & childNode.Name, If(childNode.InnerText Is Nothing, "", childNode.InnerText))
            End If
        Next
    End Sub
End Module
