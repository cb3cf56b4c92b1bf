''' <summary>
''' Shows a progress window that counts elapsed time from its construction and can grow to reveal a
''' log box. The constructor starts the stopwatch and records the original size and the button
''' position. The button toggles between that compact layout and one 490 wider and 420 taller, with
''' the button moved right by 245 and txtInfo shown. A timer refreshes the elapsed label on each
''' tick.
''' </summary>
Public Class FormAutomation

    Private Const HEIGHT_CHANGE As Integer = 420
    Private Const WIDTH_CHANGE As Integer = 490
    Private formWidth, formHeight As Integer
    Dim btnPoint As Point
    Dim stopwatch As New Stopwatch


    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        stopwatch.Restart()
        tmrElapsed.Start()

        ' Add any initialization after the InitializeComponent() call.

        formWidth = Me.Width
        formHeight = Me.Height
        btnPoint = btnShowLog.Location

    End Sub

    Private Sub btnShowLog_Click(sender As System.Object, e As System.EventArgs) Handles btnShowLog.Click

        ' The expanded state is read from the height alone, so the form counts as compact only
        ' while its height equals the one captured in New.
        If formHeight = Me.Height Then
            Me.Width = Me.Width + WIDTH_CHANGE
            Me.Height = Me.Height + HEIGHT_CHANGE
            btnShowLog.Location = New Point(btnPoint.X + 245, btnPoint.Y)
            btnShowLog.Text = Lt("Hide Log")
            txtInfo.Visible = True
        Else
            Me.Width = formWidth
            Me.Height = formHeight
            btnShowLog.Location = btnPoint
            btnShowLog.Text = Lt("Show Log")
            txtInfo.Visible = False
        End If
    End Sub

    Private Sub tmrElapsed_Tick(sender As Object, e As EventArgs) Handles tmrElapsed.Tick
        ' The total minutes are shown, so after an hour 61 minutes reads 61:xx.
        lblElapsed.Text = Lt("Time Elapsed:") + Space(1) + Le(String.Format("{0:D2}:{1:D2}", CInt(Math.Floor(stopwatch.Elapsed.TotalMinutes)), stopwatch.Elapsed.Seconds))
    End Sub
End Class
