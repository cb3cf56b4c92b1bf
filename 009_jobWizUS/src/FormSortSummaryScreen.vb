' Drives the summary screens of a sort step in a wizard, moving between screen numbers with Back
' and Next and handing control to the previous or the following form at the ends of the range.
' SetupPage sets the caption and shows the current screen. Next validates and captures the values
' before it moves on. Other buttons write an automation .cfg file or save the settings as a
' template. Navigation sets globalJwizCancel to False before it closes the form, and the Closing
' handler asks the user to confirm any other kind of close.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Data.OleDb
Imports Microsoft.VisualBasic.FileIO
Friend Class FormSortSummaryScreen
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Holds the screen number returned by ShowScreen. This is the number that validation, data
    ''' capture and help are given, and it can differ from the screenInProgression that was
    ''' requested.
    ''' </summary>
    Dim currentlyShowing As Short

    Public Sub New()
        InitializeComponent()
        SetupPage()
    End Sub

    Public Sub SetupPage()

        'Translate the captions
        UpdateCaptions(Me)

        ' Starts as True, so a close that no Back or Next path clears counts as a cancel.
        globalJwizCancel = True

        Me.Height = 450
        Me.Width = 500
        currentlyShowing = screenInProgression

        Me.Text = If(String.IsNullOrWhiteSpace(globalOverrideCaption), HeaderStepText(6), globalOverrideCaption)
        currentlyShowing = ShowScreen(Me, screenInProgression)

        ' The Next caption is replaced only when the wizard is not running as part of a larger
        ' flow.
        If globalRunningPart = False Then cmdNext.Text = Lt("&Next") & "  >"

    End Sub

    Private Sub CmdBack_Click(eventSender As Object, eventArgs As EventArgs) _
        Handles cmdBack.Click

        ' If the new screen number is below 12, control goes to the previous form. Otherwise this
        ' form shows the earlier screen itself.
        screenInProgression = GetScreenNum(-1, screenInProgression, currentlyShowing)
        lastSortMovement = -1

        If screenInProgression < 12 Then
            MovePreviousForm()
            globalJwizCancel = False
            Me.Close()
        Else
            currentlyShowing = ShowScreen(Me, screenInProgression)
        End If

    End Sub

    Private Sub CmdCancel_Click(eventSender As Object, eventArgs As EventArgs) _
        Handles cmdCancel.Click

        globalJwizCancel = CancelWizard()

        If globalJwizCancel = True Then Me.Close()

    End Sub

    Private Sub CmdNext_Click(eventSender As Object, eventArgs As EventArgs) _
        Handles cmdNext.Click

        Dim errMsg As String

        ' An empty string from CheckValues means the screen is valid. Any other text is shown as
        ' the error, and the user stays on the screen.
        errMsg = CheckValues(Me, currentlyShowing)
        If errMsg <> "" Then
            SetErrorInstruction(Me, errMsg)
        Else
            GrabInfoFormSortSummaryStuff(Me, currentlyShowing)

            screenInProgression = GetScreenNum(1, screenInProgression, currentlyShowing)
            lastSortMovement = 1

            ' Moving past screen 12 leaves this form. The number is first set back to 12, so Back
            ' from the next form lands on the last summary screen.
            If screenInProgression > 12 Then
                screenInProgression = 12

                ' No following form is queued when the sort runs as part of another flow, after a
                ' cancel, or when a special exit is set. MoveNextForm still runs in every case.
                If runningSortAsPart = False AndAlso globalJwizCancel = False AndAlso String.IsNullOrWhiteSpace(globalSpecialExit) Then
                    If regularMode = False Or professionalMode = True Then
                        AddNextForm(New FormExtras)
                    Else
                        AddNextForm(New FormComplete)
                    End If


                End If

                MoveNextForm()
                globalJwizCancel = False
                Me.Close()

            Else
                currentlyShowing = ShowScreen(Me, screenInProgression)
            End If
        End If

    End Sub

    Private Sub PicBack_Click(eventSender As Object, eventArgs As EventArgs) _
        Handles picBack.Click

        SetInformationInstruction(Me, currentlyShowing)

    End Sub

    Private Sub CmdCFGout_Click(eventSender As Object, eventArgs As EventArgs) _
        Handles cmdCFGout.Click

        Dim filename As String
        Dim cfgOutput As String
        Dim result As DialogResult
        ' Repeats until a path is accepted. A new file counts as Yes, and No on the overwrite
        ' prompt opens the dialog again. The MsgBoxResult is compared with DialogResult members,
        ' which works because Yes, No and Cancel have the same numeric values in both enums.
        Do
            Using OutPutFD As New SaveFileDialog
                OutPutFD.Filter = "(*.cfg)|*.cfg"
                OutPutFD.InitialDirectory = GetUserTestingPath()
                If DialogResult.Cancel = OutPutFD.ShowDialog(Me) Then Exit Sub
                filename = OutPutFD.FileName
            End Using
            If IO.File.Exists(filename) Then
                result = MsgBox("File already exists, overwrite?", MsgBoxStyle.YesNoCancel, "iAddress™")
                If result = DialogResult.Cancel Then
                    Exit Sub
                End If
            Else
                result = DialogResult.Yes
            End If
        Loop Until result = DialogResult.Yes

        SaveUserTestingPath(StripFileName(filename))

        Using frmGetExtra As New FormMakeIntegrationConfig
            ' LoadExtras can return a different path, or an empty one to abort the write.
            filename = frmGetExtra.LoadExtras(filename, JobNumber)
        End Using

        If filename = "" Then Exit Sub

        cfgOutput = GetAutomationInformation(True)

        If IO.File.Exists(filename) Then Kill(filename)
        My.Computer.FileSystem.WriteAllText(filename, cfgOutput, False)

    End Sub

    Private Sub CmdIntCfgOut_Click(eventSender As Object, eventArgs As EventArgs) _
        Handles cmdIntCfgOut.Click

        Dim filename As String
        Dim cfgOutput As String
        Dim result As DialogResult
        Do
            Using OutPutFD As New SaveFileDialog
                OutPutFD.Filter = "(*.cfg)|*.cfg"
                OutPutFD.InitialDirectory = GetUserTestingPath()
                If DialogResult.Cancel = OutPutFD.ShowDialog(Me) Then Exit Sub
                filename = OutPutFD.FileName
            End Using
            If IO.File.Exists(filename) Then
                result = MsgBox("File already exists, overwrite?", MsgBoxStyle.YesNoCancel, "iAddress™")
                If result = DialogResult.Cancel Then
                    Exit Sub
                End If
            Else
                result = DialogResult.Yes
            End If
        Loop Until result = DialogResult.Yes

        SaveUserTestingPath(StripFileName(filename))

        Using frmGetExtra As New FormMakeIntegrationConfig
            filename = frmGetExtra.LoadExtras(filename, JobNumber)
        End Using

        If filename = "" Then Exit Sub

        cfgOutput = GetAutomationInformation(True)

        ' Differs from the plain CFG export only by this rewrite of the output, which adds a data
        ' path setting.
        cfgOutput = ReformatConfig(cfgOutput)
        IO.File.Delete(filename)

        My.Computer.FileSystem.WriteAllText(filename, cfgOutput, False)

    End Sub

    ''' <summary>
    ''' Copies the text line by line and inserts a data path line before each line that starts with
    ''' INPUT_FILE=. For example, "A=1" + NewLine + "INPUT_FILE=x" becomes "A=1", then the path
    ''' line, then "INPUT_FILE=x", and every line ends with a NewLine. Input that is empty or only
    ''' white space returns an empty string.
    ''' </summary>
    Private Function ReformatConfig(ByRef cfg As String) As String

        Dim out As String
        Dim Temp() As String
        Dim Tmp As String

        out = String.Empty

        If String.IsNullOrWhiteSpace(cfg) Then Return String.Empty

        Temp = Split(cfg, Environment.NewLine)

        For cnt As Integer = 0 To Temp.Length - 1
            Tmp = Temp(cnt)
            If InStr(Tmp, "INPUT_FILE=") = 1 Then
                out &= Le("IADDRESS_US_DATA_PATH=X:\TestIssues\USData") & Environment.NewLine & Tmp & Environment.NewLine
            Else
                out &= Tmp & Environment.NewLine
            End If
        Next

        Return out

    End Function

    Private Sub CmdSaveTemplate_Click(eventSender As Object, eventArgs As EventArgs) _
        Handles cmdSaveTemplate.Click

        SaveTemplateSetup()

    End Sub

    Private Sub SaveTemplateSetup()
        Dim templateName As String
        Dim tFile As Template
        Dim result As DialogResult

        ' Captures the current screen first so that the template holds what the user sees.
        GrabInfoFormSortSummaryStuff(Me, currentlyShowing)

        templateName = String.Empty
        tFile = New Template
        ' An empty name opens the template list, which is pre-filled with the last loaded name. A
        ' name that matches an existing template asks whether to overwrite it: Yes deletes the
        ' server copy, No lets the user pick again, and Cancel or an empty pick ends without
        ' saving.
        Do While String.IsNullOrWhiteSpace(templateName) OrElse tFile.TemplateLoaded
            If String.IsNullOrWhiteSpace(templateName) Then
                result = DialogResult.No
            ElseIf tFile.TemplateLoaded Then
                result = MsgBox(Lt("This template already exists, overwrite?"), vbYesNoCancel + vbQuestion, Lt("Overwrite?"))
            Else
                Exit Do
            End If
            If result = DialogResult.Yes Then
                tFile.DeleteTemplateOnServer()
            ElseIf result = DialogResult.No Then
                Using frmF As New FormTemplateList
                    If String.IsNullOrWhiteSpace(templateName) AndAlso Not String.IsNullOrWhiteSpace(lastTemplateNameLoaded) Then templateName = lastTemplateNameLoaded
                    templateName = frmF.ManageTemplates(CType(Me.Parent, Form), templateName, True)
                    If String.IsNullOrWhiteSpace(templateName) Then Exit Sub
                End Using
                tFile.SetTemplateByTemplateName(templateName, "JWiz_frmSortation", Template.TemplateType.Generic)
            Else
                Exit Sub
            End If
        Loop

        SaveTemplate(Me, templateName)

    End Sub

    ''' <summary>
    ''' Returns True when at least one GenericTemplate row has this name for the sort form.
    ''' </summary>
    Private Function DoesTemplateExist(ByRef db As DBOLE, ByVal templateName As String) As Boolean
        Using tempcommand As New OleDbCommand("SELECT DISTINCT Templatename FROM GenericTemplate " +
                                              "WHERE Templatename=@Templatename and Formname=@formname", db.connection)
            ' OleDb binds parameters by position, so the order of these Add calls must match the
            ' order of the placeholders in the query.
            tempcommand.Parameters.Add("@Templatename", OleDbType.VarWChar).Value = templateName
            tempcommand.Parameters.Add("@formname", OleDbType.VarWChar).Value = "JWiz_frmSortation"
            Using TemplateRead = tempcommand.ExecuteReader()
                Return TemplateRead.HasRows
            End Using
        End Using

    End Function

    Private Sub FormSortSummaryScreen_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        'This ensures that the form cannot be exited using the X in the upper right hand corner
        Dim st As New System.Diagnostics.StackTrace()
        Dim sf() As StackFrame = st.GetFrames()
        ' A close that was started by code has a method named Close in its call stack. Without
        ' one, for example a click on the window's X, the user is asked to confirm, and the close
        ' is cancelled unless the wizard is cancelled.
        If Not sf.Any(Function(x) x.GetMethod().Name = "Close") Then
            globalJwizCancel = CancelWizard()
            e.Cancel = (globalJwizCancel = False)
        End If
    End Sub

End Class
