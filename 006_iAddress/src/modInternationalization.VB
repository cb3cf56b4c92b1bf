Option Compare Text
Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions

Module modInternationalization

    Public Class DUPE_OPTION_INTERNATIONAL
        Public Property Option_Text() As String
        Public Property Option_Id() As Integer

        Public Sub New(ByVal id As Integer, ByVal text As String)
            Option_Text = text
            Option_Id = id
        End Sub

        Public Overrides Function ToString() As String
            Dim text As String = Option_Text
            ToString = Lt(text)
            Option_Text = text 'Needed this parmater conversion by reference else it will modify the original thing end crush the settings
        End Function

        Public Overrides Function Equals(ByVal obj As Object) As Boolean
            If obj Is Nothing OrElse Me.[GetType]() IsNot obj.[GetType]() Then
                Return False
            End If

            Dim other As DUPE_OPTION_INTERNATIONAL = DirectCast(obj, DUPE_OPTION_INTERNATIONAL)
            Return Option_Id = other.Option_Id
        End Function
        Public Overrides Function GetHashCode() As Integer
            Return Option_Id.GetHashCode()
        End Function

        Public Shared Function FindDupeOption(ByVal priorityText As String) As DUPE_OPTION_INTERNATIONAL
            Select Case priorityText
                Case DUPE_OPTIONS_FILE_ORDER.ToString, DUPE_OPTIONS_FILE_ORDER.Option_Text
                    Return DUPE_OPTIONS_FILE_ORDER
                Case DUPE_OPTIONS_LANGUAGE_CHOSEN.ToString, DUPE_OPTIONS_LANGUAGE_CHOSEN.Option_Text
                    Return DUPE_OPTIONS_LANGUAGE_CHOSEN
                Case DUPE_OPTIONS_CORRECT_OR_VALID.ToString, DUPE_OPTIONS_CORRECT_OR_VALID.Option_Text
                    Return DUPE_OPTIONS_CORRECT_OR_VALID
                Case DUPE_OPTIONS_RANDOM_DUPE.ToString, DUPE_OPTIONS_RANDOM_DUPE.Option_Text
                    Return DUPE_OPTIONS_RANDOM_DUPE
                Case DUPE_OPTIONS_BY_LENGTH.ToString, DUPE_OPTIONS_BY_LENGTH.Option_Text
                    Return DUPE_OPTIONS_BY_LENGTH
                Case DUPE_OPTIONS_SEQUENTIAL.ToString, DUPE_OPTIONS_SEQUENTIAL.Option_Text
                    Return DUPE_OPTIONS_SEQUENTIAL
                Case Else
                    Return DUPE_OPTIONS_RANDOM_DUPE
            End Select
        End Function
    End Class


    'LANGUAGE OPTIONS
    Public Const ENGLISH As Short = &H1s
    Public Const FRENCH As Short = &H2s
    Public Const TOENGLISH As Short = &H4s
    Public currentLanguage As Short = ENGLISH 'English or French

    'New items. These should never be translated for french
    Public ReadOnly DUPE_OPTIONS_FILE_ORDER As New DUPE_OPTION_INTERNATIONAL(1, "File Order")
    Public ReadOnly DUPE_OPTIONS_LANGUAGE_CHOSEN As New DUPE_OPTION_INTERNATIONAL(2, "Language")
    Public ReadOnly DUPE_OPTIONS_CORRECT_OR_VALID As New DUPE_OPTION_INTERNATIONAL(3, "Correct or Valid")
    Public ReadOnly DUPE_OPTIONS_RANDOM_DUPE As New DUPE_OPTION_INTERNATIONAL(4, "Random")
    Public ReadOnly DUPE_OPTIONS_BY_LENGTH As New DUPE_OPTION_INTERNATIONAL(5, "Length")
    Public ReadOnly DUPE_OPTIONS_SEQUENTIAL As New DUPE_OPTION_INTERNATIONAL(6, "Sequential")


    Dim initalized As Boolean = False

    Private ReadOnly langHTENtoFR As New Hashtable
    Private ReadOnly langHTFRtoEN As New Hashtable
    Private ReadOnly langHTENtoFRUPPER As New Hashtable
    Sub InitInternationalization()
        currentLanguage = GetWhatIsCurrentLanguage()

        If langHTENtoFR.Count > 0 Then
            Exit Sub
        End If

        Dim arr() As String
        Dim txEN As String
        Dim txFR As String
        Dim res As Integer

        arr = Encoding.UTF8.GetString(My.Resources.lang).Split(New Char() {ControlChars.NullChar}, StringSplitOptions.None)

        res = arr.Length - 1
        If res Mod 2 = 1 Then res = res - 1

        Do While res > 0
            res = res - 2
            txEN = arr(res)
            txFR = arr(res + 1)
            If Not langHTENtoFR.ContainsKey(txEN) Then langHTENtoFR.Add(txEN, txFR)
            If Not langHTENtoFRUPPER.ContainsKey(txEN.ToUpper()) Then langHTENtoFRUPPER.Add(txEN.ToUpper(), txFR)
            If Not langHTFRtoEN.ContainsKey(txFR) Then langHTFRtoEN.Add(txFR, txEN)
        Loop
        initalized = True
    End Sub
    'language functions to handle test to french
    'the method should be Lt, Le and Li (translate=Lt, and Li=internal strings)
    Sub CloseInternationalization()
        langHTENtoFR.Clear()
        langHTFRtoEN.Clear()
        langHTENtoFRUPPER.Clear()


    End Sub

    Sub ReinitInternationalization()
        Dim lCurrentLanguage As Short = currentLanguage
        CloseInternationalization()
        InitInternationalization()
        currentLanguage = lCurrentLanguage
        SetWhatIsCurrentLanguage(lCurrentLanguage)

    End Sub

    Sub UpdateCaptions(ByRef theForm As Form)
        UpdateCaptionsRecurse(theForm)
    End Sub

    Sub UpdateCaptionsRecurse(ByRef theForm As Control)
        Dim i As Integer
        theForm.Text = Lt(theForm.Text)
        For Each Ctl_Renamed As Control In theForm.Controls

            If TypeOf Ctl_Renamed Is PictureBox Or TypeOf Ctl_Renamed Is DateTimePicker Or TypeOf Ctl_Renamed Is ProgressBar Or _
                TypeOf Ctl_Renamed Is RichTextBox Or TypeOf Ctl_Renamed Is DataGridView Or TypeOf Ctl_Renamed Is HScrollBar Or TypeOf Ctl_Renamed Is VScrollBar Then

            ElseIf TypeOf Ctl_Renamed Is FlowLayoutPanel AndAlso Ctl_Renamed.Name = Le("NewsPanel") Then
            ElseIf TypeOf Ctl_Renamed Is Panel Then
                UpdateCaptionsRecurse(Ctl_Renamed)

            ElseIf TypeOf Ctl_Renamed Is TabControl Then
                Dim tabs As TabControl = Ctl_Renamed
                For Each tab As TabPage In tabs.TabPages
                    UpdateCaptionsRecurse(tab)
                Next
            ElseIf TypeOf Ctl_Renamed Is TextBox Then
                Ctl_Renamed.Text = Lt(CType(Ctl_Renamed, TextBox).Text)
            ElseIf TypeOf Ctl_Renamed Is ListBox Then
                'Do Nothing    
            ElseIf TypeOf Ctl_Renamed Is Label Then
                Ctl_Renamed.Text = Lt(Ctl_Renamed.Text)
            ElseIf TypeOf Ctl_Renamed Is Button Then
                Ctl_Renamed.Text = Lt(Ctl_Renamed.Text)
            ElseIf TypeOf Ctl_Renamed Is ListView Then
            ElseIf TypeOf Ctl_Renamed Is ComboBox Then
            ElseIf TypeOf Ctl_Renamed Is RadioButton Then
                Dim objRadioButton As RadioButton = Ctl_Renamed
                objRadioButton.Text = Lt(objRadioButton.Text)
            ElseIf TypeOf Ctl_Renamed Is CheckBox Then
                Dim objCheckBox As CheckBox = Ctl_Renamed
                objCheckBox.Text = Lt(objCheckBox.Text)
            ElseIf TypeOf Ctl_Renamed Is GroupBox Then
                UpdateCaptionsRecurse(Ctl_Renamed)
            ElseIf Left(Ctl_Renamed.Name, 3) = "mnu" Then
                Ctl_Renamed.Text = Lt(Ctl_Renamed.Text)
            ElseIf TypeOf Ctl_Renamed Is MenuStrip Then
                Dim objMenu As MenuStrip = Ctl_Renamed
                For i = 0 To objMenu.Items.Count - 1
                    objMenu.Items.Item(i).Text = Lt(objMenu.Items.Item(i).Text)
                    If objMenu.Items.Item(i).GetType() Is GetType(ToolStripMenuItem) OrElse objMenu.Items.Item(i).GetType().IsSubclassOf(GetType(ToolStripMenuItem)) Then
                        Dim objSubMenu As ToolStripMenuItem = CType(objMenu.Items.Item(i), ToolStripMenuItem)
                        UpdateMenuCaptions(objSubMenu)

                    End If
                Next i
            Else

                Console.WriteLine("Unhandled control {" + Ctl_Renamed.Name + " = " + Ctl_Renamed.Text + "} " + Ctl_Renamed.GetType().ToString())
            End If

        Next

        If theForm.GetType() Is GetType(Form) Then theForm.Refresh()
    End Sub
    Private Sub UpdateMenuCaptions(ByRef tsim As ToolStripMenuItem)
        Dim i As Integer
        For i = 0 To tsim.DropDownItems.Count - 1
            If tsim.DropDownItems.Item(i).GetType() Is GetType(ToolStripMenuItem) OrElse tsim.DropDownItems.Item(i).GetType().IsSubclassOf(GetType(ToolStripMenuItem)) Then
                Dim submenu As ToolStripMenuItem = CType(tsim.DropDownItems.Item(i), ToolStripMenuItem)
                submenu.Text = Lt(submenu.Text)
                UpdateMenuCaptions(submenu)
            End If
        Next i
    End Sub

    Sub ToLanguage(ByRef newLang As Short, ByRef mainMenu As Form)
        If newLang = ENGLISH Then
            currentLanguage = TOENGLISH
            UpdateCaptions(mainMenu)
            currentLanguage = ENGLISH
        Else
            currentLanguage = FRENCH
            UpdateCaptions(mainMenu)
        End If
    End Sub

    <System.Runtime.CompilerServices.Extension()> Function Le(ByRef text As String) As String
        Le = text
    End Function

    Function Li(ByRef text As String) As String
        Li = text
    End Function

    <System.Runtime.CompilerServices.Extension()> Function Lt(ByRef inputString As String) As String
        Try
            If langHTENtoFR.Count = 0 Then
                If initalized Then
                    ReinitInternationalization()
                Else
                    InitInternationalization()
                End If
            End If
            If currentLanguage = ENGLISH OrElse currentLanguage = TOENGLISH Then
                Return FrenchToEnglish(inputString)
            Else
                Return ToFrench(inputString)
            End If
        Catch ex As Exception
            Return inputString
        End Try
    End Function

    Function ToFrench(ByVal englishString As String, Optional ByVal secondTry As Boolean = False) As String
        If String.IsNullOrWhiteSpace(englishString) = True Then Return englishString
        If langHTENtoFR.Count = 0 Then
            Return englishString
        Else
            If englishString.Trim.Length > 255 Then
                FileLog("LT.log", "Len > 255 " & englishString)
                Return englishString
            End If
            If currentLanguage = TOENGLISH Then
                Return TranslateToEnglish(englishString)
            Else
                If Not langHTENtoFR.ContainsKey(englishString) Then
                    If langHTENtoFR.ContainsKey(englishString.Trim()) Then
                        Return MatchCasing(englishString, langHTENtoFR(englishString.Trim()).ToString())
                    Else
                        'Trying to handle quote case, double up quotes and try again
                        If Not secondTry AndAlso englishString.Contains(ControlChars.Quote) Then
                            Return ToFrench(englishString.Replace(ControlChars.Quote, ControlChars.Quote & ControlChars.Quote), True) _
                                    .Replace(ControlChars.Quote & ControlChars.Quote, ControlChars.Quote)
                        Else
                            If langHTENtoFRUPPER.ContainsKey(englishString.ToUpper) Then
                                Return MatchCasing(englishString, langHTENtoFRUPPER(englishString.ToUpper).ToString)
                            Else
                                If Not ExcludeFromLanguageReport(englishString) Then
                                    FileLog("LT.log", "Missing In lang database EN to FR " & englishString)
                                End If
                                Return englishString
                            End If
                        End If
                    End If
                Else
                    Return MatchCasing(englishString, langHTENtoFR(englishString).ToString())
                End If
            End If
        End If
    End Function

    Private Function MatchCasing(ByVal originalString As String, ByVal translatedString As String) As String
        Dim checkLower As Boolean = True
        Dim checkUpper As Boolean = True

        For Each ch As Char In originalString.ToCharArray
            If checkLower Then
                If Asc(ch) >= Asc("a") AndAlso Asc(ch) <= Asc("z") Then checkLower = False
            End If

            If checkUpper Then
                If Asc(ch) >= Asc("A") AndAlso Asc(ch) <= Asc("Z") Then checkUpper = False
            End If

            If checkLower = False AndAlso checkUpper = False Then Exit For
        Next

        If checkLower Then 'had no lowercase chars
            Return translatedString.ToUpper()
        ElseIf checkUpper Then 'had no uppercase chars
            Return translatedString.ToLower()
        Else 'had a mix of chars (or none at all like numbers) so keep translation as french has
            Return translatedString
        End If

    End Function
    Private Function ExcludeFromLanguageReport(ByVal englishString As String) As Boolean
        For Each ch As Char In englishString.ToCharArray
            If (ch >= "a"c AndAlso ch <= "z"c) OrElse (ch >= "A"c AndAlso ch <= "Z"c) Then Return False
        Next
        Return True
    End Function

    Function FrenchToEnglish(ByRef frenchString As String) As String
        If langHTENtoFR.Count = 0 Then
            Return frenchString
        Else
            If frenchString.Trim.Length = 0 Or frenchString.Trim.Length > 255 Then
                Return frenchString
            ElseIf Regex.IsMatch(frenchString, "^[0-9 , .]+$") Then
                Return frenchString
            End If
            Return TranslateToEnglish(frenchString)
        End If
    End Function

    Private Function TranslateToEnglish(ByVal frenchString As String) As String
        If Not langHTFRtoEN.ContainsKey(frenchString) Then
            Return frenchString
        End If
        Return langHTFRtoEN(frenchString).ToString()
    End Function


    Function RemoveAccents(ByRef inpS As String) As String
        Dim i, c, literal As Integer

        literal = inpS.Length
        For i = 1 To literal
            c = Asc(Mid(inpS, i, 1))
            If c > 128 Then
                If c >= 200 And c <= 203 Then
                    c = 69 'Convert E
                ElseIf c >= 232 And c <= 235 Then
                    c = 101 'Convert e
                ElseIf c = 199 Then
                    c = 67 'Convert C
                ElseIf c = 231 Then
                    c = 99 'Convert c
                ElseIf c >= 192 And c <= 197 Then
                    c = 65 'Convert A
                ElseIf c >= 224 And c <= 229 Then
                    c = 97 'Convert a
                ElseIf c >= 204 And c <= 207 Then
                    c = 73 'Convert I
                ElseIf c >= 236 And c <= 239 Then
                    c = 105 'Convert i
                ElseIf c >= 217 And c <= 220 Then
                    c = 85 'Convert U
                ElseIf c >= 249 And c <= 252 Then
                    c = 117 'Convert u
                ElseIf c >= 210 And c <= 214 Then
                    c = 79 'Convert O
                ElseIf c >= 242 And c <= 246 Then
                    c = 111 'Convert o
                End If
                inpS = Left(inpS, i - 1) & Chr(c) & Mid(inpS, i + 1)
            End If
        Next i
        RemoveAccents = inpS

    End Function

    Public Function YtoYes(ByRef value As String) As String
        If value.ToUpper() = "Y" Then
            Return Lt("YES")
        ElseIf value.ToUpper() = "N" Then
            Return Lt("NO")
        Else
            Return value
        End If
    End Function
End Module
