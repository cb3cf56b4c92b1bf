' Decides whether a tray level label is allowed for a mailing, given the piece type, the mail
' class, the autoPresort mode and, for flat periodicals, the container type. A single function
' holds the rules as nested branches: first by piece type, then by mail class, then by
' autoPresort. The branches set a Boolean that starts False, and nearly every branch can only
' raise it to True. Option Compare Text makes every string = test here case-insensitive, so
' "letter" and "LETTER" follow the same branch.
Option Compare Text

Imports System.Web
Imports System.Data.SqlClient


Module USSVValidTrayType

#Region "Determine if the tray type is valid"

    ''' <summary>
    ''' Type of Mail
    '''  = 100 - First Class
    '''  = 101 - Standard
    '''  = 102 - Periodical
    '''  = 103 - ParcelSelect
    '''  = 111 - USPS
    ''' </summary>
    Function checkValidTrayType(ByRef soptions As USSortOptions, ByVal autoPresort As Integer, _
                        ByVal trayLevel As String, ByVal containerType As String) As Boolean

        ' The result starts False, and every path that matches no list leaves it unchanged. Only
        ' the CR3 check near the end of the flat periodical branch ever sets it back to False
        ' after a match, so a later test cannot undo an earlier True anywhere else.
        checkValidTrayType = False

        ' Aliases are folded into the names the lists use before any comparison. trayLevel is
        ' passed ByVal, so the caller's string keeps its original value. For example, a First
        ' Class letter with autoPresort 3 and "AADC" is checked as "ADC" and returns True.
        If trayLevel = "MAAD" OrElse trayLevel = "MAADC" Then
            trayLevel = "MADC"
        End If
        If trayLevel = "AADC" Then
            trayLevel = "ADC"
        End If

        ' Letters and cards share one rule set. soptions is only read in this function, never
        ' changed.
        If soptions.PieceType = "LETTER" OrElse soptions.PieceType = "CARD" Then

            If soptions.MailClass = 100 Then
                ' Only autoPresort 2, 3 and 4 can succeed for First Class letters. Each mode
                ' narrows the list: 2 accepts six levels, 4 drops the "S" variants, and 3 also
                ' drops 5DG.
                If autoPresort = 2 Then
                    ' partial sort 
                    If trayLevel = "5DGS" OrElse trayLevel = "5DG" OrElse trayLevel = "3DGS" _
                            OrElse trayLevel = "3DG" OrElse trayLevel = "ADC" OrElse trayLevel = "MADC" Then
                        checkValidTrayType = True
                    End If
                ElseIf autoPresort = 3 Then
                    ' Machinable
                    If trayLevel = "3DG" OrElse trayLevel = "ADC" OrElse trayLevel = "MADC" Then
                        checkValidTrayType = True
                    End If
                ElseIf autoPresort = 4 Then
                    If trayLevel = "5DG" OrElse trayLevel = "3DG" OrElse trayLevel = "ADC" OrElse trayLevel = "MADC" Then
                        checkValidTrayType = True
                    End If
                Else
                    ' full sort(autopresort=1) and dropin 
                    checkValidTrayType = False
                End If

            ElseIf soptions.MailClass = 101 Then
                ' Standard Mail
                If autoPresort = 1 Then
                    ' In mode 1 the carrier route and lot levels are accepted, along with 5DG and
                    ' 3DG. CR5S is not in this list, although modes 2 and 3 accept it.
                    If trayLevel = "WSS" OrElse trayLevel = "WSH" OrElse trayLevel = "LOT" OrElse trayLevel = "CRD" OrElse trayLevel = "CR3" _
                        OrElse trayLevel = "CR5" OrElse trayLevel = "5DG" OrElse trayLevel = "3DG" Then
                        checkValidTrayType = True
                    End If
                ElseIf autoPresort = 2 Then
                    ' Modes 2 and 3 run two independent checks, each of which can only set True. A
                    ' label matching either list is accepted.
                    If trayLevel = "WSS" OrElse trayLevel = "WSH" OrElse trayLevel = "LOT" OrElse trayLevel = "CRD" OrElse trayLevel = "CR5" OrElse trayLevel = "CR5S" OrElse trayLevel = "CR3" Then
                        checkValidTrayType = True
                    End If
                    If trayLevel = "5DGS" OrElse trayLevel = "5DG" OrElse trayLevel = "3DGS" _
                            OrElse trayLevel = "3DG" OrElse trayLevel = "ADC" OrElse trayLevel = "MADC" Then
                        checkValidTrayType = True
                    End If
                ElseIf autoPresort = 3 Then
                    If trayLevel = "WSS" OrElse trayLevel = "WSH" OrElse trayLevel = "LOT" OrElse trayLevel = "CRD" OrElse trayLevel = "CR5" OrElse trayLevel = "CR5S" OrElse trayLevel = "CR3" Then
                        checkValidTrayType = True
                    End If
                    If trayLevel = "3DG" OrElse trayLevel = "ADC" OrElse trayLevel = "MADC" Then
                        checkValidTrayType = True
                    End If
                ElseIf autoPresort = 4 Then 'SCF
                    If trayLevel = "5DG" OrElse trayLevel = "3DG" OrElse trayLevel = "ADC" OrElse trayLevel = "MADC" Then
                        checkValidTrayType = True
                    End If
                Else
                    checkValidTrayType = False
                End If
            ElseIf soptions.MailClass = 102 Then
                ' Periodical
                If autoPresort = 1 OrElse (autoPresort = 3 AndAlso soptions.SimpleCarrierRouteMachinable) OrElse (autoPresort = 4 AndAlso soptions.SimpleCarrierRouteNonMachinable) OrElse (autoPresort = 2 AndAlso soptions.SimpleCarrierRouteAutomation) Then
                    If trayLevel = "CRD" OrElse trayLevel = "CR5" OrElse trayLevel = "CR5S" OrElse trayLevel = "CR3" Then
                        checkValidTrayType = True
                    End If
                ElseIf autoPresort = 2 Then
                    If trayLevel = "5DGS" OrElse trayLevel = "5DG" OrElse trayLevel = "3DGS" _
                            OrElse trayLevel = "3DG" OrElse trayLevel = "ADC" OrElse trayLevel = "MADC" Then
                        checkValidTrayType = True
                    End If
                Else
                    If trayLevel = "5DG" OrElse trayLevel = "3DG" OrElse trayLevel = "ADC" OrElse trayLevel = "MADC" Then
                        checkValidTrayType = True
                    End If
                End If
            Else
                ' Letters or cards of any other class, such as 103 or 111, are never valid.
                checkValidTrayType = False
            End If

        ElseIf soptions.PieceType = "FLAT" Then
            If soptions.MailClass = 100 Then
                ' Both branches test the same list, so for First Class flats the autoPresort value
                ' has no effect on the result.
                If autoPresort = 2 Then
                    If trayLevel = "5DG" OrElse trayLevel = "3DG" OrElse trayLevel = "ADC" OrElse trayLevel = "MADC" Then
                        checkValidTrayType = True
                    End If
                Else
                    If trayLevel = "5DG" OrElse trayLevel = "3DG" OrElse trayLevel = "ADC" OrElse trayLevel = "MADC" Then
                        checkValidTrayType = True
                    End If
                End If
            ElseIf soptions.MailClass = 101 Then
                ' Standard Mail
                If trayLevel = "FSS" OrElse trayLevel = "FSF" Then
                    ' FSS and FSF are accepted for Standard flats under every autoPresort value.
                    ' The mode checks below can only add matches, never clear this one.
                    checkValidTrayType = True
                End If
                If autoPresort = 1 Then
                    If trayLevel = "WSS" OrElse trayLevel = "WSH" OrElse trayLevel = "LOT" OrElse trayLevel = "CRD" OrElse trayLevel = "CR5" OrElse trayLevel = "CR5S" OrElse trayLevel = "CR3" Then
                        checkValidTrayType = True
                    End If
                ElseIf autoPresort = 2 Then
                    If trayLevel = "WSS" OrElse trayLevel = "WSH" OrElse trayLevel = "LOT" OrElse trayLevel = "CRD" OrElse trayLevel = "CR5" OrElse trayLevel = "CR5S" Then
                        checkValidTrayType = True
                    End If
                    If trayLevel = "5DGS" OrElse trayLevel = "5DG" OrElse trayLevel = "3DG" OrElse trayLevel = "ADC" OrElse trayLevel = "MADC" Then
                        checkValidTrayType = True
                    End If
                ElseIf autoPresort = 6 Then
                    ' Special for Presorts From Capture Letters
                    If trayLevel = "M3D" OrElse trayLevel = "M5D" OrElse trayLevel = "M5DS" OrElse trayLevel = "5DGS" OrElse trayLevel = "5DG" OrElse trayLevel = "3DG" OrElse trayLevel = "ADC" OrElse trayLevel = "MADC" Then
                        checkValidTrayType = True
                    End If
                ElseIf autoPresort = 5 Then
                    If trayLevel = "5DGS" OrElse trayLevel = "5DG" OrElse trayLevel = "3DG" OrElse trayLevel = "ADC" OrElse trayLevel = "MADC" Then
                        checkValidTrayType = True
                    End If
                Else
                    ' Any mode other than 1, 2, 5 and 6, including 0 or 3, accepts the union of
                    ' the two mode 2 lists, except CR3.
                    If trayLevel = "WSS" OrElse trayLevel = "WSH" OrElse trayLevel = "LOT" OrElse trayLevel = "CRD" OrElse trayLevel = "CR5" OrElse trayLevel = "CR5S" Then
                        checkValidTrayType = True
                    End If
                    If trayLevel = "5DGS" OrElse trayLevel = "5DG" OrElse trayLevel = "3DG" OrElse trayLevel = "ADC" OrElse trayLevel = "MADC" Then
                        checkValidTrayType = True
                    End If
                End If
            ElseIf soptions.MailClass = 102 Then
                ' Periodical
                If trayLevel = "FSS" OrElse trayLevel = "FSF" Then
                    checkValidTrayType = True
                End If
                If autoPresort = 1 Then
                    ' LOT appears twice in this list. The repeat does not change the result.
                    If trayLevel = "WSS" OrElse trayLevel = "WSH" OrElse trayLevel = "LOT" OrElse trayLevel = "LOT" OrElse trayLevel = "CRD" OrElse trayLevel = "CR5" OrElse trayLevel = "CR5S" OrElse trayLevel = "CR3" Then
                        checkValidTrayType = True
                    End If
                ElseIf autoPresort = 2 Then
                    If trayLevel = "5DGS" OrElse trayLevel = "5DG" OrElse trayLevel = "3DG" OrElse trayLevel = "SCF" OrElse trayLevel = "ADC" OrElse trayLevel = "OMX" OrElse trayLevel = "MADC" Then
                        checkValidTrayType = True
                    End If
                ElseIf autoPresort = 5 Then
                    ' Mode 5 accepts any trayLevel, including one not named in any list.
                    checkValidTrayType = True
                ElseIf autoPresort = 6 Then
                    If trayLevel = "M5DS" OrElse trayLevel = "5DGS" OrElse trayLevel = "M5D" OrElse trayLevel = "5DG" OrElse trayLevel = "M3D" OrElse trayLevel = "3DG" OrElse trayLevel = "SCF" OrElse trayLevel = "ADC" OrElse trayLevel = "OMX" OrElse trayLevel = "MADC" Then
                        checkValidTrayType = True
                    End If
                Else
                    If trayLevel = "CRD" OrElse trayLevel = "CR5" OrElse trayLevel = "5DGS" OrElse trayLevel = "5DG" OrElse trayLevel = "3DG" OrElse trayLevel = "SCF" OrElse trayLevel = "ADC" OrElse trayLevel = "OMX" OrElse trayLevel = "MADC" Then
                        checkValidTrayType = True
                    End If
                End If
                ' This runs after every mode check and is the only place a True result is reset.
                ' For example, a flat periodical in mode 5 with "CR3" and containerType "R" ends
                ' up False. With containerType "S" it ends up False only when soptions.Merged is
                ' set.
                If (containerType = "R" OrElse (containerType = "S" AndAlso soptions.Merged)) AndAlso trayLevel = "CR3" Then
                    checkValidTrayType = False
                End If
            ElseIf soptions.MailClass = 103 Then
                ' Parcel Select
                If trayLevel = "FSS" OrElse trayLevel = "FSF" Then
                    ' Parcel Select flats follow the Standard flat pattern: FSS and FSF pass under
                    ' every mode, and each mode then adds its own list.
                    checkValidTrayType = True
                End If
                If autoPresort = 1 Then
                    If trayLevel = "WSS" OrElse trayLevel = "WSH" OrElse trayLevel = "LOT" OrElse trayLevel = "CRD" OrElse trayLevel = "CR5" OrElse trayLevel = "CR5S" Then
                        checkValidTrayType = True
                    End If
                ElseIf autoPresort = 2 Then
                    If trayLevel = "5DGS" OrElse trayLevel = "5DG" OrElse trayLevel = "3DG" OrElse trayLevel = "SCF" OrElse trayLevel = "ADC" OrElse trayLevel = "MADC" Then
                        checkValidTrayType = True
                    End If
                Else
                    ' Every mode other than 1 and 2 uses the same list as mode 2.
                    If trayLevel = "5DGS" OrElse trayLevel = "5DG" OrElse trayLevel = "3DG" OrElse trayLevel = "SCF" OrElse trayLevel = "ADC" OrElse trayLevel = "MADC" Then
                        checkValidTrayType = True
                    End If
                End If
            Else
                checkValidTrayType = False
            End If

        ElseIf soptions.PieceType = "PARCEL" Then
            'First Class
            If soptions.MailClass = 100 OrElse soptions.MailClass = 111 Then
                ' First Class and class 111 parcels share one list, and autoPresort is ignored.
                If trayLevel = "5DGS" OrElse trayLevel = "5DG" OrElse trayLevel = "3DG" OrElse trayLevel = "ADC" OrElse trayLevel = "MADC" Then
                    checkValidTrayType = True
                End If
            ElseIf soptions.MailClass = 101 Then
                'Marketing Mail
                If autoPresort = 2 Then
                    ' Mode 2 is always rejected for class 101 parcels, whatever the level.
                    checkValidTrayType = False
                Else
                    ' ASF, NDC and MNDC are accepted only in the parcel branches, and these
                    ' branches accept no 3-digit or ADC levels.
                    If trayLevel = "5DGS" OrElse trayLevel = "5DG" OrElse trayLevel = "ASF" OrElse _
                            trayLevel = "NDC" OrElse trayLevel = "MNDC" Then
                        checkValidTrayType = True
                    End If
                End If
            ElseIf soptions.MailClass = 103 Then
                'Parcel Post
                If autoPresort = 1 Then
                    If trayLevel = "WSS" OrElse trayLevel = "WSH" OrElse trayLevel = "LOT" OrElse trayLevel = "CRD" OrElse trayLevel = "CR5" OrElse trayLevel = "CR5S" Then
                        checkValidTrayType = True
                    End If
                ElseIf autoPresort = 2 Then
                    ' Class 103 parcels reject mode 2, as class 101 parcels do, but mode 1 takes
                    ' the carrier route and lot list instead.
                    checkValidTrayType = False
                Else
                    If trayLevel = "5DGS" OrElse trayLevel = "5DG" OrElse _
                            trayLevel = "ASF" OrElse trayLevel = "NDC" OrElse trayLevel = "MNDC" Then
                        checkValidTrayType = True
                    End If
                End If
            Else
                checkValidTrayType = False
            End If
        ElseIf soptions.PieceType = "IRREGULARPARCEL" Then
            'Marketing Mail
            If soptions.MailClass = 101 Then
                ' Only NDC and MNDC give True for class 101 irregular parcels. The explicit False
                ' branches have the same effect as matching nothing.
                If trayLevel = "5DGS" OrElse trayLevel = "5DG" Then
                    checkValidTrayType = False
                ElseIf trayLevel = "SCF" Then
                    checkValidTrayType = False
                ElseIf trayLevel = "ASF" Then
                    checkValidTrayType = False
                ElseIf trayLevel = "NDC" OrElse trayLevel = "MNDC" Then
                    checkValidTrayType = True
                End If
                'Parcel Post
            ElseIf soptions.MailClass = 103 Then
                ' Class 103 irregular parcels ignore autoPresort and accept the 5-digit, 3-digit,
                ' SCF and ADC levels.
                If trayLevel = "5DGS" OrElse trayLevel = "5DG" OrElse trayLevel = "3DG" OrElse trayLevel = "SCF" OrElse trayLevel = "ADC" OrElse trayLevel = "MADC" Then
                    checkValidTrayType = True
                End If
            Else
                checkValidTrayType = False
            End If
        Else
            ' Any piece type outside the four handled here, including an empty one, is never
            ' valid.
            checkValidTrayType = False
        End If

    End Function

#End Region

End Module
