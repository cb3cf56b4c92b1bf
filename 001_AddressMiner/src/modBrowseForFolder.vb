''' <summary>
''' Opens the Windows shell folder picker through SHBrowseForFolder, owned by the given form, and
''' returns the chosen folder's path. The title field is filled from lstrcat's return value for the
''' caption. A flags value of zero becomes &amp;H41, which is BIF_RETURNONLYFSDIRS (1) combined with
''' BIF_USENEWUI (&amp;H40). When a folder is chosen, SHGetPathFromIDList writes into a buffer of
''' MAX_PATH spaces, which is then cut at the first null character. If the dialog returns zero, for
''' example on cancel, path is never assigned and Nothing is returned.
''' </summary>
Module modBrowseForFolder
    Private Structure BrowseInfo
        Dim hwndOwner As Integer
        Dim pIDLRoot As Integer
        Dim pszDisplayName As Integer
        Dim lpszTitle As Integer
        Dim ulFlags As Integer
        Dim lpfnCallback As Integer
        Dim lParam As Integer
        Dim iImage As Integer
    End Structure
    Private Const BIF_RETURNONLYFSDIRS As Short = 1
    Private Declare Function SHBrowseForFolder Lib "shell32" (ByRef lpbi As BrowseInfo) As Integer
    Private Declare Function SHGetPathFromIDList Lib "shell32" (ByVal pidList As Integer, ByVal lpBuffer As String) As Integer
    Private Declare Function lstrcat Lib "kernel32" Alias "lstrcatA" (ByVal lpString1 As String, ByVal lpString2 As String) As Integer
    Private Const MAX_PATH As Short = 260
    Private Const BIF_USENEWUI As Short = &H40
    Public Function ShowBrowseForFolder(ByRef ownerForm As System.Windows.Forms.Form, Optional ByRef caption As String = "", Optional ByRef flags As Short = 0) As String
        Dim bi As BrowseInfo
        Dim pidlDialog As Integer
        Dim path As String, myCaption As String
        If IsNothing(caption) Then myCaption = "" Else myCaption = caption

        With bi
            .hwndOwner = ownerForm.Handle.ToInt32
            .lpszTitle = lstrcat(myCaption, "")
            If flags = 0 Then
                .ulFlags = &H41 '(BIF_RETURNONLYFSDIRS Or BIF_USENEWUI)
            Else
                .ulFlags = flags
            End If
        End With

        pidlDialog = SHBrowseForFolder(bi)

        If Not pidlDialog = 0 Then
            path = Space$(MAX_PATH)
            SHGetPathFromIDList(pidlDialog, path)
            path = Left$(path, InStr(path, Chr(0)) - 1)
        End If
        Return path
    End Function
End Module
