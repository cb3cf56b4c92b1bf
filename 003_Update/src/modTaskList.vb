' Detects whether the main program's window is open by walking the top-level window list. Each
' window's title and owning module are compared with fixed values, and the walk stops at the first
' match.
Namespace Update
Module modTaskList

    Private Declare Function GetWindow Lib "user32" (ByVal hwnd As Integer, ByVal wCmd As Integer) As Integer
    Private Declare Function GetWindowTextLength Lib "user32" Alias "GetWindowTextLengthA" (ByVal hwnd As Integer) As Integer
    Private Declare Function GetWindowText Lib "user32" Alias "GetWindowTextA" (ByVal hwnd As Integer, ByVal lpString As String, ByVal cch As Integer) As Integer
    Private Declare Function GetWindowModuleFileName Lib "user32" Alias "GetWindowModuleFileNameA" (ByVal hwnd As Integer, ByVal lpFileName As String, ByVal nSize As Integer) As Integer

    Private Const GW_HWNDFIRST As Short = 0
    Private Const GW_HWNDNEXT As Short = 2

    Public Function CheckIfRunning() As Boolean

        Dim Hwnd As Integer
        Dim Title As String
        Dim Length As Integer
        Dim strFilename As String

        CheckIfRunning = False

        ' Starts at the first window in the same z-order list as frmMain, so frmMain must already
        ' have a handle.
        Hwnd = GetWindow(frmMain.Handle.ToInt32, GW_HWNDFIRST)
        While Hwnd <> 0
            strFilename = Space$(1000)
            GetWindowModuleFileName(Hwnd, strFilename, Len(strFilename))

            Length = GetWindowTextLength(Hwnd)
            ' One extra character leaves room for the terminating null, which Left$ then drops.
            Title = Space$(Length + 1)
            Length = GetWindowText(Hwnd, Title, Length + 1)
            Title = Left$(Title, Len(Title) - 1)

            If Length > 0 Then

                strFilename = strFilename.Trim
                ' The updater's own window is skipped; a match needs the exact title and a module
                ' path containing the VB6 runtime DLL name.
                If Not Title = frmMain.Text Then
                    If Title = "iAddress™" And InStr(strFilename, "MSVBVM60.DLL") > 0 Then
                        CheckIfRunning = True
                        Exit Function
                    End If
                End If
            End If

            Hwnd = GetWindow(Hwnd, GW_HWNDNEXT)
            ' DoEvents keeps the form responsive while the list is walked.
            Application.DoEvents()

        End While

    End Function

End Module
End Namespace
