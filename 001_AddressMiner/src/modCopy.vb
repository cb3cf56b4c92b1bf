' Copies, moves and deletes the plain files of one folder, and checks that a CD or network path
' can be read. copyDirectory and moveDirectory each make two passes over the Dir listing of the
' source folder. The first pass adds up file sizes so the second can move pBar from 0 to 100 as
' bytes are handled. INDICATORS is switched on before the work and off after it, on error too.
' Subfolders are skipped, not copied or moved.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic

Module modCopy
    Private Const FO_COPY As Integer = &H2
    Private Const FOF_NOCONFIRMMKDIR As Integer = &H200
    Private Const FOF_NOCONFIRMATION As Integer = &H10

    Private Declare Function SHFileOperation Lib "shell32.dll" Alias "SHFileOperationA" (ByRef lpFileOp As SHFILEOPSTRUCT) As Integer
    Private Structure SHFILEOPSTRUCT
        Dim HWND As Integer
        Dim wFunc As Integer
        Dim pFrom As String
        Dim pTo As String
        Dim fFlags As Short
        Dim fAnyOperationsAborted As Boolean
        Dim hNameMappings As Integer
        Dim lpszProgressTitle As String
    End Structure
    Public winReg As New WinRegistry
    Public QuietMode As Boolean = False

    Public Sub ShellCopy(ByVal Source As String, _
    ByVal dest As String)
        Dim xSHFileOp As SHFILEOPSTRUCT
        ' pFrom and pTo are null-separated lists that must end with an empty entry, so the
        ' appended vbNullChar and the string's own terminator give that double null.
        xSHFileOp.pFrom = Source & vbNullChar
        xSHFileOp.pTo = dest & vbNullChar
        xSHFileOp.fFlags = FOF_NOCONFIRMMKDIR Or FOF_NOCONFIRMATION
        xSHFileOp.wFunc = FO_COPY

        Dim lResult As Short
        ' Any nonzero return, whether the user cancelled or the copy failed, is raised as error
        ' -1, which copyDirectory reports as a cancelled operation.
        lResult = SHFileOperation(xSHFileOp)
        If lResult Then
            Err.Raise(-1, , Lt("User cancel"))
        End If
    End Sub

    ''' <summary>
    ''' Returns True when every file was copied, or False after the handler has shown a message.
    ''' fromDir and toDir are ByRef, so the caller's strings come back ending with a separator.
    ''' </summary>
    Public Function copyDirectory(ByRef fromDir As String, ByRef toDir As String, ByRef pBar As Object) As Boolean
        On Error GoTo ErrorHandler
        copyDirectory = True
        fromDir = AddDirSep(fromDir)
        toDir = AddDirSep(toDir)

        Dim strTempName As String
        Dim longTotal As Integer, longCopied As Integer
        INDICATORS(True, True, True, Lt("Copying Files"), "", 0)
        pBar.value = 0

        ' With the Directory attribute, Dir also lists subfolders and the . and .. entries, so
        ' both passes filter these out and count or copy only files.
        strTempName = Dir(fromDir, FileAttribute.Directory)
        pBar.value = 1
        longTotal = 0
        longCopied = 0

        Do While strTempName <> ""
            If strTempName <> "." And strTempName <> ".." Then
                If (GetAttr(fromDir & strTempName) And FileAttribute.Directory) = 0 Then
                    longTotal = longTotal + FileLen(fromDir & strTempName)
                End If
            End If
            strTempName = Dir()
        Loop
        strTempName = Dir(fromDir, FileAttribute.Directory)
        Do While strTempName <> ""
            If strTempName <> "." And strTempName <> ".." Then
                If (GetAttr(fromDir & strTempName) And FileAttribute.Directory) = 0 Then
                    ShellCopy(fromDir & strTempName, toDir & strTempName)
                    ' Resets the copy's attributes to Normal so a read-only source does not leave
                    ' a read-only copy.
                    SetAttr(toDir & strTempName, FileAttribute.Normal)

                    Application.DoEvents()

                    longCopied = longCopied + FileLen(fromDir & strTempName)
                End If
                ' Progress is bytes copied over bytes found, so 300 of 1200 bytes gives Int(0.25 *
                ' 100) = 25. When the total is 0, because the files are empty or there are none,
                ' the bar shows 50.
                If longTotal Then
                    pBar.value = Int(longCopied / longTotal * 100)
                Else
                    pBar.value = 50
                End If
            End If
            strTempName = Dir()
        Loop

        pBar.value = 100
        INDICATORS(False, False, False, "", "", 0)
        Application.DoEvents()

        Exit Function
ErrorHandler:
        copyDirectory = False
        ' Error 61 is shown as a full disk and -1 from ShellCopy as a cancel. Any other error
        ' shows its number, its description and the file being copied.
        If Err.Number = 61 Then
            MsgBox(Lt("Operation cancelled. Disk Full"), MsgBoxStyle.OkOnly, "zalbeRia™")
        ElseIf Err.Number = -1 Then
            MsgBox(Lt("Operation cancelled."), MsgBoxStyle.OkOnly, "zalbeRia™")
        Else
            MsgBox(Lt("Error:") & Err.Description & vbCrLf & _
                    Lt("Error Number:") & Err.Number & vbCrLf & _
                    Lt("Error occured while copying") & " " & fromDir & strTempName & " " & Lt("to") & " " & toDir & strTempName, MsgBoxStyle.OkOnly, "zalbeRia™")
        End If
        INDICATORS(False, False, False, "", "", 0)
    End Function

    ''' <summary>
    ''' Moves each file by renaming it into toDir, replacing a file of the same name there. Any
    ''' error ends the move and leaves the remaining files in fromDir.
    ''' </summary>
    Public Sub moveDirectory(ByRef fromDir As String, ByRef toDir As String, ByRef pBar As Object)
        On Error GoTo ErrorHandler
        fromDir = AddDirSep(fromDir)
        toDir = AddDirSep(toDir)

        Dim strTempName As String
        Dim longTotal As Long, longCopied As Long
        Dim tmpMsg As String, tmpMsg2 As String
        INDICATORS(True, True, True, Lt("Copying Files"), "", 0)
        pBar.value = 0

        strTempName = Dir(fromDir, FileAttribute.Directory)
        pBar.value = 1
        longTotal = 0
        longCopied = 0

        Do While strTempName <> ""
            If strTempName <> "." And strTempName <> ".." Then
                If (GetAttr(fromDir & strTempName) And FileAttribute.Directory) = 0 Then
                    longTotal = longTotal + FileLen(fromDir & strTempName)
                End If
            End If
            strTempName = Dir()
        Loop
        strTempName = Dir(fromDir, FileAttribute.Directory)
        Do While strTempName <> ""
            If strTempName <> "." And strTempName <> ".." Then
                If (GetAttr(fromDir & strTempName) And FileAttribute.Directory) = 0 Then
                    ' This Dir call resets the listing of fromDir. The restart at the end of this
                    ' branch rebuilds it, and since moved files are gone, the new listing holds
                    ' only what is left.
                    If Dir(toDir & strTempName, FileAttribute.Normal) <> "" Then
                        ' While the old target is cleared, errors go to ReadOnlyFileCheck so a
                        ' target that cannot be deleted gets its own message; the normal handler
                        ' is restored afterwards.
                        On Error GoTo ReadOnlyFileCheck
                        SetAttr(toDir & strTempName, FileAttribute.Normal)
                        Kill(toDir & strTempName)
                        On Error GoTo ErrorHandler
                    End If
                    Rename(fromDir & strTempName, toDir & strTempName)
                    ' The size is read at the new location because the source name no longer
                    ' exists after the rename.
                    longCopied = longCopied + FileLen(toDir & strTempName)
                    strTempName = Dir(fromDir, FileAttribute.Directory)
                    Application.DoEvents()
                End If
                If longTotal Then
                    pBar.value = Int(longCopied / longTotal * 100)
                Else
                    pBar.value = 50
                End If
            End If
            strTempName = Dir()
        Loop
        pBar.value = 100
        INDICATORS(False, False, False, "", "", 0)
        Application.DoEvents()
        Exit Sub
ReadOnlyFileCheck:

        tmpMsg2 = Lt("The file") & " " & toDir & strTempName & " " & Lt("can not be updated because it's a readonly file")
        MsgBox(tmpMsg2, MsgBoxStyle.OkOnly, "zalbeRia™")
        GoTo CleanUp

ErrorHandler:

        ' Both handlers end at CleanUp, which hides the indicators; nothing is reported back to
        ' the caller.
        If Err.Number = 61 Then
            tmpMsg = Lt("Operation cancelled. Disk Full")
            MsgBox(tmpMsg, MsgBoxStyle.OkOnly, "zalbeRia™")
        Else
            Dim ErrNumb As String
            Dim ErrDesc As String
            ErrNumb = Err.Number
            ErrDesc = Err.Description
            Dim myShortError As String
            Dim myLongError As String

            myShortError = Lt("Error:") & ErrDesc & vbCrLf & Lt("Error Number:") & ErrNumb & vbCrLf
            myLongError = Lt("Error occured while moving ") & fromDir & strTempName & " " & Lt("to") & " " & toDir & strTempName
            MsgBox(myShortError & myLongError, MsgBoxStyle.OkOnly, "zalbeRia™")
        End If
CleanUp:
        INDICATORS(False, False, False, "", "", 0)
    End Sub

    ''' <summary>
    ''' Deletes the files directly in strDir and then the folder itself, leaving subfolders alone.
    ''' There is no handler here, so if RmDir fails on a folder that is not empty, the error goes to
    ''' the caller.
    ''' </summary>
    Sub DeleteDirectory(ByRef strDir As String)
        strDir = AddDirSep(strDir)
        If Dir(strDir & "*.*") <> "" Then Kill(strDir & "*.*")
        If Dir(strDir, FileAttribute.Directory) <> "" Then RmDir(strDir)
    End Sub

    Public Function checkValidDrive(ByRef drive As String) As String
        checkValidDrive = drive
        Dim i As Short
        i = 0
        On Error GoTo DriveError
CheckDrive:
        While Dir(checkValidDrive, FileAttribute.ReadOnly Or FileAttribute.System Or FileAttribute.Hidden) = ""

            i = i + 1
            ' Each miss raises i. The first waits two seconds, the second asks the user to check
            ' the CD and returns the current path on Cancel, and the third retries at once. The
            ' fourth prompts for a path, and the fifth asks whether it is a network drive.
            Select Case i
                Case 1
                    SecondsDelay(2)
                Case 2
                    If MsgBox(Lt("Invalid CD in tray, please check and make sure that the CD is zalbeRia."), _
                            MsgBoxStyle.OkCancel, "zalbeRia™") = DialogResult.Cancel Then
                        Exit Function
                    End If
                Case 4
' Errors from Dir also land here, so a bad path goes straight to the prompt; Resume CheckDrive
' clears the error and tests the loop condition again.
DriveError:
                    checkValidDrive = InputBox(Lt("Enter a valid path for your CD-Rom drive"), , checkValidDrive)
                    If Err.Number <> 0 Then Resume CheckDrive
                Case 5
                    If MsgBox("Is " & checkValidDrive & " a network drive?", MsgBoxStyle.YesNo, "zalbeRia™") = DialogResult.Yes Then
                        If isValidDirectory(checkValidDrive) Then
                            Exit Function
                        Else
                            ' Setting i to 3 makes the next miss fall into Case 4, so the user is
                            ' asked for a path again.
                            i = 3
                        End If
                    Else
                        i = 3
                    End If
            End Select
        End While
    End Function
    ''' <summary>
    ''' Tests a path by changing into it and back to the current folder; any failure yields False.
    ''' </summary>
    Private Function isValidDirectory(ByRef dirPath As String) As Boolean
        Dim origPath As String
        On Error GoTo ErrorHandler
        origPath = CurDir()
        ChDir(dirPath)
        ChDir(origPath)
        isValidDirectory = True
        Exit Function
ErrorHandler:
        isValidDirectory = False
    End Function

End Module
