' Decides whether a sort group, given by its level code and ZIP, may be placed on a pallet of a
' given level. Air pallet levels and mail class 100 accept any group; otherwise the decision
' branches by mail class and then by pallet level. Most branches consult label lists through
' cacheLabelList, with a forward lookup keyed by the ZIP's first five or three digits and a
' reverse lookup keyed by the full ZIP. Some branches also check option flags or dtm. Option
' Compare Text makes the level-code equality tests below case-insensitive.
Option Compare Text

Partial Module USSortVerify
    ''' <summary>
    ''' Each branch either returns early or sets groupIsValidOnPallet, which starts False. Wherever
    ''' Substring(0, 5) is reached, groupZip must hold at least five characters or the call throws.
    ''' Mail classes other than 100 to 104 return False.
    ''' </summary>
    Private Function IsValidGroupOnPallet(ByRef soptions As USSortOptions, ByRef cacheLabelList As CacheLabelList, ByRef dtm As DTManager, ByVal groupLevel As String, ByVal groupZip As String, ByVal palletLevel As String, ByVal bundlesOnPallets As Boolean, ByVal isMerged As Boolean) As Boolean
        Dim groupIsValidOnPallet As Boolean = False

        ' Air pallets take a group of any mail class before any label-list lookup is made.
        If palletLevel = "MADC" OrElse palletLevel = "MNDC" OrElse palletLevel = "OMX" Then
            Return True         'any zip can be on this air pallet
        End If

        If soptions.MailClass = 100 Then                's bundle sort can be on any pallet
            Return True
        End If

        ' For class 101, only the three False returns below reject a group; every other path,
        ' including pallet levels not tested here, returns True.
        If soptions.MailClass = 101 Then
            'any zip qualifies for flats
            If groupLevel = "CRD" Then
                Return True
            End If

            'Zip does not qualify for flats, use a different logic to determine pallet levels.

            If palletLevel = "M5D" OrElse (palletLevel = "CR5" AndAlso bundlesOnPallets = True) Then
                ' The group is rejected only when both the five-digit forward L001 lookup and the
                ' reverse L001 lookup return text.
                If Not String.IsNullOrWhiteSpace(cacheLabelList.FindLabelListZipMapping("L001", groupZip.Substring(0, 5))) AndAlso
                       Not String.IsNullOrWhiteSpace(cacheLabelList.FindReverseLabelListZipMapping("L001", groupZip)) Then
                    'qualify for dspbc
                    Return False
                Else
                    Return True     'total flat only pallet, free dspbc
                End If

            ElseIf palletLevel = "M5DS" OrElse palletLevel = "CR5S" Then
                If bundlesOnPallets Then        'bundles on pallets flats extra drop
                    ' The test differs from the one above: rejection needs the forward lookup to
                    ' be empty and the reverse lookup to be non-empty.
                    If String.IsNullOrWhiteSpace(cacheLabelList.FindLabelListZipMapping("L001", groupZip.Substring(0, 5))) AndAlso
                           Not String.IsNullOrWhiteSpace(cacheLabelList.FindReverseLabelListZipMapping("L001", groupZip)) Then
                        Return False
                    Else
                        Return True
                    End If
                End If
            End If

            If palletLevel = "5DGS" Then
                If bundlesOnPallets AndAlso soptions.FlatDoesntQualifyMachinable Then
                    ' Rejection here needs both L001 lookups to be empty; a hit on either one
                    ' accepts the group.
                    If String.IsNullOrWhiteSpace(cacheLabelList.FindLabelListZipMapping("L001", groupZip.Substring(0, 5))) AndAlso
                           String.IsNullOrWhiteSpace(cacheLabelList.FindReverseLabelListZipMapping("L001", groupZip)) Then
                        Return False
                    Else
                        Return True
                    End If
                End If
            End If

            Return True
        ElseIf soptions.MailClass = 102 OrElse soptions.MailClass = 104 Then   'all flats can be on machinable pallets (cr5 or 5dg)
            ' If none of the three option flags is set, the M5DS result stays False, because no
            ' later branch in this class matches M5DS.
            If palletLevel = "M5DS" Then

                If bundlesOnPallets Then
                    If soptions.FlatDoesntQualifyMachinable OrElse soptions.CityState OrElse soptions.FivePercent Then
                        ' The checks run in order: a missing forward L001 mapping rejects first,
                        ' then the city-state-without-five-percent dtm check, then a 5DGS group.
                        If String.IsNullOrWhiteSpace(cacheLabelList.FindLabelListZipMapping("L001", groupZip.Substring(0, 5))) Then
                            groupIsValidOnPallet = False
                        ElseIf soptions.CityState AndAlso soptions.FivePercent = False AndAlso dtm.IsBorDL001CR(groupZip.Substring(0, 5)) Then
                            groupIsValidOnPallet = False
                        ElseIf groupLevel = "5DGS" Then
                            groupIsValidOnPallet = False
                        Else
                            groupIsValidOnPallet = True
                        End If
                    End If
                End If

            End If

            If palletLevel = "CR5S" AndAlso bundlesOnPallets Then
                ' A bundled CR5S pallet needs a forward L001 mapping and no reverse L001 mapping.
                If String.IsNullOrWhiteSpace(cacheLabelList.FindLabelListZipMapping("L001", groupZip.Substring(0, 5))) OrElse
                       Not String.IsNullOrWhiteSpace(cacheLabelList.FindReverseLabelListZipMapping("L001", groupZip)) Then
                    groupIsValidOnPallet = False
                Else
                    groupIsValidOnPallet = True
                End If
            ElseIf palletLevel = "CR5S" AndAlso bundlesOnPallets = False Then
                ' Without bundles on pallets, a CR5S pallet takes only CRD groups.
                If groupLevel = "CRD" Then
                    groupIsValidOnPallet = True
                End If
            ElseIf palletLevel = "FSS" OrElse palletLevel = "FSF" Then
                ' An FSS group fits either FSS or FSF pallet; an FSF group fits only when bundles
                ' are not on pallets.
                If groupLevel = "FSS" OrElse (bundlesOnPallets = False AndAlso groupLevel = "FSF") Then
                    groupIsValidOnPallet = True
                Else
                    groupIsValidOnPallet = False
                End If
            ElseIf palletLevel = "5DGS" AndAlso bundlesOnPallets AndAlso soptions.FlatDoesntQualifyMachinable Then       'if flat does not qualify machinable and physicals are on pallets then qualify flats   DONT QUALIFY MACHINABLE
                If "|5DG|5DGS|".Contains(groupLevel) Then
                    ' This test reads the options' own BundlesOnPallets flag, not the parameter.
                    ' Tray sorts then qualify by L007 and all others by L001, and either the
                    ' forward or the reverse lookup is enough.
                    If soptions.ForceSortType = "TRAY" AndAlso Not soptions.BundlesOnPallets Then                           'tray sorts get different logic
                        If Not String.IsNullOrWhiteSpace(cacheLabelList.FindLabelListZipMapping("L007", groupZip.Substring(0, 5))) OrElse
                           Not String.IsNullOrWhiteSpace(cacheLabelList.FindReverseLabelListZipMapping("L007", groupZip)) Then     'tray sort flats qualify by L007
                            groupIsValidOnPallet = True
                        End If
                    Else
                        If Not String.IsNullOrWhiteSpace(cacheLabelList.FindLabelListZipMapping("L001", groupZip.Substring(0, 5))) OrElse
                           Not String.IsNullOrWhiteSpace(cacheLabelList.FindReverseLabelListZipMapping("L001", groupZip)) Then     'flats qualify by L001
                            groupIsValidOnPallet = True
                        End If
                    End If
                End If
            ElseIf palletLevel = "5DGS" AndAlso bundlesOnPallets = False AndAlso isMerged Then       'if we are doing a merge then any group that is not a bundle level can go on a merged pallet
                ' On a merged 5DGS pallet without bundles, only CRD, 5DG and 5DGS groups are
                ' accepted, without any label-list lookup.
                If "|CRD|5DG|5DGS|".Contains(groupLevel) Then           'the merged program will not normalize out the empty zero populated 'fake' levels
                    groupIsValidOnPallet = True
                End If
            Else
                If palletLevel = "M5D" Then
                    If bundlesOnPallets Then
                        If soptions.FlatDoesntQualifyMachinable OrElse soptions.CityState OrElse soptions.FivePercent Then
                            ' This is the reverse of the M5DS rule: a hit on either L001 lookup
                            ' rejects the group.
                            If Not String.IsNullOrWhiteSpace(cacheLabelList.FindLabelListZipMapping("L001", groupZip.Substring(0, 5))) OrElse
                               Not String.IsNullOrWhiteSpace(cacheLabelList.FindReverseLabelListZipMapping("L001", groupZip)) Then     'not qualify for dspbc with ex.wt
                                groupIsValidOnPallet = False
                            ElseIf soptions.CityState AndAlso soptions.FivePercent = False AndAlso dtm.IsBorDL001CR(groupZip.Substring(0, 5)) Then
                                groupIsValidOnPallet = False
                            Else
                                groupIsValidOnPallet = True
                            End If
                        End If
                    End If
                End If
                If palletLevel = "CR5" AndAlso bundlesOnPallets Then
                    ' A bundled CR5 pallet is restricted only for city-state, merged runs without
                    ' five-percent, where dtm's check on the five-digit ZIP excludes the group.
                    If soptions.CityState AndAlso soptions.FivePercent = False AndAlso soptions.Merged Then
                        If dtm.IsAorCL001CR(groupZip.Substring(0, 5)) Then
                            groupIsValidOnPallet = False
                        Else
                            groupIsValidOnPallet = True
                        End If
                    Else
                        groupIsValidOnPallet = True
                    End If
                ElseIf palletLevel = "CR5" AndAlso bundlesOnPallets = False Then
                    groupIsValidOnPallet = True
                ElseIf palletLevel = "5DG" Then
                    ' On a 5DG pallet, a 5DGS group qualifies only through an L007 lookup, and
                    ' every other group level is accepted.
                    If groupLevel = "5DGS" Then
                        'if flats are physical on pallets and no 5dg pallets made then flats can qualify by L007
                        If Not String.IsNullOrWhiteSpace(cacheLabelList.FindLabelListZipMapping("L007", groupZip.Substring(0, 5))) OrElse
                           Not String.IsNullOrWhiteSpace(cacheLabelList.FindReverseLabelListZipMapping("L007", groupZip)) Then     'flats qualify by L007
                            groupIsValidOnPallet = True
                            ' Returning here gives the same result as the assignment, and it skips
                            ' the groupLevel test below.
                            Return True
                        End If
                    End If
                    If groupLevel <> "5DGS" Then groupIsValidOnPallet = True
                ElseIf palletLevel = "3DG" Then
                    If bundlesOnPallets Then
                        ' A bundled 3DG pallet accepts the group only when its three-digit prefix
                        ' has no indicator in the label list that GetLabelListPallet picks for
                        ' 3DG.
                        If Not cacheLabelList.ZipHasIndicator(GetLabelListPallet(soptions, "3DG"), groupZip.Substring(0, 3)) Then
                            groupIsValidOnPallet = True
                        End If
                    ElseIf bundlesOnPallets = False Then
                        groupIsValidOnPallet = True
                    End If
                ElseIf palletLevel = "SCF" OrElse palletLevel = "PSCF" Then
                    ' SCF and PSCF pallets qualify by L005, using the three-digit prefix for the
                    ' forward lookup.
                    If Not String.IsNullOrWhiteSpace(cacheLabelList.FindLabelListZipMapping("L005", groupZip.Substring(0, 3))) OrElse
                       Not String.IsNullOrWhiteSpace(cacheLabelList.FindReverseLabelListZipMapping("L005", groupZip)) Then       'zip qualifies for this SCF
                        groupIsValidOnPallet = True
                    End If
                ElseIf palletLevel = "ADC" OrElse palletLevel = "PADC" Then
                    ' ADC and PADC pallets qualify the same way through L004C.
                    If Not String.IsNullOrWhiteSpace(cacheLabelList.FindLabelListZipMapping("L004C", groupZip.Substring(0, 3))) OrElse
                       Not String.IsNullOrWhiteSpace(cacheLabelList.FindReverseLabelListZipMapping("L004C", groupZip)) Then       'zip qualifies for this ADC
                        groupIsValidOnPallet = True
                    End If
                End If
            End If
        ElseIf soptions.MailClass = 103 Then
            ' Class 103 accepts every group on every pallet level that reaches this point.
            groupIsValidOnPallet = True
        End If

        ' Any combination that no branch matched returns the initial False.
        Return groupIsValidOnPallet
    End Function

End Module
