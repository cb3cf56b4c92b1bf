' Exposes the job wizard through a COM ProgId. Execute runs the full wizard and returns True;
' ExecutePart runs a single part and returns that part's string result. Both reset JobNumber to 0,
' run InitExecute, parse the XML options into shared job state, and always call FinishJobWizard
' and CloseInternationalization in Finally. SetRegularMode and SetProfessionalMode set flags that
' Execute reads to choose its first form.
Imports System.Runtime.InteropServices
Imports jobWizUS.typeAutomate

<ProgId("member_NET.member")>
Public Class member

	Public Sub New()
		Class_Initialize_Renamed()
	End Sub
	Private Sub Class_Initialize_Renamed()
		shouldRunAutomation = False
		' Array.Clear resets every JobFlow slot to its default value, leaving no job data from an
		' earlier use.
		Array.Clear(JobFlow, 0, JobFlow.Length)
	End Sub

	Public Function Execute(ByRef filename As String, ByRef inputOptions As String, parentCentreLocation As Drawing.Point) As Boolean

        Try
            ' This must be set before the XML is parsed, because Load_Node writes into
            ' JobFlow(JobNumber).
            JobNumber = 0
			wizFileName = filename
			Dim iOptions As New Input_Options
			gReg = New WinRegistry
			InitExecute()

			' Bad XML does not stop the wizard. It only turns off the NCOA subscription, and the
			' run continues with default options.
			If Not Input_From_Xml(inputOptions, iOptions) Then
				globalNCOAUSSubscription = False
			End If

			Dim startForm As Windows.Forms.Form
			Dim printLocation As Drawing.Point
			If (Not regularMode) And (Not professionalMode) Then
				startForm = New FormStart
            Else
                startForm = New FormJobNameDate
            End If

			AddNextForm(startForm)
			' Centres the first form on the caller's point using integer halves. For example,
			' centre X 800 and width 400 give X 600.
			printLocation = New Drawing.Point(parentCentreLocation.X - CurrentFormSize().Width \ 2, _
																				parentCentreLocation.Y - CurrentFormSize().Height \ 2)
			StartJobWiz(printLocation)
			Execute = True
		Finally
			FinishJobWizard()
            CloseInternationalization()
        End Try
    End Function

    Public Function ExecutePart(ByVal part As Short, ByRef inputOptions As String, parentCentreLocation As Drawing.Point) As String
        Dim iOptions = New Input_Options
        Try
            JobNumber = 0
            InitExecute()

            ' One input-file entry must exist before parsing, because the FIELD_* cases write into
            ' jfi.
            jobWizUS.typeAutomate.JobFlow(JobNumber).jfi.Add(New InputFileOptions)
            jobWizUS.typeAutomate.JobFlow(JobNumber).numFiles = 1
            If Not Input_From_Xml(inputOptions, iOptions) Then
                ' Saves the raw options text to a work file so the rejected input can be
                ' inspected.
                My.Computer.FileSystem.WriteAllText(GetWorkPath("xxx.out"), inputOptions, False)
                MsgBox(Lt("Failed to load input options."), MsgBoxStyle.Critical, Lt("iAddress Job Wizard"))

                Return String.Empty
            End If
            globalRunningPart = True
            Return DoJobWizPart(part, iOptions, parentCentreLocation)
        Finally
            FinishJobWizard()
            CloseInternationalization()
        End Try
    End Function

    Public Sub CancelWizard()
        globalJwizCancel = True
    End Sub

    Private Sub InitExecute()


		' Internationalization is started first so that Lt text lookups work for the rest of the
		' run.
		InitInternationalization()

		globalJwizCancel = False
		SetJobInitialization()
        SetDefaultProcessingOptionsToJob()
        SetDefaultUSCorrectionOptionsToJob()
		SetDefaultSortOptionsToJob()
		SetDefaultExtraOptionsToJob()
		currentFieldList = New List(Of String)
	End Sub

	Public Sub SetRegularMode()
		regularMode = True
	End Sub
	Public Sub SetProfessionalMode()
		professionalMode = True
	End Sub
	Public Sub SetDBFilename(ByRef filename As String)
		' numFiles - 1 selects the last file entry, for example index 0 when numFiles is 1.
		jobWizUS.typeAutomate.JobFlow(JobNumber).jfi(jobWizUS.typeAutomate.JobFlow(JobNumber).numFiles - 1).InputFile = filename
	End Sub

	Public Function GetRunAutomation() As Boolean
		GetRunAutomation = shouldRunAutomation
	End Function

	Public Function GetFilename() As String
		GetFilename = wizFileName
	End Function
End Class
