' Turns exceptions and plain texts into a tagged prompt shown through the WinForms MessageBox, or
' suppresses it. The GenericException overloads fill in defaults and fold the error code and
' exception message into the text. They then hand it to IAddressMessageExceptionNew, which picks a
' tag and a legacy MsgBoxStyle from the MessageType. The first MsgBox overload decodes those style
' bits into MessageBoxButtons and MessageBoxIcon before showing the box, and the DialogResult is
' mapped back to MsgBoxResult. In silent mode no dialog appears, and some message types end the
' process.
Option Strict Off
Option Explicit On

Imports System.Windows.Forms

Friend Module modGenericError
        'This is a good error handler.
        'In handles any exceptions passed in, but can also be used with unexpected errors from function return false.
    Public Enum MessageType As Integer
        ''' <summary>
        ''' mtloginfo never produces a dialog: IAddressMessageExceptionNew and IAddressMessage build
        ''' the text and then return Ok straight away.
        ''' </summary>
        mtloginfo = 0
        mtInformation = 1
        mtQuestionYesNo = 2
        mtQuestionYesNoCancel = 3
        mtWarningOKOnly = 4
        mtWarningOKCancel = 5
        mtFatal = 6
        ' Names that the callers in this part and its linked files use for the kinds above.
        Informational = mtInformation
        ''' <summary>
        ''' These aliases share the underlying value of mtWarningOKOnly, so every Select Case in
        ''' this module treats Expired, mtError, ERROR_MESSAGE and CustomError exactly like a plain
        ''' warning with an OK button.
        ''' </summary>
        Expired = mtWarningOKOnly
        mtError = mtWarningOKOnly
        ERROR_MESSAGE = mtWarningOKOnly
        CustomError = mtWarningOKOnly
        FatalError = mtFatal
    End Enum

    ''' <summary>
    ''' Serves only as a holder for named string constants; it has no instance fields, so creating
    ''' one carries no data.
    ''' </summary>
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
    ''' Each shorter overload fills in defaults and forwards to the next, ending in the
    ''' five-argument version; the defaults are a warning style and the iAddress™ title.
    ''' </summary>
    Public Function GenericException(ex As Exception) As MsgBoxResult
        Return GenericException(ex, Le("IADD:0000"), Lt("Unexpected exception"), "iAddress™", MessageType.mtWarningOKOnly)
    End Function

    Public Function GenericException(ex As Exception, errorCode As String) As MsgBoxResult
        Return GenericException(ex, errorCode, Lt("Unexpected exception"), "iAddress™", MessageType.mtWarningOKOnly)
    End Function

    Public Function GenericException(ex As Exception, errorCode As String, msg As String) As MsgBoxResult
        Return GenericException(ex, errorCode, msg, "iAddress™", MessageType.mtWarningOKOnly)
    End Function

    Public Function GenericException(ex As Exception, errorCode As String, msg As String, title As String) As MsgBoxResult
        Return GenericException(ex, errorCode, msg, title, MessageType.mtWarningOKOnly)
    End Function

    ''' <summary>
    ''' With an exception, the text becomes three lines: code, exception message, caller text. For
    ''' example, "E1", "Boom" and "Unexpected exception" give "E1", "Boom", "Unexpected exception".
    ''' Without an exception, errorCode is dropped and msg is shown unchanged.
    ''' </summary>
    Public Function GenericException(ex As Exception, errorCode As String, msg As String, title As String, style As MessageType) As MsgBoxResult
        If ex IsNot Nothing Then
            msg = errorCode & System.Environment.NewLine & ex.Message & System.Environment.NewLine & msg
        End If
        ' Passes Nothing as the exception so the message is not repeated and no Source line is
        ' added; silent mode stays off, so a dialog is shown for every style except mtloginfo.
        Return IAddressMessageExceptionNew(Nothing, style, msg, title)
    End Function

    '
    ' MsgBox function Parameters
    ' Description: This routine provides an interface to the Windows
    '    MsgBox function for English or Non-english systems.
    'Parameters:
    '   Prompt as String
    '       String to be displayed.  Usually an English string that must
    '       be translated for non-english users.
    '   Buttons as MsgBoxStyle. (Optional) default=OK
    '       Combination of MsgBox Style constants to indicate which
    '       buttons to show and which icon to display.  This is an English
    '       string that must be translated for non-english users
    '   Title as String (optional). default=APPLICATION_NAME
    '       String for windows title, untranslated
    '
    'MsgBoxResult - same as the Windows values.
    '
    Public Function MsgBox(Prompt As String, Optional Buttons As MsgBoxStyle = MsgBoxStyle.OkOnly, Optional Title As String = APPLICATION_NAME) As DialogResult
        ' Decodes legacy MsgBoxStyle flags, whose button values overlap as bit patterns, into the
        ' separate WinForms button and icon enums.
        Dim ButtonsNet As MessageBoxButtons
        Dim MsgBoxIcon As MessageBoxIcon

        ' Exclamation (48) is Critical (16) plus Question (32), so both bits set means
        ' Exclamation; Critical alone gives Error. Question is tested before Information.
        If (Buttons And MsgBoxStyle.Critical) = MsgBoxStyle.Critical Then
            If (Buttons And MsgBoxStyle.Question) = MsgBoxStyle.Question Then
                MsgBoxIcon = MessageBoxIcon.Exclamation
            Else
                MsgBoxIcon = MessageBoxIcon.Error
            End If
        Else
            If (Buttons And MsgBoxStyle.Question) = MsgBoxStyle.Question Then
                MsgBoxIcon = MessageBoxIcon.Question
            ElseIf (Buttons And MsgBoxStyle.Information) = MsgBoxStyle.Information Then
                MsgBoxIcon = MessageBoxIcon.Information
            Else
                MsgBoxIcon = MessageBoxIcon.None
            End If
        End If

        ' Button values are combined codes: YesNoCancel is 3 (OkCancel 1 plus AbortRetryIgnore 2)
        ' and RetryCancel is 5 (OkCancel 1 plus YesNo 4). The OkCancel bit is therefore checked
        ' first, and the other bit picks among the three-way results.
        If (Buttons And MsgBoxStyle.OkCancel) = MsgBoxStyle.OkCancel Then
            If (Buttons And MsgBoxStyle.YesNo) = MsgBoxStyle.YesNo Then
                ButtonsNet = MessageBoxButtons.RetryCancel
            ElseIf (Buttons And MsgBoxStyle.AbortRetryIgnore) = MsgBoxStyle.AbortRetryIgnore Then
                ButtonsNet = MessageBoxButtons.YesNoCancel
            Else
                ButtonsNet = MessageBoxButtons.OKCancel
            End If
        Else
            If (Buttons And MsgBoxStyle.AbortRetryIgnore) = MsgBoxStyle.AbortRetryIgnore Then
                ButtonsNet = MessageBoxButtons.AbortRetryIgnore
            ElseIf (Buttons And MsgBoxStyle.YesNo) = MsgBoxStyle.YesNo Then
                ButtonsNet = MessageBoxButtons.YesNo
            Else
                ButtonsNet = MessageBoxButtons.OK
            End If
        End If

        MsgBox = MsgBox(Prompt, ButtonsNet, Title, MsgBoxIcon)
    End Function


    ''' <summary>
    ''' Shows the box and returns the raw DialogResult with no translation.
    ''' </summary>
    Public Function MsgBox(Prompt As String, netButtons As MessageBoxButtons, Title As String, icon As MessageBoxIcon) As DialogResult
        MsgBox = MessageBox.Show(Prompt, Title, netButtons, icon)

    End Function

    ''' <summary>
    ''' Kept as a second entry name; it forwards every argument unchanged.
    ''' </summary>
    Public Function IAddressMessageException(ex As System.Exception, msgType As MessageType, text As String, title As String, Optional ByVal doSilentMode As Boolean = False) As MsgBoxResult
        Return IAddressMessageExceptionNew(ex, msgType, text, title, doSilentMode)
    End Function


    ''' <summary>
    ''' Builds the display text, prefixes a tag chosen by message type, then shows, skips or exits
    ''' according to the type and silent mode.
    ''' </summary>
    Public Function IAddressMessageExceptionNew(ex As System.Exception, msgType As MessageType, text As String, title As String, Optional ByVal doSilentMode As Boolean = False) As MsgBoxResult
        Dim msg As String
        Dim sMsg As String
        Dim sSource As String
        Dim sImage As MsgBoxStyle

        If ex IsNot Nothing Then
            sMsg = ex.Message
            sSource = ex.Source
            sMsg = Lt("Error:") & " " & sMsg & System.Environment.NewLine & Lt("Source:") & " " & sSource & System.Environment.NewLine & text
        Else
            sMsg = text
        End If
        ' Blank or whitespace titles fall back to the product name so the dialog never has an
        ' empty caption.
        If String.IsNullOrWhiteSpace(title) Then
            title = "iAddress™"
        End If
        ' Types with no case here, including mtloginfo, leave sImage at zero, which decodes to a
        ' plain OK box with no icon.
        Select Case msgType
            Case MessageType.mtInformation
                sImage = MsgBoxStyle.Information
                sMsg = Lt("[Info]") & " " & sMsg
            Case MessageType.mtQuestionYesNo
                sImage = MsgBoxStyle.YesNo Or MsgBoxStyle.Question
                sMsg = Lt("[Prompt]") & " " & sMsg
            Case MessageType.mtQuestionYesNoCancel
                sImage = MsgBoxStyle.OkCancel Or MsgBoxStyle.AbortRetryIgnore Or MsgBoxStyle.Question
                sMsg = Lt("[Prompt]") & " " & sMsg
            Case MessageType.mtWarningOKOnly
                sImage = MsgBoxStyle.Exclamation
                sMsg = Lt("[Warning]") & " " & sMsg
            Case MessageType.mtWarningOKCancel
                sImage = MsgBoxStyle.Critical Or MsgBoxStyle.OkCancel Or MsgBoxStyle.Question
                sMsg = Lt("[Warning]") & " " & sMsg
            Case MessageType.mtFatal
                sImage = MsgBoxStyle.Critical
                sMsg = Lt("[Fatal]") & " " & sMsg
        End Select

        If msgType = MessageType.mtloginfo Then
            Return MsgBoxResult.Ok
        End If

        ' In silent mode, fatal and question types terminate with exit code 1 because no answer
        ' can be collected; under a debugger they return Ok instead, like every other type.
        If (doSilentMode) Then
            If (msgType = MessageType.mtFatal Or msgType = MessageType.mtQuestionYesNo Or msgType = MessageType.mtQuestionYesNoCancel) Then
                If (Not Diagnostics.Debugger.IsAttached) Then Environment.Exit(1)
            End If
            Return MsgBoxResult.Ok
        End If
        ' Any DialogResult not listed, such as None, falls through to Ok.
        Select Case MsgBox(sMsg, sImage, title)
            Case DialogResult.OK
                Return MsgBoxResult.Ok
            Case DialogResult.Cancel
                Return MsgBoxResult.Cancel
            Case DialogResult.Abort
                Return MsgBoxResult.Abort
            Case DialogResult.Cancel
                Return MsgBoxResult.Cancel
            Case DialogResult.Ignore
                Return MsgBoxResult.Ignore
            Case DialogResult.No
                Return MsgBoxResult.No
            Case DialogResult.Retry
                Return MsgBoxResult.Retry
            Case DialogResult.Yes
                Return MsgBoxResult.Yes
        End Select
        Return MsgBoxResult.Ok
    End Function

End Module
