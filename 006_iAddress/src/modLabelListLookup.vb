' Picks label-list codes for deposits, pallets and trays or bundles, and uses the tray/bundle code
' to build tray line text and to check that a package ZIP belongs in a container ZIP.
' GetLabelListDeposit and GetLabelListPallet stand alone, while GetLabelList is the core table
' that both CheckTrayLine1 and CheckZips call first. The two checks then look up CacheLabelList
' mappings keyed on the returned code. All three code-returning functions use "--" to mean no
' label list applies, and a String.Empty result is kept apart from it. GetLabelList also returns
' "originL201", which makes the two checks look up in reverse through the L201_DEST_TO_ORIGIN
' mapping. Option Compare Text makes every = and <> string comparison in the module
' case-insensitive, including the Left(...) prefix tests.
Option Compare Text

Module modLabelListLookup


    ''' <summary>
    ''' Maps a deposit entry level to a code, reading the mail class only for DADC and isASF only
    ''' for DNDC. Any other entry level returns String.Empty, and so does DADC with a class other
    ''' than 101, 102 or 103. soptions is only read. Example: entryLevel "dadc" with MailClass 103
    ''' gives "L004B", because the text comparison ignores case.
    ''' </summary>
    Public Function GetLabelListDeposit(ByRef soptions As USSortOptions, entryLevel As String, isASF As Boolean) As String
        Dim LabelList As String = String.Empty
        If "DSCF" = entryLevel Then
            LabelList = "L002C"
        ElseIf "DADC" = entryLevel Then
            If soptions.MailClass = 101 OrElse soptions.MailClass = 103 Then
                LabelList = "L004B"
            ElseIf soptions.MailClass = 102 Then
                LabelList = "L004C"
            End If
        ElseIf "DNDC" = entryLevel Then
            If isASF Then
                LabelList = "L602"
            Else
                LabelList = "L601"
            End If
        End If
        Return LabelList
    End Function

    ''' <summary>
    ''' Works in two stages: it sets one flag per known pallet level, then walks a priority chain.
    ''' In that chain an FSS/FSF prefix wins first, then the three Merged option combinations, then
    ''' the plain mail class. OMX, MADC and MNDC pallets that the chain leaves as "--" are given a
    ''' default code afterwards. palletLevel must be non-null and at least three characters long,
    ''' because Substring(0, 3) runs before any branch.
    ''' </summary>
    Public Function GetLabelListPallet(ByRef soptions As USSortOptions, palletLevel As String) As String
        Dim LabelList As String
        Dim isM5DS As Boolean = "M5DS" = palletLevel
        Dim isCR5S As Boolean = "CR5S" = palletLevel
        Dim is5DGS As Boolean = "5DGS" = palletLevel
        Dim isM5D As Boolean = "M5D" = palletLevel
        Dim isCR5 As Boolean = "CR5" = palletLevel
        Dim is5DG As Boolean = "5DG" = palletLevel
        ' FSS and FSF are prefix tests, so "FSS1" or "FSFX" also set them. Every other flag needs
        ' an exact, case-insensitive match.
        Dim isFSS As Boolean = "FSS" = palletLevel.Substring(0, 3)
        Dim isFSF As Boolean = "FSF" = palletLevel.Substring(0, 3)
        Dim is3DG As Boolean = "3DG" = palletLevel
        Dim isOSCF As Boolean = "OSCF" = palletLevel
        ' The P-prefixed variants PSCF, PNDC and PADC share the flags, and so the codes, of SCF,
        ' NDC and ADC.
        Dim isSCF As Boolean = "SCF" = palletLevel OrElse "PSCF" = palletLevel
        Dim isASF As Boolean = "ASF" = palletLevel
        Dim isNDC As Boolean = "NDC" = palletLevel OrElse "PNDC" = palletLevel
        Dim isAADC As Boolean = "AADC" = palletLevel
        Dim isADC As Boolean = "ADC" = palletLevel OrElse "PADC" = palletLevel
        Dim isOMX As Boolean = "OMX" = palletLevel
        Dim isMNDC As Boolean = "MNDC" = palletLevel
        Dim isMADC As Boolean = "MADC" = palletLevel

        ' This test comes before any option or class check, so these pallets get "--" whatever
        ' their options. None of them can also be OMX, MADC or MNDC, so none reaches the later
        ' fallbacks, and they end as "--".
        If isFSS OrElse isFSF Then
            LabelList = "--"
        ElseIf soptions.FivePercent AndAlso soptions.CityState AndAlso soptions.Merged Then
            ' The class 102 table gives L001 to the 5-digit scheme levels M5DS, CR5S and 5DGS. The
            ' other 5-digit levels get String.Empty, which the fallbacks at the end never
            ' overwrite because they only replace "--".
            If soptions.MailClass = 102 Then
                If isM5DS OrElse isCR5S OrElse is5DGS Then
                    LabelList = "L001"
                ElseIf isM5D OrElse isCR5 OrElse is5DG Then
                    LabelList = String.Empty
                ElseIf is3DG Then
                    LabelList = "L002A"
                ElseIf isSCF Then
                    LabelList = "L002C"
                ElseIf isADC Then
                    LabelList = "L004C"
                ElseIf isMADC Then
                    LabelList = "L009B"
                Else
                    ' An ADC-less class 101 MADC pallet does not come through here. An unmatched
                    ' class 102 level such as ASF or NDC does, and only OMX, MADC or MNDC pallets
                    ' are rescued afterwards.
                    LabelList = "--"
                End If
            ElseIf soptions.MailClass = 101 Then
                'We should never get any 5-digit BC in an automation sort
                If isM5DS OrElse isCR5S Then
                    ' In the class 101 table only M5DS and CR5S earn L001, so a 5DGS pallet ends
                    ' as "--". ASF and NDC/MNDC pallets get L602 and L601 instead of the ADC codes
                    ' used for class 102.
                    LabelList = "L001"
                ElseIf isM5D OrElse isCR5 OrElse is5DG Then
                    LabelList = String.Empty
                ElseIf is3DG Then
                    LabelList = "L002A"
                ElseIf isSCF Then
                    LabelList = "L002C"
                ElseIf isASF Then
                    LabelList = "L602"
                ElseIf isNDC OrElse isMNDC Then
                    LabelList = "L601"
                Else
                    LabelList = "--"
                End If
            Else 'ambiguous type of mail and cannot determine label list
                LabelList = "--"
            End If
        ElseIf soptions.FivePercent AndAlso soptions.Merged Then
            ' This branch and the CityState branch below repeat the class 102 and class 101 tables
            ' above line for line. Keeping the three Merged combinations consistent therefore
            ' needs the same edit in each copy.
            If soptions.MailClass = 102 Then
                If isM5DS OrElse isCR5S OrElse is5DGS Then
                    LabelList = "L001"
                ElseIf isM5D OrElse isCR5 OrElse is5DG Then
                    LabelList = ""
                ElseIf is3DG Then
                    LabelList = "L002A"
                ElseIf isSCF Then
                    LabelList = "L002C"
                ElseIf isADC Then
                    LabelList = "L004C"
                ElseIf isMADC Then
                    LabelList = "L009B"
                Else
                    LabelList = "--"
                End If
            ElseIf soptions.MailClass = 101 Then
                'We should never get any 5-digit BC in an automation sort
                If isM5DS OrElse isCR5S Then
                    LabelList = "L001"
                ElseIf isM5D OrElse isCR5 OrElse is5DG Then
                    LabelList = String.Empty
                ElseIf is3DG Then
                    LabelList = "L002A"
                ElseIf isSCF Then
                    LabelList = "L002C"
                ElseIf isASF Then
                    LabelList = "L602"
                ElseIf isNDC OrElse isMNDC Then
                    LabelList = "L601"
                Else
                    LabelList = "--"
                End If
            Else
                LabelList = "--"
            End If
        ElseIf soptions.CityState AndAlso soptions.Merged Then
            If soptions.MailClass = 102 Then
                ' Third copy of the Merged tables, reached when CityState and Merged are set but
                ' FivePercent is not.
                If isM5DS OrElse isCR5S OrElse is5DGS Then
                    LabelList = "L001"
                ElseIf isM5D OrElse isCR5 OrElse is5DG Then
                    LabelList = String.Empty
                ElseIf is3DG Then
                    LabelList = "L002A"
                ElseIf isSCF Then
                    LabelList = "L002C"
                ElseIf isADC Then
                    LabelList = "L004C"
                ElseIf isMADC Then
                    LabelList = "L009B"
                Else
                    LabelList = "--"
                End If
            ElseIf soptions.MailClass = 101 Then
                'We should never get any 5-digit BC in an automation sort
                If isM5DS OrElse isCR5S Then
                    LabelList = "L001"
                ElseIf isM5D OrElse isCR5 OrElse is5DG Then
                    LabelList = String.Empty
                ElseIf is3DG Then
                    LabelList = "L002A"
                ElseIf isSCF Then
                    LabelList = "L002C"
                ElseIf isASF Then
                    LabelList = "L602"
                ElseIf isNDC OrElse isMNDC Then
                    LabelList = "L601"
                Else
                    LabelList = "--"
                End If
            Else
                LabelList = "--"
            End If
        ElseIf soptions.MailClass = 100 Then
            'We should never get any 5-digit BC in an automation sort
            If is5DG Then
                ' For class 100 without a Merged option, only 5DG is blank, OSCF joins SCF at
                ' L002C and AADC gets L005. Any 5-digit scheme level falls to "--".
                LabelList = String.Empty
            ElseIf isOSCF OrElse isSCF Then
                LabelList = "L002C"
            ElseIf isAADC Then
                LabelList = "L005"
            ElseIf isADC Then
                ' An ADC pallet is the one place where class 100 looks at PieceType. PARCEL and
                ' IRREGULARPARCEL get L015, and every other piece type, including an empty one,
                ' gets L004A.
                If soptions.PieceType = "PARCEL" OrElse soptions.PieceType = "IRREGULARPARCEL" Then
                    LabelList = "L015"
                Else
                    LabelList = "L004A"
                End If
            ElseIf isOMX Then
                LabelList = "L201A"
            ElseIf isMADC Then
                LabelList = "L004A"
            Else
                LabelList = "--"
            End If
        ElseIf soptions.MailClass = 102 Then
            'We should never get any 5-digit BC in an automation sort
            If isM5DS OrElse isCR5S OrElse is5DGS Then
                ' This table is the same as the Merged class 102 table, so these codes do not
                ' depend on the option flags.
                LabelList = "L001"
            ElseIf isM5D OrElse isCR5 OrElse is5DG Then
                LabelList = String.Empty
            ElseIf is3DG Then
                LabelList = "L002A"
            ElseIf isSCF Then
                LabelList = "L002C"
            ElseIf isADC Then
                LabelList = "L004C"
            ElseIf isMADC Then
                LabelList = "L009B"
            Else
                LabelList = "--"
            End If
        ElseIf soptions.MailClass = 101 Then
            'We should never get any 5-digit BC in an automation sort
            If isCR5S Then
                ' Unlike the Merged class 101 table, only CR5S earns L001 and M5D/M5DS are not
                ' matched at all, so those pallets end as "--". NDC and MNDC reach the same L601
                ' through separate branches.
                LabelList = "L001"
            ElseIf isCR5 OrElse is5DG Then
                LabelList = String.Empty
            ElseIf is3DG Then
                LabelList = "L002A"
            ElseIf isSCF Then
                LabelList = "L002C"
            ElseIf isASF Then
                LabelList = "L602"
            ElseIf isNDC Then
                LabelList = "L601"
            ElseIf isMNDC Then
                LabelList = "L601"
            Else
                LabelList = "--"
            End If
        ElseIf soptions.MailClass = 103 Then
            ' Class 103 splits on PieceType. Irregular parcels use a table like class 102's but
            ' with ASF and NDC codes in place of ADC. Parcels get their own short table. Every
            ' other piece type uses the plain class 101 table.
            If soptions.PieceType = "IRREGULARPARCEL" Then
                'We should never get any 5-digit BC in an automation sort
                If isM5DS OrElse isCR5S OrElse is5DGS Then
                    LabelList = "L001"
                ElseIf isM5D OrElse isCR5 OrElse is5DG Then
                    LabelList = String.Empty
                ElseIf is3DG Then
                    LabelList = "L002A"
                ElseIf isSCF Then
                    LabelList = "L002C"
                ElseIf isASF Then
                    LabelList = "L602"
                ElseIf isNDC Then
                    LabelList = "L601"
                ElseIf isMNDC Then
                    LabelList = "L601"
                Else
                    LabelList = "--"
                End If
            ElseIf soptions.PieceType = "PARCEL" Then
                If is5DGS Then
                    ' Parcels use L606 for 5DGS and the L602NB variant for ASF. 3DG, SCF and ADC
                    ' pallets have no entry here and end as "--" unless a fallback applies.
                    LabelList = "L606"
                ElseIf is5DG Then
                    LabelList = String.Empty
                ElseIf isASF Then
                    LabelList = "L602NB"
                ElseIf isNDC Then
                    LabelList = "L601"
                ElseIf isMNDC Then
                    LabelList = "L601"
                Else
                    LabelList = "--"
                End If
            Else 'I think this will always be “applicable” mail and “automation prices” even though it won’t all be “presorted at automation prices”
                'We should never get any 5-digit BC in an automation sort
                If isCR5S Then
                    LabelList = "L001"
                ElseIf isCR5 OrElse is5DG Then
                    LabelList = String.Empty
                ElseIf is3DG Then
                    LabelList = "L002A"
                ElseIf isSCF Then
                    LabelList = "L002C"
                ElseIf isASF Then
                    LabelList = "L602"
                ElseIf isNDC Then
                    LabelList = "L601"
                ElseIf isMNDC Then
                    LabelList = "L601"
                Else
                    LabelList = "--"
                End If
            End If
        Else
            ' A class outside 100 to 103, with no Merged combination set, yields "--". The
            ' OMX/MADC/MNDC fallbacks below still apply to it.
            LabelList = "--"
        End If
        ' These three fallbacks run after every branch and replace only "--", so a code or
        ' String.Empty chosen above is kept. Example: class 100 without Merged options and
        ' palletLevel "MNDC" reaches the class 100 Else branch as "--", and then becomes "L601" at
        ' the third check.
        If isOMX AndAlso "--" = LabelList Then 'this is SCF/DDU -> DSCF   NOTE That this is just as a safety 
            LabelList = "L201A"
        End If
        ' Example: a class 101 MADC pallet under any Merged option has no MADC entry, so its "--"
        ' becomes "L004C" here.
        If isMADC AndAlso "--" = LabelList Then 'this is SCF/DDU -> DSCF   NOTE That this is just as a safety 
            LabelList = "L004C"
        End If
        If isMNDC AndAlso "--" = LabelList Then 'this is SCF/DDU -> DSCF   NOTE That this is just as a safety 
            LabelList = "L601"
        End If
        Return LabelList
    End Function

    ''' <summary>
    ''' Returns the label-list code for a tray or bundle. It first folds sortLevel aliases, then
    ''' selects by PieceType, MailClass, handling value and finally sortLevel. CheckTrayLine1 turns
    ''' "--" into empty text and CheckZips rejects it. For String.Empty, CheckZips requires matching
    ''' 5-digit ZIPs, and CheckTrayLine1 uses the city-state table unless the level is OMX.
    ''' "originL201" sends both callers through the L201_DEST_TO_ORIGIN mapping.
    ''' </summary>
    Public Function GetLabelList(ByRef soptions As USSortOptions, sortLevel As String, getBundle As String, ByRef sortInfo() As SortInfo,
                                 sortNumber As Integer, gBIndicator As String, entryLevel As String) As String
        ' isOneTray is true only when getBundle is "BUNDLE" and gBIndicator is "B". CheckTrayLine1
        ' passes "G", so it never sees the one-tray variants such as L008_L002A.
        Dim isOneTray As Boolean = ("BUNDLE" = getBundle AndAlso "B" = gBIndicator)
        Dim LabelList As String = String.Empty
        ' Without a sortInfo array, handling is -1, which matches none of the numbered handling
        ' tests, so each class uses its final Else table. Irregular parcels of class 101 have only
        ' a handling 4 table, so for them the result stays String.Empty. When sortInfo is given,
        ' sortNumber must be a valid index into it.
        Dim handling As Integer = If(sortInfo Is Nothing, -1, sortInfo(sortNumber).Handling)

        'Use GetLabelListPallet for Pallet Labels
        If "ECRLOT" = sortLevel OrElse "ECRWSHP" = sortLevel OrElse "ECRWSH" = sortLevel OrElse
            "ECRWSS" = sortLevel OrElse "CRD" = sortLevel OrElse "CR5" = sortLevel Then
            ' sortLevel is passed by value, so this aliasing changes only the local copy, and
            ' callers still test the original level themselves. Examples: "ECRWSS" and "CR5" both
            ' become "CR", "FIRM" and "M5D" become "5DG", and "MAADC" becomes "MAAD".
            sortLevel = "CR"
        ElseIf "FIRM" = sortLevel Then
            sortLevel = "5DG"
        ElseIf "M5D" = sortLevel Then
            sortLevel = "5DG"
        ElseIf "M3DS" = sortLevel Then
            sortLevel = "3DGS"
        ElseIf "M3D" = sortLevel Then
            sortLevel = "3DG"
        ElseIf "MAADC" = sortLevel Then
            sortLevel = "MAAD"
        End If

        ' FSS and FSF are exact matches here, unlike the prefix test in GetLabelListPallet, and
        ' they are tested before PieceType, so they give "--" for every piece type.
        If "FSS" = sortLevel OrElse "FSF" = sortLevel Then
            LabelList = "--" 'We should never get any 5-digit BC in an automation sort
        ElseIf soptions.PieceType = "LETTER" OrElse soptions.PieceType = "CARD" Then
            If soptions.MailClass = 100 Then
                ' Class 100 letters and cards use three tables. Handling 2 adds L012 for 5DGS and
                ' L002B1 for 3-digit levels. Handling 3 turns both 5-digit levels to "--". Other
                ' handling values use ADC/MADC codes (L004A, L201B) instead of AADC/MAAD ones.
                If 2 = handling Then
                    If "5DGS" = sortLevel Then
                        LabelList = "L012"
                    ElseIf "5DG" = sortLevel Then 'Condition MUST BE BEFORE 3DG since it's 3 digits
                        LabelList = String.Empty
                    ElseIf "CR3" = sortLevel Then
                        LabelList = "L002B1"
                    ElseIf "3DG" = sortLevel.Substring(0, 3) Then
                        LabelList = "L002B1"
                    ElseIf "SCF" = sortLevel Then
                        LabelList = "--"
                    ElseIf "AADC" = sortLevel Then
                        LabelList = "L005"
                    ElseIf "OMX" = sortLevel Then
                        LabelList = "L201B"
                    ElseIf "MAAD" = sortLevel Then
                        LabelList = "L201B"
                    Else
                        LabelList = "--"
                    End If
                ElseIf 3 = handling Then
                    If "5DGS" = sortLevel Then
                        LabelList = "--"
                    ElseIf "5DG" = sortLevel Then 'Condition MUST BE BEFORE 3DG since it's 3 digits
                        LabelList = "--"
                    ElseIf "CR3" = sortLevel Then
                        LabelList = "L002A"
                    ElseIf "3DG" = sortLevel.Substring(0, 3) Then
                        LabelList = "L002A"
                    ElseIf "SCF" = sortLevel Then
                        LabelList = "--"
                    ElseIf "AADC" = sortLevel Then
                        LabelList = "L005"
                    ElseIf "MAAD" = sortLevel Then
                        LabelList = "L201B"
                    Else
                        LabelList = "--"
                    End If
                Else
                    If "CR" = sortLevel Then
                        LabelList = String.Empty
                    ElseIf "5DGS" = sortLevel Then
                        LabelList = "--"
                    ElseIf "5DG" = sortLevel Then 'Condition MUST BE BEFORE 3DG since it's 3 digits
                        LabelList = String.Empty
                    ElseIf "CR3" = sortLevel Then
                        LabelList = "L002A"
                    ElseIf "3DG" = sortLevel.Substring(0, 3) Then
                        LabelList = "L002A"
                    ElseIf "SCF" = sortLevel Then
                        LabelList = "--"
                    ElseIf "ADC" = sortLevel Then
                        LabelList = "L004A"
                    ElseIf "MADC" = sortLevel Then
                        LabelList = "L201B"
                    Else
                        LabelList = "--"
                    End If
                End If
            ElseIf soptions.MailClass = 101 Then
                If 2 = handling Then
                    If "CR" = sortLevel Then
                        LabelList = String.Empty
                    ElseIf "5DGS" = sortLevel Then
                        LabelList = "L012"
                    ElseIf "5DG" = sortLevel Then 'Condition MUST BE BEFORE 3DG since it's 3 digits
                        LabelList = String.Empty
                    ElseIf "CR3" = sortLevel Then
                        LabelList = "L002B2"
                    ElseIf "3DG" = sortLevel.Substring(0, 3) Then
                        LabelList = "L002B2"
                    ElseIf "SCF" = sortLevel Then
                        LabelList = "--"
                    ElseIf "AADC" = sortLevel Then
                        LabelList = "L005"
                    ElseIf "MAAD" = sortLevel Then
                        ' For the mixed AADC level in class 101, the entry level picks the code:
                        ' DNDC gives L010, and any other entry level, including an empty one,
                        ' gives L009A.
                        If entryLevel = "DNDC" Then
                            LabelList = "L010"
                        Else
                            LabelList = "L009A"
                        End If
                    Else
                        LabelList = "--"
                    End If
                ElseIf 3 = handling Then
                    If "5DGS" = sortLevel Then
                        LabelList = "--"
                    ElseIf "5DG" = sortLevel Then 'Condition MUST BE BEFORE 3DG since it's 3 digits
                        LabelList = "--"
                    ElseIf "CR3" = sortLevel Then
                        LabelList = "L002A"
                    ElseIf "3DG" = sortLevel.Substring(0, 3) Then
                        LabelList = "L002A"
                    ElseIf "SCF" = sortLevel Then
                        LabelList = "--"
                    ElseIf "AADC" = sortLevel Then
                        LabelList = "L005"
                    ElseIf "MAAD" = sortLevel Then
                        If entryLevel = "DNDC" Then
                            LabelList = "L010"
                        Else
                            LabelList = "L009A"
                        End If
                    Else
                        LabelList = "--"
                    End If
                ElseIf 1 = handling Then
                    ' Handling 1 for class 101 letters has no SCF, ADC or AADC entries, so those
                    ' levels get "--". A one-tray bundle turns 5DG and 3DG-prefixed levels into
                    ' "--" as well.
                    If "CR" = sortLevel Then
                        LabelList = String.Empty
                    ElseIf "5DGS" = sortLevel Then
                        LabelList = "--"
                    ElseIf "5DG" = sortLevel Then 'Condition MUST BE BEFORE 3DG since it's 3 digits
                        If isOneTray Then
                            LabelList = "--"
                        Else
                            LabelList = String.Empty
                        End If
                    ElseIf "CR5" = sortLevel Then
                        LabelList = String.Empty
                    ElseIf "CR3" = sortLevel Then
                        LabelList = "L002A"
                    ElseIf "3DG" = sortLevel.Substring(0, 3) Then
                        If isOneTray Then
                            LabelList = "--"
                        Else
                            LabelList = "L002A"
                        End If
                    Else
                        LabelList = "--"
                    End If
                Else
                    If "5DGS" = sortLevel Then
                        LabelList = "--"
                    ElseIf "5DG" = sortLevel Then 'Condition MUST BE BEFORE 3DG since it's 3 digits
                        LabelList = String.Empty
                    ElseIf "CR3" = sortLevel Then
                        LabelList = "L002A"
                    ElseIf "3DG" = sortLevel.Substring(0, 3) Then
                        LabelList = "L002A"
                    ElseIf "SCF" = sortLevel Then
                        LabelList = "--"
                    ElseIf "ADC" = sortLevel Then
                        LabelList = "L004B"
                    ElseIf "MADC" = sortLevel Then
                        If entryLevel = "DNDC" Then
                            LabelList = "L010"
                        Else
                            LabelList = "L009A"
                        End If
                    Else
                        LabelList = "--"
                    End If
                End If
            ElseIf soptions.MailClass = 102 Then
                ' Class 102 letters differ by handling only in the 3-digit code (L002B2 for
                ' handling 2, L002A otherwise) and in which mixed level is listed (AADC/MAAD
                ' versus ADC/MADC). 5DGS gets L012 in both tables.
                If 2 = handling Then
                    If "CR" = sortLevel Then
                        LabelList = String.Empty
                    ElseIf "5DGS" = sortLevel Then
                        LabelList = "L012"
                    ElseIf "5DG" = sortLevel Then 'Condition MUST BE BEFORE 3DG since it's 3 digits
                        LabelList = String.Empty
                    ElseIf "CR3" = sortLevel Then
                        LabelList = "L002B2"
                    ElseIf "3DG" = sortLevel.Substring(0, 3) Then
                        LabelList = "L002B2"
                    ElseIf "SCF" = sortLevel Then
                        LabelList = "--"
                    ElseIf "AADC" = sortLevel Then
                        LabelList = "L005"
                    ElseIf "MAAD" = sortLevel Then
                        LabelList = "L009B"
                    Else
                        LabelList = "--"
                    End If
                Else
                    If "CR" = sortLevel Then
                        LabelList = String.Empty
                    ElseIf "5DGS" = sortLevel Then
                        LabelList = "L012"
                    ElseIf "5DG" = sortLevel Then 'Condition MUST BE BEFORE 3DG since it's 3 digits
                        LabelList = String.Empty
                    ElseIf "CR3" = sortLevel Then
                        LabelList = "L002A"
                    ElseIf "3DG" = sortLevel.Substring(0, 3) Then
                        LabelList = "L002A"
                    ElseIf "SCF" = sortLevel Then
                        LabelList = "--"
                    ElseIf "ADC" = sortLevel Then
                        LabelList = "L004C"
                    ElseIf "MADC" = sortLevel Then
                        LabelList = "L009B"
                    Else
                        LabelList = "--"
                    End If
                End If
            ElseIf soptions.MailClass = 103 Then
                ' For class 103 letters and cards, every listed level returns String.Empty in all
                ' three handling tables. Only levels missing from the lists produce "--".
                If 2 = handling Then
                    If "5DGS" = sortLevel Then
                        LabelList = String.Empty
                    ElseIf "5DG" = sortLevel Then ' should be before 3DG because it's actually 3 digits in length
                        LabelList = String.Empty
                    ElseIf "CR3" = sortLevel Then
                        LabelList = String.Empty
                    ElseIf "3DG" = sortLevel.Substring(0, 3) Then
                        LabelList = String.Empty
                    ElseIf "SCF" = sortLevel Then
                        LabelList = String.Empty
                    ElseIf "ADC" = sortLevel Then
                        LabelList = String.Empty
                    ElseIf "MADC" = sortLevel Then
                        LabelList = String.Empty
                    Else
                        LabelList = "--"
                    End If
                ElseIf 3 = handling Then
                    If "5DGS" = sortLevel Then
                        LabelList = String.Empty
                    ElseIf "5DG" = sortLevel Then ' should be before 3DG because it's actually 3 digits in length
                        LabelList = String.Empty
                    ElseIf "CR3" = sortLevel Then
                        LabelList = String.Empty
                    ElseIf "3DG" = sortLevel.Substring(0, 3) Then
                        LabelList = String.Empty
                    ElseIf "SCF" = sortLevel Then
                        LabelList = String.Empty
                    ElseIf "ADC" = sortLevel Then
                        LabelList = String.Empty
                    ElseIf "MADC" = sortLevel Then
                        LabelList = String.Empty
                    Else
                        LabelList = "--"
                    End If
                Else
                    If "5DGS" = sortLevel Then
                        LabelList = String.Empty
                    ElseIf "5DG" = sortLevel Then ' should be before 3DG because it's actually 3 digits in length
                        LabelList = String.Empty
                    ElseIf "CR3" = sortLevel Then
                        LabelList = String.Empty
                    ElseIf "3DG" = sortLevel.Substring(0, 3) Then
                        LabelList = String.Empty
                    ElseIf "SCF" = sortLevel Then
                        LabelList = String.Empty
                    ElseIf "ADC" = sortLevel Then
                        LabelList = String.Empty
                    ElseIf "MADC" = sortLevel Then
                        LabelList = String.Empty
                    Else
                        LabelList = "--"
                    End If
                End If
            Else
                ' A letter or card whose class is outside 100 to 103 returns String.Empty rather
                ' than "--", so CheckZips checks it as a same-ZIP move instead of rejecting it.
                LabelList = String.Empty
            End If
        ElseIf soptions.PieceType = "FLAT" Then
            If soptions.MailClass = 100 Then
                ' For class 100 flats the handling 2 table and the table that follows hold the
                ' same codes, so handling does not change the result.
                If 2 = handling Then
                    If "CR" = sortLevel Then
                        LabelList = ""
                    ElseIf "5DGS" = sortLevel Then
                        LabelList = "--"
                    ElseIf "5DG" = sortLevel Then 'Condition MUST BE BEFORE 3DG since it's 3 digits
                        LabelList = ""
                    ElseIf "CR3" = sortLevel Then
                        LabelList = "L002A"
                    ElseIf "3DG" = sortLevel.Substring(0, 3) Then
                        LabelList = "L002A"
                    ElseIf "SCF" = sortLevel Then
                        LabelList = "--"
                    ElseIf "ADC" = sortLevel Then
                        LabelList = "L004A"
                    ElseIf "MADC" = sortLevel Then
                        LabelList = "L201B"
                    Else
                        LabelList = "--"
                    End If
                ElseIf "CR" = sortLevel Then
                    LabelList = ""
                ElseIf "5DGS" = sortLevel Then
                    LabelList = "--"
                ElseIf "5DG" = sortLevel Then 'Condition MUST BE BEFORE 3DG since it's 3 digits
                    LabelList = ""
                ElseIf "CR3" = sortLevel Then
                    LabelList = "L002A"
                ElseIf "3DG" = sortLevel.Substring(0, 3) Then
                    LabelList = "L002A"
                ElseIf "SCF" = sortLevel Then
                    LabelList = "--"
                ElseIf "ADC" = sortLevel Then
                    LabelList = "L004A"
                ElseIf "MADC" = sortLevel Then
                    LabelList = "L201B"
                Else
                    LabelList = "--"
                End If
            ElseIf soptions.MailClass = 101 Then
                'Let's think about this logically.. We only get 2 3 or 5 digit packages in an automation presort for 101, so what label lists would we not use?
                'obviosly, the ones that use those lettters..
                '5DG (L001), CR5S (L001), 5DGS (L001)
                'The rest (3DG. SCF, ASF, NDC, ADC) are acceptable to release prior
                If 1 = handling OrElse 6 = handling Then
                    If "CR" = sortLevel Then
                        LabelList = ""
                    ElseIf "CR5S" = sortLevel OrElse "M5DS" = sortLevel OrElse "5DGS" = sortLevel Then
                        LabelList = "L001"
                    ElseIf "5DG" = sortLevel Then 'Condition MUST BE BEFORE 3DG since it's 3 digits
                        LabelList = ""
                    ElseIf "CR3" = sortLevel Then
                        LabelList = "--"
                    ElseIf "3DG" = sortLevel.Substring(0, 3) Then
                        If isOneTray Then
                            LabelList = "--"
                        Else
                            LabelList = "L002A"
                        End If
                    ElseIf "SCF" = sortLevel Then
                        LabelList = "--"
                    ElseIf "ADC" = sortLevel Then
                        LabelList = "L004B"
                    ElseIf "OMX" = sortLevel Then
                        LabelList = "--"
                    ElseIf "MADC" = sortLevel Then
                        LabelList = "L009A"
                    Else
                        LabelList = "--"
                    End If
                ElseIf 2 = handling Then
                    ' Handling 2 uses L007 for 5DGS. A one-tray CR3 or 3DGS bundle gets the
                    ' combined code "L008_L002A", which CheckZips accepts without a mapping when
                    ' the output ZIP equals the shortened input ZIP.
                    If "CR" = sortLevel Then
                        LabelList = ""
                    ElseIf "5DGS" = sortLevel Then
                        LabelList = "L007"
                    ElseIf "5DG" = sortLevel Then 'Condition MUST BE BEFORE 3DG since it's 3 digits
                        LabelList = ""
                    ElseIf "CR3" = sortLevel Then
                        If isOneTray Then
                            LabelList = "L008_L002A"
                        Else
                            LabelList = "L002A"
                        End If
                    ElseIf "3DGS" = sortLevel Then
                        If isOneTray Then
                            LabelList = "L008_L002A"
                        Else
                            LabelList = "L002A"
                        End If
                    ElseIf "3DG" = sortLevel.Substring(0, 3) Then
                        LabelList = "L002A"
                    ElseIf "SCF" = sortLevel Then
                        LabelList = "--"
                    ElseIf "ADC" = sortLevel Then
                        LabelList = "L004B"
                    ElseIf "OMX" = sortLevel Then
                        LabelList = "--"
                    ElseIf "MADC" = sortLevel Then
                        LabelList = "L009A"
                    Else
                        LabelList = "--"
                    End If
                Else
                    If "CR" = sortLevel Then
                        LabelList = ""
                    ElseIf "5DGS" = sortLevel Then
                        LabelList = "L007"
                    ElseIf "5DG" = sortLevel Then 'Condition MUST BE BEFORE 3DG since it's 3 digits
                        LabelList = ""
                    ElseIf "CR3" = sortLevel Then
                        If isOneTray Then
                            LabelList = "L008_L002A"
                        Else
                            LabelList = "L002A"
                        End If
                    ElseIf "3DG" = sortLevel.Substring(0, 3) Then
                        If isOneTray Then
                            LabelList = "L008_L002A"
                        Else
                            LabelList = "L002A"
                        End If
                    ElseIf "SCF" = sortLevel Then
                        LabelList = "--"
                    ElseIf "ADC" = sortLevel Then
                        LabelList = "L004B"
                    ElseIf "OMX" = sortLevel Then
                        LabelList = "--"
                    ElseIf "MADC" = sortLevel Then
                        LabelList = "L009A"
                    Else
                        LabelList = "--"
                    End If
                End If
            ElseIf soptions.MailClass = 102 Then
                ' For class 102 flats, SCF gets L002C and OMX gets "originL201", so the OMX check
                ' in both callers goes through the destination-to-origin mapping. In handling 2
                ' the one-tray choice applies only to 3DG-prefixed levels.
                If 2 = handling Then
                    If "CR" = sortLevel Then
                        LabelList = ""
                    ElseIf "M5DS" = sortLevel Then
                        LabelList = "L001"
                    ElseIf "5DGS" = sortLevel Then
                        LabelList = "L007"
                    ElseIf "5DG" = sortLevel Then 'Condition MUST BE BEFORE 3DG since it's 3 digits
                        LabelList = ""
                    ElseIf "CR3" = sortLevel Then
                        LabelList = "L002A"
                    ElseIf "3DG" = sortLevel.Substring(0, 3) Then
                        If isOneTray Then
                            LabelList = "L008_L002A"
                        Else
                            LabelList = "L002A"
                        End If
                    ElseIf "SCF" = sortLevel Then
                        LabelList = "L002C"
                    ElseIf "ADC" = sortLevel Then
                        LabelList = "L004C"
                    ElseIf "OMX" = sortLevel Then
                        LabelList = "originL201"
                    ElseIf "MADC" = sortLevel Then
                        LabelList = "L009B"
                    Else
                        LabelList = "--"
                    End If
                Else
                    If "CR" = sortLevel Then
                        LabelList = ""
                    ElseIf "CR5S" = sortLevel OrElse "M5DS" = sortLevel Then
                        LabelList = "L001"
                    ElseIf "5DGS" = sortLevel Then
                        LabelList = "L007"
                    ElseIf "5DG" = sortLevel OrElse "M5D" = sortLevel Then 'Condition MUST BE BEFORE 3DG since it's 3 digits
                        LabelList = ""
                    ElseIf "CR3" = sortLevel Then
                        LabelList = "L002A"
                    ElseIf "3DG" = sortLevel.Substring(0, 3) OrElse "M3D" = sortLevel.Substring(0, 3) Then
                        'TTS facilities should not use single tray release prior L008_L002A only under specific situations:
                        '   the offering facility 3D facility is in the unit of issuance
                        '   Mail is isuued in a tray, is rated at dest entry prices (that is, entered at a level higher than the sort tray level)
                        '   The Entry level is below the SCF
                        If soptions.ForceSortType = "TRAY" AndAlso soptions.USContainerTypeCode = "E" Then
                            If isOneTray Then
                                LabelList = "L008_L002A"
                            Else
                                LabelList = "L002A"
                            End If
                        ElseIf isOneTray AndAlso Not soptions.FlatDoesntQualifyMachinable Then
                            LabelList = "L008_L002A"
                        Else
                            LabelList = "L002A"
                        End If
                    ElseIf "SCF" = sortLevel Then
                        LabelList = "L002C"
                    ElseIf "ADC" = sortLevel Then
                        LabelList = "L004C"
                    ElseIf "OMX" = sortLevel Then
                        LabelList = "originL201"
                    ElseIf "MADC" = sortLevel Then
                        LabelList = "L009B"
                    Else
                        LabelList = "--"
                    End If
                End If
            ElseIf soptions.MailClass = 103 Then
                ' Class 103 flats map SCF to L005 in all three tables. Handling 2 tests SCF by
                ' prefix, so any level starting with "SCF" qualifies there. Only the last table
                ' maps NDC and MNDC to L601 and CR5S to L001.
                If 2 = handling Then
                    If "5DGS" = sortLevel Then
                        LabelList = "L007"
                    ElseIf "5DG" = sortLevel Then 'Condition MUST BE BEFORE 3DG since it's 3 digits
                        LabelList = ""
                    ElseIf "3DGS" = sortLevel Then
                        If isOneTray Then
                            LabelList = "L008_L002A"
                        Else
                            LabelList = "L002A"
                        End If
                    ElseIf "CR3" = sortLevel Then
                        LabelList = "L002A"
                    ElseIf "3DG" = sortLevel.Substring(0, 3) Then
                        LabelList = "L002A"
                    ElseIf "SCF" = sortLevel.Substring(0, 3) Then
                        LabelList = "L005"
                    ElseIf "ADC" = sortLevel Then
                        LabelList = "L004B"
                    ElseIf "MADC" = sortLevel Then
                        LabelList = "L009A"
                    Else
                        LabelList = "--"
                    End If
                ElseIf 3 = handling Then
                    If "CR" = sortLevel Then
                        LabelList = ""
                    ElseIf "5DGS" = sortLevel Then
                        LabelList = "L007"
                    ElseIf "5DG" = sortLevel Then 'Condition MUST BE BEFORE 3DG since it's 3 digits
                        LabelList = ""
                    ElseIf "CR3" = sortLevel Then
                        LabelList = "L002A"
                    ElseIf "3DGS" = sortLevel Then
                        If isOneTray Then
                            LabelList = "L008_L002A"
                        Else
                            LabelList = "L002A"
                        End If
                    ElseIf "3DG" = sortLevel.Substring(0, 3) Then
                        LabelList = "L002A"
                    ElseIf "SCF" = sortLevel Then
                        LabelList = "L005"
                    ElseIf "ADC" = sortLevel Then
                        LabelList = "L004B"
                    ElseIf "MADC" = sortLevel Then
                        LabelList = "L009A"
                    Else
                        LabelList = "--"
                    End If
                Else
                    If "CR" = sortLevel Then
                        LabelList = ""
                    ElseIf "CR5S" = sortLevel Then
                        LabelList = "L001"
                    ElseIf "5DGS" = sortLevel Then
                        LabelList = "L007"
                    ElseIf "5DG" = sortLevel Then 'Condition MUST BE BEFORE 3DG since it's 3 digits
                        LabelList = ""
                    ElseIf "CR3" = sortLevel Then
                        LabelList = "L002A"
                    ElseIf "3DGS" = sortLevel Then
                        If isOneTray Then
                            LabelList = "L008_L002A"
                        Else
                            LabelList = "L002A"
                        End If
                    ElseIf "3DG" = sortLevel.Substring(0, 3) Then
                        LabelList = "L002A"
                    ElseIf "SCF" = sortLevel Then
                        LabelList = "L005"
                    ElseIf "ADC" = sortLevel Then
                        LabelList = "L004B"
                    ElseIf "NDC" = sortLevel Then
                        LabelList = "L601"
                    ElseIf "MADC" = sortLevel Then
                        LabelList = "L009A"
                    ElseIf "MNDC" = sortLevel Then
                        LabelList = "L601"
                    Else
                        LabelList = "--"
                    End If
                End If
            Else
                LabelList = "--"
            End If
        ElseIf soptions.PieceType = "PARCEL" Then
            ' Class 100 parcels ignore handling. ADC gets L015 and 5DGS gets L606, while SCF and
            ' OMX give "--".
            If soptions.MailClass = 100 Then
                If "CR" = sortLevel Then
                    LabelList = ""
                ElseIf "5DGS" = sortLevel Then
                    LabelList = "L606"
                ElseIf "5DG" = sortLevel Then 'Condition MUST BE BEFORE 3DG since it's 3 digits
                    LabelList = ""
                ElseIf "CR3" = sortLevel Then
                    LabelList = "L002A"
                ElseIf "3DG" = sortLevel.Substring(0, 3) Then
                    LabelList = "L002A"
                ElseIf "SCF" = sortLevel Then
                    LabelList = "--"
                ElseIf "ADC" = sortLevel Then
                    LabelList = "L015"
                ElseIf "OMX" = sortLevel Then
                    LabelList = "--"
                ElseIf "MADC" = sortLevel Then
                    LabelList = "L201B"
                Else
                    LabelList = "--"
                End If
            ElseIf soptions.MailClass = 101 Then
                ' Under handling 3, unlisted class 101 parcel levels fall to String.Empty instead
                ' of "--", so CheckZips checks them as same-ZIP moves. The other handling values
                ' list SCF and ONDC and reject unlisted levels with "--".
                If 3 = handling Then
                    If "CR" = sortLevel Then
                        LabelList = ""
                    ElseIf "5DGS" = sortLevel Then
                        LabelList = "L606"
                    ElseIf "5DG" = sortLevel Then 'Condition MUST BE BEFORE 3DG since it's 3 digits
                        LabelList = ""
                    ElseIf "CR3" = sortLevel Then
                        LabelList = ""
                    ElseIf "ASF" = sortLevel Then
                        LabelList = "L602"
                    ElseIf "NDC" = sortLevel Then
                        LabelList = "L601"
                    ElseIf "MNDC" = sortLevel Then
                        LabelList = "L601"
                    Else
                        LabelList = ""
                    End If
                Else
                    If "CR" = sortLevel Then
                        LabelList = ""
                    ElseIf "5DGS" = sortLevel Then
                        LabelList = "L606"
                    ElseIf "5DG" = sortLevel Then 'Condition MUST BE BEFORE 3DG since it's 3 digits
                        LabelList = ""
                    ElseIf "SCF" = sortLevel Then
                        LabelList = "L002C"
                    ElseIf "ASF" = sortLevel Then
                        LabelList = "L602"
                    ElseIf "NDC" = sortLevel Then
                        LabelList = "L601"
                    ElseIf "ONDC" = sortLevel Then
                        LabelList = "L601"
                    ElseIf "MNDC" = sortLevel Then
                        LabelList = "L601"
                    Else
                        LabelList = "--"
                    End If
                End If
            ElseIf soptions.MailClass = 103 Then
                ' Class 103 parcels ignore handling, and only 5DGS, 5DG, ASF, NDC and MNDC are
                ' accepted.
                If "5DGS" = sortLevel Then
                    LabelList = "L606" 'this is OFF5D to 5DG
                ElseIf "5DG" = sortLevel Then 'Condition MUST BE BEFORE 3DG since it's 3 digits
                    LabelList = ""
                ElseIf "ASF" = sortLevel Then
                    LabelList = "L602" 'this is SCF to ASF
                ElseIf "NDC" = sortLevel Then ' BC_IPP  Intra State Destination Bulk Mail Center (DBMC) mail for PP should go to DDUN 
                    LabelList = "L601"
                ElseIf "MNDC" = sortLevel Then ' BC_IPP  Intra State Destination Bulk Mail Center (DBMC) mail for PP should go to DDUN
                    LabelList = "L601"
                Else
                    LabelList = "--"
                End If
            Else
                LabelList = "--"
            End If
        ElseIf soptions.PieceType = "IRREGULARPARCEL" Then 'Volumes # S980-I770

            ' Class 101 irregular parcels have a table only for handling 4. Any other handling,
            ' including -1 when sortInfo is Nothing, leaves the initial String.Empty.
            If soptions.MailClass = 101 Then

                '    L606 is Applicable to parcels presorted 100% to at least SCF for first-class mail only, effective August 2, 2003.
                '   5DG - FC - None of the above labels will apply - L001 or OPTIONAL L601
                '   CR5 - FC - None of the above labels will apply - L001 or OPTIONAL L601
                '  Parcels which are presorted at least to the machinable level are not eligible for (L605). They are eligible for (R905)
                '   Applicable lists appear in R913 (AADC CR/5D to DMM Asf BMC, R916 (Intra-SCF 5D to DMM Asf BMC) and R914 (Intra-SCF 5D to DMM NDC/SCF)        

                If 4 = handling Then

                    If "CR" = sortLevel Then
                        LabelList = ""
                    ElseIf "CR5" = sortLevel Then
                        LabelList = ""
                    ElseIf "5DGS" = sortLevel Then
                        LabelList = "L606" 'this is OFF5D to 5DG
                    ElseIf "5DG" = sortLevel Then 'Condition MUST BE BEFORE 3DG since it's 3 digits
                        LabelList = ""
                    ElseIf "SCF" = sortLevel Then
                        LabelList = "L002C"
                    ElseIf "ASF" = sortLevel Then
                        LabelList = "L602"
                    ElseIf "NDC" = sortLevel Then
                        LabelList = "L601"
                    ElseIf "ONDC" = sortLevel Then
                        LabelList = "L601"
                    ElseIf "MNDC" = sortLevel Then
                        LabelList = "L601"
                    Else
                        LabelList = "--"
                    End If
                End If
            ElseIf soptions.MailClass = 103 Then
                ' Class 103 irregular parcels ignore handling. Their MADC level gets L009B, where
                ' class 103 flats get L009A.
                If "5DGS" = sortLevel Then
                    LabelList = "L606"
                ElseIf "5DG" = sortLevel Then 'Condition MUST BE BEFORE 3DG since it's 3 digits
                    LabelList = ""
                ElseIf "3DG" = sortLevel.Substring(0, 3) Then
                    LabelList = "L002A"
                ElseIf "SCF" = sortLevel Then
                    LabelList = "L005"
                ElseIf "ADC" = sortLevel Then
                    LabelList = "L004B"
                ElseIf "MADC" = sortLevel Then
                    LabelList = "L009B"
                Else
                    LabelList = "--"
                End If
            Else
                LabelList = "--"
            End If
        Else
            ' Any other PieceType, including an empty one, gives "--".
            LabelList = "--"
        End If
        Return LabelList
    End Function

    ''' <summary>
    ''' Builds the first line of a tray label as "ID STATE ZIP" text, either from the CacheLabelList
    ''' mappings for the chosen code or from the preferred city-state table, then trims and
    ''' re-prefixes it. It returns empty when GetLabelList gives "--" or when a mixed-level origin
    ''' lookup finds nothing. sortInfo must be non-Nothing and hold sortNumber, because the mail
    ''' class is read from it directly.
    ''' </summary>
    Public Function CheckTrayLine1(ByRef soptions As USSortOptions, ByRef cacheLabelLists As CacheLabelList, ByRef dt As DTManager,
                                   sortLevel As String, groupType As String, ByRef sortInfo() As SortInfo, sortNumber As Integer,
                                   pkgDest As String, trayLine As String, entryLevel As String) As String
        Dim result As String
        ' Passing "G" keeps isOneTray false in GetLabelList, so one-tray codes never reach this
        ' method.
        Dim labelList As String = GetLabelList(soptions, sortLevel, groupType, sortInfo, sortNumber, "G", entryLevel)
        If "--" = labelList Then
            result = String.Empty
        Else
            Dim destZip As String = String.Empty
            Dim zipCheck As String
            Dim retLine1 As String = String.Empty
            Dim tempLine As String
            Dim trayline0Trunc, traylineTrunc As String
            ' True when the sort's mail class, as read through GetAnyShort, is 102. It steers the
            ' OMX/MXD prefix swaps at the end.
            Dim mailClass100 As Boolean = (102 = modStandardUtils.GetAnyShort(sortInfo(sortNumber).MailClass))
            ' sortLevel here is the caller's original value, since GetLabelList's aliasing stays
            ' local, so both "MAAD" and "MAADC" must be listed.
            Dim MAADCsort As Boolean = (("MADC" = sortLevel) OrElse ("MAAD" = sortLevel) OrElse ("MAADC" = sortLevel))
            Dim MNDCsort As Boolean = ("MNDC" = sortLevel)
            Dim OMXsort As Boolean = ("OMX" = sortLevel)
            ' Five-digit and carrier-route levels match on a 5-character ZIP prefix and put the
            ' full destZip on the line. All other levels match on a 3-character prefix and use the
            ' mapping's own ZIP.
            Dim isCRData As Boolean = ("5DGS" = sortLevel OrElse "5DG" = sortLevel OrElse "CR" = sortLevel OrElse
                "CR5" = sortLevel OrElse "CR5S" = sortLevel OrElse "CRD" = sortLevel OrElse "M5DS" = sortLevel OrElse
                "M5D" = sortLevel)
            ' This flag covers the carrier-route levels, including the ECR variants and CR3, and
            ' only enables the trailing-characters trim further down.
            Dim checkForGarbage As Boolean = ("CR" = sortLevel OrElse "CR5" = sortLevel OrElse "CRD" = sortLevel OrElse
                "CR3" = sortLevel OrElse "ECRLOT" = sortLevel OrElse "ECRWSHP" = sortLevel OrElse "ECRWSH" = sortLevel OrElse "ECRWSS" = sortLevel)
            Dim cacheLabelListMapping As CacheLabelList.LabelList.ZipMapping
            Dim length As Integer

            If isCRData Then
                length = 5
            Else
                length = 3
            End If
            ' The caller's line is kept in tempLine so the city-state loop can stop on a row that
            ' reproduces it. trayLine restarts empty so that a lookup with no matches adds
            ' nothing.
            tempLine = trayLine
            trayLine = String.Empty

            If MAADCsort OrElse MNDCsort Then
                ' Mixed ADC, AADC and NDC trays take their destination from the origin's 3-digit
                ' prefix, so OrigZip must have at least three characters. No mapping means no tray
                ' line, and the method returns before any text is built.
                destZip = cacheLabelLists.FindLabelListZipMapping(labelList, soptions.OrigZip.Substring(0, 3))
                If String.IsNullOrWhiteSpace(destZip) Then
                    Return String.Empty
                End If
            Else
                destZip = pkgDest
            End If
            ' retLine1 is the prefix every later lookup matches on, so destZip must be at least
            ' length characters long. Example: pkgDest "12345" gives "123" at level "3DG" and
            ' "12345" at level "5DG".
            retLine1 = destZip.Substring(0, length)

            ' Every non-blank code, "originL201" included, and every OMX level go through
            ' CacheLabelList. Only a blank code at a non-OMX level uses the city-state table.
            If OMXsort OrElse Not String.IsNullOrWhiteSpace(labelList) Then
                Dim allCacheLabelListMapping As List(Of CacheLabelList.LabelList.ZipMapping)
                If "originL201" = labelList Then


                    ' The package destination is first mapped back to candidate origin ZIPs. Only
                    ' candidates whose prefix equals retLine1 are kept, and the L201A mappings of
                    ' each kept candidate are pooled.
                    Dim originZips As List(Of CacheLabelList.LabelList.ZipMapping) = cacheLabelLists.FindAllLabelZipMappings("L201_DEST_TO_ORIGIN", pkgDest)
                    allCacheLabelListMapping = New List(Of CacheLabelList.LabelList.ZipMapping)

                    For Each zipDet As CacheLabelList.LabelList.ZipMapping In originZips
                        If Left(zipDet.LabelZip, length) = retLine1 Then
                            allCacheLabelListMapping.AddRange(cacheLabelLists.FindAllCacheLabelListMappings("L201A", zipDet.LabelZip))
                        End If
                    Next

                ElseIf OMXsort Then
                    ' OMX levels use FindAllCacheLabelListMappings and other codes use
                    ' FindAllLabelZipMappings. Both are keyed on the code and retLine1.
                    allCacheLabelListMapping = cacheLabelLists.FindAllCacheLabelListMappings(labelList, retLine1)
                Else
                    allCacheLabelListMapping = cacheLabelLists.FindAllLabelZipMappings(labelList, retLine1)
                End If
                ' Each mapping overwrites trayLine, so the line comes from the last mapping in the
                ' list, and an empty list leaves it empty. Example at a 3-digit level: LabelID
                ' "ANYTOWN", LabelState "ST" and LabelZip "12345678" give "ANYTOWN ST 12345",
                ' because an 8-character LabelZip is cut to five.
                For Each cacheLabelListMapping In allCacheLabelListMapping
                    trayLine = cacheLabelListMapping.LabelID.Trim & Space(1) & cacheLabelListMapping.LabelState.Trim
                    If False = isCRData Then
                        If 8 = cacheLabelListMapping.LabelZip.Length Then
                            trayLine &= Space(1) & cacheLabelListMapping.LabelZip.Substring(0, 5)
                        Else
                            trayLine &= Space(1) & cacheLabelListMapping.LabelZip
                        End If
                    Else
                        trayLine &= Space(1) & destZip
                    End If
                Next
            Else
                Dim rows() As DataRow
                ' Selects the preferred-city rows whose Zip starts with retLine1. Each row's Zip
                ' must be at least length characters long for the Substring call.
                rows = (From row In dt.CityState_PreferedCityName Where row.Field(Of String)("Zip").Substring(0, length) = retLine1).ToArray

                ' Rows are tried in order and trayLine keeps the last one built. If a row rebuilds
                ' the caller's tempLine exactly (ignoring case), the loop stops there, so an
                ' existing matching line is kept.
                For Each row As DataRow In rows
                    Dim prefCity As String = FVS(row, "Prefered_City").Trim
                    Dim rowState As String = FVS(row, "state").Trim
                    trayLine = prefCity & Space(1) & rowState
                    If False = isCRData Then
                        zipCheck = FVS(row, "zip").Trim
                        If 8 = zipCheck.Length Then
                            zipCheck = zipCheck.Substring(0, 5)
                        End If
                        trayLine &= Space(1) & zipCheck
                    Else
                        trayLine &= Space(1) & destZip
                    End If
                    If trayLine = tempLine Then
                        Exit For
                    End If
                Next
            End If

            '****************Begin City / State 'trayLine' Garbage Checking***************************************************
            If trayLine.Length > 4 Then
                ' For carrier-route levels, a character four places from the end that IsAlpha
                ' accepts marks trailing text to drop. Example: a line ending "12345C001" has "C"
                ' there, so the last four characters are cut and the line ends "12345". Lines of
                ' four characters or fewer are left alone.
                trayline0Trunc = trayLine.Substring(trayLine.Length - 4, 1)
                If checkForGarbage AndAlso IsAlpha(trayline0Trunc) Then
                    trayLine = trayLine.Substring(0, trayLine.Length - 4)
                End If
            End If
            'For MAADC changes the city_state trayline to a 'MXD' (MXD) prefix. The Code can be deleted should this process be changed back 
            'instead labels for this situation will use destcityNames from the zipMappingFile (ZipMapingFile.LabelZip) tables. Card or letter tray
            If MAADCsort OrElse MNDCsort Then
                ' A leading ADC, SCF or MXD and its space are replaced by "MXD ". "ADC ANYTOWN ST
                ' 123" becomes "MXD ANYTOWN ST 123". The Substring call needs trayLine to be at
                ' least four characters long.
                If Left(trayLine, 3) = "ADC" OrElse Left(trayLine, 3) = "SCF" OrElse Left(trayLine, 3) = "MXD" Then
                    trayLine = trayLine.Substring(4, trayLine.Length - 4)
                End If
                trayLine = "MXD " & trayLine
            End If
            ' For any class other than 102, a line that arrived with an "OMX" prefix is relabelled
            ' "MXD". For a class 102 OMX sort the reverse swap below turns "MXD" into "OMX", so
            ' the prefix follows the class. Both swaps drop four characters, assuming the prefix
            ' is followed by a space.
            If Not mailClass100 AndAlso Left(trayLine, 3) = "OMX" Then
                traylineTrunc = trayLine.Substring(4, trayLine.Length - 4)
                trayLine = "MXD " & traylineTrunc
            End If
            If OMXsort Then
                If mailClass100 AndAlso Left(trayLine, 3) = "MXD" Then
                    traylineTrunc = trayLine.Substring(4, trayLine.Length - 4)
                    trayLine = "OMX " & traylineTrunc
                End If
            End If

            result = trayLine
        End If
        Return result


    End Function
    ''' <summary>
    ''' Decides whether moving a package from inZipCode into the outZipCode container agrees with
    ''' its label list. ECR levels pass outright, "--" fails, and a blank code demands the same
    ''' 5-digit ZIP. Any other code needs its mapping from the input prefix to equal outZipCode, and
    ''' "originL201" instead needs outZipCode among the mapped origin ZIPs. bundleDebug gathers the
    ''' inputs and the reason for a failure.
    ''' </summary>
    Public Function CheckZips(ByRef soptions As USSortOptions, ByRef cacheLabelLists As CacheLabelList, inZipCode As String, outZipCode As String,
                                   sortLevel As String, groupType As String, ByRef sortInfo() As SortInfo, sortNumber As Integer,
                             gPIndicator As String, entryCode As String) As Boolean
        Dim result As Boolean
        'This should never be oneTray, we dont care what the label list is. The input zip will always equal the output zip
        Dim ECRlabelList As Boolean = "ECRWSS" = sortLevel OrElse "ECRWSHP" = sortLevel OrElse "ECRWSH" = sortLevel OrElse "ECRLOT" = sortLevel
        If ECRlabelList Then
            result = True
        Else
            Dim labelListZips As List(Of String)
            ' Unlike CheckTrayLine1, this passes the caller's gPIndicator through, so one-tray
            ' codes such as L008_L002A can appear. entryCode is converted to an entry level, which
            ' decides between L010 and L009A for the mixed levels.
            Dim labelList As String = GetLabelList(soptions, sortLevel, groupType, sortInfo, sortNumber, gPIndicator, EntryCodeToLevel(entryCode))
            Dim bundleDebug As String = "Inputs: " & soptions.PieceType & "->" & CStr(soptions.MailClass) & "->" & groupType & "->" & sortLevel
            Dim zipCheck As String

            If soptions.Presorted = False OrElse soptions.SimplePresort = True Then
                bundleDebug &= " -> AUTOMATION" & vbNewLine
            ElseIf soptions.SimpleMachinable = True Then
                bundleDebug &= " -> MACHINABLE" & vbNewLine
            Else
                bundleDebug &= " -> NON-MACHINABLE" & vbNewLine
            End If
            bundleDebug &= "IN: " & inZipCode & "  OUT: " & outZipCode & vbNewLine
            If "--" <> labelList Then
                If String.IsNullOrWhiteSpace(labelList) Then
                    ' With no code, both ZIPs must have at least five characters, and their first
                    ' five must match. Example: "12345" in and "1234567" out pass, while "12346"
                    ' out fails.
                    Dim inZip5 As String = inZipCode.Substring(0, 5)
                    Dim outZip5 As String = outZipCode.Substring(0, 5)
                    If inZip5 = outZip5 Then
                        result = True
                    Else
                        bundleDebug &= "No label list in!=out" & vbNewLine
                        result = False
                    End If
                Else
                    ' Mixed ADC, AADC and NDC levels are checked from the origin's 3-digit prefix
                    ' instead of the package ZIP. sortLevel is compared on its first four
                    ' characters.
                    If Left(sortLevel, 4) = "MAAD" OrElse Left(sortLevel, 4) = "MADC" OrElse Left(sortLevel, 4) = "MNDC" Then
                        inZipCode = soptions.OrigZip.Substring(0, 3)
                    End If
                    ' Levels without a "5", other than FSS and FSF, are checked on a 3-character
                    ' prefix. Example: "3DG" with inZipCode "12345" looks up "123", while a
                    ' 5-digit level keeps the full input and a mixed level is already three
                    ' characters.
                    If False = sortLevel.Contains("5") AndAlso "FSS" <> sortLevel AndAlso "FSF" <> sortLevel Then
                        inZipCode = inZipCode.Substring(0, 3)
                    End If

                    If "originL201" = labelList Then
                        ' result starts False, so an empty origin list fails. Otherwise the first
                        ' origin ZIP equal to outZipCode passes.
                        labelListZips = cacheLabelLists.FindAllOriginZipList("L201_DEST_TO_ORIGIN", inZipCode)

                        For Each z As String In labelListZips
                            If z = outZipCode Then
                                result = True
                                Exit For
                            End If
                        Next
                        If Not result Then
                            bundleDebug &= "No zip code match in Label List [in:" & inZipCode & " out:" & outZipCode & " label list:" & labelList & "]" & vbNewLine
                        End If
                    Else
                        ' The mapping for the code and the (possibly shortened) input ZIP must
                        ' equal outZipCode. Example: with code "L002A" and input "123", if the
                        ' mapping gives "120", only outZipCode "120" passes.
                        zipCheck = cacheLabelLists.FindLabelListZipMapping(labelList, inZipCode)
                        If String.IsNullOrWhiteSpace(zipCheck) Then
                            ' When no mapping exists, only the combined one-tray code can still
                            ' pass, and only when outZipCode equals the shortened inZipCode. Every
                            ' other code fails.
                            If "L008_L002A" = labelList AndAlso outZipCode = inZipCode Then
                                result = True
                            Else
                                bundleDebug &= "No zip code match in Label List [in:" & inZipCode & " out:" & outZipCode & " label list:" & labelList & "]" & vbNewLine
                                result = False
                            End If
                        Else
                            If outZipCode <> zipCheck AndAlso labelList <> "originL201" Then
                                bundleDebug &= "Zipcode didn't match.  LL: " & labelList & vbNewLine
                                result = False
                            Else
                                result = True
                            End If
                        End If
                    End If
                End If
            Else
                ' "--" from GetLabelList fails every ZIP pair, whatever inZipCode and outZipCode
                ' hold.
                bundleDebug &= "Invalid specifications, no label list was returned from selection. "
                result = False
            End If
        End If

        Return result
    End Function

End Module
