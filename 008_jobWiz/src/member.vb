' Exposes the job wizard through a COM ProgId with two entry points: Execute runs the full
' interactive wizard, and ExecutePart runs one part against job slot 0 and returns that part's
' string result. Both entry points call InitExecute to reset language, the cancel flag and the
' default job options, then parse the inputOptions XML. If parsing fails, the raw input is written
' to xxx.out in the work path and an error box is shown. The mode setters must be called before
' Execute, because Execute reads those flags to pick its first form. SetDBFilename writes to jfi
' at index numFiles - 1, so that entry must already exist.
Option Strict Off
Option Explicit On

<System.Runtime.InteropServices.ProgId("member_NET.member")> Public Class member

    Public Function ExecutePart(ByRef part As Short, ByRef subSection As Short, ByRef inputOptions As String) As String

        Dim tempInputOptions As Input_Options = New Input_Options
        ' ExecutePart always works on job slot 0, and the new JobFlowClass replaces whatever that
        ' slot held.
        JobNumber = 0
        InitExecute()

        typeAutomate.JobFlow(JobNumber) = New JobFlowClass

        ' On failure the unparsed XML is saved to xxx.out for inspection and an empty string is
        ' returned.
        If (Not Input_From_Xml(inputOptions, tempInputOptions)) Then
            Dim hFile As Short = FreeFile()
            FileOpen(hFile, GetWorkPath("xxx.out"), OpenMode.Output)
            PrintLine(hFile, inputOptions)
            FileClose(hFile)
            MsgBox(Lt("Failed to load input options."), MsgBoxStyle.Critical, Lt("iAddress Job Wizard"))
            Return ""
        End If

        ' A numFiles of -1 is treated as one file; a default jfi entry is added if needed so index
        ' numFiles - 1 (0) exists.
        If (typeAutomate.JobFlow(JobNumber).numFiles = -1) Then
            typeAutomate.JobFlow(JobNumber).numFiles = 1
            If (typeAutomate.JobFlow(JobNumber).jfi.Count = 0) Then
                typeAutomate.JobFlow(JobNumber).jfi.Add(New InputFileOptions())
            End If
        End If

        ' Marks part mode for shared code; Execute sets this back to False.
        globalRunningPart = True
        ExecutePart = DoJobWizPart(part, subSection, tempInputOptions)

    End Function

    Public Function Execute(ByRef filename As String, ByRef inputOptions As String) As Boolean

        Dim inputOption As Input_Options = New Input_Options

        Try
            wizFileName = filename
            globalRunningPart = False

            ' Runs before parsing, so every call starts from freshly set default options.
            InitExecute()

            If (Not Input_From_Xml(inputOptions, inputOption)) Then
                Dim hFile As Integer = FreeFile()
                FileOpen(hFile, GetWorkPath("xxx.out"), OpenMode.Output)
                PrintLine(hFile, inputOptions)
                FileClose(hFile)
                MsgBox(Lt("Failed to load input options."), MsgBoxStyle.Critical, Lt("iAddress Job Wizard"))
                Return False
            End If


            ' With neither mode set the wizard opens at FormStart; either mode skips straight to
            ' the job name/date form.
            If (regularMode = False And professionalMode = False) Then
                GetFormStart.ShowDialog()
            Else
                GetFormJobNameDate.ShowDialog()
            End If
            Return True
        Catch e As Exception
        Finally
            ' Runs on every exit: normal return, early False, or an exception, which the empty
            ' Catch absorbs so execution reaches Return False.
            FinishJobWizard()
            CloseInternationalization()
        End Try
        Return False
    End Function


    Private Sub InitExecute()

        'create a new registry object
        gReg = New WinRegistry

        Call InitInternationalization() 'Initialize Language Environment
        globalJwizCancel = False ' clear cancel flag

        'Set initial values for JobWiz
        SetJobInitialization()

        SetDefaultProcessingOptionsToJob()
        SetDefaultCorrectionOptionsToJob()
        SetDefaultSortOptionsToJob()
        SetDefaultExtraOptionsToJob()

    End Sub

    'Sets the regular mode
    Public Sub SetRegularMode()
        ' Nothing in this class clears regularMode or professionalMode, so each stays set for
        ' later Execute calls.
        regularMode = True
    End Sub

    'Sets the mode to professional.
    Public Sub SetProfessionalMode()
        professionalMode = True
    End Sub

    'Sets the dB filename
    Public Sub SetDBFilename(ByRef filename As String)

        'Set the filename
        typeAutomate.JobFlow(JobNumber).jfi.Item(typeAutomate.JobFlow(JobNumber).numFiles - 1).InputFile = filename

    End Sub

    Public Sub SetCanadianMode()

    End Sub

    Public Sub SetUSMode()

    End Sub

    Public Function GetRunAutomation() As Boolean
        ' shouldRunAutomation is only set False here; other code decides whether automation should
        ' follow.
        GetRunAutomation = shouldRunAutomation
    End Function

    Public Function GetFilename() As String
        ' Holds the filename given to the last Execute call.
        GetFilename = wizFileName
    End Function

    Private Sub Class_Initialize_Renamed()
        ' Called from the constructor, so each new instance discards job flow state left by an
        ' earlier one.
        shouldRunAutomation = False
        typeAutomate.clearJobFlow()
    End Sub

    Public Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub

End Class
