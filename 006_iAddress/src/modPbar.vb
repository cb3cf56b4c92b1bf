''' <summary>
''' Drives progress display for long operations: a main-menu bar and label, an optional progress
''' form in OMR mode, an automation-form status label, and any extra bar/label pairs a caller
''' registers. SetPBar registers the extra pairs in the shared progressBars list and shows
''' everything at zero. MovePBar and MovePBarCaption then advance all displays together, and
''' UnsetPBar resets them and empties the list. In quiet mode every routine except EnablePBar
''' returns at once.
''' </summary>
Module modPbar
    ''' <summary>
    ''' Holds the caller's list itself rather than a copy, so UnsetPBar's Clear also empties the
    ''' list the caller passed in.
    ''' </summary>
    Private progressBars As New List(Of PBarSet)

    Public Class PBarSet
        Public Property ProgressBar As ProgressBar
        Public Property ProgressLabel As Label

        Public Sub New(ByRef progressBar As ProgressBar, ByRef progressLabel As Label)
            Me.ProgressBar = progressBar
            Me.ProgressLabel = progressLabel
        End Sub

        ''' <summary>
        ''' Invalidate followed by Update forces an immediate repaint of both controls. This lets
        ''' progress show even while the UI thread is busy with the long-running work.
        ''' </summary>
        Public Sub Update()
            ProgressBar.Invalidate()
            ProgressBar.Update()
            ProgressLabel.Invalidate()
            ProgressLabel.Update()
        End Sub
    End Class

    Public Sub SetPBar(ByVal value As String)
        ' Passing a new empty list drops any extra bar sets registered by an earlier call.
        SetPBar(value, New List(Of PBarSet))
    End Sub

    Public Sub SetPBar(ByVal value As String, ByRef pbars As List(Of PBarSet))
        If iAddSettings.quietMode Then Exit Sub
        If Not pbars Is Nothing Then
            Try
                progressBars = pbars
                ' When the automation form is visible, only its status label changes; the
                ' main-menu bar is not reset in that case.
                If GetFormAutomation.Visible Then
                    With GetFormAutomation.lblPBarStatus
                        .Text = value
                        .Visible = True
                        .Invalidate()
                        .Update()
                    End With
                Else
                    With GetFormMainMenu()
                        .ProgressBar.Value = 0
                        .ProgressBar.Visible = True
                        .lblautoview.Text = value
                        .lblautoview.Visible = True
                        If iAddSettings.omrMode Then GetFormProgressBar.SetCaption(value)
                        .ProgressBar.Invalidate()
                        .ProgressBar.Update()
                        .lblautoview.Invalidate()
                        .lblautoview.Update()
                    End With
                End If

                ' Every registered extra set is reset to zero and shown with the same caption,
                ' whichever form was updated above.
                For Each progressBar As PBarSet In progressBars
                    progressBar.ProgressBar.Value = 0
                    progressBar.ProgressBar.Visible = True
                    progressBar.ProgressLabel.Text = value
                    progressBar.ProgressLabel.Visible = True
                    progressBar.Update()
                Next
            Catch ex As Exception
            End Try
        End If
    End Sub

    Public Sub SetMainCaption(ByVal value As String)
        If iAddSettings.quietMode Then Exit Sub
        Dim tryCount As Integer = 0
        ' The loop tries up to three times, pumping pending messages with DoEvents between
        ' attempts. Only the third failure is reported, through GenericException.
        While tryCount < 3
            Try
                tryCount += 1
                GetFormMainMenu.lblautoview.Text = value
                GetFormMainMenu.lblautoview.Visible = True
                If iAddSettings.omrMode Then
                    GetFormProgressBar.SetCaption(value)
                    GetFormProgressBar.Update()
                End If
                GetFormMainMenu.lblautoview.Invalidate()
                GetFormMainMenu.lblautoview.Update()
                For Each progressBar As PBarSet In progressBars
                    progressBar.ProgressLabel.Text = value
                    progressBar.ProgressLabel.Visible = True
                    progressBar.Update()
                Next
                Exit While
            Catch ex As Exception
                If tryCount < 3 Then
                    Application.DoEvents()
                Else
                    GenericException(ex, "IADD:2229", "Set progress bar with caption")
                End If
            End Try
        End While
    End Sub

    Public Sub UnsetPBar()
        UnsetPBar(True)
    End Sub

    ''' <summary>
    ''' The parameter decides whether the controls are also hidden or only zeroed and blanked. The
    ''' parameterless overload hides them.
    ''' </summary>
    Public Sub UnsetPBar(hideProgressControls As Boolean)
        If iAddSettings.quietMode Then Exit Sub
        Dim tryCount As Integer = 0
        While tryCount < 3
            Try
                tryCount += 1
                GetFormMainMenu.ProgressBar.Value = 0
                If hideProgressControls Then GetFormMainMenu.ProgressBar.Visible = False
                GetFormMainMenu.lblautoview.Text = String.Empty
                If hideProgressControls Then GetFormMainMenu.lblautoview.Visible = False
                For Each progressBar As PBarSet In progressBars
                    progressBar.ProgressBar.Value = 0
                    If hideProgressControls Then progressBar.ProgressBar.Visible = False
                    progressBar.ProgressLabel.Text = String.Empty
                    If hideProgressControls Then progressBar.ProgressLabel.Visible = False
                Next
                ' Emptying the list means later moves and captions touch only the main-menu and
                ' OMR displays until SetPBar registers sets again.
                progressBars.Clear()
                Exit While
            Catch ex As Exception
                If tryCount < 3 Then
                    ' Unlike SetMainCaption, a failed attempt here waits one second before
                    ' retrying.
                    Threading.Thread.Sleep(1000)
                Else
                    GenericException(ex, "IADD:2229", Lt("Set progress bar"))
                End If
            End Try
        End While
    End Sub

    ''' <summary>
    ''' This routine has no quiet-mode check and no error handling, so it runs and can throw even in
    ''' quiet mode.
    ''' </summary>
    Public Sub EnablePBar()
        With GetFormMainMenu()
            .ProgressBar.Visible = True
            .lblautoview.Visible = True
            For Each progressBar As PBarSet In progressBars
                progressBar.ProgressBar.Visible = True
                progressBar.ProgressLabel.Visible = True
            Next
        End With
    End Sub

    Public Sub MovePBar(ByVal position As Object)
        If iAddSettings.quietMode Then Exit Sub
        Try
            ' The position is converted with CInt and clamped to 0–100. For example, 150 shows as
            ' 100 and -5 as 0. A value that cannot convert throws and is swallowed by the empty
            ' Catch.
            Dim iPos As Integer = CInt(position)
            If iPos < 0 Then iPos = 0
            If iPos > 100 Then iPos = 100     ' Limits
            GetFormMainMenu.ProgressBar.Value = iPos
            If iAddSettings.omrMode Then GetFormProgressBar.SetValue(CShort(iPos))
            GetFormMainMenu.ProgressBar.Invalidate()
            GetFormMainMenu.ProgressBar.Update()

            For Each progressBar As PBarSet In progressBars
                progressBar.ProgressBar.Value = iPos
                progressBar.Update()
            Next
        Catch ex As Exception
        End Try
    End Sub

    Public Sub MovePBarCaption(position As Object, value As String)
        If iAddSettings.quietMode Then Exit Sub
        Try
            ' Unlike MovePBar, the position goes through GetAnyInteger on its string form before
            ' being clamped to 0–100.
            Dim iPos As Integer = GetAnyInteger(position.ToString)
            If iPos < 0 Then iPos = 0
            If iPos > 100 Then iPos = 100     ' Limits
            GetFormMainMenu.ProgressBar.Value = iPos
            GetFormMainMenu.lblautoview.Text = value
            If iAddSettings.omrMode Then
                GetFormProgressBar.SetCaption(value)
                GetFormProgressBar.SetValue(CShort(iPos))
            End If
            GetFormMainMenu.ProgressBar.Invalidate()
            GetFormMainMenu.ProgressBar.Update()
            GetFormMainMenu.lblautoview.Invalidate()
            GetFormMainMenu.lblautoview.Update()

            ' Every registered set receives both the clamped position and the new caption.
            For Each progressBar As PBarSet In progressBars
                progressBar.ProgressBar.Value = iPos
                progressBar.ProgressLabel.Text = value
                progressBar.Update()
            Next
        Catch ex As Exception
        End Try
    End Sub

End Module
