Option Compare Text
Option Strict Off
Option Explicit On
Imports System.IO
Imports System.Runtime.InteropServices
Module modUtility
    ''' <summary>
    ''' Declare Ansi marshals these strings as ANSI text. The integer results are not checked by the
    ''' callers here.
    ''' </summary>
    Public Declare Ansi Function OemToChar Lib "user32" Alias "OemToCharA" (ByVal lpszSrc As String, ByVal lpszDst As String) As Integer
    Public Declare Ansi Function CharToOem Lib "user32" Alias "CharToOemA" (ByVal lpszSrc As String, ByVal lpszDst As String) As Integer

    '********************************************************************************
    'Purpose: Converts the label height and width of a form from one scale mode to
    '         another, using twips as the common measurement.
    '********************************************************************************
    Public Sub ConvertFormInfo(ByRef convertFROM As VB6ScaleModeConstants, ByRef convertTO As VB6ScaleModeConstants, ByRef myForm As WindowsLabelInformation)
        ' Converts through twips. A height of 2 in inches becomes 2880 twips, then 2880 × (1/567)
        ' ≈ 5.079 in centimetres. Both stages round to three places, and the factors are Single,
        ' so results carry Single precision.
        Dim twipFactor As Single = ConvertToTwips(convertFROM)
        Dim newHeight As Single = Math.Round(myForm.labelheight * twipFactor, 3)
        Dim newWidth As Single = Math.Round(myForm.labelwidth * twipFactor, 3)
        twipFactor = ConvertTwipsTo(convertTO)
        ' myForm is updated in place through the ByRef parameter.
        myForm.labelheight = newHeight * twipFactor
        myForm.labelwidth = newWidth * twipFactor
        myForm.labelheight = Math.Round(myForm.labelheight, 3)
        myForm.labelwidth = Math.Round(myForm.labelwidth, 3)
    End Sub
    ''' <summary>
    ''' Can not map message in DB (message mapper returns "") so resort to hardcoded message securely stored in application
    ''' </summary>
    ''' <param name="errorNum"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function MapToError(ByRef errorNum As String) As String

        ' Builds a comma-separated list of field names, one for each code found in errorNum, and
        ' returns "" when none match.
        MapToError = ""

        ' Codes are found as substrings anywhere in errorNum, checked in this fixed order. A match
        ' can span two adjacent codes, so "1164" yields Civic number, Suite keyword and Postal
        ' Code, and the middle one comes from the boundary between 11 and 64.
        If InStr(errorNum, "11", CompareMethod.Text) <> 0 Then
            MapToError = MapToError & Lt("Civic number, ")
        End If

        If InStr(errorNum, "12", CompareMethod.Text) <> 0 Then
            MapToError = MapToError & Lt("Civic number suffix, ")
        End If

        If InStr(errorNum, "13", CompareMethod.Text) <> 0 Then
            MapToError = MapToError & Lt("Street name, ")
        End If

        If InStr(errorNum, "14", CompareMethod.Text) <> 0 Then
            MapToError = MapToError & Lt("Street type, ")
        End If

        If InStr(errorNum, "15", CompareMethod.Text) <> 0 Then
            MapToError = MapToError & Lt("Street direction, ")
        End If

        If InStr(errorNum, "16", CompareMethod.Text) <> 0 Then
            MapToError = MapToError & Lt("Suite keyword, ")
        End If

        If InStr(errorNum, "17", CompareMethod.Text) <> 0 Then
            MapToError = MapToError & Lt("Suite identifier, ")
        End If

        If InStr(errorNum, "19", CompareMethod.Text) <> 0 Then
            MapToError = MapToError & Lt("Delivery Information") & ", "
        End If

        If InStr(errorNum, "22", CompareMethod.Text) <> 0 Then
            MapToError = MapToError & Lt("Route Service Keyword, ")
        End If

        If InStr(errorNum, "24", CompareMethod.Text) <> 0 Then
            MapToError = MapToError & Lt("Route Service identifier, ")
        End If

        If InStr(errorNum, "32", CompareMethod.Text) <> 0 Then
            MapToError = MapToError & Lt("PO Box/Bag keyword, ")
        End If

        If InStr(errorNum, "34", CompareMethod.Text) <> 0 Then
            MapToError = MapToError & Lt("PO Box/Bag identifier, ")
        End If

        If InStr(errorNum, "42", CompareMethod.Text) <> 0 Then
            MapToError = MapToError & Lt("General Delivery keyword, ")
        End If

        If InStr(errorNum, "52", CompareMethod.Text) <> 0 Then
            MapToError = MapToError & Lt("Delivery Installation Area Name, ")
        End If

        If InStr(errorNum, "54", CompareMethod.Text) <> 0 Then
            MapToError = MapToError & Lt("Delivery Installation Type, ")
        End If

        If InStr(errorNum, "56", CompareMethod.Text) <> 0 Then
            MapToError = MapToError & Lt("Delivery Installation Qualifier, ")
        End If

        If InStr(errorNum, "60", CompareMethod.Text) <> 0 Then
            MapToError = MapToError & Lt("Municipality, ")
        End If

        If InStr(errorNum, "62", CompareMethod.Text) <> 0 Then
            MapToError = MapToError & Lt("Province, ")
        End If

        If InStr(errorNum, "64", CompareMethod.Text) <> 0 Then
            MapToError = MapToError & Lt("Postal Code, ")
        End If

        ' Trim removes the trailing space, then one character is dropped, which is the comma when
        ' the last appended text ends in ", ". For "11" this gives "Civic number". Results of two
        ' characters or fewer are kept whole.
        MapToError = Trim(MapToError)
        If Len(MapToError) > 2 Then
            MapToError = Microsoft.VisualBasic.Left(MapToError, Len(MapToError) - 1)
        End If

        MapToError = Trim(MapToError)
    End Function
    ''' <summary>
    ''' Maps a spelled-out English or French province or territory name, or a listed abbreviation,
    ''' to its two-letter code, and unknown input returns "". The input is uppercased first, and
    ''' Option Compare Text also makes the Select Case case-insensitive.
    ''' </summary>
    Public Function GetProvinceSymbol(ByRef inProvince As String) As String

        Dim Provinces As String
        Provinces = Microsoft.VisualBasic.UCase(inProvince)

        ' Select Case takes the first matching Case, so a value listed under two provinces
        ' resolves to the earlier one. "TN" returns "NL" and "NT" returns "NT"; the later lists
        ' are never reached for those values.
        Select Case Provinces
            Case Le("ALBERTA"), "AB", "ALB", "ABT"
                GetProvinceSymbol = "AB"

            Case Le("BRITISH COLUMBIA"), Le("BRITISH-COLUMBIA"), Le("BRITISHCOLUMBIA"), Le("COLOMBIE BRITANNIQUE"), Le("COLOMBIE-BRITANNIQUE"), Le("COLOMBIEBRITANNIQUE"), "BC", "B-C", "B_C", "CB", "C-B", "C_B"
                GetProvinceSymbol = "BC"

            Case Le("MANITOBA"), "MB", "MAN"
                GetProvinceSymbol = "MB"

            Case Le("NEW BRUNSWICK"), Le("NEW-BRUNSWICK"), Le("NEW_BRUNSWICK"), Le("NEWBRUNSWICK"), Le("NEW BRUNSWICH"), Le("NOUVEAU BRUNSWICK"), Le("NOUVEAU-BRUNSWICK"), Le("NOUVEAU_BRUNSWICK"), Le("NOUVEAUBRUNSWICK"), Le("NOUVEAUBRUNSWICH"), "NB", "N-B", "N_B"
                GetProvinceSymbol = "NB"

            Case Le("NEWFOUNDLAND"), Le("TERRE NEUVE"), Le("TERRE-NEUVE"), Le("TERRENEUVE"), "NF", "NFL", "NL", "TN", Le("NEWFOUNDLAND AND LABRADOR")
                GetProvinceSymbol = "NL"

            Case Le("NOVA SCOTIA"), Le("NOVASCOTIA"), Le("NOVA-SCOTIA"), Le("NOVA_SCOTIA"), Le("NOUVELLE ECOSSE"), Le("NOUVELLEECOSSE"), Le("NOUVELLE-ECOSSE"), Le("NOUVELLE_ECOSSE"), Le("NOUVELLE ÉCOSSE"), Le("NOUVELLEÉCOSSE"), Le("NOUVELLE-ÉCOSSE"), Le("NOUVELLE_ÉCOSSE"), "NS", "NE"
                GetProvinceSymbol = "NS"

            Case Le("NORTHWEST TERRITORIES"), Le("NORTHWESTTERRITORIES"), Le("NORTH-WEST TERRITORIES"), Le("TERRITOIRES DU NORDOUEST"), Le("TERRITOIRESDUNORDOUEST"), Le("TERRITOIRES DU NORD-OUEST"), Le("N.W. TERRITORIES"), "NT", "NWT", "TN", "TNO"
                GetProvinceSymbol = "NT"

            Case Le("ONTARIO"), "ON", "ONT"
                GetProvinceSymbol = "ON"

            Case Le("PRINCE EDWARD ISLAND"), Le("PRINCE_EDWARD_ISLAND"), Le("PRINCE-EDWARD-ISLAND"), Le("ÎLE DU PRINCE ÉDOUARD"), Le("ÎLE_DU_PRINCE_ÉDOUARD"), Le("ÎLE-DU-PRINCE-ÉDOUARD"), Le("ILE DU PRINCE EDOUARD"), Le("ILE_DU_PRINCE_EDOUARD"), Le("ILE-DU-PRINCE-EDOUARD"), "P-E-I", "P.E.I.", "PE", "PEI", "I-P-E", "I.P.E.", "IPE"
                GetProvinceSymbol = "PE"

            Case Le("QUEBEC"), "QC", "PQ", Le("QUÉBEC"), Le("QUÃ©BEC")
                GetProvinceSymbol = "QC"

            Case Le("SASKATCHEWAN"), "SK", "SS"
                GetProvinceSymbol = "SK"

            Case Le("YUKON"), "YK", "YT", Le("YUKON TERRITORY")
                GetProvinceSymbol = "YT"

            Case Le("NUNAVUT"), "NU", Le("NUNUVUT"), Le("NUNOVUT"), Le("NUNAVOT"), "NN", "NT"
                GetProvinceSymbol = "NU"

            Case Else
                GetProvinceSymbol = ""
        End Select
    End Function
    ''' <summary>
    ''' Returns the key code for ASCII digits and letters and 0 for every other key, Backspace
    ''' included, so a caller that assigns the result back cancels all other keys.
    ''' </summary>
    Public Function TrapInvalidKeyAlphaNumeric(ByVal KeyAscii As Integer) As Integer
        If KeyAscii < Asc("0") Or KeyAscii > Asc("9") Then
            If KeyAscii < Asc("A") Or KeyAscii > Asc("Z") Then
                If KeyAscii < Asc("a") Or KeyAscii > Asc("z") Then
                    TrapInvalidKeyAlphaNumeric = 0
                Else
                    TrapInvalidKeyAlphaNumeric = KeyAscii
                End If
            Else
                TrapInvalidKeyAlphaNumeric = KeyAscii
            End If
        Else
            TrapInvalidKeyAlphaNumeric = KeyAscii
        End If
    End Function
    Public Function TrapInvalidKey(ByVal KeyAscii As Integer) As Integer
        Dim valNumeric As String

        valNumeric = Chr(KeyAscii)
        TrapInvalidKey = KeyAscii

        ' A comma passes only under the French locale. The period and Backspace always pass, and
        ' other keys pass only if the single character is numeric.
        If GetCurrentSystemLocal() = FRENCH And KeyAscii = Asc(",") Then
            TrapInvalidKey = KeyAscii
        ElseIf KeyAscii <> Asc(".") And KeyAscii <> Keys.Back Then
            If Not IsNumeric(valNumeric) Then
                TrapInvalidKey = 0
            End If
        End If
    End Function

    Public Function TrapInvalidKeyDecimalPos(ByVal val_Renamed As String, ByVal KeyAscii As Integer) As Integer
        If KeyAscii <> Keys.Back Then
            ' Enter is turned into 9, the Tab key code.
            If KeyAscii = Keys.Enter Then
                TrapInvalidKeyDecimalPos = 9
            Else
                ' The key is appended to the end of the current text before testing, whatever the
                ' caret position. A minus sign is always rejected here.
                If Not IsNumeric(val_Renamed & Chr(KeyAscii)) Or Chr(KeyAscii) = "-" Then
                    TrapInvalidKeyDecimalPos = 0
                Else
                    TrapInvalidKeyDecimalPos = KeyAscii
                End If
            End If
        Else
            TrapInvalidKeyDecimalPos = KeyAscii
        End If
    End Function

    Public Function TrapInvalidKeyDecimal(ByVal KeyValue As String, ByVal KeyAscii As Integer) As Integer
        If KeyAscii <> Keys.Back Then
            If KeyAscii = Keys.Enter Then
                TrapInvalidKeyDecimal = 9
            Else
                ' The key is appended to the end of the current text and kept only if the result
                ' is numeric. A minus sign is not singled out here.
                If Not IsNumeric(KeyValue & Chr(KeyAscii)) Then
                    TrapInvalidKeyDecimal = 0
                Else
                    TrapInvalidKeyDecimal = KeyAscii
                End If
            End If
        Else
            TrapInvalidKeyDecimal = KeyAscii
        End If
    End Function
    Public Function TrapInvalidKeyInteger(ByVal KeyAscii As Integer) As Integer
        Dim valNumeric As String

        valNumeric = Chr(KeyAscii)

        ' Backspace, 127 and Tab pass unchanged along with digits, and any other key becomes 0.
        Select Case KeyAscii
            Case Keys.Back
                TrapInvalidKeyInteger = KeyAscii
            Case 127
                TrapInvalidKeyInteger = KeyAscii
            Case Else
                If KeyAscii = Keys.Tab Or IsNumeric(valNumeric) Then
                    TrapInvalidKeyInteger = KeyAscii
                Else
                    TrapInvalidKeyInteger = 0
                End If
        End Select
    End Function
    Public Function oneDecimal(ByRef value As Double) As String
        ' CInt rounds halves to even, so 0.25 gives 0.2 and 0.75 gives 0.8, and inexact binary
        ' values can land either side of the half. A value beyond Integer range after multiplying
        ' by 10 raises OverflowException.
        Dim t As Double = CInt(value * 10) / 10

        ' A whole result gets ".0" appended because CStr(3.0) is "3". Other values go through
        ' CStr, whose decimal separator follows the current culture.
        If t = CInt(t) Then
            oneDecimal = CStr(CInt(t)) & ".0"
        Else
            oneDecimal = CStr(t)
        End If
    End Function
    Public Function ReplaceString(ByRef param As String, ByRef replace_Renamed As String, ByRef withString As String) As String
        ' The search restarts from the first character after every replacement, so text produced
        ' by an earlier replacement can match again; replacing two spaces with one collapses a run
        ' of any length. The input is trimmed first, and because param is ByRef the caller's
        ' variable receives the result.
        param = Trim(param)

        Dim fnd As Integer
        fnd = InStr(param, replace_Renamed, CompareMethod.Text)
        Do While fnd > 0
            param = Microsoft.VisualBasic.Left(param, fnd - 1) & withString & Mid(param, fnd + Len(replace_Renamed))
            fnd = InStr(param, replace_Renamed, CompareMethod.Text)
        Loop

        ReplaceString = param
    End Function
    ''' <summary>
    ''' Works for simple VB6 arrays only (first dimension)
    ''' </summary>
    ''' <param name="vArray"></param>
    ''' <param name="vArray2"></param>
    ''' <remarks></remarks>
    Sub ShellSortNumbers(ByRef vArray() As Integer, Optional ByRef vArray2() As Integer = Nothing, Optional ByRef vArray3() As Integer = Nothing)
        ' optional second array or third array to sort in sync with first

        Dim lIdx As Integer
        ' Sorts vArray ascending in place by Shell sort, moving the same index in vArray2 and
        ' vArray3 with each move. Equal values may change order. Empty and one-element arrays pass
        ' through unchanged.
        Dim lDim1 As Integer
        Dim lItr1 As Integer
        Dim lItr2 As Integer

        Dim lVal1 As Integer
        Dim lVal2 As Integer
        Dim lVal3 As Integer

        ' Builds the first gap of the 1, 4, 13, 40... sequence that exceeds UBound, and the first
        ' division below steps it back inside the array. For ten elements (0 to 9) the loop stops
        ' at 13, and the passes then use gaps 4 and 1.
        lDim1 = LBound(vArray)
        Do
            lDim1 = (3 * lDim1) + 1

        Loop Until lDim1 > UBound(vArray)
        Do
            ' After the gap-1 pass, one more pass runs with gap 0 before the loop ends at LBound
            ' 0. It moves nothing because vArray(i) > vArray(i) is never true.
            lDim1 = lDim1 \ 3

            ' process each lvl in the vector
            For lItr1 = lDim1 + LBound(vArray) To UBound(vArray)
                lVal1 = vArray(lItr1)
                ' Companion arrays are read and written at the same indexes as vArray, so each
                ' must have at least as many elements. They are carried along with each move and
                ' never compared.
                If Not IsNothing(vArray2) Then
                    lVal2 = vArray2(lItr1)
                End If
                If Not IsNothing(vArray3) Then
                    lVal3 = vArray3(lItr1)
                End If

                ' shift previous lvls down to right position
                lItr2 = lItr1
                Do While vArray(lItr2 - lDim1) > lVal1
                    vArray(lItr2) = vArray(lItr2 - lDim1)
                    If Not IsNothing(vArray2) Then
                        vArray2(lItr2) = vArray2(lItr2 - lDim1)
                    End If
                    If Not IsNothing(vArray3) Then
                        vArray3(lItr2) = vArray3(lItr2 - lDim1)
                    End If
                    lItr2 = lItr2 - lDim1
                    ' Stops the shift before the index would fall below the start. This bound and
                    ' the final loop test work with LBound 0.
                    If lItr2 < lDim1 Then Exit Do
                Loop

                ' find the correct location for the current val
                vArray(lItr2) = lVal1
                If Not IsNothing(vArray2) Then
                    vArray2(lItr2) = lVal2
                End If
                If Not IsNothing(vArray3) Then
                    vArray3(lItr2) = lVal3
                End If
            Next lItr1

            ' decrease the gap, repeat until done
        Loop Until lDim1 = LBound(vArray)
    End Sub
    Public Function StringReplace(ByVal param As String, ByRef searchString As String, ByRef replaceString As String) As String
        Dim fnd As Integer
        Dim s As Integer = 1

        Do
            ' Matching is case-insensitive.
            fnd = InStr(s, param, searchString, CompareMethod.Text)
            If fnd > 0 Then
                param = Mid(param, 1, fnd - 1) & replaceString & Mid(param, fnd + Len(searchString))
                s = fnd + Len(replaceString)
            End If
        Loop While fnd > 0

        StringReplace = param
    End Function
    Public Function StringReplaceWholeWord(ByVal param As String, ByRef searchString As String, ByRef replaceString As String) As String
        Dim fnd As Integer
        Dim s As Integer = 1

        ' Padding with spaces lets a word at either end match. The result keeps the added leading
        ' and trailing space.
        param = " " & Trim(param) & " "
        Do
            ' Only occurrences with a space on both sides match, so "ST" is replaced in "MAIN ST"
            ' but not in "STREET". The separating space is consumed with the match, so of two
            ' occurrences sharing one space only the first is replaced.
            fnd = InStr(s, param, " " & searchString & " ", CompareMethod.Text)
            If fnd > 0 Then
                param = Mid(param, 1, fnd - 1) & " " & replaceString & " " & Mid(param, fnd + Len(" " & searchString & " "))
                s = fnd + Len(" " & replaceString & " ")
            End If
        Loop While fnd > 0

        StringReplaceWholeWord = param
    End Function
    Public Function SearchStringProvSymbol(ByVal param As String) As String
        ' Padding with spaces lets a code at the very start or end of the text match as a whole
        ' word, so "OTTAWA ON" finds ON but "DONALD" does not.
        param = " " & param.Trim.ToUpper & " "
        ' Codes are tried in this order and the first found wins, so text holding both " ON " and
        ' " QC " returns "ON".
        If InStr(1, param, " ON ", CompareMethod.Text) > 0 Then
            Return "ON"
        End If
        If InStr(1, param, " QC ", CompareMethod.Text) > 0 Then
            Return "QC"
        End If
        If InStr(1, param, " AB ", CompareMethod.Text) > 0 Then
            Return "AB"
        End If
        If InStr(1, param, " BC ", CompareMethod.Text) > 0 Then
            Return "BC"
        End If
        If InStr(1, param, " MB ", CompareMethod.Text) > 0 Then
            Return "MB"
        End If
        If InStr(1, param, " NB ", CompareMethod.Text) > 0 Then
            Return "NB"
        End If
        If InStr(1, param, " NL ", CompareMethod.Text) > 0 Then
            Return "NL"
        End If
        If InStr(1, param, " NS ", CompareMethod.Text) > 0 Then
            Return "NS"
        End If
        If InStr(1, param, " NT ", CompareMethod.Text) > 0 Then
            Return "NT"
        End If
        If InStr(1, param, " PE ", CompareMethod.Text) > 0 Then
            Return "PE"
        End If
        If InStr(1, param, " SK ", CompareMethod.Text) > 0 Then
            Return "SK"
        End If
        If InStr(1, param, " YT ", CompareMethod.Text) > 0 Then
            Return "YT"
        End If
        If InStr(1, param, " NU ", CompareMethod.Text) > 0 Then
            Return "NU"
        End If

        ' A single space, not "", signals no match. ContainsProvince relies on trimming it to
        ' length 0.
        Return " "
    End Function
    ''' <summary>
    ''' Returns the string converted from the ANSI character set into the OEM
    ''' character set: the text's OEM (437) bytes, handed on as ANSI (1252) text that an ANSI writer writes as those bytes.
    ''' </summary>
    ''' <param name="ansiText"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function AnsiToOem(ByRef ansiText As String) As String
        ' Null, empty or whitespace-only input returns "" rather than the whitespace.
        If String.IsNullOrWhiteSpace(ansiText) Then
            Return ""
        Else
            Return System.Text.Encoding.GetEncoding(1252).GetString(System.Text.Encoding.GetEncoding(437).GetBytes(ansiText))
        End If
    End Function
    ''' <summary>
    ''' Returns the string converted from the OEM character set into the ANSI
    ''' character set: the text as read in ANSI (1252) gives back the file's bytes, read as OEM (437).
    ''' </summary>
    ''' <param name="oemText"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function OemToAnsi(ByRef oemText As String) As String
        If String.IsNullOrWhiteSpace(oemText) Then
            Return ""
        Else
            Return System.Text.Encoding.GetEncoding(437).GetString(System.Text.Encoding.GetEncoding(1252).GetBytes(oemText))
        End If
    End Function
    Public Function RemoveDoubleSpace(ByVal param As String) As String
        param = Trim(param)

        Dim fnd As Integer
        ' Each pass removes one space from the first double space, so any run shrinks to a single
        ' space. Leading and trailing spaces are trimmed first.
        fnd = InStr(param, "  ", CompareMethod.Text)
        Do While fnd > 0
            param = Microsoft.VisualBasic.Left(param, fnd - 1) & Mid(param, fnd + 1)
            fnd = InStr(param, "  ", CompareMethod.Text)
        Loop

        RemoveDoubleSpace = param
    End Function

    Public Function ContainsProvince(inVal As String) As Boolean
        ' True only when SearchStringProvSymbol found a whole-word code, because its no-match
        ' result " " trims to length 0.
        If SearchStringProvSymbol(inVal).Trim.Length = 2 Then
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Holds one address record as strings, and every field starts as Nothing.
    ''' </summary>
    Public Structure AddRecordsFields
        Dim ADD As String       'civic number
        Dim add2 As String      'civic suffix
        Dim city As String      'municipality
        Dim PROV_STATE As String    'province symbol
        Dim PC_ZIP As String    'postal code
        Dim FNAM As String  'first name
        Dim LNAM As String  'last name
        Dim NAME1 As String 'Name1
        Dim name2 As String 'Name2
        Dim name3 As String 'Name3
        Dim zip4 As String  'Service Code
        Dim dp As String    'Delivery data

        Dim Status As String
        Dim Comment As String
    End Structure
    Public Function ReplaceExtraChars(ByRef tmpStr As String) As String
        '*******************************************************************************
        'Purpose: This will take a string that is populated with a nonprintable character
        '         and replace it with a space.
        'Inputs:  tmpStr -- The string with the nonprintable character
        'Outputs: tmpStr - The string without the nonprintable character
        '*******************************************************************************
        If Len(tmpStr) > 0 Then
            ' Each listed character becomes one space, so the length is unchanged. vbCr and vbLf
            ' are replaced separately, so a CR LF pair becomes two spaces. Empty or Nothing input
            ' is returned as is, and the ByRef argument is changed as well.
            tmpStr = StringReplace(tmpStr, vbBack, " ")
            tmpStr = StringReplace(tmpStr, vbTab, " ")
            tmpStr = StringReplace(tmpStr, vbLf, " ")
            tmpStr = StringReplace(tmpStr, vbVerticalTab, " ")
            tmpStr = StringReplace(tmpStr, vbFormFeed, " ")
            tmpStr = StringReplace(tmpStr, vbCr, " ")
            tmpStr = StringReplace(tmpStr, Chr(27), " ")
            tmpStr = StringReplace(tmpStr, Chr(160), " ")
        End If

        Return tmpStr

    End Function
    '*******************************************************************************
    'Purpose: To return the province symbol if there is a postal code and accounting
    'for the new postal codeing for 'npa.  This was first noticed in V1.6.7.
    '
    'Inputs:     
    'Outputs:
    'Details:
    '
    '********************************************************************************
    Public Function GetProvFromPc(ByRef pc As String) As String

        ' Derives the province from the first letter of the postal code. Letters with no Case
        ' here, such as D or Z, return "".
        If pc Is DBNull.Value.ToString Then Return ""
        If pc.Trim.Length = 0 Then Return ""

        Dim prefix As String
        ' Only the first character is read, so a code with leading spaces falls to Case Else and
        ' returns "".
        prefix = UCase(Microsoft.VisualBasic.Left(pc, 1))

        Select Case prefix
            Case "A"
                GetProvFromPc = "NL"

            Case "B"
                GetProvFromPc = "NS"

            Case "C"
                GetProvFromPc = "PE"

            Case "E"
                GetProvFromPc = "NB"

            Case "G", "H", "J"
                GetProvFromPc = "QC"

            Case "K", "L", "M", "N", "O", "P"
                GetProvFromPc = "ON"

            Case "R"
                GetProvFromPc = "MB"

            Case "S"
                GetProvFromPc = "SK"

            Case "T"
                GetProvFromPc = "AB"

            Case "V"
                GetProvFromPc = "BC"

            Case "Y"
                GetProvFromPc = "YT"

            ' X codes are split by their first three characters. X0A, X0B and X0C return NU; any
            ' other X prefix, or an X code shorter than three characters, returns NT.
            Case "X"
                'made change the else because postal code X1A returns Nt or Nu
                If Len(pc) >= 3 Then
                    prefix = UCase(Microsoft.VisualBasic.Left(pc, 3))
                    Select Case prefix
                        Case "X0A", "X0B", "X0C"
                            ' New postal code for Nunavut
                            GetProvFromPc = "NU"

                        Case Else
                            GetProvFromPc = "NT"

                    End Select
                Else
                    GetProvFromPc = "NT"
                End If

            Case Else
                GetProvFromPc = String.Empty

        End Select

    End Function

    ''' <summary>
    ''' Splits on commas into combo items and trims each item. The ByRef orderFields is consumed and
    ''' ends holding only the last piece. An empty string or a trailing comma adds an empty item.
    ''' </summary>
    Public Sub BreakUpStringIntoObjectComboBox(ByRef orderFields As String, ByRef cmb As System.Windows.Forms.ComboBox)

        cmb.Items.Clear()

        Do While Len(orderFields) > 0
            Dim ix As Integer
            ix = InStr(orderFields, ",", CompareMethod.Text)
            If ix = 0 Then Exit Do
            Dim s2 As String
            s2 = Microsoft.VisualBasic.Left(orderFields, ix - 1)
            cmb.Items.Add(Trim(s2))
            orderFields = Mid(orderFields, ix + 1)
        Loop

        cmb.Items.Add(Trim(orderFields))

    End Sub
    '********************************************************************************
    'Purpose: This function will convert the pass field that is in a system format
    '         to ISO standard-the year first.  VB6 does not recognize dates correctly
    '         so this had to be done. I moved this form modDbase to modUtility in V2.1.3.
    '
    'Inputs:  newDate -- Date string to be converted
    'Outputs: None
    'Details: This keeps the dates efficiently stored in the DB.  This standard would
    '         allow another program that speaks "The Standard" to interptet the date
    '         the same way as ours.
    '
    'Sources: V1.2.1
    '********************************************************************************
    Public Function ConvertTOstandard(ByRef currentDate As Date) As String
        ' Always produces zero-padded year-month-day text, which ConvertFROMstandard and
        ' LegacyDateCheck read back.
        ConvertTOstandard = currentDate.ToString("yyyy-MM-dd")
    End Function
    '********************************************************************************
    'Purpose: This function will convert the pass field that is in ISO standard-the
    '         year first to a format that is system specific. VB6 does not recognize
    '         dates correctly so this had to be done. I moved this form modDbase to 
    '         modUtility in V2.1.3.
    '
    'Inputs:  newDate -- Date string to be converted
    'Outputs: None
    'Details: This keeps the dates efficiently stored in the DB.  This standard would
    '         allow another program that speaks "The Standard" to interptet the date
    '         the same way as ours.
    '
    'Sources: V1.2.1
    '********************************************************************************
    Public Function ConvertFROMstandard(ByRef newDate As String) As Date
        ' Expects year, month and day separated by two dashes, with no zero padding required.
        ' Without a first dash Mid gets a negative length and throws, and out-of-range parts throw
        ' from CShort or the Date constructor.
        Dim tempDate As String
        Dim ix As Integer
        Dim y As Short, m As Short, d As Short

        tempDate = newDate 'Save to string
        ix = InStr(tempDate, "-", CompareMethod.Text) 'Find year and month
        y = CShort(Mid(tempDate, 1, ix - 1)) 'Get year
        tempDate = Mid(tempDate, ix + 1)
        ix = InStr(tempDate, "-", CompareMethod.Text) 'Find month and day
        m = CShort(Mid(tempDate, 1, ix - 1)) 'Get month
        d = CShort(Mid(tempDate, ix + 1)) 'Get day

        ConvertFROMstandard = New Date(y, m, d)

    End Function
    '********************************************************************************
    'Purpose: This function will check to see if the pass date has a legacy date format
    '         that may have been converted and returned in this time DB.
    'Inputs:  thedate -- The date to be tested for being a legacy date field format
    'Outputs: None
    'Details: This function will go through the date bit by bit to see if it contains
    '         any legacy date string characteristics.
    '
    '********************************************************************************
    Public Function LegacyDateCheck(ByRef thedate As String) As Date
        ' Text shaped exactly as four characters, dash, two characters, dash, two characters goes
        ' through ConvertFROMstandard. Anything else is parsed by CDate with the current culture.
        On Error GoTo L1

        Dim ix As Integer
        Dim mydate As String

        mydate = thedate
        ix = InStr(mydate, "-", CompareMethod.Text)
        If ix - 1 <> 4 Then GoTo L1 '3-digit year hence legacy (this cannot happen with the new router)
        mydate = Mid(mydate, ix + 1)
        ix = InStr(mydate, "-", CompareMethod.Text)
        If ix - 1 <> 2 Then GoTo L1
        If Len(mydate) - ix <> 2 Then GoTo L1

        'If all these conditions are met then this is a legacy date and needs to be
        'converted to a universal format for the current time DB.
        LegacyDateCheck = ConvertFROMstandard(thedate)
        Exit Function
L1:
        ' This also catches a failure inside ConvertFROMstandard, so a well-shaped but impossible
        ' value such as month 13 falls back to CDate. If CDate fails too, Resume Next leaves the
        ' default Date value as the result.
        On Error Resume Next
        'If the date does not meet all the condition of a legacy date, then this is
        'already in a universal format and no conversion is necessary.
        LegacyDateCheck = CDate(thedate)
    End Function
    ''' <summary>
    ''' Returns True when the file exists and cannot be opened for reading
    ''' without sharing, meaning another process holds it.
    ''' </summary>
    ''' <param name="strFilename">Complete filePath</param>
    ''' <returns>true or false</returns>
    ''' <remarks> Make sure the file path is valid before using this function.</remarks>
    Public Function FileLocked(ByRef strFilename As String) As Boolean
        ' Opening with FileShare.None fails whenever any other handle is open on the file. Any
        ' exception, including access denied, is reported as locked, and a missing file is
        ' reported as not locked.
        If Not System.IO.File.Exists(strFilename) Then
            Return False
        Else
            Try
                Using fs As New FileStream(strFilename, FileMode.Open, FileAccess.Read, FileShare.None)
                    ' no need to do anything.  Just checking to see if the file is locked.
                    Return False
                End Using
            Catch ex As Exception
                Return True
            End Try
        End If
    End Function
    Public Function FileLockedForWrite(ByRef strFilename As String) As Boolean
        If Not System.IO.File.Exists(strFilename) Then
            Return False
        Else
            Try
                ' ReadWrite access also fails on a read-only file or without write permission, so
                ' this can return True when no other process holds the file.
                Using fs As New FileStream(strFilename, FileMode.Open, FileAccess.ReadWrite, FileShare.None)
                    ' no need to do anything.  Just checking to see if the file is locked.
                    Return False
                End Using
            Catch ex As Exception
                Return True
            End Try
        End If
    End Function
    Private Function IsFileLocked(ByVal exception As Exception) As Boolean
        ' Keeps the low 16 bits of the HRESULT, which hold the Win32 error code; 32 and 33 are the
        ' Win32 sharing and lock violation codes.
        Dim errorCode As Integer = Marshal.GetHRForException(exception) And ((1 << 16) - 1)
        Return errorCode = 32 OrElse errorCode = 33
    End Function
    '********************************************************************************
    'Purpose: The function will return true if a certain value is present in a combo
    '         list box. This will be used mainly for the addresses that may or may not
    '         fall within the GVW region and for province add on list processing. 
    'Inputs:  obj --The object to be searched (the combo list to be searched)
    '         str -- The value that is being searched for in the object
    'Outputs: True or false (if str is in obj list)
    'Details: This is a utility function. This could be handled within the setTextBox..
    '
    'Sources: V2.0.5
    '********************************************************************************
    Public Function StringInObjectComboBox(ByRef obj As System.Windows.Forms.ComboBox, ByVal str_Renamed As String) As Boolean

        str_Renamed = UCase(str_Renamed)

        For iNdeX As Integer = 0 To obj.Items.Count - 1
            ' Both sides are uppercased, so the match is case-insensitive. An item that is Nothing
            ' converts to "".
            If str_Renamed = UCase(Convert.ToString(obj.Items(iNdeX))) Then
                StringInObjectComboBox = True
                Exit Function
            End If
        Next iNdeX

        StringInObjectComboBox = False
    End Function

    '********************************************************************************
    'Purpose: The function will return true if a certain value is present in a list
    '         box. This will be used mainly for the addresses that may or may not
    '         fall within the GVW region and for province add on list processing.
    'Inputs:  obj --The object to be searched (the list to be searched)
    '         str -- The value that is being searched for in the object
    'Outputs: True or false (if str is in obj list)
    'Details: This is a utility function. This could be handled within the setTextBox..
    '
    'Sources: V2.0.5
    '********************************************************************************
    Public Function StringInObjectListBox(ByRef obj As System.Windows.Forms.ListBox, ByVal str_Renamed As String) As Boolean
        str_Renamed = UCase(str_Renamed)

        For iNdeX As Integer = 0 To obj.Items.Count - 1
            If str_Renamed = UCase(Convert.ToString(obj.Items(iNdeX))) Then
                StringInObjectListBox = True
                Exit Function
            End If
        Next iNdeX

        StringInObjectListBox = False
    End Function
    '********************************************************************************
    'Purpose: The function will find if a string value is in a string vector array and
    '         if so return the position.
    'Inputs:  strValue -- The string to find is string vector array.
    '         strArray -- string array to be searched.
    'Outputs: Boolean, true if value found false if not. If found it will set the
    '         pass in parameter for the array position.
    'Details: This could be handled within the setTextBox.. Keep in mind that the 
    '         strArray must be one dimensional.
    '
    'Sources:
    '********************************************************************************
    Public Function ValueInArrayStr(ByRef strValue As String, ByRef strArray() As String, ByRef position As Integer) As Boolean
        Dim intCounter As Integer

        ' A blank strValue returns False without searching. strArray must be allocated or UBound
        ' throws, and position is set only on a match.
        If Len(strValue) = 0 Or Trim(strValue) = "" Or IsDBNull(strArray) Then Return False

        For intCounter = 0 To UBound(strArray)
            ' = here follows Option Compare Text, so the match ignores case.
            If strValue = strArray(intCounter) Then
                position = intCounter
                Return True
            End If
        Next intCounter

        Return False

    End Function

    Public Function ValidTableName(ByRef tableName As String) As Boolean
        Dim idx As Integer
        Dim c As String

        ' Every character must be a letter A to Z, a digit, a space or an underscore. An empty
        ' name has no characters to reject and returns True.
        For idx = Len(tableName) To 1 Step -1
            c = Mid(tableName, idx, 1)
            If c >= "A" And c <= "Z" Then GoTo Okay
            If c >= "a" And c <= "z" Then GoTo Okay
            If c >= "0" And c <= "9" Then GoTo Okay
            If c = " " Or c = "_" Then GoTo Okay
            ValidTableName = False
            Exit Function
Okay:
        Next idx
        ValidTableName = True
    End Function
    Public Function RemoveUnsupporttedChar(ByRef val_Renamed As String) As String
        Dim i As String
        Dim o As String

        i = val_Renamed
        o = ""

        Do While Len(i) > 0

            ' Only tab characters are removed, and everything else is copied in order.
            If Microsoft.VisualBasic.Left(i, 1) = vbTab Then
                i = Mid(i, 2)
            Else
                o = o & Microsoft.VisualBasic.Left(i, 1)
                i = Mid(i, 2)
            End If
        Loop

        RemoveUnsupporttedChar = o
    End Function
    Public Function StrStartsWith(ByVal inputStr As String, ByVal startsWith As String, ByRef trimValuesFirst As Boolean, ByRef considerCase As Boolean) As Boolean
        Dim sLen As Integer

        If trimValuesFirst Then
            inputStr = Trim(inputStr)
            startsWith = Trim(startsWith)
        End If

        If Not considerCase Then
            inputStr = UCase(inputStr)
            startsWith = UCase(startsWith)
        End If
        ' An empty prefix, after any optional trimming, never counts as a match.
        sLen = Len(startsWith)
        If Len(inputStr) < sLen Then
            StrStartsWith = False
        ElseIf sLen = 0 Then
            StrStartsWith = False
        ElseIf Microsoft.VisualBasic.Left(inputStr, sLen) = startsWith Then
            StrStartsWith = True
        Else
            StrStartsWith = False
        End If
    End Function
    Public Function TrimS(ByVal str_Renamed As String) As String
        On Error GoTo L0

        If Not IsDBNull(str_Renamed) Then
            ' Chr(160) is turned into a space before trimming, so Trim also removes it at the
            ' ends.
            TrimS = Trim(Replace(str_Renamed, Chr(160), " ", 1, -1, CompareMethod.Text))
        Else
            TrimS = ""
        End If

        Exit Function
L0:
        ' On error the message is shown and the function returns Nothing.
        modIAddressMessage.MsgBox(Lt("trims problem"), MsgBoxStyle.OkOnly, "iAddress™")
    End Function

    Public Function NullToEmptyString(ByRef text As String) As String
        Try
            ' Empty and Nothing both return String.Empty.
            If String.IsNullOrEmpty(text) Then
                Return String.Empty
            Else
                Return text
            End If
        Catch ex As Exception
            GenericException(ex, Lt("NullToEmptyString problem"))
        End Try
        Return String.Empty
    End Function
    Public Function NullToDBNull(ByRef text As String) As Object
        Try
            ' An empty string also becomes DBNull.Value, not only Nothing.
            If String.IsNullOrEmpty(text) Then
                Return DBNull.Value
            Else
                Return text
            End If
        Catch ex As Exception
            GenericException(ex, Lt("NullToDBNull problem"))
        End Try
        Return DBNull.Value
    End Function
    Public Function IsValidSOMId(ByRef sId As String) As Boolean

        ' The ID must be one letter followed by nine characters that each pass IsNumeric, as in
        ' "A123456789".
        If sId.Trim.Length <> 10 Then Return False

        Dim idx As Short
        Dim s As String
        s = UCase(Left(sId, 1))
        If Not (s >= "A" And s <= "Z") Then
            Return False
        End If


        For idx = 2 To 10
            If Not IsNumeric(Mid(sId, idx, 1)) Then
                Return False
            End If
        Next idx

        Return True
    End Function

    Public Function RemoveSlashes(ByRef inval As String) As String
        ' Both kinds of slash are removed anywhere in the string, then the result is trimmed.
        RemoveSlashes = Trim(Replace(Replace(inval, "\", "", 1, -1, CompareMethod.Text), "/", "", 1, -1, CompareMethod.Text))

    End Function
    Public Function GetDecimals(ByRef value As String) As Integer
        '*******************************************************************************
        'Purpose: Return how many decimals a value has. VB Format functions or number
        '         functions rounds up (.5 to 1) when you do this you lose precision.
        '         There was some math flaws and needed to pinpoint what was the problem.
        '         This provided a limited resolution to the math and was ported from
        '         VB 6.
        'Inputs:
        'Outputs:
        'Details:
        '           This function was initially set up for the math (rating), but could also
        '           be used for dispaly purposes (weight).  In the Display you would multiply
        '           the value by one hundred and quote the dot position+2 and then divide the
        '           final value by one hundred. This will give you the resolution you need 
        '           without rounding it up.  This function should only be used for display
        '           values and NOT math values as it would cause an error in the math.  In
        '           math what needs to be used is a string containing Double values, in math
        '           rounding up or down will occur with Integers, Singles, Longs, and String
        '           decimal values would need to be converted to Doubles if you want to do math.
        '
        'Sources: V2.1.0
        '*******************************************************************************
        Dim pos As Integer
        ' Counts every character after the first period, so "12.500" gives 3 while "12." and "12"
        ' give 0. A comma separator is not recognised.
        pos = InStr(value, ".", CompareMethod.Text)
        If pos = 0 Then
            GetDecimals = 0
        Else
            GetDecimals = Len(Mid(value, pos + 1))
        End If
    End Function
    Public Function CopyToTemporaryFile(ByRef oldFilename As String) As String
        ' Keeps the source file's extension on the temporary copy.
        Return CopyToTemporaryFile(oldFilename, Path.GetExtension(oldFilename))
    End Function
    ''' <summary>
    ''' Accepts six characters, or seven with a space or dash in the fourth position that is removed
    ''' first. "K1A 0B1" and "K1A-0B1" both become "K1A0B1".
    ''' </summary>
    Public Function IsPC(pc As String) As Boolean
        If Len(pc) = 7 Then
            If Mid(pc, 4, 1) = " " Then
                pc = Mid(pc, 1, 3) & Mid(pc, 5, 3)
            End If

            If Mid(pc, 4, 1) = "-" Then
                pc = Mid(pc, 1, 3) & Mid(pc, 5, 3)
            End If
        End If

        If Len(pc) <> 6 Then
            Return False
        End If
        ' An all-digit string is rejected here because the position checks below would accept 0
        ' and 1 in every letter position, so "010101" would otherwise pass.
        If IsNumeric(pc) Then
            Return False
        End If

        Dim C As String
        Dim i As Short

        ' Each pass reads the first remaining character and then drops it, so C is the character
        ' at position i. Odd positions take a letter or the digits 0 and 1, and even positions
        ' take a digit or O or I, so "L1R1P1" and "LIR1PI" both pass.
        For i = 1 To 6
            C = Mid(pc, 1, 1)
            If i Mod 2 = 0 Then
                If (C >= "0" And C <= "9") Or C = "O" Or C = "I" Or C = "o" Or C = "i" Then
                    'this is just text on paper or picture coming from another app - he wants O in the number: L1R1P1
                Else
                    Return False
                End If
            Else
                If (C >= "A" And C <= "Z") Or (C >= "a" And C <= "z") Or C = "0" Or C = "1" Then
                Else
                    Return False
                End If
            End If
            pc = Mid(pc, 2)
        Next

        Return True
    End Function

    Public Function CopyToTemporaryFile(ByRef oldFilename As String, ByVal [extension] As String) As String
        Dim newFilename As String = modStandardUtils.GenerateUniqueFileInTempFolder("", [extension])
        ' The copy gets a unique name in the temp folder, and its attributes are reset to Normal,
        ' which clears read-only on the copy. The caller owns deleting it.
        File.Copy(oldFilename, newFilename)
        File.SetAttributes(newFilename, IO.FileAttributes.Normal)
        Return newFilename
    End Function

    Public Function IsStringArrayInitialized(ByRef a As String()) As Boolean
        Return modStandardUtils.IsAllocated(a)
    End Function


    '********************************************************************************
    'Purpose: This function translates the signature of an address database into the
    '         integer value comparable to the Database definitions from CP.
    'Inputs:  sig - The signature of the input address database
    'Outputs: The integer value comparable to the Database definitions from CP
    'Details: For use by address2Excel() and others as required.
    'Sources: V2.2.3
    '********************************************************************************

    Public Function SigToInt(ByRef sig As String) As Short
        ' Signatures must match exactly apart from case (Option Compare Text), including the
        ' trailing semicolon on all but the Access entries. Anything else returns
        ' DatabaseType.UNKNOWN.
        Select Case sig
            Case "Microsoft Access 2007"
                SigToInt = DatabaseType.accdb

            Case "Microsoft Access"
                SigToInt = DatabaseType.MDBe

            Case "Dbase III;"
                SigToInt = DatabaseType.dBaseIII

            Case "Dbase IV;"
                SigToInt = DatabaseType.dBaseIV

            Case "Dbase 5.0;"
                SigToInt = DatabaseType.dBase5

            Case "FoxPro 2.0;"
                SigToInt = DatabaseType.FoxPro2

            Case "FoxPro 2.5;"
                SigToInt = DatabaseType.FoxPro2_5

            Case "FoxPro 2.6;"
                SigToInt = DatabaseType.FoxPro2_6

            Case "FoxPro 3.0;"
                SigToInt = DatabaseType.FoxPro3_0

            Case "Paradox 3.X;"
                SigToInt = DatabaseType.Paradox3_X

            Case "Paradox 4.X;"
                SigToInt = DatabaseType.Paradox4_X

            Case "Paradox 5.X;"
                SigToInt = DatabaseType.Paradox5_X

            Case "Excel 3.0;"
                SigToInt = DatabaseType.Excel3_0

            Case "Excel 4.0;"
                SigToInt = DatabaseType.Excel4_0

            Case "Excel 5.0;"
                SigToInt = DatabaseType.Excel5_0

            Case "Excel 12.0;"
                SigToInt = DatabaseType.Excel12

            Case Else
                SigToInt = DatabaseType.UNKNOWN

        End Select
    End Function
    '********************************************************************************
    'Purpose: To find the combo box index of a certain value and if there is no value
    '         return the index of -1.
    'Inputs:
    'Outputs:
    'Details:
    '********************************************************************************
    Public Function FindCBIndex(ByRef cmb As System.Windows.Forms.ComboBox, ByVal strSearchValue As String) As Integer
        ' Returns the index of the first case-insensitive match, or -1 when there is none.
        For i As Integer = 0 To cmb.Items.Count - 1
            If UCase(strSearchValue) = UCase(cmb.Items(i).ToString) Then
                FindCBIndex = i
                Exit Function
            End If
        Next i
        Return -1

    End Function
    '********************************************************************************
    'Purpose: The function was initially used for the generation of reports, this changes
    '         the twips that VB uses for the form definitions.
    'Inputs:  object of that class
    'Outputs: float value for the twips to be changed
    'Details: The function changes the width and height of different classes to the current
    '         measurement system, as opposed to the twips that VB uses. The twips are
    '         used as a standard for changing the measurements of the different classes.
    '********************************************************************************

    Public Function ConvertTwipsTo(ByVal scaleMode As VB6ScaleModeConstants) As Single
        ' Each factor is the reciprocal of ConvertToTwips for the same mode, so converting to
        ' twips and back returns the original value. Unlisted modes use 1 and leave the value
        ' unchanged.
        Select Case scaleMode
            Case VB6ScaleModeConstants.vbTwips
                ConvertTwipsTo = 1
            Case VB6ScaleModeConstants.vbPoints
                ConvertTwipsTo = 1 / 20
            Case VB6ScaleModeConstants.vbInches
                ConvertTwipsTo = 1 / 1440
            Case VB6ScaleModeConstants.vbMillimeters
                ConvertTwipsTo = 1 / 56.7
            Case VB6ScaleModeConstants.vbCentimeters
                ConvertTwipsTo = 1 / 567
            Case Else
                ConvertTwipsTo = 1
        End Select
    End Function

    '********************************************************************************
    'Purpose: The function comports to the ConvertTwipsTo function for change of the
    '         different scale mode values.
    'Inputs:  scaleMode -- The constant for the measurement to be chnaged.
    'Outputs: Twips of the object.
    'Details: The calculations are based on twips once again being the standard. 
    '********************************************************************************
    Public Function ConvertToTwips(ByVal scaleMode As VB6ScaleModeConstants) As Single
        ' Twips per unit are 1440 per inch, 567 per centimetre and 56.7 per millimetre.
        Select Case scaleMode
            Case VB6ScaleModeConstants.vbTwips
                ConvertToTwips = 1
            Case VB6ScaleModeConstants.vbPoints
                ConvertToTwips = 20
            Case VB6ScaleModeConstants.vbInches
                ConvertToTwips = 1440
            Case VB6ScaleModeConstants.vbMillimeters
                ConvertToTwips = 56.7
            Case VB6ScaleModeConstants.vbCentimeters
                ConvertToTwips = 567
            Case Else
                ConvertToTwips = 1
        End Select
    End Function
    '********************************************************************************
    'Purpose: This function will convert a value from inches to a value where cm, mm,
    '         twips, pixels, points, and characters  can fit. A new value of double
    '         must be dimensioned to catch the msg.
    '
    'Inputs:  inches -- The value to be modified
    '         scaleMode -- The integer equivelent to the constant
    'Outputs: msg -- This will contain the new value. This value MUST be dimensioned
    '                as double. If it is dimensioned as single the value will not
    '                be correct.
    'Details: The function uses a select case statement to check the condition of the
    '         scaleMode and finds the worth of the inches.  This new value is returned
    '         for utlization.
    '********************************************************************************    


    Public Function InchesToScaleMode(ByVal value As Double, ByVal scaleMode As VB6ScaleModeConstants) As Double
        Select Case scaleMode
            Case VB6ScaleModeConstants.vbTwips
                InchesToScaleMode = value * 1440
            Case VB6ScaleModeConstants.vbPoints
                InchesToScaleMode = value * 72
            Case VB6ScaleModeConstants.vbInches
                InchesToScaleMode = value
            Case VB6ScaleModeConstants.vbMillimeters
                InchesToScaleMode = value * 25.4
            Case VB6ScaleModeConstants.vbCentimeters
                InchesToScaleMode = value * 2.54
            Case Else
                InchesToScaleMode = value
        End Select
    End Function
    '******************************************************************************
    'Purpose: Basic Calculation based on a system of inches
    'Inputs:
    'Outputs:
    'Details:
    '******************************************************************************
    Public Function CmToScaleMode(ByVal value As Double, ByVal scaleMode As VB6ScaleModeConstants) As Double
        Select Case scaleMode
            Case VB6ScaleModeConstants.vbTwips
                CmToScaleMode = value * 567
            Case VB6ScaleModeConstants.vbPoints
                CmToScaleMode = value * 72 / 2.54
            Case VB6ScaleModeConstants.vbInches
                CmToScaleMode = value / 2.54
            Case VB6ScaleModeConstants.vbMillimeters
                CmToScaleMode = value * 10
            Case VB6ScaleModeConstants.vbCentimeters
                CmToScaleMode = value
            Case Else
                CmToScaleMode = value
        End Select
    End Function
    '********************************************************************************
    'Purpose: This function will convert a value from inches into centimeters.
    '
    'Inputs:  inches -- The measurement to be converted
    'Outputs: msg -- The value in centimeters
    'Details: This is a rather simple calculation based on a system of inches.
    '********************************************************************************
    Public Function InchesTOcm(ByVal inches As Double) As Double
        ' 1.5 inches gives 3.81, with the result rounded to three places.
        Return Math.Round(inches * 2.54, 3)
    End Function
    '********************************************************************************
    'Purpose: This function will convert a value from inches into millimeters.
    '
    'Inputs:  inches -- The measurement to be converted
    'Outputs: msg -- The value in millimeters
    'Details: This is a rather simple calculation based on a system of inches.
    '********************************************************************************
    Public Function InchesTOmillimeters(ByVal inches As Double) As Double
        Dim x As Double
        x = Math.Round(inches * 25.4, 3)
        Return x
    End Function
    '********************************************************************************
    'Purpose: This function will convert a value from millimeters into inches
    '
    'Inputs:  millis -- The measurement to be converted
    'Outputs: The value in inches
    'Details: This is a rather simple calculation based on a system of inches.
    '********************************************************************************
    Public Function MillimetersTOinches(ByVal millis As Double) As Double
        Dim x As Double
        ' 0.03937008 is 1/25.4 to eight places, so 25.4 mm gives 1.
        x = Math.Round(millis * 0.03937008, 3)
        Return x
    End Function
    Public Function PixelsToMillimeters(ByVal pixels As Double, ByVal dpi As Double) As Double
        ' 96 pixels at 96 dpi gives 25.4 mm. A dpi of 0 gives an infinite or NaN Double rather
        ' than an exception.
        Return pixels / dpi * 25.4
    End Function
    Public Function DotsToMillimeters(ByVal dots As Double) As Double
        ' Treats a dot as 1/100 inch, so 100 dots gives 25.4 mm.
        Return dots / 100 * 25.4
    End Function
    '********************************************************************************
    'Purpose: To convert the value of weight from grams into ounces.
    'Inputs:  grams -- the weight to be converted into ounces.
    'Outputs: Value in ounces.
    'Details: This is an example of a kilogram.  At this time our program only supports
    '         grams and ounces.
    '
    'Sources: V2.0.5
    '********************************************************************************
    Public Function GramsTOounces(ByVal grams As Double) As Double
        Dim x As Double
        ' 100 g gives 3.527 oz after rounding to three places.
        x = Math.Round(grams * 0.035274, 3)
        Return x

    End Function
    '********************************************************************************
    'Purpose: Changes KG into lbs
    'Inputs:  KG - value to be changed
    'Outputs: value lbs converted from KG
    'Details: Calculations to change KG value to lbs
    '
    'Sources: V2.0.5
    '********************************************************************************
    Public Function KgTOlbs(ByVal KG As Double) As Double
        Dim x As Double
        ' 2 kg gives 4.409 lb, which is 4.4092452 rounded to three places.
        x = Math.Round(KG * 2.2046226, 3)
        Return x

    End Function

    '********************************************************************************
    'Purpose: Little-endian read integers.
    'Inputs:  
    'Outputs:
    'Details:
    '
    'Sources: V2.4.7
    '********************************************************************************
    ''' <summary>
    ''' Little-endian UInt16
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ReadUInt16LE(ByVal buf As Byte(), ByVal off As Integer) As UInt16
        ' Each byte is widened to UInteger before shifting because a shift on a Byte keeps the
        ' Byte type and masks the shift count, which would lose the high byte. Bytes 34 12 (hex)
        ' at off give &H1234, and buf must hold index off + 1.
        Return CUShort(CUInt(buf(off)) Or (CUInt(buf(off + 1)) << 8))
    End Function

    ''' <summary>
    ''' Little-endian UInt32
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ReadUInt32LE(ByVal buf As Byte(), ByVal off As Integer) As UInt32
        ' Bytes 78 56 34 12 (hex) give &H12345678. buf must hold indexes off through off + 3.
        Return CUInt(buf(off)) Or (CUInt(buf(off + 1)) << 8) Or (CUInt(buf(off + 2)) << 16) Or (CUInt(buf(off + 3)) << 24)
    End Function

    ''' <summary>
    ''' Little-endian uint16
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub WriteUInt16LE(ByVal value As UInt16, ByVal dest As Byte(), ByVal off As Integer)
        ' Low byte first, so &H1234 writes 34 then 12.
        dest(off) = CByte(value And &HFF)
        dest(off + 1) = CByte((value >> 8) And &HFF)
    End Sub

    ''' <summary>
    ''' Little-endian uint
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub WriteUInt32LE(ByVal value As UInt32, ByVal dest As Byte(), ByVal off As Integer)
        ' &H12345678 writes 78, 56, 34, 12 from off upward, and dest must hold index off + 3.
        dest(off) = CByte(value And &HFFUI)
        dest(off + 1) = CByte((value >> 8) And &HFFUI)
        dest(off + 2) = CByte((value >> 16) And &HFFUI)
        dest(off + 3) = CByte((value >> 24) And &HFFUI)
    End Sub

End Module
