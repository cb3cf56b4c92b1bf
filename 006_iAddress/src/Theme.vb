' Applies a fixed color scheme to a Windows Forms form by walking its control tree and styling the
' menu strips it finds. Each color is built once per instance from a packed ARGB integer constant
' and exposed through a read-only property. ApplyDefaultTheme or ApplyTheme starts
' ApplyThemeRecurse. It descends into panels, group boxes and tab pages, and passes each menu
' strip's items to ApplyMenuTheme, which recurses into nested dropdowns. Option Compare Text makes
' the control-name comparisons below case-insensitive.
Option Compare Text

Public Class Theme

    Public Const THEME_DEFAULT As Integer = 0

    ''' <summary>
    ''' Colors are signed 32-bit ARGB values, the form Color.FromArgb accepts, with alpha in the top
    ''' byte.
    ''' </summary>
    Public Const DEFAULT_COLOR_THEME_BACK As Integer = -1
    Public Const DEFAULT_COLOR_THEME_LIGHTTEXT As Integer = -1
    Public Const DEFAULT_COLOR_THEME_DARKTEXT As Integer = -16777216
    Public Const DEFAULT_COLOR_THEME_MENUTEXT As Integer = -16777216

    Public Const DEFAULT_COLOR_THEME_MENUBACK As Integer = -4196865

    Public Const DEFAULT_COLOR_THEME_BUTTONBACK As Integer = -14915425

    Public Const DEFAULT_COLOR_THEME_LEFT1 As Integer = -75433
    Public Const DEFAULT_COLOR_THEME_LEFT2 As Integer = -5515158
    Public Const DEFAULT_COLOR_THEME_LEFT3 As Integer = -10824067

    Public Const DEFAULT_COLOR_THEME_MIDDLE As Integer = -13854507
    Public Const DEFAULT_COLOR_THEME_RIGHT As Integer = -13408513

    Public Const DEFAULT_COLOR_THEME_DISABLEDTEXT As Integer = -196606

    Private currentTheme As Integer = THEME_DEFAULT

    ''' <summary>
    ''' Each field is converted once per instance from its matching constant, and the properties
    ''' below return these stored values.
    ''' </summary>
    Private _COLOR_THEME_BACK As Color = Color.FromArgb(DEFAULT_COLOR_THEME_BACK)
    Private _COLOR_THEME_LIGHTTEXT As Color = Color.FromArgb(DEFAULT_COLOR_THEME_LIGHTTEXT)
    Private _COLOR_THEME_DARKTEXT As Color = Color.FromArgb(DEFAULT_COLOR_THEME_DARKTEXT)
    Private _COLOR_THEME_MENUTEXT As Color = Color.FromArgb(DEFAULT_COLOR_THEME_MENUTEXT)
    Private _COLOR_THEME_MENUBACK As Color = Color.FromArgb(DEFAULT_COLOR_THEME_MENUBACK)
    Private _COLOR_THEME_BUTTONBACK As Color = Color.FromArgb(DEFAULT_COLOR_THEME_BUTTONBACK)
    Private _COLOR_THEME_LEFT1 As Color = Color.FromArgb(DEFAULT_COLOR_THEME_LEFT1)
    Private _COLOR_THEME_LEFT2 As Color = Color.FromArgb(DEFAULT_COLOR_THEME_LEFT2)
    Private _COLOR_THEME_LEFT3 As Color = Color.FromArgb(DEFAULT_COLOR_THEME_LEFT3)
    Private _COLOR_THEME_MIDDLE As Color = Color.FromArgb(DEFAULT_COLOR_THEME_MIDDLE)
    Private _COLOR_THEME_RIGHT As Color = Color.FromArgb(DEFAULT_COLOR_THEME_RIGHT)
    Private _COLOR_THEME_DISABLEDTEXT As Color = Color.FromArgb(DEFAULT_COLOR_THEME_DISABLEDTEXT)

    Public ReadOnly Property ThemeName As String
        Get
            ' Both branches return the same label, so any theme number yields the default name.
            Select Case currentTheme
                Case THEME_DEFAULT
                    Return Lt("Default")
                Case Else
                    Return Lt("Default")
            End Select
        End Get
    End Property
    Public ReadOnly Property COLOR_THEME_BACK As Color
        Get
            Return _COLOR_THEME_BACK
        End Get
    End Property

    Public ReadOnly Property COLOR_THEME_LIGHTTEXT As Color
        Get
            Return _COLOR_THEME_LIGHTTEXT
        End Get
    End Property

    Public ReadOnly Property COLOR_THEME_DARKTEXT As Color
        Get
            Return _COLOR_THEME_DARKTEXT
        End Get
    End Property

    Public ReadOnly Property COLOR_THEME_MENUTEXT As Color
        Get
            Return _COLOR_THEME_MENUTEXT
        End Get
    End Property

    Public ReadOnly Property COLOR_THEME_MENUBACK As Color
        Get
            Return _COLOR_THEME_MENUBACK
        End Get
    End Property

    Public ReadOnly Property COLOR_THEME_BUTTONBACK As Color
        Get
            Return _COLOR_THEME_BUTTONBACK
        End Get
    End Property

    Public ReadOnly Property COLOR_THEME_LEFT1 As Color
        Get
            Return _COLOR_THEME_LEFT1
        End Get
    End Property

    Public ReadOnly Property COLOR_THEME_LEFT2 As Color
        Get
            Return _COLOR_THEME_LEFT2
        End Get
    End Property

    Public ReadOnly Property COLOR_THEME_LEFT3 As Color
        Get
            Return _COLOR_THEME_LEFT3
        End Get
    End Property

    Public ReadOnly Property COLOR_THEME_MIDDLE As Color
        Get
            Return _COLOR_THEME_MIDDLE
        End Get
    End Property

    Public ReadOnly Property COLOR_THEME_RIGHT As Color
        Get
            Return _COLOR_THEME_RIGHT
        End Get
    End Property

    Public ReadOnly Property COLOR_THEME_DISABLEDTEXT As Color
        Get
            Return _COLOR_THEME_DISABLEDTEXT
        End Get
    End Property

    Public Sub New(ChangeTheme As Integer)
        Dim requestedTheme As Integer = ChangeTheme

    End Sub

    ''' <summary>
    ''' Darkens a color by scaling red, green and blue to three quarters while keeping alpha; for
    ''' example channels 200, 100 and 40 become 150, 75 and 30.
    ''' </summary>
    Public Shared Function GetHighlight(BackColor As Color) As Color
        Return (Color.FromArgb(BackColor.A, BackColor.R * 0.75, BackColor.G * 0.75, BackColor.B * 0.75))
    End Function

    ''' <summary>
    ''' Builds a short-lived default Theme and applies it, for callers without an instance.
    ''' </summary>
    Public Shared Sub ApplyDefaultTheme(ByRef frm As Form)
        Dim th As New Theme(THEME_DEFAULT)
        th.ApplyThemeRecurse(frm)
    End Sub

    Public Sub ApplyTheme(ByRef frm As Form)
        ApplyThemeRecurse(frm)
    End Sub

    ''' <summary>
    ''' Most listed types have empty branches so they are recognized without being logged. Branch
    ''' order matters: FlowLayoutPanel is tested before Panel because it derives from Panel, and the
    ''' "mnu" name test comes before MenuStrip, so a strip named with that prefix is skipped.
    ''' </summary>
    Public Sub ApplyThemeRecurse(ByRef theForm As Control)
        For Each c As Control In theForm.Controls
            If TypeOf c Is PictureBox Then
            ElseIf TypeOf c Is DateTimePicker Then
            ElseIf TypeOf c Is ProgressBar Then
            ElseIf TypeOf c Is RichTextBox Then
            ElseIf TypeOf c Is DataGridView Then
            ElseIf TypeOf c Is HScrollBar Then
            ElseIf TypeOf c Is VScrollBar Then
            ElseIf TypeOf c Is FlowLayoutPanel Then
                ' The panel matching Le("NewsPanel") is skipped together with all its children.
                If c.Name = Le("NewsPanel") Then
                    'don't need to handle this
                Else
                    ApplyThemeRecurse(c)
                End If
            ElseIf TypeOf c Is Panel Then
                ApplyThemeRecurse(c)
            ElseIf TypeOf c Is TabControl Then
                Dim tc As TabControl = c
                For Each tp As TabPage In tc.TabPages
                    ApplyThemeRecurse(tp)
                Next
            ElseIf TypeOf c Is TextBox Then
            ElseIf TypeOf c Is ListBox Then
            ElseIf TypeOf c Is Label Then
            ElseIf TypeOf c Is Button Then
            ElseIf TypeOf c Is ListView Then
            ElseIf TypeOf c Is ComboBox Then
            ElseIf TypeOf c Is RadioButton Then
            ElseIf TypeOf c Is CheckBox Then
            ElseIf TypeOf c Is GroupBox Then
                ApplyThemeRecurse(c)
            ElseIf Left(c.Name, 3) = "mnu" Then
                'Ignoring mnu is just so I can see if I forget to add a control someplace
            ElseIf TypeOf c Is MenuStrip Then
                Dim ms As MenuStrip = c
                ' Only menu strips receive colors. Separators and any other non-menu-item
                ' ToolStripItems fail the type test and are left alone.
                ms.ForeColor = COLOR_THEME_MENUTEXT
                For I As Integer = 0 To ms.Items.Count - 1
                    If ms.Items(I).GetType() Is GetType(ToolStripMenuItem) OrElse ms.Items(I).GetType().IsSubclassOf(GetType(ToolStripMenuItem)) Then
                        Dim item As ToolStripMenuItem = ms.Items(I)
                        ApplyMenuTheme(item)
                    End If
                Next I
            Else
                ' Any type not matched above is written to the console as a reminder to add a
                ' branch for it.
                Console.WriteLine("Unhandled control {" & c.Name & " = " & c.Text & "} " & c.GetType.ToString)
            End If
        Next
        ' The check compares exact types, so containers reached by recursion and classes derived
        ' from Form are not refreshed.
        If theForm.GetType Is GetType(Form) Then
            theForm.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Gives each ToolStripMenuItem in the dropdown a bold copy of its font with the same name and
    ''' size, then recurses so submenus at any depth get the same style.
    ''' </summary>
    Private Sub ApplyMenuTheme(ByRef tsim As ToolStripMenuItem)
        tsim.ForeColor = COLOR_THEME_MENUTEXT
        tsim.Font = New Font(tsim.Font.OriginalFontName, tsim.Font.Size, FontStyle.Bold)
        For I As Integer = 0 To tsim.DropDownItems.Count - 1
            If tsim.DropDownItems(I).GetType() Is GetType(ToolStripMenuItem) OrElse tsim.DropDownItems(I).GetType().IsSubclassOf(GetType(ToolStripMenuItem)) Then
                Dim tsim_sub As ToolStripMenuItem = tsim.DropDownItems(I)
                tsim_sub.ForeColor = COLOR_THEME_MENUTEXT
                tsim_sub.Font = New Font(tsim_sub.Font.OriginalFontName, tsim_sub.Font.Size, FontStyle.Bold)
                ApplyMenuTheme(tsim_sub)
            End If
        Next
    End Sub


End Class
