' Shows messages and exceptions as Windows Forms message boxes. The GenericException overloads
' fill in defaults, fold the error code and exception message into the text, and hand it to
' IAddressMessageExceptionNew. That method prefixes a tag by message kind, encodes the kind as
' MsgBoxStyle flags and passes them to this module's MsgBox, which decodes them into
' MessageBoxButtons and MessageBoxIcon. The chosen DialogResult is mapped back to a MsgBoxResult.
' In silent mode no dialog appears, and fatal or question kinds end the process unless a debugger
' is attached.
Option Explicit On

Imports System.Windows.Forms

Module modGenericError

#Region "Enums"
  ''' <summary>
  ''' The aliases below share the numeric value of a base kind, so Select Case and equality checks
  ''' treat CriticalError exactly as mtFatal and Failure exactly as mtWarningOKOnly.
  ''' </summary>
  Public Enum MessageType
    mtloginfo
    mtInformation
    mtQuestionYesNo
    mtQuestionYesNoCancel
    mtWarningOKOnly
    mtWarningOKCancel
    mtFatal
    ' Names that the callers in this part use for the kinds above.
    Informational = mtInformation
    Information = mtInformation
    Operational = mtWarningOKOnly
    Alert = mtWarningOKOnly
    Warnings = mtWarningOKOnly
    Expired = mtWarningOKOnly
    Failure = mtWarningOKOnly
    [Error] = mtWarningOKOnly
    Errors = mtWarningOKOnly
    Exception = mtWarningOKOnly
    CriticalError = mtFatal
    mtWarning = mtWarningOKOnly
  End Enum
#End Region

#Region "Structures"
  ''' <summary>
  ''' Holds only string constants, giving a named group of labels referenced as moduleType.NAME.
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
#End Region

#Region "Methods"
  ''' <summary>
  ''' Falls back to mtWarningOKOnly and the application title; each shorter overload forwards to the
  ''' five-argument one.
  ''' </summary>
  Public Sub GenericException(ByVal ex As Exception)
    GenericException(ex, Le("IADD:0000"), Lt("Unexpected exception"), "iAddress™", MessageType.mtWarningOKOnly)
  End Sub


  Public Sub GenericException(ByVal ex As Exception, ByVal errorCode As String)
    GenericException(ex, errorCode, Lt("Unexpected exception"), "iAddress™", MessageType.mtWarningOKOnly)
  End Sub

  Public Function GenericException(ByVal ex As Exception,
                              ByVal errorCode As String,
                              ByVal msg As String) As MsgBoxResult
    Return GenericException(ex, errorCode, msg, "iAddress™", MessageType.mtWarningOKOnly)
  End Function

  Public Function GenericException(ByVal ex As Exception,
                              ByVal errorCode As String,
                              ByVal msg As String,
                              ByVal title As String) As MsgBoxResult
    Return GenericException(ex, errorCode, msg, title, MessageType.mtWarningOKOnly)
  End Function

  Public Function GenericException(ByVal ex As Exception,
                              ByVal errorCode As String,
                              ByVal msg As String,
                              ByVal title As String,
                              ByVal style As modGenericError.MessageType) As MsgBoxResult
    ' The code and exception message are folded into the text here, and Nothing is passed on below
    ' so the details are not added a second time; errorCode "E1", message "boom" and msg "retry"
    ' give the three lines E1, boom, retry.
    If ex IsNot Nothing Then
      msg = errorCode & Environment.NewLine & ex.Message & Environment.NewLine & msg
    End If
    Return IAddressMessageExceptionNew(Nothing, style, msg, title, False)
  End Function


  ''' <summary>
  ''' Decodes MsgBoxStyle bits into the separate .NET button and icon enums. Exclamation (48)
  ''' carries both the Critical (16) and Question (32) bits, so it yields the Exclamation icon,
  ''' while Critical alone yields Hand.
  ''' </summary>
  Public Function MsgBox(ByVal Prompt As String, Optional ByVal Buttons As MsgBoxStyle = vbOKOnly,
                                                 Optional ByVal Title As String = APPLICATION_NAME) As System.Windows.Forms.DialogResult
    Dim button As System.Windows.Forms.MessageBoxButtons
    Dim icon As System.Windows.Forms.MessageBoxIcon
    If (Buttons And MsgBoxStyle.Critical) = MsgBoxStyle.Critical Then
      If (Buttons And MsgBoxStyle.Question) = MsgBoxStyle.Question Then
        icon = MessageBoxIcon.Exclamation
      Else
        icon = MessageBoxIcon.Hand
      End If
    ElseIf (Buttons And MsgBoxStyle.Question) = MsgBoxStyle.Question Then
      icon = MessageBoxIcon.Question
    ElseIf (Buttons And MsgBoxStyle.Information) = MsgBoxStyle.Information Then
      icon = MessageBoxIcon.Information
    Else
      icon = MessageBoxIcon.None
    End If

    ' Combined button values are recognised by their bits: OkCancel with YesNo is 1+4=5,
    ' RetryCancel, and OkCancel with AbortRetryIgnore is 1+2=3, YesNoCancel. They are tested
    ' before the single-bit cases, which they would otherwise also match.
    If (Buttons And MsgBoxStyle.OkCancel) = MsgBoxStyle.OkCancel Then
      If (Buttons And MsgBoxStyle.YesNo) = MsgBoxStyle.YesNo Then
        button = MessageBoxButtons.RetryCancel
      ElseIf (Buttons And MsgBoxStyle.AbortRetryIgnore) = MsgBoxStyle.AbortRetryIgnore Then
        button = MessageBoxButtons.YesNoCancel
      Else
        button = MessageBoxButtons.OKCancel
      End If
    ElseIf (Buttons And MsgBoxStyle.AbortRetryIgnore) = MsgBoxStyle.AbortRetryIgnore Then
      button = MessageBoxButtons.AbortRetryIgnore
    ElseIf (Buttons And MsgBoxStyle.YesNo) = MsgBoxStyle.YesNo Then
      button = MessageBoxButtons.YesNo
    Else
      button = MessageBoxButtons.OK
    End If

    Return MsgBox(Prompt, button, Title, icon)

  End Function

  Public Function MsgBox(ByVal Prompt As String, ByVal netButtons As System.Windows.Forms.MessageBoxButtons, ByVal Title As String, ByVal icon As MessageBoxIcon) As System.Windows.Forms.DialogResult
    Return System.Windows.Forms.MessageBox.Show(Prompt, Title, netButtons, icon)
  End Function

  Public Function IAddressMessageException(ByVal ex As Exception,
                                           ByVal msgType As modGenericError.MessageType,
                                           ByVal text As String,
                                           ByVal title As String,
                                           Optional ByVal doSilentMode As Boolean = False) As MsgBoxResult
    Return IAddressMessageExceptionNew(ex, msgType, text, title, doSilentMode)
  End Function

  ''' <summary>
  ''' Builds the final text, picks styles by kind and shows the dialog, returning the user's choice,
  ''' or Ok when nothing is shown.
  ''' </summary>
  Public Function IAddressMessageExceptionNew(ByVal ex As Exception,
                                           ByVal msgType As modGenericError.MessageType,
                                           ByVal text As String,
                                           ByVal title As String,
                                           Optional ByVal doSilentMode As Boolean = False) As MsgBoxResult
    Dim msg As String
    If ex IsNot Nothing Then
      Dim exMsg As String = ex.Message
      Dim exCaption As String = ex.Source
      ' With an exception, the text gains an error line and a source line taken from ex.Message
      ' and ex.Source, ahead of the caller's text.
      msg = Lt("Error:") & " " & exMsg & Environment.NewLine & Lt("Source:") & " " & exCaption & Environment.NewLine & text
    Else
      msg = text
    End If

    If String.IsNullOrWhiteSpace(title) Then
      title = APPLICATION_NAME
    End If

    Dim Buttons As MsgBoxStyle
    ' Each kind maps to flags that MsgBox decodes back; for example, mtQuestionYesNoCancel gives
    ' 1+2+32=35, read there as YesNoCancel buttons with a Question icon. mtloginfo has no case and
    ' is handled just below.
    Select Case msgType
      Case MessageType.mtInformation
        Buttons = MsgBoxStyle.Information
        msg = Lt("[Info]") & " " & msg
      Case MessageType.mtQuestionYesNo
        Buttons = MsgBoxStyle.YesNo Or MsgBoxStyle.Question
        msg = Lt("[Prompt]") & " " & msg
      Case MessageType.mtQuestionYesNoCancel
        Buttons = MsgBoxStyle.OkCancel Or MsgBoxStyle.AbortRetryIgnore Or MsgBoxStyle.Question
        msg = Lt("[Prompt]") & " " & msg
      Case MessageType.mtWarningOKOnly
        Buttons = MsgBoxStyle.Exclamation
        msg = Lt("[Warning]") & " " & msg
      Case MessageType.mtWarningOKCancel
        Buttons = MsgBoxStyle.OkCancel Or MsgBoxStyle.Critical Or MsgBoxStyle.Question
        msg = Lt("[Warning]") & " " & msg
      Case MessageType.mtFatal
        Buttons = MsgBoxStyle.Critical
        msg = Lt("[Fatal]") & " " & msg
    End Select

    ' mtloginfo never shows a dialog and always reports Ok.
    If msgType = MessageType.mtloginfo Then
      Return MsgBoxResult.Ok
    Else

      ' Silent mode exits with code 1 for fatal kinds and kinds that need a user decision, so no
      ' default answer is assumed; warnings and information just return Ok. Under a debugger the
      ' process keeps running and also gets Ok.
      If doSilentMode Then
        If msgType = MessageType.mtFatal Or
           msgType = MessageType.mtQuestionYesNo Or
           msgType = MessageType.mtQuestionYesNoCancel Then
          If Not Debugger.IsAttached Then
            Environment.Exit(1)
          End If
        End If
      Else
        Dim answer = MsgBox(msg, Buttons, title)
        ' Each DialogResult maps to the MsgBoxResult of the same name; any result not listed falls
        ' through to Ok at the end.
        If answer = System.Windows.Forms.DialogResult.OK Then
          Return MsgBoxResult.Ok
        ElseIf answer = System.Windows.Forms.DialogResult.Cancel Then
          Return MsgBoxResult.Cancel
        ElseIf answer = System.Windows.Forms.DialogResult.Abort Then
          Return MsgBoxResult.Abort
        ElseIf answer = System.Windows.Forms.DialogResult.Cancel Then
          Return MsgBoxResult.Cancel
        ElseIf answer = System.Windows.Forms.DialogResult.Ignore Then
          Return MsgBoxResult.Ignore
        ElseIf answer = System.Windows.Forms.DialogResult.No Then
          Return MsgBoxResult.No
        ElseIf answer = System.Windows.Forms.DialogResult.Retry Then
          Return MsgBoxResult.Retry
        ElseIf answer = System.Windows.Forms.DialogResult.Yes Then
          Return MsgBoxResult.Yes
        End If
      End If
    End If
    Return MsgBoxResult.Ok
  End Function

#End Region

End Module
