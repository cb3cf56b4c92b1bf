Option Compare Text

Module modBrowseForFolder
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
Private Declare Function SHBrowseForFolder Lib "shell32" _
(ByRef lpbi As BrowseInfo) As Integer

Private Declare Function SHGetPathFromIDList Lib "shell32" _
    (ByVal pidList As Integer, _
     ByVal lpBuffer As String) As Integer

Private Declare Function Lstrcat Lib "kernel32" _
    Alias "lstrcatA" _
    (ByVal lpString1 As String, ByVal lpString2 As String) As Integer

Declare Sub CoTaskMemFree Lib "ole32.dll" (ByVal pv_Renamed As Integer)

Private Declare Function SendMessage Lib "user32" _
    Alias "SendMessageA" _
    (ByVal HWND As Integer, _
     ByVal wMsg As Integer, _
     ByVal wParam As Integer, _
     ByVal lParam As String) As Integer

''' <summary>
''' These are WM_USER (&amp;H400 = 1024) plus 100 and plus 102.
''' </summary>
Private Const BFFM_SETSTATUSTEXT As Decimal = 1124
Private Const BFFM_SETSELECTION As Decimal = 1126

''' <summary>
''' Each flag is a single bit, so flags combine with Or. For example, BIF_RETURNONLYFSDIRS Or
''' BIF_STATUSTEXT = 1 Or 4 = 5.
''' </summary>
Public Const BIF_STATUSTEXT As Integer = 4
Public Const BIF_RETURNFSANCESTORS As Integer = 8
Public Const BIF_EDITBOX As Integer = 16
Public Const BIF_VALIDATE As Integer = 32
Public Const BIF_NEWDIALOGSTYLE As Integer = 64
Public Const BIF_USENEWUI As Integer = (BIF_NEWDIALOGSTYLE Or BIF_EDITBOX)
Public Const BIF_BROWSEINCLUDEURLS As Integer = 128
Public Const BIF_UAHINT As Integer = 256
Public Const BIF_NONEWFOLDERBUTTON As Integer = 512
Public Const BIF_NOTRANSLATETARGETS As Integer = 1024
Public Const BIF_BROWSEFORCOMPUTER As Integer = 4096
Public Const BIF_BROWSEFORPRINTER As Integer = 8192
Public Const BIF_BROWSEINCLUDEFILES As Integer = 16384
Public Const BIF_SHAREABLE As Integer = 32768

Public Const BIF_RETURNONLYFSDIRS As Integer = 1
Public Const BIF_DONTGOBELOWDOMAIN As Integer = 2
Private Const MAX_PATH As Short = 260
Private Const WM_USER As Integer = &H400
'When dlg is initialized
Private Const BFFM_INITIALIZED As Short = 1

'SHBrowseForFolder function calls...
Private Const BFFM_SELCHANGED As Short = 2
''' <summary>
''' Module-level so the callback, which gets no caller state, can read the start folder. It holds
''' the path with a trailing Chr(0).
''' </summary>
Private mstrSTARTFOLDER As String
''' <summary>
''' The shell calls BrowseCallbackProc through this delegate's pointer; the module keeps the delegate
''' so that the pointer stays valid while the dialog is open.
''' </summary>
Private Delegate Function BrowseCallback(ByVal HWND As Integer, ByVal uMsg As Integer, ByVal lp As Integer, ByVal pData As Integer) As Integer
Private ReadOnly mBrowseCallback As BrowseCallback = AddressOf BrowseCallbackProc
''' <summary>
''' Field order matches the shell's BROWSEINFO layout and must not be reordered.
''' </summary>
Private Structure BrowseInfo
    Public hWndOwner As Integer
    Public pIDLRoot As Integer
    Public pszDisplayName As String
    Public lpszTitle As String
    Public ulFlags As Integer
    Public lpfnCallback As Integer
    Public lParam As Integer
    Public iImage As Integer
End Structure


#Disable Warning BC42105 ' Function doesn't return a value on all code paths
Function ShowBrowseForFolder(ByRef ownerForm As Form, Optional ByRef caption As String = "", Optional ByRef flags As Short = 0) As String
    'def vars
    'SHBrowseForFolder commdlg
    Dim Browse As BrowseInfo
    Dim X As Object
    Dim xx As Integer
    Dim sPath As String = ""

    'populate commdlg struct
    'set owner and flags
    X = Browse
    With X
        .hWndOwner = ownerForm.Handle.ToInt32
        .lpszTitle = caption

        If flags = 0 Then
            .ulFlags = 0
        Else
            .ulFlags = flags
        End If
    End With
    'show commondialog
    xx = SHBrowseForFolder(X)

    If xx Then
        'load a string with the sPath to the
        'selected sPath.
        'Pad with a reserved size
        sPath = Space(MAX_PATH)
        'returns directory selection
        If SHGetPathFromIDList(xx, sPath) Then
            'trim any extra padding
            sPath = Left(sPath, InStr(sPath, Chr(0)) - 1)
        Else
            sPath = ""
        End If
        CoTaskMemFree(xx)
    End If

    'function return
    ShowBrowseForFolder = sPath
End Function
#Enable Warning BC42105 ' Function doesn't return a value on all code paths

#Disable Warning BC42105 ' Function doesn't return a value on all code paths
Public Function GetFolder(hWndModal As Integer, ByRef StartFolder As String, ByRef title As String, ByRef IncludeFiles As Boolean, ByRef IncludeNewFolderButton As Boolean) As String
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
    'DESC:   populates the CommonDialog control
    Dim X As Object
    Dim udtBI As BrowseInfo
    Dim iRtn As Integer
    Dim iSlash As Short
    Dim sPath As String


    X = udtBI
    With X
        .hWndOwner = hWndModal
        .pIDLRoot = 0
        .lpszTitle = title
        ' Only file-system folders can be chosen, and the dialog shows a status line for the
        ' callback to fill.
        .ulFlags = BIF_RETURNONLYFSDIRS Or BIF_STATUSTEXT
        If IncludeFiles = True Then
            .ulFlags = .ulFlags Or BIF_BROWSEINCLUDEFILES
        End If

        If IncludeNewFolderButton = True Then
            ' The newer dialog style is the one that shows a New Folder button.
            .ulFlags = .ulFlags Or BIF_NEWDIALOGSTYLE
        End If
        If StartFolder <> "" Then
            mstrSTARTFOLDER = StartFolder & Chr(0)
        Else
            mstrSTARTFOLDER = ""
        End If
        ' The callback selects the start folder and fills the status line.
        .lpfnCallback = GetAddressofFunction(System.Runtime.InteropServices.Marshal.GetFunctionPointerForDelegate(mBrowseCallback).ToInt32)
    End With
    iRtn = SHBrowseForFolder(X)

    'retrieve a string value representing a path from
    'the returned pidl. This path is used to populate the object
    'reference structure to the calling function.
    sPath = Space(512)
    ' Nonzero means a path was read. On cancel iRtn is 0, the call fails and an empty string is
    ' returned.
    If SHGetPathFromIDList(iRtn, sPath) Then
        iSlash = CShort(InStr(sPath, vbNullChar))
        ' The path ends at the first null. For "C:\Data" followed by Chr(0), InStr gives 8 and
        ' Left keeps 7 characters.
        GetFolder = Left(sPath, iSlash - 1)
        ' The shell allocates the returned pidl, so it is freed with CoTaskMemFree once the path
        ' has been copied out.
        CoTaskMemFree(iRtn)
    Else
        GetFolder = ""
    End If
    '----------------------------------------------------------------------------------------------------------
End Function

Private Function BrowseCallbackProc(ByVal HWND As Integer, ByVal uMsg As Integer, ByVal lp As Integer, ByVal pData As Integer) As Integer
    ' Errors must not escape back into the shell while it is calling this procedure.
    On Error Resume Next
    Dim sPath As String
    Dim lRes As Integer
    Select Case uMsg

        Case BFFM_INITIALIZED
            'Maybe is possible to set the startup folder
            SendMessage(HWND, BFFM_SETSELECTION, 1, mstrSTARTFOLDER)
        Case BFFM_SELCHANGED
            sPath = Space$(MAX_PATH)
            lRes = SHGetPathFromIDList(lp, sPath)
            If lRes = 1 Then
                SendMessage(HWND, BFFM_SETSTATUSTEXT, 0, sPath)
            End If
    End Select
    ' The shell expects 0 from this callback.
    BrowseCallbackProc = 0
End Function

Private Function GetAddressofFunction(ByRef ADD As Integer) As Integer
    GetAddressofFunction = ADD
End Function
End Module
