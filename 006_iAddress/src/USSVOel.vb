' Checks one OEL string against a bundle's tray level, rate level, package destination, carrier
' route number, rate code and sort options. It returns an empty string when they agree, and
' otherwise a newline-separated list of messages, each starting with a number. CheckOELLine cleans
' the line, splits it on spaces and checks the tokens left to right, so flags set by earlier
' tokens (a carrier route rate keyword, MIXED) change how later tokens are judged. After the loop,
' two rules apply to the whole line: it must hold both a recognised keyword and a matching zip or
' route, and an FSS rate level needs an FSSA to FSSH token. Option Compare Text makes every = and
' <> string test here case-insensitive, but Contains, StartsWith and IndexOf stay case-sensitive.
Option Compare Text

Imports System.Text

Module USSVOel
    '4-26-12
    '4/12/2012 6/8/2012 changed so 5-Digit Scheme handling can be direct or intercept
    '2/13/2012 7/20/15 6/20/19 changed so that the 5-Digit rate level now is the correct name
    '
    ' Checks the line of OEL against the line of mail information to make sure that the sort would be proper.
    '   Types of OEL line:
    '		Zip code only, for postage payment at tray level
    '		Firm
    '		Origin
    '		Sort, for optimal rate match
    '		Automation Sort
    '   104   Carrier Route
    '		Scheme sort name
    '		5-digit
    ' 10-30-2020
    Function CheckOELLine(ByRef soptions As USSortOptions, ByVal bundleSortNumber As Integer, ByVal OEL As String, ByVal trayLevel As String, ByVal rateLevel As String, ByVal pkg_dest As String, ByVal carrierRouteNumber As String, ByVal sortType As Integer, ByVal presortCount As Integer, ByVal rateCode As String, ByVal isFirst As Boolean, ByVal isLast As Boolean, ByRef st_sortInfo() As SortInfo) As String
        Dim line As New StringBuilder("")

        ' Works only as an error flag: any failed check sets it to the cleaned OEL, and at the end
        ' a non-empty value means the collected messages in as_sb are returned.
        Dim as_vRetString As String = String.Empty
        ' Set only by a digit token equal to pkg_dest or by a carrier route token that matches the
        ' record; the final Xor check compares it with ab_CorrectFormat.
        Dim ab_ZipMatches As Boolean = False
        ' Set by any recognised keyword token; the plain FSS token does not set it.
        Dim ab_CorrectFormat As Boolean = False
        Dim ab_isFSS As Boolean = False
        ' Set by a MIXED token and read only by AADC, ADC and NDC tokens that come after it in the
        ' same line, so "MIXED ADC" checks for MADC while "ADC MIXED" checks the ADC token for
        ' plain ADC.
        Dim ab_isMixed5DigitADC As Boolean = False
        ' Must be set by an ECRLOT, ECRWSH, ECRWSS, LOT, WSH, WSS or SORT token before a route
        ' token such as C-001 appears, or that route token fails with message 18.
        Dim ab_isCarRte As Boolean = False
        Dim as_strCRHeader As String = String.Empty

        ' Collects every message, so one call can report several problems at once.
        Dim as_sb As New System.Text.StringBuilder("")
        Dim as_strToken As String
        Dim as_strOEL_Array() As String

        ' Asterisks count as separators, so "CAR-RT WSS**C015" becomes "CAR-RT WSS  C015" and
        ' splits into three tokens.
        OEL = OEL.Replace("*", " ").Trim

        If String.IsNullOrWhiteSpace(OEL) Then
            ' AndAlso binds tighter than OrElse, so a blank OEL is an error for the first piece
            ' under FIRST, for the last piece under LAST, and for every piece under ALL. Any other
            ' position or piece returns no error.
            If soptions.OELPosition = "FIRST" AndAlso isFirst OrElse soptions.OELPosition = "LAST" AndAlso isLast OrElse soptions.OELPosition = "ALL" Then
                Return "OEL is blank on bundled pieces."
            Else
                Return String.Empty
            End If
        End If

        ' RemoveEmptyEntries drops the empty strings that runs of spaces would leave, so every
        ' token has at least one character for the ToCharArray()(0) tests below.
        as_strOEL_Array = OEL.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)

        For Each as_strToken In as_strOEL_Array

            ' Check for firm, it's really only useful for when it's first or last
            ' in the OEL line.
            If as_strToken = "FIRM" Then
                ab_CorrectFormat = True
            ElseIf as_strToken = "ORIGIN" Then
                ab_CorrectFormat = True
            ElseIf as_strToken = "CAR-RT" OrElse as_strToken = "CR" Then    ' Added "CR" 7/20/15
                ' Keeps whichever route header was written (CAR-RT or CR) so the later LOT, WSH,
                ' WSS or SORT token can be joined to it.
                as_strCRHeader = as_strToken
                ab_CorrectFormat = True
            ElseIf as_strToken = "ECRLOT" OrElse as_strToken = "ECRWSH" OrElse as_strToken = "ECRWSS" OrElse as_strToken = "LOT" OrElse as_strToken = "WSH" OrElse as_strToken = "WSS" OrElse as_strToken = "SORT" Then
                ' Each route rate keyword is tied to one MailClass value: the ECR forms need 101,
                ' WSS, WSH and LOT need 102, and SORT needs 103. Any other class adds a message
                ' but the checks go on.
                If as_strToken = "ECRLOT" OrElse as_strToken = "ECRWSH" OrElse as_strToken = "ECRWSS" Then      ' ECRLOT is a letter sort; anything else is card only
                    If soptions.MailClass <> 101 Then
                        as_vRetString = OEL
                        as_sb.AppendLine(String.Format("0Carrier Route info doesn't look like CAR-RT WSS**C015 as it should: {0}", OEL))
                    End If
                End If
                If as_strToken = "WSS" OrElse as_strToken = "WSH" OrElse as_strToken = "LOT" Then      ' ECRLOT is a letter sort; anything else is card only
                    If soptions.MailClass <> 102 Then
                        as_vRetString = OEL
                        as_sb.AppendLine(String.Format("0Carrier Route info doesn't look like ECRLOT**C-0001 as it should: {0}", OEL))
                    End If
                End If
                If as_strToken = "SORT" Then      ' ECRLOT is a letter sort; anything else is card only
                    If soptions.MailClass <> 103 Then
                        as_vRetString = OEL
                        as_sb.AppendLine(String.Format("0Carrier Route info doesn't look like CAR-RT SORT**R-001 as it should: {0}", OEL))
                    End If
                End If
                If as_strToken = "LOT" OrElse as_strToken = "WSH" OrElse as_strToken = "WSS" OrElse as_strToken = "SORT" Then
                    as_strToken = as_strCRHeader & Space(1) & as_strToken
                End If
                ab_isCarRte = True
                ab_CorrectFormat = True
                ' Even when the mail class matches, a route rate keyword is still an error unless
                ' at least one of the three simple carrier route options is on.
                If soptions.SimpleCarrierRouteAutomation = False AndAlso soptions.SimpleCarrierRouteMachinable = False AndAlso soptions.SimpleCarrierRouteNonMachinable = False Then
                    as_vRetString = OEL
                    as_sb.AppendLine(String.Format("1Carrier Route info in a non-carrier route sort: {0}", OEL))
                End If
            ElseIf as_strToken = "AUTO" Then
                ab_CorrectFormat = True
                ' AUTO is accepted only when the sort entry picked by bundleSortNumber has
                ' Handling 2; ADC below reads the same entry.
                If 2 <> st_sortInfo(bundleSortNumber).Handling Then
                    as_vRetString = OEL
                    as_sb.AppendLine(String.Format("2OEL indicates automation in a non-automation sort: {0}", OEL))
                End If
            ElseIf as_strToken = "SCH" Then
                ab_CorrectFormat = True
                ' Passes when trayLevel is exactly FSS or has four characters with S last. For
                ' example 5DGS passes, 5DG fails with message 3 and ADCX fails with message 4.
                If "FSS" <> trayLevel Then
                    If 4 <> trayLevel.Length Then
                        as_vRetString = OEL
                        as_sb.AppendLine(String.Format("3OEL line indicates scheme but the level does not: {0} ({1})", OEL, trayLevel))
                    ElseIf "S" <> trayLevel.Substring(3, 1) Then
                        as_vRetString = OEL
                        as_sb.AppendLine(String.Format("4OEL line indicates scheme but the rate level does not: {0} ({1})", OEL, trayLevel))
                    End If
                End If
                ' Check for under the five digit token
            ElseIf as_strToken = "5-DIGIT" Then
                ab_CorrectFormat = True
                ' A trayLevel shorter than three characters fails here even when rateLevel is 5DG,
                ' because the rateLevel test is only reached in the ElseIf.
                If 3 > trayLevel.Length Then
                    as_vRetString = OEL
                    as_sb.AppendLine(String.Format("5OEL indicates 5 digit but the rate level does not agree: {0} ({1})", OEL, trayLevel))
                ElseIf Not trayLevel.StartsWith("5DG") AndAlso Not trayLevel.StartsWith("FSS") AndAlso rateLevel <> "5DG" Then
                    as_vRetString = OEL
                    as_sb.AppendLine(String.Format("6OEL indicates 5 digit but the rate level does not agree: {0} ({1})", OEL, trayLevel))
                End If
                ' Check for under the five digit FSS token
            ElseIf as_strToken = "FSS" Then
                ' The bare FSS token always adds message 7 and sets neither ab_CorrectFormat nor
                ' ab_isFSS.
                as_vRetString = OEL
                as_sb.AppendLine("7OEL using FSS token, this is no longer valid, expected FSS(A-N)")
            ElseIf as_strToken = "FSSA" OrElse as_strToken = "FSSB" OrElse as_strToken = "FSSC" OrElse as_strToken = "FSSD" OrElse as_strToken = "FSSE" OrElse as_strToken = "FSSF" OrElse as_strToken = "FSSG" OrElse as_strToken = "FSSH" Then
                ab_CorrectFormat = True
                ab_isFSS = True
                ' The per-letter rate code checks run only when trayLevel is FSS; on any other
                ' tray level the token gets just this one message.
                If "FSS" <> trayLevel Then
                    as_vRetString = OEL
                    as_sb.AppendLine(String.Format("7OEL indicates FSS but the bundle is not FSS compatible. {0} ({1})", OEL, trayLevel))

                    ''''''''''''''''''''''''''''''''''''''''''
                    ' These next two are a new logic for FSS' as of 9/5/2014
                    ' E is now DSCF on a bundle
                ElseIf as_strToken = "FSSH" Then
                    If soptions.MailClass <> 102 OrElse Not rateCode.Contains("WS") Then   ' 6/11/2020
                        as_vRetString = OEL
                        as_sb.AppendLine(String.Format("7OEL indicates FSSH but is not PER CR Saturation. {0} ({1})", OEL, rateCode))
                    End If
                ElseIf as_strToken = "FSSA" Then
                    If Not rateCode.Contains("HDP") Then
                        as_vRetString = OEL
                        as_sb.AppendLine(String.Format("7OEL indicates FSSA but is not CR High Density Plus. {0} ({1})", OEL, rateCode))
                    End If
                ElseIf as_strToken = "FSSB" Then
                    If Not rateCode.Contains("HD") Then
                        as_vRetString = OEL
                        as_sb.AppendLine(String.Format("7OEL indicates FSSB but is not CR High Density. {0} ({1})", OEL, rateCode))
                    End If
                ElseIf as_strToken = "FSSC" Then
                    If Not rateCode.Contains("CR") Then
                        as_vRetString = OEL
                        as_sb.AppendLine(String.Format("7OEL indicates FSSC but is not CR Basic. {0} ({1})", OEL, rateCode))
                    End If
                ElseIf as_strToken = "FSSD" Then
                    ' OrElse binds looser than AndAlso, so FSSD fails if sortType is not 2, 5 or
                    ' 6, or if rateCode lacks 5B. For example sortType 5 with rateCode 5B passes,
                    ' and sortType 3 fails whatever the code.
                    If sortType <> 2 AndAlso sortType <> 5 AndAlso sortType <> 6 OrElse Not rateCode.Contains("5B") Then
                        as_vRetString = OEL
                        as_sb.AppendLine(String.Format("7OEL indicates FSSD but is not 5DGS automation. {0} ({1})", OEL, rateCode))
                    End If
                ElseIf as_strToken = "FSSE" Then
                    If sortType <> 3 AndAlso sortType <> 4 AndAlso sortType <> 5 AndAlso sortType <> 6 OrElse Not rateCode.Contains("5D") Then
                        as_vRetString = OEL
                        as_sb.AppendLine(String.Format("7OEL indicates FSSE but is not 5DG non-automation. {0} ({1})", OEL, rateCode))
                    End If
                ElseIf as_strToken = "FSSF" Then
                    If sortType <> 2 AndAlso sortType <> 5 AndAlso sortType <> 6 OrElse Not rateCode.Contains("3B") Then
                        as_vRetString = OEL
                        as_sb.AppendLine(String.Format("7OEL indicates FSSF but is not 3DGS automation. {0} ({1})", OEL, rateCode))
                    End If
                ElseIf as_strToken = "FSSG" Then
                    ' Here AndAlso groups the last two tests, so a rateLevel of 3DG makes up for a
                    ' rateCode without 3D, but a sortType outside 3 to 6 still fails.
                    If sortType <> 3 AndAlso sortType <> 4 AndAlso sortType <> 5 AndAlso sortType <> 6 OrElse Not rateCode.Contains("3D") AndAlso rateLevel <> "3DG" Then
                        as_vRetString = OEL
                        as_sb.AppendLine(String.Format("7OEL indicates FSSG but is not 3DG non-automation. {0} ({1})", OEL, rateCode))
                    End If
                End If
                ' Check for under the three digit token
            ElseIf as_strToken = "3-DIGIT" Then
                ab_CorrectFormat = True
                ' Unlike 5-DIGIT, only a trayLevel starting with 3DG passes; rateLevel and FSS
                ' tray levels are not taken into account.
                If 3 > trayLevel.Length Then
                    as_vRetString = OEL
                    as_sb.AppendLine(String.Format("8OEL indicates 3 digit but the rate level does not agree: {0} ({1})", OEL, trayLevel))
                ElseIf Not trayLevel.StartsWith("3DG") Then
                    as_vRetString = OEL
                    as_sb.AppendLine(String.Format("9OEL indicates 3 digit but the rate level does not agree: {0} ({1})", OEL, trayLevel))
                End If
            ElseIf as_strToken = "ALL" OrElse as_strToken = "FOR" Then
                ' ALL and FOR only count as keywords and check nothing.
                ab_CorrectFormat = True
                ' Check for all ADC definitions
            ElseIf as_strToken = "AADC" Then
                ab_CorrectFormat = True
                ' AADC needs letters that are not simple presort without machinable. Once MIXED
                ' has appeared, trayLevel must contain MAAD; otherwise it must contain ADC, and
                ' MAAD alone does not satisfy that substring.
                If soptions.PieceType <> "LETTER" OrElse soptions.SimplePresort AndAlso Not soptions.SimpleMachinable Then
                    as_vRetString = OEL
                    as_sb.AppendLine(String.Format("10OEL indicates AADC but the sort is not Automation or Machinable letters: {0}", OEL))
                ElseIf ab_isMixed5DigitADC Then
                    If -1 = trayLevel.IndexOf("MAAD") Then
                        as_vRetString = OEL
                        as_sb.AppendLine(String.Format("11OEL indicates MAAD but rate level does not agree: {0} ({1})", OEL, trayLevel))
                    End If
                ElseIf -1 = trayLevel.IndexOf("ADC") Then
                    as_vRetString = OEL
                    as_sb.AppendLine(String.Format("12OEL indicate ADC but the rate level does not agree: {0} ({1})", OEL, trayLevel))
                End If
            ElseIf as_strToken = "SCF" Then
                ab_CorrectFormat = True
                ' Crosscheck for SCF
                If -1 = trayLevel.IndexOf("SCF") Then
                    as_vRetString = OEL
                    as_sb.AppendLine(String.Format("15OEL indicates SCF but the rate level does not agree: {0} ({1})", OEL, trayLevel))
                End If
            ElseIf as_strToken = "ADC" Then
                ab_CorrectFormat = True
                ' On letters with Handling 3 or 2, the token gets message 13 and Continue For
                ' skips the tray level checks below, so one ADC token never gets two messages.
                If soptions.PieceType = "LETTER" Then
                    'this error does not occur on flats. 4/12/2012
                    If 3 = st_sortInfo(bundleSortNumber).Handling OrElse 2 = st_sortInfo(bundleSortNumber).Handling Then
                        as_vRetString = OEL
                        as_sb.AppendLine(String.Format("13OEL indicates ADC but the sort is Automation or Machinable letters... should be AADC: {0}", OEL))
                        Continue For
                    End If
                End If
                ' After MIXED, a trayLevel containing OMX or FSS is accepted as well as MADC.
                If ab_isMixed5DigitADC Then
                    If (-1 = trayLevel.IndexOf("MADC") AndAlso -1 = trayLevel.IndexOf("OMX") AndAlso -1 = trayLevel.IndexOf("FSS")) Then
                        as_vRetString = OEL
                        as_sb.AppendLine(String.Format("14OEL indicates MADC but the rate level does not agree: {0} ({1})", OEL, trayLevel))
                    End If
                ElseIf -1 = trayLevel.IndexOf("ADC") Then
                    as_vRetString = OEL
                    as_sb.AppendLine(String.Format("15OEL indicates ADC but the rate level does not agree: {0} ({1})", OEL, trayLevel))
                End If
            ElseIf as_strToken = "NDC" Then
                ab_CorrectFormat = True
                ' Works like the ADC test: MNDC, OMX or FSS after MIXED, otherwise any trayLevel
                ' containing NDC.
                If ab_isMixed5DigitADC Then
                    If -1 = trayLevel.IndexOf("MNDC") AndAlso -1 = trayLevel.IndexOf("OMX") AndAlso -1 = trayLevel.IndexOf("FSS") Then    ' 7/8/2011
                        as_vRetString = OEL
                        as_sb.AppendLine(String.Format("23OEL indicates MNDC but the rate level does not agree: {0} ({1})", OEL, trayLevel))  ' has been repeated
                    End If
                ElseIf -1 = trayLevel.IndexOf("NDC") Then
                    as_vRetString = OEL
                    as_sb.AppendLine(String.Format("24OEL indicates NDC but the rate level does not agree: {0} ({1})", OEL, trayLevel))
                End If
            ElseIf as_strToken = "MIXED" Then
                ab_CorrectFormat = True
                ' Sets the mixed flag before its own check, so a failed MIXED check still changes
                ' how the AADC, ADC and NDC tokens after it are judged.
                ab_isMixed5DigitADC = True
                If -1 = trayLevel.IndexOf("MADC") AndAlso -1 = trayLevel.IndexOf("MAAD") AndAlso -1 = trayLevel.IndexOf("OMX") AndAlso -1 = trayLevel.IndexOf("MNDC") AndAlso -1 = trayLevel.IndexOf("FSS") Then
                    as_vRetString = OEL
                    as_sb.AppendLine(String.Format("16OEL indicates mixed ADC but the rate level does not agree: {0} ({1})", OEL, trayLevel))
                End If
            Else
                ' Main logic section for dealing with tokens
                If Char.IsDigit(as_strToken.ToCharArray()(0)) Then
                    ' When the token is a digit make sure that the number agrees with the sort number made.
                    If as_strToken <> pkg_dest Then
                        ' Any token starting with a digit is taken as a zip and must equal
                        ' pkg_dest as a whole, so 12345 against a pkg_dest of 123 fails with
                        ' message 17.
                        as_vRetString = OEL
                        as_sb.AppendLine(String.Format("17OEL zip and package destination do not agree: {0} ({1})", OEL, pkg_dest))
                    Else
                        ab_ZipMatches = True
                    End If
                ElseIf carrierRouteNumber.ToCharArray()(0) = as_strToken.ToCharArray()(0) Then
                    ' Dealing with a carrier route.
                    If Not ab_isCarRte Then
                        ' A token is taken as a route when its first character matches the first
                        ' character of carrierRouteNumber, which must then be non-empty. The route
                        ' number is compared after skipping two characters of the token and one of
                        ' the record. For example token C-001 against route C001 compares 001 with
                        ' 001 and sets ab_ZipMatches.
                        as_vRetString = OEL
                        as_sb.AppendLine(String.Format("18OEL has a carrier route but this is not a carrier route record: {0}", OEL))
                    ElseIf 3 > as_strToken.Length Then
                        as_vRetString = OEL
                        as_sb.AppendLine(String.Format("19OEL is not a carrier route: {0} ({1})", OEL, as_strToken))
                    ElseIf as_strToken.Substring(2) <> carrierRouteNumber.Substring(1) Then
                        as_vRetString = OEL
                        as_sb.AppendLine(String.Format("20The OEL carrier route number does not agree with the carrier route number in record: {0} ({1})", OEL, carrierRouteNumber))
                    Else
                        ab_ZipMatches = True
                    End If
                Else
                    as_vRetString = OEL
                    ' Anything not recognised above, such as a misspelled keyword or a letter that
                    ' does not start the record's route, is reported with the token itself in the
                    ' message.
                    as_sb.AppendLine(String.Format("21The OEL has extra information that can't be resolved: {0} ({1})", OEL, as_strToken))
                End If
            End If
        Next
        ' Xor reports only lines that have exactly one of the two parts. "5-DIGIT" alone or
        ' "12345" alone fails, "5-DIGIT 12345" passes, and a line with neither part gets no
        ' message here.
        If ab_ZipMatches Xor ab_CorrectFormat Then
            as_sb.AppendLine("22The OEL has a missing component, either no zip or nothing but zip.")
            as_vRetString = OEL
            ' Test for the need for FSS token
        End If
        ' Checks the FSS need with rateLevel, while the FSSA to FSSH checks above use trayLevel.
        If rateLevel = "FSS" AndAlso Not ab_isFSS Then
            as_sb.AppendLine("23The bundle is FSS compatible but does not have an FSS token.")
            as_vRetString = OEL
        End If
        ' Length is an Integer that VB turns into a Boolean, so any non-zero length means at least
        ' one check failed and the message list is returned.
        If as_vRetString.Length Then
            Return as_sb.ToString     'was returning as_strOEL which prevented errors from being seen 4/11/2012
        Else
            Return String.Empty
        End If
    End Function
End Module
