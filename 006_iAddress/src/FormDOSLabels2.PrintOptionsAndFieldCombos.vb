' Holds the print settings object for this label form and the code that fills its field combo
' boxes. CmbLeft and CmbRight turn a numeric index into one of the form's left or right combo
' controls. SetComboFieldText and DefaultFields use those lookups to put field names into the
' combos, and ValidateText keeps only names found in the first left combo's list. Option Compare
' Text makes the plain string comparisons below case-insensitive, including the item matching in
' ValidateText and the country mode test in DefaultFields.
Option Compare Text
Option Strict Off
Option Explicit On

Partial Friend Class FormDOSLabels2
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Plain settings container; the Short constants give the meaning of the PrintType,
    ''' PrintDirection and Driver numbers.
    ''' </summary>
    Public Class DosPrintOptions
        Public Const PRINTTYPE_INKJET As Short = 0
        Public Const PRINTTYPE_CONTINUOUS As Short = 1

        Public Const PRINTDIRECTION_FORWARD As Short = 0
        Public Const PRINTDIRECTION_REVERSE As Short = 1

        Public Const DRIVER_NODRIVER As Short = 0
        Public Const DRIVER_EPSON As Short = 1
        Public Const DRIVER_EPSONCOMPRESS As Short = 2
        Public Const DRIVER_DESKJETPCL As Short = 3

        Private _PrinterName As String
        Property PrinterName As String
            Get
                PrinterName = _PrinterName
            End Get
            Set(ByVal value As String)
                _PrinterName = value
            End Set
        End Property

        Private _PrintType As Short
        Property PrintType As Short
            Get
                PrintType = _PrintType
            End Get
            Set(ByVal value As Short)
                _PrintType = value
            End Set
        End Property

        Private _PrintStart As Integer
        Property PrintStart As Integer
            Get
                PrintStart = _PrintStart
            End Get
            Set(ByVal value As Integer)
                _PrintStart = value
            End Set
        End Property
        Private _PrintEnd As Integer
        Property PrintEnd As Integer
            Get
                PrintEnd = _PrintEnd
            End Get
            Set(ByVal value As Integer)
                _PrintEnd = value
            End Set
        End Property
        Private _PrintDirection As Short
        Property PrintDirection As Short
            Get
                PrintDirection = _PrintDirection
            End Get
            Set(ByVal value As Short)
                _PrintDirection = value
            End Set
        End Property

        ''' <summary>
        ''' Holds one of the DRIVER_ constants above, such as DRIVER_EPSON = 1.
        ''' </summary>
        Private _Driver As Short

        Property Driver As Short
            Get
                Driver = _Driver
            End Get
            Set(ByVal value As Short)
                _Driver = value
            End Set
        End Property

        Private _CodePage As String
        Property CodePage As String
            Get
                CodePage = _CodePage
            End Get
            Set(ByVal value As String)
                _CodePage = value
            End Set
        End Property

        Private _DelimitedCharacter As String
        Property DelimitedCharacter As String
            Get
                DelimitedCharacter = _DelimitedCharacter
            End Get
            Set(ByVal value As String)
                _DelimitedCharacter = value
            End Set
        End Property

        ''' <summary>
        ''' Defaults read through the constants: PrintType 0 is PRINTTYPE_INKJET, PrintDirection 0
        ''' is PRINTDIRECTION_FORWARD and Driver 0 is DRIVER_NODRIVER. PrintStart starts at 1 while
        ''' PrintEnd starts at 0, and CodePage is kept as text, not a number.
        ''' </summary>
        Public Sub New()
            PrinterName = String.Empty
            PrintType = 0
            PrintStart = 1
            PrintEnd = 0
            PrintDirection = 0
            Driver = 0
            CodePage = "1252"
            DelimitedCharacter = ""
        End Sub
    End Class

    ''' <summary>
    ''' Maps indices 0 to 8 to the nine right combos. Any other index matches no Case, so the
    ''' function returns Nothing, and a caller that reads .Text from it would throw.
    ''' </summary>
    Private Function CmbRight(ByVal i As Integer) As ComboBox
        Select Case i
            Case 0
                CmbRight = _cmbRight_0
            Case 1
                CmbRight = _cmbRight_1
            Case 2
                CmbRight = _cmbRight_2
            Case 3
                CmbRight = _cmbRight_3
            Case 4
                CmbRight = _cmbRight_4
            Case 5
                CmbRight = _cmbRight_5
            Case 6
                CmbRight = _cmbRight_6
            Case 7
                CmbRight = _cmbRight_7
            Case 8
                CmbRight = _cmbRight_8
        End Select
    End Function

    ''' <summary>
    ''' Maps indices 0 to 26 to the 27 left combos. An index outside that range returns Nothing, the
    ''' same as in CmbRight.
    ''' </summary>
    Private Function CmbLeft(ByVal i As Integer) As ComboBox

        Select Case i
            Case 0
                CmbLeft = _cmbLeft_0
            Case 1
                CmbLeft = _cmbLeft_1
            Case 2
                CmbLeft = _cmbLeft_2
            Case 3
                CmbLeft = _cmbLeft_3
            Case 4
                CmbLeft = _cmbLeft_4
            Case 5
                CmbLeft = _cmbLeft_5
            Case 6
                CmbLeft = _cmbLeft_6
            Case 7
                CmbLeft = _cmbLeft_7
            Case 8
                CmbLeft = _cmbLeft_8
            Case 9
                CmbLeft = _cmbLeft_9
            Case 10
                CmbLeft = _cmbLeft_10
            Case 11
                CmbLeft = _cmbLeft_11
            Case 12
                CmbLeft = _cmbLeft_12
            Case 13
                CmbLeft = _cmbLeft_13
            Case 14
                CmbLeft = _cmbLeft_14
            Case 15
                CmbLeft = _cmbLeft_15
            Case 16
                CmbLeft = _cmbLeft_16
            Case 17
                CmbLeft = _cmbLeft_17
            Case 18
                CmbLeft = _cmbLeft_18
            Case 19
                CmbLeft = _cmbLeft_19
            Case 20
                CmbLeft = _cmbLeft_20
            Case 21
                CmbLeft = _cmbLeft_21
            Case 22
                CmbLeft = _cmbLeft_22
            Case 23
                CmbLeft = _cmbLeft_23
            Case 24
                CmbLeft = _cmbLeft_24
            Case 25
                CmbLeft = _cmbLeft_25
            Case 26
                CmbLeft = _cmbLeft_26
        End Select
    End Function

    ''' <summary>
    ''' Reads nine saved values for one column group from the template's Fields dictionary. It
    ''' builds each key by adding "one" to "nine" to columnName, so "Col" looks up "Colone" through
    ''' "Colnine". A missing key leaves that value empty. Each value then goes through ValidateText,
    ''' and the nine results are passed in order to SetFieldValues.
    ''' </summary>
    Private Sub SetComboFieldText(ByRef tmpl As Template, ByRef columnName As String)
        Dim strOne As String = String.Empty
        Dim strTwo As String = String.Empty
        Dim strThree As String = String.Empty
        Dim strFour As String = String.Empty
        Dim strFive As String = String.Empty
        Dim strSix As String = String.Empty
        Dim strSeven As String = String.Empty
        Dim strEight As String = String.Empty
        Dim strNine As String = String.Empty

        With tmpl.jsonGenericTemplate
            If (.Fields.ContainsKey(columnName & "one")) Then
                strOne = .Fields(columnName & "one")
            End If

            If (.Fields.ContainsKey(columnName & "two")) Then
                strTwo = .Fields(columnName & "two")
            End If

            If (.Fields.ContainsKey(columnName & "three")) Then
                strThree = .Fields(columnName & "three")
            End If

            If (.Fields.ContainsKey(columnName & "four")) Then
                strFour = .Fields(columnName & "four")
            End If

            If (.Fields.ContainsKey(columnName & "five")) Then
                strFive = .Fields(columnName & "five")
            End If

            If (.Fields.ContainsKey(columnName & "six")) Then
                strSix = .Fields(columnName & "six")
            End If

            If (.Fields.ContainsKey(columnName & "seven")) Then
                strSeven = .Fields(columnName & "seven")
            End If

            If (.Fields.ContainsKey(columnName & "eight")) Then
                strEight = .Fields(columnName & "eight")
            End If
            If (.Fields.ContainsKey(columnName & "nine")) Then
                strNine = .Fields(columnName & "nine")
            End If
        End With

        ' Validation runs after all the lookups, so a saved name that is no longer in the combo
        ' list becomes empty instead of being shown.
        strOne = ValidateText(strOne)
        strTwo = ValidateText(strTwo)
        strThree = ValidateText(strThree)
        strFour = ValidateText(strFour)
        strFive = ValidateText(strFive)
        strSix = ValidateText(strSix)
        strSeven = ValidateText(strSeven)
        strEight = ValidateText(strEight)
        strNine = ValidateText(strNine)

        SetFieldValues(columnName, strOne, strTwo, strThree, strFour, strFive, strSix, strSeven, strEight, strNine)

    End Sub

    ''' <summary>
    ''' Returns the input unchanged when its trimmed form equals the trimmed text of some item in
    ''' CmbLeft(0). Otherwise it returns an empty string, and null or blank input returns an empty
    ''' string at once. Because of Option Compare Text, "fnam " matches an item "FNAM", yet the
    ''' untrimmed, original-case "fnam " is what comes back. Values meant for any combo are checked
    ''' against this one list.
    ''' </summary>
    Private Function ValidateText(ByVal text As String) As String
        If (String.IsNullOrWhiteSpace(text)) Then
            Return String.Empty
        End If
        For i = 0 To CmbLeft(0).Items.Count - 1
            If (Trim(text) = Trim(CmbLeft(0).Items.Item(i).ToString)) Then
                Return text
            End If
        Next
        Return String.Empty
    End Function

    ''' <summary>
    ''' Clears the combos, then places standard field names at computed left indices. With FNAM,
    ''' LNAM and NAME1 present, the trace is FNAM 0, LNAM 1, NAME1 3, ADD 6, ADD2 9, CITY 12, then
    ''' STATE 13 and ZIP 14. With no name columns it is ADD 0, ADD2 3, CITY 6, then 7 and 8. The
    ''' largest index, reached with all five name columns, is 20, so every lookup stays inside
    ''' CmbLeft's 0 to 26 range.
    ''' </summary>
    Private Sub DefaultFields()
        Dim i As Integer

        i = 0

        ClearAll()

        If dt.Columns.Contains("FNAM") And dt.Columns.Contains("LNAM") Then
            CmbLeft(i).Text = "FNAM"
            i = i + 1
            CmbLeft(i).Text = "LNAM"
            ' Skips index 2, so the next name field starts at 3.
            i = i + 2
        End If

        If dt.Columns.Contains("NAME1") Then
            CmbLeft(i).Text = "NAME1"
            i = i + 3
        End If
        If dt.Columns.Contains("NAME2") Then
            CmbLeft(i).Text = "NAME2"
            i = i + 3
        End If
        If dt.Columns.Contains("NAME3") Then
            CmbLeft(i).Text = "NAME3"
            i = i + 3
        End If

        CmbLeft(i).Text = "ADD"
        i = i + 3
        CmbLeft(i).Text = "ADD2"
        i = i + 3
        CmbLeft(i).Text = "CITY"
        ' This comparison ignores case. Any other mode, including an empty one, takes the PROV/PC
        ' branch, which also fills the first two right combos.
        If ImpFile.currentCountryMode = "US_DB" Then
            i = i + 1
            CmbLeft(i).Text = "STATE"
            i = i + 1
            CmbLeft(i).Text = "ZIP"
        Else
            i = i + 1
            CmbLeft(i).Text = "PROV"
            i = i + 1
            CmbLeft(i).Text = "PC"
            CmbRight(0).Text = "BAGBUN"
            CmbRight(1).Text = "DMC"
        End If

        ' Runs only after every combo has its default text.
        DisplayLabelCheckField()

    End Sub

    ''' <summary>
    ''' Acts only on EndScroll, so DBPos_Change runs once with the final position when a drag or
    ''' click finishes. It does not run for each intermediate scroll event.
    ''' </summary>
    Private Sub DBPos_Scroll(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ScrollEventArgs) Handles DBPos.Scroll
        Select Case eventArgs.Type
            Case System.Windows.Forms.ScrollEventType.EndScroll
                DBPos_Change(eventArgs.NewValue)
        End Select
    End Sub

    ''' <summary>
    ''' Refreshes the form's captions through UpdateCaptions each time the form loads.
    ''' </summary>
    Private Sub FormDOSLabels2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        UpdateCaptions(Me)
    End Sub
End Class
