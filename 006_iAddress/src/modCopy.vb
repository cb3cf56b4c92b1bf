' Moves a directory's top-level files into another directory while updating an optional progress
' bar, and keeps prompting the user until Dir can list a drive path. moveDirectory hands each file
' to moveFile. CheckValidDrive steps through a delay, a confirmation, a path prompt and a
' network-drive question, and uses IsValidDirectory to test network paths.
Option Compare Text
Option Explicit On
Option Strict On

Module modCopy

    Private Structure SHFILEOPSTRUCT
        Public HWND As Integer
        Public wFunc As Integer
        Public pFrom As String
        Public pTo As String
        Public fFlags As Short
        Public fAnyOperationsAborted As Boolean
        Public hNameMappings As Integer
        Public lpszProgressTitle As String
    End Structure
    Private Declare Function SHFileOperation Lib "shell32.dll" Alias "SHFileOperationA" (ByRef lpFileOp As SHFILEOPSTRUCT) As Integer

    Private Const FO_COPY As Integer = &H2
    Private Const FOF_NOCONFIRMMKDIR As Integer = &H200
    Private Const FOF_NOCONFIRMATION As Integer = &H10
    ''' <summary>
    ''' Because both paths are ByRef, the caller's strings are replaced by the AddDirSep results.
    ''' Progress is measured in bytes, not files: with files of 100 and 200 bytes the bar reads 33,
    ''' then 100. Subfolders are not moved.
    ''' </summary>
    Public Sub moveDirectory(ByRef fromDir As String, ByRef toDir As String, ByRef pBar As System.Windows.Forms.ProgressBar)

        fromDir = AddDirSep(fromDir)
        toDir = AddDirSep(toDir)
        If pBar IsNot Nothing Then
            pBar.Value = 0
            pBar.Update()
        End If
        Dim filesTotal As Long = 0
        Dim filesCopied As Long = 0
        For Each fi As System.IO.FileInfo In New System.IO.DirectoryInfo(fromDir).GetFiles()
            filesTotal = filesTotal + fi.Length
        Next fi
        For Each fi As System.IO.FileInfo In New System.IO.DirectoryInfo(fromDir).GetFiles()
            moveFile(fi.FullName, System.IO.Path.Combine(toDir, fi.Name), True)
            filesCopied = filesCopied + fi.Length

            ' When no file exists or every file is empty there is no ratio to show, so the bar
            ' holds at 50 until the final 100.
            If filesTotal <> 0 Then
                If pBar IsNot Nothing Then
                    pBar.Value = CInt((filesCopied / filesTotal) * 100)
                    pBar.Update()
                End If
            Else
                If pBar IsNot Nothing Then
                    pBar.Value = 50
                    pBar.Update()
                End If
            End If
        Next fi
        If pBar IsNot Nothing Then
            pBar.Value = 100
            pBar.Update()
        End If
    End Sub

    ''' <summary>
    ''' Returns False and moves nothing only when the destination exists and overwrite is False.
    ''' Otherwise an existing destination is deleted first so that File.Move can succeed.
    ''' </summary>
    Public Function moveFile(ByVal srcFileName As String, ByVal destFileName As String, ByVal overwrite As Boolean) As Boolean

        If (IO.File.Exists(destFileName)) Then
            If overwrite Then
                IO.File.Delete(destFileName)
            Else
                Return False
            End If
        End If
        IO.File.Move(srcFileName, destFileName)
        Return True

    End Function
    ''' <summary>
    ''' Returns the first path for which Dir finds an entry. Cancel at the confirmation returns the
    ''' current path unchanged.
    ''' </summary>
    Public Function CheckValidDrive(ByRef drive As String) As String
        Dim errCounter As Short
        Dim pause As Integer
        Dim Msg As String
        On Error GoTo NotValidDrive

        CheckValidDrive = drive
        errCounter = 0

CheckDrive:
        ' Each failed check raises errCounter: 1 waits, 2 confirms, 3 does nothing, 4 asks for a
        ' path and 5 asks about a network drive.
        While Dir(CheckValidDrive, FileAttribute.ReadOnly Or FileAttribute.Hidden Or FileAttribute.System) = ""
            errCounter = CShort(errCounter + 1)
            Select Case errCounter
                Case 1
                    pause = 2
                    SecondsDelay(pause)
                Case 2
                    Msg = "Invalid CD in tray, please check and make sure that the CD is iAddress."
                    If MsgBox(Lt(Msg), MsgBoxStyle.OkCancel, "iAddress™") = MsgBoxResult.Cancel Then
                        Exit Function
                    End If
                Case 4
                    Msg = "Enter a valid path for your CD-Rom drive"
                    CheckValidDrive = InputBox(Lt(Msg), , CheckValidDrive)
                Case 5
                    GoTo AtLoop
            End Select
        End While
        Exit Function
' Any runtime error, such as Dir rejecting the path, asks for a new path and retries without
' resetting errCounter.
NotValidDrive:
        Msg = "Enter a valid path for your CD-Rom drive"
        CheckValidDrive = InputBox(Lt(Msg), , CheckValidDrive)
        Resume CheckDrive
AtLoop:
        If MsgBox("Is " & CheckValidDrive & " a network drive?", MsgBoxStyle.YesNo, "iAddress™") = MsgBoxResult.Yes Then
            If Not IsValidDirectory(CheckValidDrive) Then
                ' Setting 3 makes the next failure land on case 4, so the path prompt and the
                ' network question repeat in turn.
                errCounter = 3
                GoTo CheckDrive
            Else
                Return CheckValidDrive
            End If
        Else
            errCounter = 3
        End If
        GoTo CheckDrive
    End Function
    ''' <summary>
    ''' Tests access by changing into the directory and back again. Any error during either change
    ''' returns False.
    ''' </summary>
    Private Function IsValidDirectory(ByRef dirPath As String) As Boolean
        Dim currendDir As String
        On Error GoTo WrongDir

        currendDir = CurDir() ' get current directory
        ChDir(dirPath)
        ChDir(currendDir)

        Return True

WrongDir:
        Return False
    End Function

End Module
