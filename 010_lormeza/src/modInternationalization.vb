' Translates user-interface text between English and French using a NUL-separated resource of
' English/French pairs. InitInternationalization loads those pairs into three hashtables: English
' to French, upper-cased English to French, and French to English. Lt is the entry point that
' loads the tables on demand and routes text according to currentLanguage. UpdateCaptions walks a
' form's controls and menus and passes each caption through Lt, while ToLanguage sets the language
' around that walk.
Option Explicit On

Imports System.Text
Imports System.IO
Imports System.Text.RegularExpressions


Module modInternationalization

    Public Const ENGLISH As Short = 1
    Public Const FRENCH As Short = 2
    Public Const TOENGLISH As Short = 4

    ''' <summary>
    ''' These tables are filled only by InitInternationalization and emptied by
    ''' CloseInternationalization. A count of zero is what tells Lt that they must be loaded.
    ''' </summary>
    Private ReadOnly langHTENtoFR As New Collections.Hashtable
    Private ReadOnly langHTFRtoEN As New Collections.Hashtable
    Private ReadOnly langHTENtoFRUPPER As New Collections.Hashtable

    Public currentLanguage As Short = ENGLISH
    Private initalized As Boolean = False

    ''' <summary>
    ''' Each option's Option_Text is English, and only Option_Id decides equality, so an option
    ''' matches whatever language its caption is shown in.
    ''' </summary>
    Public ReadOnly DUPE_OPTIONS_FILE_ORDER As DUPE_OPTION_INTERNATIONAL = New DUPE_OPTION_INTERNATIONAL(1, "File Order")
    Public ReadOnly DUPE_OPTIONS_LANGUAGE_CHOSEN As DUPE_OPTION_INTERNATIONAL = New DUPE_OPTION_INTERNATIONAL(2, "Language")
    Public ReadOnly DUPE_OPTIONS_CORRECT_OR_VALID As DUPE_OPTION_INTERNATIONAL = New DUPE_OPTION_INTERNATIONAL(3, "Correct or Valid")
    Public ReadOnly DUPE_OPTIONS_RANDOM_DUPE As DUPE_OPTION_INTERNATIONAL = New DUPE_OPTION_INTERNATIONAL(4, "Random")
    Public ReadOnly DUPE_OPTIONS_BY_LENGTH As DUPE_OPTION_INTERNATIONAL = New DUPE_OPTION_INTERNATIONAL(5, "Length")
    Public ReadOnly DUPE_OPTIONS_SEQUENTIAL As DUPE_OPTION_INTERNATIONAL = New DUPE_OPTION_INTERNATIONAL(6, "Sequential")

    Public Class DUPE_OPTION_INTERNATIONAL

        Property Option_Text As String
        Property Option_Id As Integer

        Sub New(id As Integer, text As String)
            Me.Option_Text = text
            Me.Option_Id = id
        End Sub

        ''' <summary>
        ''' Returns the caption in the current language, so lists that display these objects show
        ''' translated text without storing it.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return Lt(Option_Text)
        End Function

        Public Overrides Function Equals(ByVal obj As Object) As Boolean
            If obj Is Nothing OrElse Not Me.GetType() Is obj.GetType() Then
                Return False
            End If

            Dim p As DUPE_OPTION_INTERNATIONAL = CType(obj, DUPE_OPTION_INTERNATIONAL)
            Return (Me.Option_Id = p.Option_Id)
        End Function

        Public Overrides Function GetHashCode() As Integer
            Return Me.Option_Id.GetHashCode
        End Function

        ''' <summary>
        ''' Accepts either the translated caption or the English text, because each ToString is
        ''' evaluated against currentLanguage on every call. Text that matches no option yields
        ''' DUPE_OPTIONS_RANDOM_DUPE.
        ''' </summary>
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
            End Select
            Return DUPE_OPTIONS_RANDOM_DUPE
        End Function
    End Class

    Public Sub InitInternationalization()
        ' currentLanguage is refreshed from GetWhatIsCurrentLanguage on every call, even when the
        ' tables are already loaded and the method returns at the next line.
        currentLanguage = GetWhatIsCurrentLanguage()

        If (langHTENtoFR.Count > 0) Then Return

        Dim langEnglishFrench As String()

        Dim temp As String = System.Text.Encoding.UTF8.GetString(My.Resources.lang)

        Dim ls As String = ""
        Dim rs As String = ""

        ' The resource alternates English and French entries separated by NUL characters, so parts
        ' 0 and 1 form the first pair, parts 2 and 3 the second, and so on.
        langEnglishFrench = temp.Split(New Char() {ControlChars.NullChar}, StringSplitOptions.None)
        Dim IdxEnd As Integer = langEnglishFrench.Length

        ' Pairs are taken below the largest even count not above n. Example: 5 parts (0..4)
        ' give pairs (2,3) and (0,1), and part 4, the text after the last NUL, is ignored. 4 parts
        ' give (2,3) and (0,1).
        If (IdxEnd Mod 2 = 1) Then
            IdxEnd -= 1
        End If

        ' Pairs are read from the end towards the start, and each table keeps the first key it
        ' sees, so for a repeated entry the pair later in the resource wins. Example: parts [Save,
        ' A, Save, B] add (Save, B) first and then skip (Save, A).
        While IdxEnd > 0
            IdxEnd -= 2
            ls = langEnglishFrench(IdxEnd)
            rs = langEnglishFrench(IdxEnd + 1)

            If Not langHTENtoFR.ContainsKey(ls) Then langHTENtoFR.Add(ls, rs)
            If Not langHTENtoFRUPPER.ContainsKey(ls.ToUpper) Then langHTENtoFRUPPER.Add(ls.ToUpper, rs)
            If Not langHTFRtoEN.ContainsKey(rs) Then langHTFRtoEN.Add(rs, ls)
        End While

        initalized = True

    End Sub

    Public Sub CloseInternationalization()
        langHTENtoFR.Clear()
        langHTFRtoEN.Clear()
        langHTENtoFRUPPER.Clear()
    End Sub

    ''' <summary>
    ''' InitInternationalization overwrites currentLanguage with the stored setting, so the value in
    ''' force before the reload is kept aside, put back and stored again.
    ''' </summary>
    Public Sub ReinitInternationalization()
        Dim currLang As Short = currentLanguage
        CloseInternationalization()
        InitInternationalization()
        currentLanguage = currLang
        SetWhatIsCurrentLanguage(currLang)
    End Sub

    Public Sub UpdateCaptions(ByRef theForm As Form)
        UpdateCaptionsRecurse(theForm)
    End Sub

    ''' <summary>
    ''' The ElseIf order matters: FlowLayoutPanel is tested before Panel because it is one, and
    ''' NewsPanel is skipped without recursing into it. Panels, group boxes and tab pages are
    ''' recursed into. Text boxes, labels, buttons, radio buttons and check boxes have their Text
    ''' passed through Lt, and anything unmatched is written to the console.
    ''' </summary>
    Public Sub UpdateCaptionsRecurse(ByRef theForm As Control)
        theForm.Text = Lt(theForm.Text)
        Dim cntr As Control
        For Each cntr In theForm.Controls
            If (TypeOf cntr Is PictureBox _
                Or TypeOf cntr Is DateTimePicker _
                Or TypeOf cntr Is ProgressBar _
                Or TypeOf cntr Is RichTextBox _
                Or TypeOf cntr Is DataGridView _
                Or TypeOf cntr Is HScrollBar _
                Or TypeOf cntr Is VScrollBar _
            ) Then
                'Nothing
            ElseIf (TypeOf cntr Is FlowLayoutPanel AndAlso cntr.Name = Le("NewsPanel")) Then
                'Do Nothing
            ElseIf (TypeOf cntr Is Panel) Then
                UpdateCaptionsRecurse(cntr)
            ElseIf (TypeOf cntr Is TabControl) Then
                Dim tabc As TabControl = CType(cntr, TabControl)
                Dim tabPage As TabPage
                For Each tabPage In CType(cntr, TabControl).TabPages
                    UpdateCaptionsRecurse(tabPage)
                Next
            ElseIf (TypeOf cntr Is TextBox) Then
                cntr.Text = Lt(CType(cntr, TextBox).Text)
            ElseIf (TypeOf cntr Is ListBox) Then
            ElseIf (TypeOf cntr Is Label) Then
                cntr.Text = Lt(cntr.Text)
            ElseIf (TypeOf cntr Is Button) Then
                cntr.Text = Lt(cntr.Text)
            ElseIf TypeOf cntr Is ListView Then
                'Do Nothing
            ElseIf TypeOf cntr Is ComboBox Then
                'Do Nothing
            ElseIf TypeOf cntr Is RadioButton Then
                With CType(cntr, RadioButton)
                    .Text = Lt(.Text)
                End With
            ElseIf TypeOf cntr Is CheckBox Then
                With CType(cntr, CheckBox)
                    .Text = Lt(.Text)
                End With
            ElseIf TypeOf cntr Is GroupBox Then
                UpdateCaptionsRecurse(cntr)
            ElseIf Left(cntr.Name, 3) = "mnu" Then
                cntr.Text = Lt(cntr.Text)
            ElseIf TypeOf cntr Is MenuStrip Then
                Dim menuStripVar As MenuStrip = CType(cntr, MenuStrip)
                Dim i As Integer
                ' Every top-level item is translated, but only ToolStripMenuItem items and their
                ' subclasses are descended into for their drop-down items.
                For i = 0 To menuStripVar.Items.Count - 1
                    Dim tsie As ToolStripItem = menuStripVar.Items(i)
                    tsie.Text = Lt(menuStripVar.Items(i).Text)
                    If (menuStripVar.Items(i).GetType Is GetType(ToolStripMenuItem) OrElse menuStripVar.Items(i).GetType.IsSubclassOf(GetType(ToolStripMenuItem))) Then
                        Dim tsim As ToolStripMenuItem = CType(menuStripVar.Items(i), ToolStripMenuItem)
                        UpdateMenuCaptions(tsim)
                    End If
                Next i
            Else
                Console.WriteLine("Unhandled control {" + cntr.Name + " = " + cntr.Text + "} " + cntr.GetType.ToString)
            End If
        Next

        ' Only a control whose exact type is Form is refreshed; an instance of a derived form type
        ' fails this test.
        If (theForm.GetType Is GetType(Form)) Then
            theForm.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Recurses depth-first through DropDownItems and skips entries that are not ToolStripMenuItem,
    ''' such as separators.
    ''' </summary>
    Private Sub UpdateMenuCaptions(ByRef tsim As ToolStripMenuItem)
        Dim itm As ToolStripMenuItem
        Dim i As Integer
        For i = 0 To tsim.DropDownItems.Count - 1
            If (tsim.DropDownItems(i).GetType Is GetType(ToolStripMenuItem) OrElse tsim.DropDownItems(i).GetType.IsSubclassOf(GetType(ToolStripMenuItem))) Then
                itm = CType(tsim.DropDownItems.Item(i), ToolStripMenuItem)
                itm.Text = Lt(itm.Text)
                UpdateMenuCaptions(itm)
            End If
        Next i
    End Sub

    ''' <summary>
    ''' Switching to English sets TOENGLISH for the walk so that captions now in French are looked
    ''' up in the French-to-English table, and then settles on ENGLISH. Any other value selects
    ''' French.
    ''' </summary>
    Public Sub ToLanguage(ByRef newLang As Short, ByRef mainMenu As Form)
        If newLang = ENGLISH Then
            currentLanguage = TOENGLISH
            UpdateCaptions(mainMenu)
            currentLanguage = ENGLISH
        Else
            currentLanguage = FRENCH
            UpdateCaptions(mainMenu)
        End If
    End Sub

    Public Function Le(ByRef text As String) As String
        Return text
    End Function

    Public Function Li(ByRef text As String) As String
        Return text
    End Function

    ''' <summary>
    ''' An empty table triggers a load first: ReinitInternationalization if the tables were loaded
    ''' before and then cleared, InitInternationalization otherwise. ENGLISH and TOENGLISH route
    ''' text through FrenchToEnglish, and any other language uses ToFrench. Any exception returns
    ''' the input unchanged.
    ''' </summary>
    Public Function Lt(ByRef inputString As String) As String
        Try
            If langHTENtoFR.Count Then
            Else
                If (initalized) Then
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
            Return (inputString)
        End Try
    End Function

    ''' <summary>
    ''' Lookups are tried in order: exact key, trimmed key, the string with its double quotes
    ''' doubled, then the upper-cased key. A hit goes through MatchCasing, and a miss returns the
    ''' input. Example: Say "hi" is looked up as Say ""hi"", and the quotes in the result are halved
    ''' again; secondTry stops a second doubling.
    ''' </summary>
    Public Function ToFrench(ByVal englishString As String, Optional ByVal secondTry As Boolean = False) As String
        If (String.IsNullOrWhiteSpace(englishString)) Then Return englishString
        If (langHTENtoFR.Count = 0) Then Return englishString
        ' Strings longer than 255 characters after trimming are logged and returned untranslated,
        ' as are blank strings and any string when no table is loaded.
        If (englishString.Trim.Length > 255) Then
            D.FileLog("LT.log", "Len > 255 " + englishString)
            Return englishString
        End If
        If (currentLanguage = TOENGLISH) Then Return TranslateToEnglish(englishString)

        If (Not langHTENtoFR.ContainsKey(englishString)) Then
            If (langHTENtoFR.ContainsKey(englishString.Trim())) Then
                'using {englishString} to denote original Caps (sometimes all upper sometimes all lower or something in between
                Return MatchCasing(englishString, langHTENtoFR.Item(englishString.Trim()).ToString())
            ElseIf (Not secondTry AndAlso englishString.Contains("""")) Then
                'handle MsgBox(Replace("""hc_format"" = 'HC_SF'", """", """""")) type syntax
                Return ToFrench(englishString.Replace("""", """"""), True).Replace("""""", """")
            ElseIf (langHTENtoFRUPPER.ContainsKey(englishString.ToUpper())) Then
                Return MatchCasing(englishString, langHTENtoFRUPPER.Item(englishString.ToUpper()).ToString())
            Else
                ' A miss is logged to LT.log only when the text contains an ASCII letter, so
                ' numbers and punctuation don't fill the report.
                If (Not ExcludeFromLanguageReport(englishString)) Then
                    D.FileLog("LT.log", "Missing In lang database EN to FR " + englishString)
                End If
            End If
            Return englishString
        Else
            Return MatchCasing(englishString, langHTENtoFR.Item(englishString).ToString())
        End If
    End Function

    ''' <summary>
    ''' Copies the original's casing style onto the translation, checking only ASCII letters.
    ''' Example: SAVE gives an upper-case translation, save gives a lower-case one, and Save gives
    ''' the stored form. A string with no ASCII letters passes the upper-case test first, so it also
    ''' gives upper case.
    ''' </summary>
    Private Function MatchCasing(ByVal originalString As String, ByVal translatedString As String) As String
        Dim isMaybeUpper As Boolean = True
        Dim isMaybeLower As Boolean = True
        For Each c As Char In originalString.ToCharArray
            If (isMaybeUpper AndAlso Asc(c) >= 97 AndAlso Asc(c) <= 122) Then
                isMaybeUpper = False
            End If
            If (isMaybeLower AndAlso Asc(c) >= 65 AndAlso Asc(c) <= 90) Then
                isMaybeLower = False
            End If
            If (Not isMaybeUpper AndAlso Not isMaybeLower) Then Exit For
        Next

        If (isMaybeUpper) Then
            Return translatedString.ToUpper
        ElseIf (isMaybeLower) Then
            Return translatedString.ToLower
        Else
            Return translatedString
        End If
    End Function

    ''' <summary>
    ''' Returns True only when no character is an ASCII letter, as with "12 - %".
    ''' </summary>
    Private Function ExcludeFromLanguageReport(ByVal englishString As String) As Boolean
        For Each c As Char In englishString.ToCharArray
            If (c >= "a"c AndAlso c <= "z"c OrElse c >= "A"c AndAlso c <= "Z"c) Then
                Return False
            End If
        Next
        Return True

    End Function

    ''' <summary>
    ''' Returns the input unchanged when the table is empty, when the string is blank or longer than
    ''' 255 characters after trimming, or when it contains only digits, spaces, commas and periods,
    ''' such as 1 234,56. Everything else goes through the French-to-English table.
    ''' </summary>
    Public Function FrenchToEnglish(ByRef frenchString As String) As String
        If (langHTENtoFR.Count = 0) Then
            Return frenchString
        End If
        If (frenchString.Trim.Length = 0 Or frenchString.Trim.Length > 255) Then
            Return frenchString
        End If


        If (Regex.IsMatch(frenchString, "^[0-9 , .]+$")) Then
            Return frenchString
        End If
        Return TranslateToEnglish(frenchString)
    End Function


    Private Function TranslateToEnglish(ByVal frenchString As String) As String
        If (Not langHTFRtoEN.ContainsKey(frenchString)) Then
            Return frenchString
        Else
            Return langHTFRtoEN.Item(frenchString).ToString()
        End If
    End Function

    ''' <summary>
    ''' Walks the string by 1-based position. A character whose Asc code is above 128 and falls in a
    ''' listed range is replaced by that range's single code, and other codes above 128 are written
    ''' back unchanged. The length never changes, and because inpS is ByRef, the caller's variable
    ''' is modified as well as returned.
    ''' </summary>
    Public Function RemoveAccents(ByRef inpS As String) As String

        Dim longeur As Integer
        Dim i As Integer
        Dim v As Integer

        longeur = inpS.Length

        For i = 1 To longeur
            v = Asc(Mid$(inpS, i, 1))

            If v > 128 Then
                If v >= 200 And v <= 203 Then
                    v = 69
                ElseIf v >= 232 And v <= 235 Then
                    v = 101
                ElseIf v = 199 Then
                    v = 67
                ElseIf v = 231 Then
                    v = 99
                ElseIf v >= 192 And v <= 197 Then
                    v = 65
                ElseIf v >= 224 And v <= 229 Then
                    v = 97
                ElseIf v >= 204 And v <= 207 Then
                    v = 73
                ElseIf v >= 236 And v <= 239 Then
                    v = 105
                ElseIf v >= 217 And v <= 220 Then
                    v = 85
                ElseIf v >= 249 And v <= 252 Then
                    v = 117
                ElseIf v >= 210 And v <= 214 Then
                    v = 79
                ElseIf v >= 242 And v <= 246 Then
                    v = 111
                End If

                inpS = Left$(inpS, i - 1) & Chr(v) & Mid$(inpS, i + 1)
            End If
        Next

        Return inpS
    End Function

    ''' <summary>
    ''' Maps Y and N, in either case, to the translated YES and NO, and returns anything else as
    ''' given.
    ''' </summary>
    Public Function YtoYes(ByRef value As String) As String
        If (value.ToUpper = "Y") Then
            Return Lt("YES")
        ElseIf (value.ToUpper = "N") Then
            Return Lt("NO")
        Else
            Return value
        End If
    End Function

End Module
