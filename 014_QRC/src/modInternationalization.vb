Imports System.Text.RegularExpressions

Module modInternationalization
    'Lang database
    Private ReadOnly langHTENtoFR As New Hashtable
    Private ReadOnly langHTFRtoEN As New Hashtable
    Private ReadOnly langHTENtoFRUPPER As New Hashtable

    'current language of program
    Public currentLanguage As Short = ENGLISH

    Private initalized As Boolean = False

    'constants defining which language is to be used
    Public Const ENGLISH As Short = 1
    Public Const FRENCH As Short = 2
    Public Const TOENGLISH As Short = 4

    Sub InitInternationalization()
        currentLanguage = modSettings.GetWhatIsCurrentLanguage()

        If langHTENtoFR.Count > 0 Then
            Exit Sub
        End If

        ' The resource holds NUL-separated texts in alternating English and French order. The loop
        ' reads them as pairs from the end backwards, so when a text appears twice, the later pair
        ' in the resource is the one kept.
        Dim lines = System.Text.Encoding.UTF8.GetString(My.Resources.lang).Split(New Char() {ChrW(0)}, StringSplitOptions.None)
        Dim i As Integer = lines.Length
        'Might be an extra empty character at the end
        If i Mod 2 = 1 Then
            i -= 1
        End If
        Dim englishString, frenchString As String
        While i > 0

            i -= 2
            englishString = lines(i)
            frenchString = lines(i + 1)
            'Add translation if english doesn't exist
            If Not langHTENtoFR.ContainsKey(englishString) Then
                langHTENtoFR.Add(englishString, frenchString)
            End If

            'Add translation if english doesn't exist
            If Not langHTENtoFRUPPER.ContainsKey(englishString.ToUpper()) Then
                langHTENtoFRUPPER.Add(englishString.ToUpper(), frenchString)
            End If

            'Add translation if french doesn't exist
            If Not langHTFRtoEN.ContainsKey(frenchString) Then
                langHTFRtoEN.Add(frenchString, englishString)
            End If
        End While
        initalized = True
    End Sub

    Sub CloseInternationalization()
        langHTENtoFR.Clear()
        langHTFRtoEN.Clear()
        langHTENtoFRUPPER.Clear()
    End Sub

    Sub ReinitInternationalization()
        ' InitInternationalization overwrites currentLanguage from settings. The in-memory choice
        ' is restored afterwards and saved, so a switch survives a reload.
        Dim associatedLanguage As Short = currentLanguage
        CloseInternationalization()
        InitInternationalization()
        currentLanguage = associatedLanguage
        SetWhatIsCurrentLanguage(associatedLanguage)
    End Sub

    '''<summary>Updates the caption of controls on a Form object, recursively.</summary>
    '''<param name="theForm">The Form object to be updated.</param>
    Sub UpdateCaptions(ByRef theForm As Form)
        UpdateCaptionsRecurse(theForm)
    End Sub

    Sub UpdateCaptionsRecurse(ByRef theForm As Control)
        Dim cBox As CheckBox
        Dim i As Integer
        theForm.Text = Lt(theForm.Text)

        For Each ctl As Control In theForm.Controls
            ' Branch order matters. The NewsPanel test must stay above the Panel branch because
            ' FlowLayoutPanel derives from Panel. TabPage also derives from Panel, so it is
            ' recursed there.
            If TypeOf ctl Is PictureBox _
              Or TypeOf ctl Is DateTimePicker _
              Or TypeOf ctl Is ProgressBar Or TypeOf ctl Is RichTextBox _
              Or TypeOf ctl Is DataGridView Or TypeOf ctl Is HScrollBar _
              Or TypeOf ctl Is VScrollBar Then
            ElseIf TypeOf ctl Is FlowLayoutPanel AndAlso ctl.Name = Le("NewsPanel") Then
                ' do not translate this control
            ElseIf TypeOf ctl Is Panel Then
                UpdateCaptionsRecurse(ctl)
            ElseIf TypeOf ctl Is TabControl Then
                For Each thePage As TabPage In CType(ctl, TabControl).TabPages
                    UpdateCaptionsRecurse(thePage)
                Next
            ElseIf TypeOf ctl Is TextBox Then
                ctl.Text = Lt(CType(ctl, TextBox).Text)
            ElseIf TypeOf ctl Is ListBox Then
                'Don't translate these
            ElseIf TypeOf ctl Is Label Then
                ctl.Text = Lt(ctl.Text)
            ElseIf TypeOf ctl Is Button Then
                ctl.Text = Lt(ctl.Text)
            ElseIf TypeOf ctl Is ListView Then
            ElseIf TypeOf ctl Is ComboBox Then
            ElseIf TypeOf ctl Is RadioButton Then
                ctl.Text = Lt(ctl.Text)
            ElseIf TypeOf ctl Is CheckBox Then
                cBox = ctl
                cBox.Text = Lt(cBox.Text)
            ElseIf TypeOf ctl Is GroupBox Then
                UpdateCaptionsRecurse(ctl)
            ElseIf Left(ctl.Name, 3) = "mnu" Then
                ctl.Text = Lt(ctl.Text)
            ElseIf TypeOf ctl Is MenuStrip Then
                With CType(ctl, MenuStrip)
                    For i = 0 To .Items.Count - 1
                        .Items(i).Text = Lt(.Items(i).Text)
                        ' Only menu items are translated and descended into. Separators and other
                        ' ToolStrip items keep their text.
                        If .Items(i).GetType() Is GetType(ToolStripMenuItem) _
                        OrElse .Items(i).GetType().IsSubclassOf(GetType(ToolStripMenuItem)) Then
                            UpdateMenuCaptions(CType(.Items(i), ToolStripMenuItem))
                        End If
                    Next i
                End With
            Else
                Console.WriteLine("Unhandled control {" + ctl.Name + " = " + ctl.Text + "} " + ctl.GetType.ToString)
            End If
        Next

        ' This is an exact type match, so instances of derived form classes are not refreshed
        ' here.
        If theForm.GetType() Is GetType(Form) Then
            theForm.Refresh()
        End If
    End Sub

    Private Sub UpdateMenuCaptions(ByRef tsim As ToolStripMenuItem)
        Dim menuItem As ToolStripMenuItem
        For i As Integer = 0 To tsim.DropDownItems.Count - 1
            If tsim.DropDownItems(i).GetType() Is GetType(ToolStripMenuItem) _
                OrElse tsim.DropDownItems(i).GetType().IsSubclassOf(GetType(ToolStripMenuItem)) Then

                menuItem = tsim.DropDownItems(i)
                menuItem.Text = Lt(menuItem.Text)
                UpdateMenuCaptions(menuItem)
            End If
        Next i
    End Sub

    Sub ToLanguage(ByRef newLang As Short, ByRef mainMenu As Form)
        If newLang = ENGLISH Then
            ' Captions are currently French, so they are mapped back through the French-to-English
            ' table before the mode settles on ENGLISH. The choice is not saved here.
            currentLanguage = TOENGLISH
            UpdateCaptions(mainMenu)
            currentLanguage = ENGLISH
        Else
            currentLanguage = FRENCH
            UpdateCaptions(mainMenu)
        End If
    End Sub

    Function Le(ByRef text As String) As String 'Le = Leave as is
        Return text
    End Function

    Function Li(ByRef text As String) As String 'soon to be any string that needs internationalization
        Return text
    End Function

    Function Lt(ByRef inputString As String) As String 'Lt = translate
        Try
            ' Tables are loaded lazily. After CloseInternationalization emptied them, the flag is
            ' still True, so the reload keeps the current language instead of reading it from
            ' settings.
            If langHTENtoFR.Count = 0 Then
                If initalized Then
                    ReinitInternationalization()
                Else
                    InitInternationalization()
                End If
            End If
            ' In Lt, ENGLISH and TOENGLISH behave the same. Every other value translates to
            ' French.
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
        If String.IsNullOrWhiteSpace(englishString) Then
            Return englishString
        End If

        If langHTENtoFR.Count = 0 Then
            Return englishString
        End If

        'It will just truncate text down the line, not crash, but still...
        If englishString.Trim.Length > 255 Then
            D.FileLog("LT.log", "Len > 255 " + englishString)
            Return englishString
        End If

        ' When switching back to English, a direct call to ToFrench also maps French to English.
        If currentLanguage = TOENGLISH Then
            Return TranslateToEnglish(englishString)
        End If

        If langHTENtoFR.ContainsKey(englishString) Then
            Return MatchCasing(englishString, langHTENtoFR(englishString).ToString())
        ElseIf langHTENtoFR.ContainsKey(englishString.Trim()) Then
            Return MatchCasing(englishString, langHTENtoFR(englishString.Trim()).ToString())
        Else
            'In some cases user can't have a second try without looping forever. This SHOULD be the only problem
            If Not secondTry AndAlso englishString.Contains("""") Then
                Return ToFrench(englishString.Replace("""", """"""), True).Replace("""""", """")
            ElseIf langHTENtoFRUPPER.ContainsKey(englishString.ToUpper()) Then
                Return MatchCasing(englishString, langHTENtoFRUPPER(englishString.ToUpper()).ToString())
            Else
                If Not ExcludeFromLanguageReport(englishString) Then
                    D.FileLog("LT.log", "Missing In lang database EN to FR " + englishString)
                End If
            End If
        End If
        Return englishString
    End Function

    Private Function MatchCasing(originalString As String, translatedString As String) As String
        ' Each flag stays True until a letter of its case turns up. No lowercase in the original
        ' gives an uppercased translation, as with "FILE", and no uppercase gives a lowercased
        ' one. Mixed case keeps the table's casing. Only ASCII letters count.
        Dim thereAreAtLeastOneLower As Boolean = True
        Dim thereAreAtLeastOneUpper As Boolean = True

        For Each ch As Char In originalString.ToCharArray
            If thereAreAtLeastOneLower AndAlso Asc(ch) >= Asc("a") AndAlso Asc(ch) <= Asc("z") Then
                thereAreAtLeastOneLower = False
            End If
            If thereAreAtLeastOneUpper AndAlso Asc(ch) >= Asc("A") AndAlso Asc(ch) <= Asc("Z") Then
                thereAreAtLeastOneUpper = False
            End If
            If Not thereAreAtLeastOneLower AndAlso Not thereAreAtLeastOneUpper Then
                Exit For
            End If
        Next

        If thereAreAtLeastOneLower Then
            Return translatedString.ToUpper()
        ElseIf thereAreAtLeastOneUpper Then
            Return translatedString.ToLower()
        End If

        Return translatedString
    End Function

    Private Function ExcludeFromLanguageReport(englishString As String) As Boolean
        'Empty strings and untranslatable like numbers, signs and symbols
        For Each ch As Char In englishString.ToCharArray
            If (ch >= "a"c AndAlso ch <= "z"c) OrElse (ch >= "A"c AndAlso ch <= "Z"c) Then
                Return False
            End If
        Next

        Return True
    End Function

    Function FrenchToEnglish(ByRef frenchString As String) As String
        If langHTENtoFR.Count = 0 Then
            Return frenchString
        End If
        'It will just truncate text down the line, not crash, but still...
        If frenchString.Trim.Length = 0 Or frenchString.Trim.Length > 255 Then
            Return frenchString
        End If

        ' Numbers written with spaces, commas or dots are never looked up.
        If Regex.IsMatch(frenchString, "^[0-9 , .]+$") Then
            Return frenchString
        End If

        Return TranslateToEnglish(frenchString)
    End Function

    Private Function TranslateToEnglish(frenchString As String) As String
        ' This is an exact match only, with no trimming or casing fallback.
        If Not langHTFRtoEN.ContainsKey(frenchString) Then
            Return frenchString
        End If
        Return langHTFRtoEN(frenchString).ToString()
    End Function

    ''' <summary>
    ''' inpS is ByRef, so the caller's variable is rewritten too. Asc and Chr use the system ANSI
    ''' code page, so the ranges below are ANSI codes. Codes above 128 outside them are written back
    ''' unchanged.
    ''' </summary>
    Function RemoveAccents(ByRef inpS As String) As String

        Dim intPosition As Integer
        Dim intC As Integer

        For intPosition = 1 To inpS.Length
            intC = Asc(Mid(inpS, intPosition, 1))
            If intC > 128 Then

                'Ceci devrait être éventuellement fait à l'aide de tableaux.
                If intC >= 200 And intC <= 203 Then
                    intC = Asc("E")
                ElseIf intC >= 232 And intC <= 235 Then
                    intC = Asc("e")
                ElseIf intC = 199 Then
                    intC = Asc("C")
                ElseIf intC = 231 Then
                    intC = Asc("c")
                ElseIf intC >= 192 And intC <= 197 Then
                    intC = Asc("A")
                ElseIf intC >= 224 And intC <= 229 Then
                    intC = Asc("a")
                ElseIf intC >= 204 And intC <= 207 Then
                    intC = Asc("I")
                ElseIf intC >= 236 And intC <= 239 Then
                    intC = Asc("i")
                ElseIf intC >= 217 And intC <= 220 Then
                    intC = Asc("U")
                ElseIf intC >= 249 And intC <= 252 Then
                    intC = Asc("u")
                ElseIf intC >= 210 And intC <= 214 Then
                    intC = Asc("O")
                ElseIf intC >= 242 And intC <= 246 Then
                    intC = Asc("o")
                End If
                ' One character is replaced by one, so the length and later positions stay valid.
                inpS = Left(inpS, intPosition - 1) & Chr(intC) & Mid(inpS, intPosition + 1)
            End If
        Next
        Return inpS
    End Function

    Function YtoYes(ByRef value As String) As String
        ' Only Y and N are matched, ignoring case. Anything else is returned as is. The value must
        ' not be Nothing.
        If value.ToUpper = "Y" Then Return Lt("YES") Else If value.ToUpper = "N" Then Return Lt("NO") Else Return value
    End Function

    ''' <summary>
    ''' Option with an id and a display text. We use just directly String and Int as underlying type, or primitives in general. Implements Equals and GetHashCode
    ''' </summary>
    Public Class DUPE_OPTION_INTERNATIONAL
        Property Option_Text As String
        Property Option_Id As Integer

        ''' <summary>
        ''' Creates an option.
        ''' </summary>
        ''' <param name="id"></param>
        ''' <param name="text"></param>
        Sub New(id As Integer, text As String)
            Option_Text = text
            Option_Id = id
        End Sub
        ''' <summary>
        ''' ONly for display purposes
        ''' </summary>
        ''' <returns></returns>
        Public Overrides Function ToString() As String
            'I'd rather avoid having two sets of options for good reasons
            'This allows this class to have access to Localization like other OBject and not "break the mold" too much.
            Return Lt(Option_Text)
        End Function
        ''' <summary>
        ''' Equals
        ''' </summary>
        ''' <param name="obj"></param>
        ''' <returns></returns>
        Public Overrides Function Equals(obj As Object) As Boolean
            'Oops, typecast failed
            If obj Is Nothing OrElse Me.[GetType]() IsNot obj.GetType() Then
                Return False
            End If
            Dim other As DUPE_OPTION_INTERNATIONAL = DirectCast(obj, DUPE_OPTION_INTERNATIONAL)
            Return Me.Option_Id = other.Option_Id
        End Function
        ''' <summary>
        ''' Hash
        ''' </summary>
        ''' <returns></returns>
        Public Overrides Function GetHashCode() As Integer
            Return Me.Option_Id.GetHashCode()
        End Function
        ''' <summary>
        ''' The new way ... receives a string, sends back an option. We can compare english and french
        ''' </summary>
        ''' <param name="priorityText">Entered value, French or English, whatever. without dot</param>
        ''' <returns>Matching Option</returns>
        Public Shared Function FindDupeOption(priorityText As String) As DUPE_OPTION_INTERNATIONAL
            ' This accepts either the translated label or the English Option_Text and returns the
            ' shared module instances. Unknown input falls back to Random.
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
                    'just to have something. Wrong data in DB, who knows
                    Return DUPE_OPTIONS_RANDOM_DUPE
            End Select
        End Function
    End Class

    'Legacy options of version 4.000 and less
    'I've tried to kill them all, but nah, too much work - and they managed to sneak in my DB. So no sneaky way, need to keep them.
    Public ReadOnly DUPE_OPTIONS_FILE_ORDER As New DUPE_OPTION_INTERNATIONAL(1, "File Order")
    Public ReadOnly DUPE_OPTIONS_LANGUAGE_CHOSEN As New DUPE_OPTION_INTERNATIONAL(2, "Language")
    Public ReadOnly DUPE_OPTIONS_CORRECT_OR_VALID As New DUPE_OPTION_INTERNATIONAL(3, "Correct or Valid")
    Public ReadOnly DUPE_OPTIONS_RANDOM_DUPE As New DUPE_OPTION_INTERNATIONAL(4, "Random")
    Public ReadOnly DUPE_OPTIONS_BY_LENGTH As New DUPE_OPTION_INTERNATIONAL(5, "Length")
    Public ReadOnly DUPE_OPTIONS_SEQUENTIAL As New DUPE_OPTION_INTERNATIONAL(6, "Sequential")

End Module
