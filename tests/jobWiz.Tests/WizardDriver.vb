Imports System.Reflection
Imports System.Threading

''' <summary>
''' Plays the user of the wizard's dialogs: a timer on the dialogs' own thread looks at the form
''' on top and hands it to the step the test gave for that form's name. Message boxes are
''' answered with their first button and kept in Messages.
''' </summary>
Public Class WizardDriver
    Public ReadOnly Messages As New List(Of String)
    Public ReadOnly Seen As New List(Of String)
    Private ReadOnly steps As New Dictionary(Of String, Action(Of Form))
    Private WithEvents timer As System.Windows.Forms.Timer
    Private lastForm As Form

    ''' <summary>The file that an open or save dialog is given.</summary>
    Public FileToPick As String

    Public Sub OnForm(name As String, stepAction As Action(Of Form))
        steps(name) = stepAction
    End Sub

    Public Shared Function Find(Of T As Control)(f As Control, name As String) As T
        Dim found() As Control = f.Controls.Find(name, True)
        If found.Length = 0 Then Throw New InvalidOperationException(f.Name & " has no control " & name)
        Return CType(found(0), T)
    End Function

    ''' <summary>Clicks after the current tick, so a dialog that the click opens does not block the driver.</summary>
    Public Shared Sub Click(f As Control, name As String)
        Dim b As Button = Find(Of Button)(f, name)
        f.BeginInvoke(New Action(Sub() b.PerformClick()))
    End Sub

    ''' <summary>Runs work on a new STA thread with this driver; fails when it takes longer than seconds.</summary>
    Public Sub Run(work As Action, seconds As Integer)
        Dim failure As Exception = Nothing
        Dim t As New Thread(Sub()
                                Try
                                    AddHandler Application.ThreadException, Sub(o, ex) Messages.Add("Exception: " & ex.Exception.ToString)
                                    timer = New System.Windows.Forms.Timer With {.Interval = 150}
                                    timer.Start()
                                    work()
                                Catch ex As Exception
                                    failure = ex
                                Finally
                                    timer.Stop()
                                End Try
                            End Sub)
        t.SetApartmentState(ApartmentState.STA)
        t.Start()
        If Not t.Join(seconds * 1000) Then
            ' The stuck wizard's thread goes, so its dialogs do not stand in the next test's way.
            t.Abort()
            Throw New TimeoutException("The wizard did not finish. Forms: " & String.Join(" > ", Seen) & " Messages: " & String.Join(" | ", Messages))
        End If
        If failure IsNot Nothing Then Throw New Exception("Forms: " & String.Join(" > ", Seen) & " Messages: " & String.Join(" | ", Messages), failure)
    End Sub

    Private Sub Timer_Tick(sender As Object, e As EventArgs) Handles timer.Tick
        Dim top As Form = Nothing
        For Each f As Form In Application.OpenForms
            If f.Visible Then top = f
        Next
        If top Is Nothing Then Exit Sub
        If top.GetType.Name = "MessageBoxForm" Then
            Dim text As FieldInfo = top.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
            Messages.Add(top.Text & ": " & If(text Is Nothing, "", CStr(text.GetValue(top))))
            PressButton(top, "Yes", "OK")
            Exit Sub
        End If
        If top.GetType.Name = "DialogForm" Then
            ' The open/save dialog: the editable box takes the file name.
            For Each c As Control In top.Controls
                If TypeOf c Is ComboBox AndAlso CType(c, ComboBox).DropDownStyle = ComboBoxStyle.DropDown Then c.Text = FileToPick
            Next
            PressButton(top, "Open", "Save")
            Exit Sub
        End If
        If top IsNot lastForm Then Seen.Add(top.Name)
        lastForm = top
        Dim stepAction As Action(Of Form) = Nothing
        If steps.TryGetValue(top.Name, stepAction) Then stepAction(top)
    End Sub

    Private Shared Sub PressButton(f As Form, ParamArray texts() As String)
        For Each c As Control In f.Controls
            If TypeOf c Is Button AndAlso texts.Contains(c.Text.Replace("&", "")) Then
                Dim b As Button = CType(c, Button)
                f.BeginInvoke(New Action(Sub() b.PerformClick()))
                Exit Sub
            End If
        Next
    End Sub
End Class
