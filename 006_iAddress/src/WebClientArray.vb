' Keeps a fixed pool of WebClientEx connections that post form-encoded bodies and park each reply
' as text in a per-slot buffer. The completion handler fills that buffer under a lock. Callers
' then poll through WaitResult or RequestsStillExecuting, which scan idle slots and pass any
' waiting reply to the NCOA or PCT handler chosen at construction. A slot is reused only once its
' reply is consumed. In NCOA mode a reply may start a continuation request or one delayed retry on
' the same slot, which keeps that slot busy.
Option Compare Text

Imports System.Net
Imports System.Net.Http
Imports System.Text

Public Class WebClientArray
  Implements IDisposable

  ''' <summary>
  ''' Makes ExecuteComplete calls run one at a time, so completions arriving on different threads
  ''' write their slots in turn.
  ''' </summary>
  Private ReadOnly LockObject As New Object()

  ''' <summary>
  ''' MAX_THREADS = NUMBER OF AVAILABLE PASSES
  ''' THAT ARE GOING TO PROCESS OUTPUTS
  ''' </summary>
  Public ReadOnly Property MAX_THREADS As Integer
  Private Property ProcessType As PROCESS_TYPE
  Public Enum PROCESS_TYPE
    NCOA = 0
    PCT = 1
  End Enum
  ''' <summary>
  ''' ReDim x(MAX_THREADS) sizes each array to MAX_THREADS + 1 slots, indexed 0 through MAX_THREADS,
  ''' so passing 3 gives four clients; every client reports to ExecuteComplete.
  ''' </summary>
  Sub New(ByVal MAX_THREADS As Integer, ByVal type As PROCESS_TYPE)
    _MAX_THREADS = MAX_THREADS
    ReDim ReadString(MAX_THREADS)
    ReDim PostString(MAX_THREADS)
    ReDim Retried(MAX_THREADS)
    ReDim StartTimer(MAX_THREADS)
    ReDim webClients(MAX_THREADS)
    For i = 0 To MAX_THREADS
      webClients(i) = New WebClientEx
      AddHandler webClients(i).ExecuteComplete, AddressOf ExecuteComplete
    Next
    Me.ProcessType = type
  End Sub

  Private disposedValue As Boolean

  ''' <summary>
  ''' Disposal only cancels outstanding requests, and disposedValue makes later calls do nothing.
  ''' </summary>
  Protected Overridable Sub Dispose(disposing As Boolean)
    If Not Me.disposedValue Then
      If disposing Then
        CancelAll()
      End If
      Me.disposedValue = True
    End If
  End Sub
  Public Sub Dispose() Implements IDisposable.Dispose
    Dispose(True)
    GC.SuppressFinalize(Me)
  End Sub

  ''' <summary>
  ''' Per-slot reply text: empty means nothing is waiting, otherwise it is the response body or the
  ''' marker CANCEL or FAILED.
  ''' </summary>
  Private ReadOnly ReadString() As String
  ''' <summary>
  ''' Last body sent on each slot, kept so a failed request can be resent unchanged.
  ''' </summary>
  Private ReadOnly PostString() As String
  ''' <summary>
  ''' Marks slots that have used their one retry after a failure; it is reset whenever a fresh body
  ''' is sent.
  ''' </summary>
  Private ReadOnly Retried() As Boolean
  Public webClients() As WebClientEx

  ''' <summary>
  ''' Unix-millisecond time at which each slot's latest request started.
  ''' </summary>
  Private ReadOnly StartTimer() As Long
  Public SSLError As Boolean
  Public turnOffSSL As Boolean
  Private Sub ExecuteURL(ByRef connection As Integer, ByRef URL As String, ByRef strPostData As String)
    webClients(connection).Timeout = 30000
    webClients(connection).AddHeader("Content-Type", "application/x-www-form-urlencoded")
    StartTimer(connection) = DateTimeOffset.UtcNow.ToUnixTimeMilliseconds
    If turnOffSSL And URL.ToUpper.StartsWith("HTTPS") Then
      webClients(connection).Execute("http" & Mid(URL, 6), strPostData, connection)
    Else
      webClients(connection).Execute(URL, strPostData, connection)
    End If
  End Sub
  Public Sub ExecuteComplete(ByVal sender As Object, ByVal e As UploadValuesCompletedEventArgs)
    SyncLock LockObject
      ' The user state is the slot index that ExecuteURL passed to Execute.
      Dim index As Short = CShort(e.UserState)

      ReadString(index) = String.Empty

      Try
        If e.Cancelled Then
          ReadString(index) = "CANCEL"
        ElseIf Not IsNothing(e.Error) Then 'There is an error

          LogIt(e.Error.ToString, 0, False)

          ReadString(index) = "FAILED"
        Else
          ' Bytes are decoded with Encoding.Default, not with a charset taken from the response.
          ReadString(index) = System.Text.Encoding.Default.GetString(e.Result)
        End If
      Catch ex As Exception
        ' Any exception while reading the outcome, including from e.Result, is also recorded as
        ' FAILED.
        ReadString(index) = "FAILED"
      End Try
    End SyncLock

  End Sub

  ''' <summary>
  ''' Counts busy clients without processing any waiting replies.
  ''' </summary>
  Public Function ConnectionsStillExecuting() As Integer
    Dim NumberStillExecuting As Integer = 0
    For i = 0 To MAX_THREADS
      If webClients(i).StillExecuting() Then NumberStillExecuting += 1
    Next
    Return NumberStillExecuting
  End Function

  Public Sub WaitResult(ByRef URL As String, ByRef postData As String, ByRef ReturnedBlocks As List(Of String))
    ' No update target is passed, which suits PCT, where only ReturnedBlocks is used.
    WaitResult(URL, postData, ReturnedBlocks, Nothing, Nothing, String.Empty)
  End Sub

  Public Sub WaitResult(ByRef URL As String, ByRef postData As String, ByRef ReturnedBlocks As List(Of String), ByRef commandUpdate As OleDb.OleDbCommand,
                        ByRef updatesToApply As Dictionary(Of String, UpdateLineResult), ByRef staticPostData As String)
SEARCH:
    ' DoEvents lets completion events and UI work run while this loop waits on the calling thread.
    Application.DoEvents()
    Dim index As Integer = PullResults(URL, ReturnedBlocks, commandUpdate, updatesToApply, staticPostData)
    If index < 0 Then
      ' The loop only ends when some slot is free, so this call can block for as long as every
      ' slot stays busy.
      Threading.Thread.Sleep(100)
      GoTo SEARCH
    Else
      PostString(index) = postData
      Retried(index) = False
      ExecuteURL(index, URL, PostString(index))
      Application.DoEvents()
    End If

  End Sub
  ''' <summary>
  ''' Passes an empty URL and no update target; the PCT handler uses only ReturnedBlocks.
  ''' </summary>
  Public Function RequestsStillExecuting(ByRef ReturnedBlocks As List(Of String)) As Integer
    Return RequestsStillExecuting(String.Empty, ReturnedBlocks, Nothing, Nothing, String.Empty)
  End Function

  ''' <summary>
  ''' Each slot is counted before its reply is processed, so a continuation started during this call
  ''' is not in the returned count.
  ''' </summary>
  Public Function RequestsStillExecuting(ByRef URL As String, ByRef ReturnedBlocks As List(Of String), ByRef commandUpdate As OleDb.OleDbCommand, ByRef updatesToApply As Dictionary(Of String, UpdateLineResult), ByRef staticPostData As String) As Integer
    Dim NumberStillExecuting As Integer = 0
    For i = 0 To MAX_THREADS
      If webClients(i).StillExecuting() Then
        NumberStillExecuting += 1
      ElseIf webClients(i).StillExecuting() = False Then
        PullResult(URL, i, ReturnedBlocks, commandUpdate, updatesToApply, staticPostData)
      End If
    Next
    Return NumberStillExecuting
  End Function
  ''' <summary>
  ''' This function is a singular thread of PULL results
  ''' </summary>
  Private Function PullResults(ByRef URL As String, ByRef ReturnedBlocks As List(Of String), ByRef commandUpdate As OleDb.OleDbCommand, ByRef updatesToApply As Dictionary(Of String, UpdateLineResult), ByRef staticPostData As String) As Integer
    ' index ends with the outcome of the last idle slot scanned, so -1 from a later slot overrides
    ' an earlier free one.
    Dim index As Integer = -1
    For i = 0 To MAX_THREADS
      If webClients(i).StillExecuting() = False Then
        index = PullResult(URL, i, ReturnedBlocks, commandUpdate, updatesToApply, staticPostData)
      End If
    Next
    Return index
  End Function
  ''' <summary>
  ''' Returns i when the slot has no reply or its reply was fully handled, and -1 when the handler
  ''' left the slot cancelled or busy with a follow-up request.
  ''' </summary>
  Private Function PullResult(ByRef URL As String, ByRef i As Integer, ByRef ReturnedBlocks As List(Of String), ByRef commandUpdate As OleDb.OleDbCommand, ByRef updatesToApply As Dictionary(Of String, UpdateLineResult), ByRef staticPostData As String) As Integer
    If Not String.IsNullOrWhiteSpace(ReadString(i)) Then
      Dim retValue As Integer = ProcessReturnString(URL, i, ReturnedBlocks, commandUpdate, updatesToApply, staticPostData, ReadString(i))

      If retValue = -1 Then
        Return -1
      Else
        ReadString(i) = String.Empty
      End If
    End If
    Return i
  End Function


  Public Sub CancelAll()
    For i = 0 To MAX_THREADS
      webClients(i).Cancel()
    Next
  End Sub

  Private Function ProcessReturnString(ByVal URL As String, ByVal index As Integer, ByRef ReturnedBlocks As List(Of String), ByRef commandUpdate As OleDb.OleDbCommand, ByRef updatesToApply As Dictionary(Of String, UpdateLineResult), ByVal staticPostData As String, ByVal text As String) As Integer
    Dim retValue As Integer = -1
    ' Any other ProcessType value keeps retValue at -1, so the slot is not freed.
    Select Case ProcessType
      Case PROCESS_TYPE.NCOA
        retValue = ProcessReturnNCOA(URL, index, commandUpdate, updatesToApply, staticPostData, text)
      Case PROCESS_TYPE.PCT
        retValue = ProcessReturnPCT(ReturnedBlocks, text)
    End Select

    Return retValue
  End Function

  Private Function ProcessReturnNCOA(ByVal URL As String, ByVal index As Integer, ByRef commandUpdate As OleDb.OleDbCommand, ByRef updatesToApply As Dictionary(Of String, UpdateLineResult), ByVal staticPostData As String, ByVal text As String) As Integer
    ' Option Compare Text makes these marker checks case-insensitive, so a body of "cancel" also
    ' matches.
    If text = "CANCEL" Then
      Application.DoEvents() ' allow it to process something
      Return -1
    ElseIf text = "FAILED" And Not Retried(index) Then
      ' This waits 30 s on the calling thread before resending the same body once; a second
      ' failure goes on to UpdateNCOA, which keeps it as the run's error.
      Retried(index) = True
      Threading.Thread.Sleep(30000)
      ExecuteURL(index, URL, PostString(index))
      Application.DoEvents() ' allow it to process something
      Return -1
    End If
    ' A return of -1 means no further request is needed; any other value is the continuation for
    ' the next request.
    Dim retContinuation As Integer = UpdateNCOA(text, commandUpdate, updatesToApply)
    ReadString(index) = String.Empty

    If retContinuation <> -1 Then
      ' With staticPostData "a=1" and continuation 500, the next body is "a=1&continuation=500",
      ' sent on the same slot.
      PostString(index) = staticPostData & "&continuation=" & retContinuation
      Retried(index) = False
      ExecuteURL(index, URL, PostString(index))
      Application.DoEvents() ' allow it to process something
      Return -1
    Else
      ' Returning 0 lets PullResult clear the buffer and offer the slot for a new request.
      Return 0
    End If

  End Function
  Private Function ProcessReturnPCT(ByRef ReturnedBlocks As List(Of String), ByVal text As String) As Integer
    ' The raw text, including a CANCEL or FAILED marker, is appended; PCT mode never retries.
    ReturnedBlocks.Add(text)
    Return 0
  End Function

End Class
