Friend Class MenuImage

    'Easy Menu Images

    'Declarations
    Public lHwnd As Integer
    Private oPics As Collection
    Private lngMenu As Integer
    Private lngSubMenu As Integer
    Private lngMenuItemID As Integer
    Private lngRet As Integer

    'Constants
    Private Const MF_BYPOSITION As Integer = &H400
    Private Const MF_CHECKED As Integer = &H8

    Public Function AddIcon(ByRef oImage As System.Drawing.Image, ByRef iMenu As Short, ByRef iSubMenu As Short) As Boolean
        On Error GoTo PROC_ERR
        AddIcon = True
        ' The key joins both positions with a "_" separator, so menu 1 item 12 gives "KEY1_12"
        ' and menu 11 item 2 gives "KEY11_2"; a repeated key raises an error and returns False.
        oPics.Add(oImage, "KEY" & CStr(iMenu) & "_" & CStr(iSubMenu))
        Exit Function
PROC_ERR:
        MsgBox(Err().Description, MsgBoxStyle.Critical, Lt("Easy Menu Images Error!"))
        AddIcon = False
    End Function

    Public Function CreateMenu(ByRef lFormHandle As Integer) As Boolean
        On Error GoTo PROC_ERR
        Dim i As Integer
        Dim j As Integer
        Dim lngBmp As Integer
        CreateMenu = True
        'get the menu
        lngMenu = GetMenu(lFormHandle)
        ' An empty menu bar gives a count of 0, so the loop body never runs.
        For i = 0 To GetMenuItemCount(lngMenu) - 1
            lngSubMenu = GetSubMenu(lngMenu, i)
            For j = 0 To GetMenuItemCount(lngSubMenu) - 1
                lngMenuItemID = GetMenuItemID(lngSubMenu, j)
                On Error Resume Next
                ' Keys are 1-based to match AddIcon, so loop position i=0, j=2 reads "KEY1_3";
                ' Resume Next skips items with no stored icon.
                lngBmp = 0
                lngBmp = New System.Drawing.Bitmap(CType(oPics.Item("KEY" & i + 1 & "_" & j + 1), System.Drawing.Image)).GetHbitmap().ToInt32()
                If lngBmp <> 0 Then lngRet = SetMenuItemBitmaps(lngMenu, lngMenuItemID, 0, lngBmp, lngBmp)
                On Error GoTo 0
            Next j
        Next i
        Exit Function
PROC_ERR:
        MsgBox(Err().Description, MsgBoxStyle.Critical, Lt("Easy Menu Images Error!"))
        CreateMenu = False
    End Function

    ''' <summary>
    ''' lpos is 1-based; the radio group is positions 0 to 3 of the second top-level menu, and lHwnd
    ''' must already be set.
    ''' </summary>
    Public Sub SetMenuRadio(ByRef lpos As Integer)
        'code from KB106019 (VB Radio Button On Menu Item Not Checked)
        '------------------------------------------------------
        'Menu to set; lpos is position of our radio menu
        'This code gets the handle to the menu
        lngMenu = GetMenu(lHwnd)
        'This code gets the handle to the Menu's 2nd submenu
        lngSubMenu = GetSubMenu(lngMenu, 1)
        'We use the lacation of the radio menu material to set the apropriate menu item
        'the parameters are the sub menu containing the menu to be set,
        'space, then Starting Menu Item ID, Ending Menu Item ID, and the first MenuIdem to be
        'checked
        Call CheckMenuRadioItem(lngSubMenu, 0, 3, lpos - 1, MF_BYPOSITION)
    End Sub

    ''' <summary>
    ''' Both arguments are 1-based positions and lHwnd must already be set.
    ''' </summary>
    Public Function CheckRadioMenu(ByRef lMenu As Integer, ByRef lSubMenu As Integer) As Boolean
        'Check whether the requested menu is radio pressed
        'menu values come in from calling program
        '------------------------------------------------------
        'Get the handle to the proper menu
        lngMenu = GetMenu(lHwnd)
        'Get the handle to menu items submenu
        lngSubMenu = GetSubMenu(lngMenu, lMenu - 1)
        'Check whetheritem is radio pressed(chekced)
        If GetMenuState(lngSubMenu, lSubMenu - 1, MF_BYPOSITION) = 520 Then
            CheckRadioMenu = True
        Else
            CheckRadioMenu = False
        End If
    End Function

    Private Sub Class_Initialize_Renamed()
        oPics = New Collection
    End Sub

    Public Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub

    Private Sub Class_Terminate_Renamed()
        oPics = Nothing
    End Sub

    Private Declare Function GetMenu Lib "user32" (ByVal hwnd As Integer) As Integer
    Private Declare Function GetSubMenu Lib "user32" (ByVal hMenu As Integer, ByVal nPos As Integer) As Integer
    Private Declare Function GetMenuItemID Lib "user32" (ByVal hMenu As Integer, ByVal nPos As Integer) As Integer
    Private Declare Function SetMenuItemBitmaps Lib "user32" (ByVal hMenu As Integer, ByVal nPosition As Integer, ByVal wFlags As Integer, ByVal hBitmapUnchecked As Integer, ByVal hBitmapChecked As Integer) As Integer
    Private Declare Function GetMenuItemCount Lib "user32" (ByVal hMenu As Integer) As Integer
    Private Declare Function GetMenuState Lib "user32" (ByVal hMenu As Integer, ByVal wID As Integer, ByVal wFlags As Integer) As Integer
    Private Declare Function CheckMenuRadioItem Lib "user32" (ByVal hMenu As Integer, ByVal un1 As Integer, ByVal un2 As Integer, ByVal un3 As Integer, ByVal un4 As Integer) As Integer


End Class
