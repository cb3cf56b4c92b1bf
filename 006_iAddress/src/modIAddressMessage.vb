' Routes user messages and errors to logging, to a message box or to silent handling.
' IAddressMessageErr is the shared path: it builds the text, records it in one of three severity
' lists and logs it. Under automation it also deletes the job's exported files on fatal errors,
' and it shows a dialog only when automation and quiet mode allow. The IAddressMessage,
' IAddressMessageException and GenericException overloads fill in error numbers, sources and
' titles before calling it, except the doSilentMode overload, which builds and shows its own text.
' The module's MsgBox logs in quiet mode and otherwise maps MsgBoxStyle flags to a WinForms
' MessageBox.
Option Compare Text
Module modIAddressMessage

    Public Enum MessageType
        mtloginfo
        mtInformation
        mtQuestionYesNo
        mtQuestionYesNoCancel
        mtWarningOKOnly
        mtWarningOKCancel
        mtFatal
    End Enum

    ''' <summary>
    ''' Messages from IAddressMessageErr accumulate here by severity and are read by
    ''' LastMostImportantMessage, AllWarningMessages and AllFatalMessages. Nothing in this module
    ''' removes entries.
    ''' </summary>
    Private FatalMessageList As New Collections.Generic.List(Of String)
    Private WarningMessageList As New Collections.Generic.List(Of String)
    Private InfoMessageList As New Collections.Generic.List(Of String)

    Public Structure moduleType
        Public Const GEOSMART As String = "GeoSmart"
        Public Const USCORRECTION As String = "US Correction"
        Public Const USSORT As String = "US Sort"
        Public Const USNCOA As String = "US Move Update"
        Public Const PROJECT As String = "Project"
        Public Const PROGRAM As String = "iAddress® v5"
        Public Const SETTINGS As String = "Settings"
        Public Const PURGESUPPRESSION As String = "Purge & Suppression"
        Public Const CACORRECTION As String = "Address Correction"
        Public Const CASORT As String = "CA Sort"
        Public Const CADEMOGRAPHIC As String = "CA Demographic Data"
        Public Const CANCOACMA As String = "CMA/NCOA"
        Public Const INTCORRECTION As String = "International Correction"
    End Structure

    ''' <summary>
    ''' The most importnat message of the last type of message.
    ''' </summary>
    Public Function LastMostImportantMessage() As String

        ' Severity wins over recency: when a fatal message was recorded before a later warning,
        ' the fatal one is still returned.
        If FatalMessageList.Count > 0 Then
            Return FatalMessageList(FatalMessageList.Count - 1)
        ElseIf WarningMessageList.Count > 0 Then
            Return WarningMessageList(WarningMessageList.Count - 1)
        ElseIf InfoMessageList.Count > 0 Then
            Return InfoMessageList(InfoMessageList.Count - 1)
        Else
            Return Lt("No messages")
        End If

    End Function

    Public Function AllWarningMessages() As String
        ' Gives an empty string when no warnings have been recorded.
        Return String.Join(Environment.NewLine, WarningMessageList.ToArray())
    End Function

    Public Function AllFatalMessages() As String
        Return String.Join(Environment.NewLine, FatalMessageList.ToArray())
    End Function

    ''' <summary>
    ''' Show a Windows Message in a thread safe way. And return MsgBxResult
    ''' </summary>
    Private Function IAddressMessageErr(ByVal msgType As MessageType, ByVal text As String, ByVal title As String, Optional ByVal errNumber As Integer = 0, Optional ByVal errDescription As String = "", Optional ByVal errSource As String = "") As MsgBoxResult

        Dim msg As String
        Dim specialMessageText As String = String.Empty
        Dim style As Short
        ' A non-zero error number puts the number, description and source lines ahead of the text.
        ' Zero, which the simpler overloads pass, leaves the text as given.
        If errNumber <> 0 Then
            msg = Lt("Error:") & Space(1) & errNumber & Environment.NewLine & errDescription & Environment.NewLine & Lt("Source:") & Space(1) & errSource & Environment.NewLine & text
        Else
            msg = text
        End If
        If String.IsNullOrEmpty(title) Then title = "iAddress™"

        ' mtloginfo matches no case, so it is not stored in a list and gets no style or tag before
        ' it is logged.
        Select Case msgType

            Case MessageType.mtInformation
                style = MsgBoxStyle.Information
                InfoMessageList.Add(msg)
                specialMessageText = Lt("[Info]")

            Case MessageType.mtQuestionYesNo
                style = MsgBoxStyle.Question + MsgBoxStyle.YesNo
                InfoMessageList.Add(msg)
                specialMessageText = Lt("[Prompt]")

            Case MessageType.mtQuestionYesNoCancel
                ' Question (32) plus AbortRetryIgnore (2) plus OkCancel (1) gives 35. The custom
                ' MsgBox sees the OkCancel and AbortRetryIgnore bits but not YesNo (4), so it
                ' shows Yes/No/Cancel buttons.
                style = MsgBoxStyle.Question + MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.OkCancel
                InfoMessageList.Add(msg)
                specialMessageText = Lt("[Prompt]")

            Case MessageType.mtWarningOKOnly
                style = MsgBoxStyle.Exclamation
                WarningMessageList.Add(msg)
                specialMessageText = Lt("[Warning]")

            Case MessageType.mtWarningOKCancel
                ' Critical (16) plus Question (32) plus OkCancel (1) gives 49. MsgBox reads
                ' Critical together with Question as the Exclamation icon, with OK/Cancel buttons.
                style = MsgBoxStyle.Critical + MsgBoxStyle.OkCancel + MsgBoxStyle.Question
                WarningMessageList.Add(msg)
                specialMessageText = Lt("[Warning]")

            Case MessageType.mtFatal
                style = MsgBoxStyle.Critical
                FatalMessageList.Add(msg)
                specialMessageText = Lt("[Fatal]")
        End Select

        ' Under automation, a fatal message deletes the exported files of the current automated
        ' job. This is skipped when ImpFile exists and its soptions.IsPaveSort is set.
        If typeAutomate.Automation_ON And msgType = MessageType.mtFatal Then
            If ImpFile Is Nothing OrElse Not (ImpFile.soptions.IsPaveSort) Then
                LogIt(Lt("Fatal error has required removal of all output files."), 2, False)
                DeleteExportedFiles(CurrentAutoJobNumber)
            End If
        End If

        ' Every message type is logged with its tag before any decision about showing a dialog.
        LogIt(specialMessageText & Space(1) & msg, 2, False)
        If msgType = MessageType.mtloginfo Then
            ' Returning Nothing gives 0, which matches no MsgBoxResult button. Callers testing for
            ' Yes or OK therefore see neither.
            Return Nothing
        End If

        ' Under automation, only questions and fatal messages go on to the dialog step.
        If typeAutomate.Automation_ON AndAlso (msgType = MessageType.mtWarningOKCancel Or msgType = MessageType.mtWarningOKOnly Or msgType = MessageType.mtInformation) Then
            'cant show messages in screen.
            Return Nothing
        End If

        If iAddSettings IsNot Nothing Then
            If iAddSettings.quietMode Then
                Return Nothing
            End If
        End If

        Return MsgBox(msg, style, title)

    End Function


    Public Function IAddressMessage(ByVal myerr As ErrObject, ByVal msgType As MessageType, ByVal text As String, ByVal title As String, Optional ByVal doSilentMode As Boolean = False) As Windows.Forms.DialogResult

        Dim description As String
        Dim number As Integer
        Dim source As String
        Dim errorString As String

        ' When myerr is set, the text gets the error header; otherwise it is used as given. This
        ' overload neither logs nor records the message in the lists.
        If myerr IsNot Nothing Then
            description = Err.Description
            number = Err.Number
            source = myerr.Source
            errorString = Lt("Error:") & " " & number & Environment.NewLine & description & Environment.NewLine & Lt("Source:") & " " & source & Environment.NewLine & text
        Else
            errorString = text
        End If

        If String.IsNullOrWhiteSpace(title) Then title = "iAddress™"

        Dim style As MsgBoxStyle

        Select Case msgType

            Case MessageType.mtInformation
                style = MsgBoxStyle.Information
                errorString = Lt("[Info]") & " " & errorString

            Case MessageType.mtQuestionYesNo
                style = MsgBoxStyle.Question + MsgBoxStyle.YesNo
                errorString = Lt("[Prompt]") & " " & errorString

            Case MessageType.mtQuestionYesNoCancel
                style = MsgBoxStyle.Question + MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.OkCancel
                errorString = Lt("[Prompt]") & " " & errorString


            Case MessageType.mtWarningOKOnly
                style = MsgBoxStyle.Exclamation
                errorString = Lt("[Warning]") & " " & errorString

            Case MessageType.mtWarningOKCancel
                style = MsgBoxStyle.Critical + MsgBoxStyle.OkCancel + MsgBoxStyle.Question
                errorString = Lt("[Warning]") & " " & errorString

            Case MessageType.mtFatal
                style = MsgBoxStyle.Critical
                errorString = Lt("[Fatal]") & " " & errorString


        End Select

        ' mtloginfo returns OK here with no output at all.
        If msgType = MessageType.mtloginfo Then
            Return DialogResult.OK
        End If

        ' In silent mode or automation quiet mode, fatal messages and questions end the process
        ' with exit code 1 unless a debugger is attached. With a debugger attached, and for every
        ' other type, OK is returned without a dialog.
        If (doSilentMode Or typeAutomate.QuietMode) Then
            If msgType = MessageType.mtFatal Or msgType = MessageType.mtQuestionYesNo Or msgType = MessageType.mtQuestionYesNoCancel Then
                If Not System.Diagnostics.Debugger.IsAttached Then
                    Environment.Exit(1)
                End If
            End If
        Else
            Return MsgBox(errorString, style, title)
        End If

        Return Windows.Forms.DialogResult.OK

    End Function


    Public Function IAddressMessage(ByVal myerr As ErrObject, ByVal msgType As MessageType, ByVal text As String, ByVal title As String) As Short


        ' With no ErrObject the error number stays 0, so the message is shown without the error
        ' header.
        If myerr Is Nothing Then
            Return IAddressMessageErr(msgType, text, title)
        Else
            Return IAddressMessageErr(msgType, text, title, myerr.Number, myerr.Description, myerr.Source)

        End If

    End Function

    Public Function IAddressMessage(ByVal text As String, ByVal msgType As MessageType) As MsgBoxResult

        Return IAddressMessageErr(msgType, text, Le("iAddress™"))

    End Function

    Public Function IAddressMessageException(ByVal ex As Exception, ByVal msgType As MessageType, ByVal text As String, ByVal title As String) As Short

        If ex Is Nothing Then
            Return IAddressMessageErr(msgType, text, title)
        Else
            ' Outside production the stack trace is appended to the text. The error number is the
            ' HRESULT from Marshal.GetHRForException, and the description is the exception
            ' message.
            If Not (C.isProduction) Then
                text = text & Environment.NewLine & ex.StackTrace
            End If
            Return IAddressMessageErr(msgType, text, title, errNumber:=System.Runtime.InteropServices.Marshal.GetHRForException(ex), errSource:=ex.Source, errDescription:=ex.Message)

        End If

    End Function

    ''' <summary>
    ''' Shows a generic error altered dialog to the user as a gathering function for all errors that
    '''  do not have special error here, in the future there will be a need to treat errors differently,
    '''  with the use of this common calling only one place will have to be modified for what ever customization
    '''  mught be required.
    ''' </summary>
    Public Sub GenericError(ByVal myerr As ErrObject, ByVal Msg As String)
        IAddressMessage(myerr, MessageType.mtFatal, Msg, "iAddress™")
    End Sub

    ''' <summary>
    ''' Shows a customized error message when an .NET exception is thrown and is not handled, like
    '''   FileNotFoundException, the idea is to be able to produce a generic error message also out of 
    '''   Visual Basic 6 with the GenericError, and retain the same source, to know now what is the source
    '''   we could attempt using the stacktrace object, but may not work on 64 bits [to be determined].
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()> Function GenericException(ByVal ex As Exception, ByVal msg As String) As DialogResult
        ' Uses ex.Source as the error code, so ex must not be Nothing for this overload. The
        ' Extension attribute also lets it be called as ex.GenericException(msg).
        Return GenericException(ex, ex.Source, msg, "iAddress™", MessageType.mtFatal)
    End Function

    ''' <summary>
    ''' Use a custom iAddress error code instead of the module+method name.
    ''' </summary>
    Function GenericException(ByVal ex As Exception, ByVal iAddressErrorCode As String, ByVal msg As String) As DialogResult
        Return GenericException(ex, iAddressErrorCode, msg, "iAddress™", MessageType.mtFatal)
    End Function

    ''' <summary>
    ''' Use a custom iaddresss error code and custom window title.
    ''' </summary>
    Function GenericException(ByVal ex As Exception, ByVal iaddresssErrorCode As String, ByVal msg As String, ByVal title As String) As DialogResult
        Return GenericException(ex, iaddresssErrorCode, msg, title, MessageType.mtFatal)
    End Function


    Function GenericException(ByVal ex As Exception, ByVal iaddresssErrorCode As String, ByVal msg As String, ByVal title As String, ByVal msgType As MessageType) As DialogResult

        ' The exception message is put ahead of the caller's text. Outside production the
        ' description carries the full ex.ToString, stack trace included; in production it carries
        ' only the message.
        Dim down As String = ""
        If ex IsNot Nothing Then
            msg = ex.Message & Environment.NewLine & msg
            If Not (C.isProduction) Then
                down = ex.ToString
            Else
                down = ex.Message
            End If
        End If

        If String.IsNullOrWhiteSpace(title) Then title = "iAddress™"
        ' A Nothing exception gives error number 0, so no header is built. Otherwise the HRESULT,
        ' the description and the given code form the header.
        Return IAddressMessageErr(msgType, msg, title, errNumber:=If(ex IsNot Nothing, System.Runtime.InteropServices.Marshal.GetHRForException(ex), 0), errDescription:=down, errSource:=iaddresssErrorCode)

    End Function


    Private Sub DeleteExportedFiles(ByVal index As Short)

        ' Errors from any step move on to the next statement, so a failed lookup or delete neither
        ' stops the loop nor raises a message.
        On Error Resume Next
        Dim ExportFilenames() As String = GetExportedFilenames(index)
        Dim g As Short
        IAddressMessage(Nothing, MessageType.mtloginfo, Lt("Deleting exported files"), "")
        For g = 0 To ExportFilenames.Length - 1
            ' Dir checks for the file before the delete so the log says whether it existed.
            ' DeleteFile is still called for blank names.
            If Trim(ExportFilenames(g)) <> vbNullString Then
                If Dir(ExportFilenames(g).ToString) <> "" Then
                    IAddressMessage(Nothing, MessageType.mtloginfo, Lt("Deleted:") & " " & ExportFilenames(g), "")
                Else
                    IAddressMessage(Nothing, MessageType.mtloginfo, Lt("Was not created:") & " " & ExportFilenames(g), "")
                End If
            End If
            DeleteFile(ExportFilenames(g))
        Next g

    End Sub

    ''' <summary>
    ''' Replaces the default MsgBx so we can control the use of the GUI or the command line.
    ''' </summary>
    Public Function MsgBox(ByVal Prompt As String, Optional ByVal Buttons As MsgBoxStyle = MsgBoxStyle.OkOnly, Optional ByVal Title As String = "iAddress™") As MsgBoxResult
        ' A Nothing iAddSettings shows the dialog. In quiet mode every prompt answers Cancel (2),
        ' so OK/Cancel questions read as cancelled.
        If iAddSettings IsNot Nothing AndAlso iAddSettings.quietMode Then
            'log only, no gui.
            MsgBox = DialogResult.Cancel
            LogIt(Prompt.ToString, 2, False)
            Return MsgBox
        End If

        Dim msgButtons As MessageBoxButtons
        Dim msgStyle As MessageBoxIcon

        ' Exclamation is 48, which is the Critical (16) and Question (32) bits together. A plain
        ' Exclamation style and Critical plus Question both show the Exclamation icon. Any style
        ' without Critical or Question shows Information.
        If (Buttons And MsgBoxStyle.Critical) = MsgBoxStyle.Critical Then
            If (Buttons And MsgBoxStyle.Question) = MsgBoxStyle.Question Then
                msgStyle = MessageBoxIcon.Exclamation
            Else
                msgStyle = MessageBoxIcon.Error Or MessageBoxIcon.Error Or MessageBoxIcon.Error
            End If
        Else
            If (Buttons And MsgBoxStyle.Question) = MsgBoxStyle.Question Then
                msgStyle = MessageBoxIcon.Question
            Else
                If (Buttons And MsgBoxStyle.Information) = MsgBoxStyle.Information Then
                    msgStyle = MessageBoxIcon.Information
                Else
                    msgStyle = MessageBoxIcon.Information
                End If
            End If
        End If

        ' Button bits are tested in combination. OkCancel with YesNo is 5 and shows Retry/Cancel;
        ' OkCancel with AbortRetryIgnore is 3 and shows Yes/No/Cancel. Single flags map directly,
        ' and no flag gives OK.
        If (Buttons And MsgBoxStyle.OkCancel) = MsgBoxStyle.OkCancel Then
            If (Buttons And MsgBoxStyle.YesNo) = MsgBoxStyle.YesNo Then
                msgButtons = MessageBoxButtons.RetryCancel
            Else
                If (Buttons And MsgBoxStyle.AbortRetryIgnore) = MsgBoxStyle.AbortRetryIgnore Then
                    msgButtons = MessageBoxButtons.YesNoCancel
                Else
                    msgButtons = MessageBoxButtons.OKCancel
                End If
            End If
        Else
            If (Buttons And MsgBoxStyle.AbortRetryIgnore) = MsgBoxStyle.AbortRetryIgnore Then
                msgButtons = MessageBoxButtons.AbortRetryIgnore
            Else
                If (Buttons And MsgBoxStyle.YesNo) = MsgBoxStyle.YesNo Then
                    msgButtons = MessageBoxButtons.YesNo
                Else
                    msgButtons = MessageBoxButtons.OK
                End If
            End If
        End If


        Return Global.System.Windows.Forms.MessageBox.Show(Prompt, Title, msgButtons, msgStyle)

    End Function

    Public Function MsgBox(ByVal Prompt As String, ByVal netButtons As MessageBoxButtons, ByVal Title As String, ByVal icon As MessageBoxIcon) As Windows.Forms.DialogResult
        ' Passes the WinForms values straight through, without the quiet-mode check of the other
        ' overload.
        Return Global.System.Windows.Forms.MessageBox.Show(Prompt, Title, netButtons, icon)
    End Function

End Module
