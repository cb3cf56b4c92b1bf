' Checks one Canada sort job's config-file settings and builds a text listing the problems found.
' It also provides a helper that tidies a path prefix. ValidateJob_Sort_CA reads the job entry at
' the given index in typeAutomate.JobFlow and shows some warnings at once through IAddressMessage.
' It appends each error to one string that it returns, so an empty result means no check added
' anything. It also changes the job in place: a SHORT mail size becomes STANDARD, and a blank
' mail-on-behalf entry is filled from company. Option Compare Text makes every = and InStr
' comparison of strings here case-insensitive.
Option Compare Text

Imports iAddress.modIAddressMessage
Imports iAddress.modInternationalization
Imports iAddress.modSettings
Imports iAddress.modGeneral
Imports System.IO

Partial Module ModConfigFile


    ''' <summary>
    ''' Runs the checks in a fixed order: retired MAIL_SIZE and MAIL_TYPE values, customer numbers,
    ''' container, deposit office, sort settings, bundle limits, brick piles, then time-committed
    ''' mail. Some checks only show a popup, some only add to the result, and some do both.
    ''' </summary>
    Public Function ValidateJob_Sort_CA(ByRef index As Integer) As String
        Dim messages As String = ""

        ' bundleMin and containerMax are filled only for fixed-thickness jobs. stackedPalletWeight
        ' is only passed to GetContainerMax and is not read again here.
        Dim bundleMin As Short
        Dim containerMax As Integer
        Dim stackedPalletWeight As String = ""

        With typeAutomate.JobFlow(index).caSortOptions
            ' SHORT is the only value repaired automatically: the user is warned, the option is
            ' overwritten with STANDARD, and nothing is added to the result.
            If .mailSize = "SHORT" Then
                IAddressMessage(Nothing, MessageType.mtWarningOKOnly, Lt("Config file parameter MAIL_SIZE value no longer supports the value") & " " & .mailSize & ". " & Environment.NewLine & Lt("The parameter MAIL_SIZE is being changed to") & " STANDARD. " & Environment.NewLine & Lt("Please update the value."), Le("iAddress"))
                .mailSize = "STANDARD"

            ElseIf (.mailSize = "SMALL" Or
                    .mailSize = "MEDIUM" Or
                    .mailSize = "LARGE") Then
                ' SMALL, MEDIUM and LARGE are not rewritten. They are both shown and added to the
                ' result, so the returned text stays non-empty until the file says DIMENSIONAL.
                IAddressMessage(Nothing, MessageType.mtWarningOKOnly, Lt("Config file parameter MAIL_SIZE value no longer supports the value") & " " & .mailSize & ". " & Environment.NewLine & Lt("The parameter MAIL_SIZE should be changed to") & " DIMENSIONAL", Le("iAddress"))
                messages = messages & Lt("Config file parameter MAIL_SIZE value no longer supports the value") & " " & .mailSize & ". " & Environment.NewLine & Lt("The parameter MAIL_SIZE value should be changed to") & " DIMENSIONAL"
            End If

            ' The value is wrapped in commas so only a whole entry matches, not part of a longer
            ' name. Option Compare Text makes it case-insensitive. A blank MAIL_TYPE matches no
            ' entry, so it is reported below.
            If InStr(",PERSONALIZED_SPECIAL_HANDLING,PUBLICATION_SPECIAL_HANDLING,PUBLICATION_DFP,PERSONALIZED_MACHINEABLE,PUBMAIL_MACHINEABLE,LETTERMAIL_MACHINEABLE,PCT_SPECIAL_HANDLING,PCT_MACHINEABLE,", "," & .sortType & ",") = 0 Then
                ' Reached only for a MAIL_TYPE outside the supported list. INCENTIVE_LCP only adds
                ' a line, with no popup. Each other retired name gets a popup and a line naming
                ' its replacement, and any remaining value is reported as unsupported.
                If .sortType = "INCENTIVE_LCP" Then
                    messages = messages & Lt("Canada Post has discontinued Lettermail Presort on January 12 2017.") & Environment.NewLine
                ElseIf .sortType = "DIMENSIONAL" Then
                    IAddressMessage(Nothing, MessageType.mtWarningOKOnly, Lt("Config file parameter MAIL_TYPE value no longer supports the value") & " " & .sortType & ". " & Environment.NewLine & Lt("The parameter MAIL_TYPE should be changed to") & " PERSONALIZED_SPECIAL_HANDLING", Le("iAddress"))
                    messages = messages & Lt("Config file parameter MAIL_TYPE value no longer supports the value") & " " & .sortType & ". " & Environment.NewLine & Lt("The parameter MAIL_TYPE value should be changed to") & " PERSONALIZED_SPECIAL_HANDLING"
                ElseIf .sortType = "ADDRESSED_LCP" Or
                        .sortType = "ADMAIL_SPECIAL_HANDLING" Then
                    IAddressMessage(Nothing, MessageType.mtWarningOKOnly, Lt("Config file parameter MAIL_TYPE value no longer supports the value") & " " & .sortType & ". " & Environment.NewLine & Lt("The parameter MAIL_TYPE should be changed to") & " PERSONALIZED_SPECIAL_HANDLING", Le("iAddress"))
                    messages = messages & Lt("Config file parameter MAIL_TYPE value no longer supports the value") & " " & .sortType & ". " & Environment.NewLine & Lt("The parameter MAIL_TYPE value should be changed to") & " PERSONALIZED_SPECIAL_HANDLING"
                ElseIf .sortType = "ADMAIL_MACHINEABLE" Then
                    IAddressMessage(Nothing, MessageType.mtWarningOKOnly, Lt("Config file parameter MAIL_TYPE value no longer supports the value") & " " & .sortType & ". " & Environment.NewLine & Lt("The parameter MAIL_TYPE should be changed to") & " PERSONALIZED_MACHINEABLE", Le("iAddress"))
                    messages = messages & Lt("Config file parameter MAIL_TYPE value no longer supports the value") & " " & .sortType & ". " & Environment.NewLine & Lt("The parameter MAIL_TYPE value should be changed to") & " PERSONALIZED_MACHINEABLE"
                ElseIf .sortType = "PUBLICATION_LCP" Then
                    IAddressMessage(Nothing, MessageType.mtWarningOKOnly, Lt("Config file parameter MAIL_TYPE value no longer supports the value") & " " & .sortType & ". " & Environment.NewLine & Lt("The parameter MAIL_TYPE should be changed to") & " PUBLICATION_SPECIAL_HANDLING", Le("iAddress"))
                    messages = messages & Lt("Config file parameter MAIL_TYPE value no longer supports the value") & " " & .sortType & ". " & Environment.NewLine & Lt("The parameter MAIL_TYPE value should be changed to") & " PUBLICATION_SPECIAL_HANDLING"
                ElseIf .sortType = "PUBLICATION_NDG" Then
                    IAddressMessage(Nothing, MessageType.mtWarningOKOnly, Lt("Config file parameter MAIL_TYPE value no longer supports the value") & " " & .sortType & ". " & Environment.NewLine & Lt("The parameter MAIL_TYPE should be changed to") & " PUBLICATION_DFP", Le("iAddress"))
                    messages = messages & Lt("Config file parameter MAIL_TYPE value no longer supports the value") & " " & .sortType & ". " & Environment.NewLine & Lt("The parameter MAIL_TYPE value should be changed to") & " PUBLICATION_DFP"
                Else
                    IAddressMessage(Nothing, MessageType.mtWarningOKOnly, Lt("The value") & " " & .sortType & " " & Lt("is not a supported value for parameter MAIL_TYPE"), Le("iAddress"))
                    messages = messages & Lt("The value") & " " & .sortType & " " & Lt("is not a supported value for parameter MAIL_TYPE")
                End If
            End If

            ' Both blank means no mail-on-behalf customer was given, so the entry is replaced from
            ' company.Clone and the checks below then test the company's CPC number. If either of
            ' the two is set, the entry is kept as it is.
            If String.IsNullOrWhiteSpace(typeAutomate.JobFlow(index).mailOnBeHalf.CustomerName) And
               String.IsNullOrWhiteSpace(typeAutomate.JobFlow(index).mailOnBeHalf.CPCNumber) Then
                'If this is not set we obviously will default to the .company
                typeAutomate.JobFlow(index).mailOnBeHalf = typeAutomate.JobFlow(index).company.Clone  'this is only if both the 'Name and number are blank
                'see if we were supplied a MAILONBEHALFNUMBER that is not valid
                If typeAutomate.JobFlow(index).mailOnBeHalf.CPCNumber.Trim.Length = 0 Then
                    ' When the company number is also blank, this line and the MAILONBEHALFNUMBER
                    ' line below are both added, since the second check reads the same field.
                    messages = messages & Li("CUSTOMERNUMBER  ") & Lt("value was not specified") & Environment.NewLine
                ElseIf typeAutomate.JobFlow(index).mailOnBeHalf.CPCNumber.Trim.Length <> 7 Then
                    ' Length is counted after Trim, so " 1234567 " passes while "123456 " counts
                    ' as 6 and is reported.
                    messages = messages & Li("CUSTOMERNUMBER ") & Lt("value is not the correct length.") & " " & typeAutomate.JobFlow(index).company.CPCNumber & " " & Lt("is not") & " " & 7 & " " & Lt("characters long.") & Environment.NewLine
                End If
            End If

            'Now we need to check value entered for MAILONBEHALFNUMBER
            'Need to verify that a value is entered
            If typeAutomate.JobFlow(index).mailOnBeHalf.CPCNumber.Trim.Length = 0 Then
                ' Runs for every job, whether the number came from the file or from company, so a
                ' job must always end up with a 7-character CPC number once spaces are trimmed.
                messages = messages & Li("MAILONBEHALFNUMBER  ") & Lt("value was not specified") & Environment.NewLine
            ElseIf typeAutomate.JobFlow(index).mailOnBeHalf.CPCNumber.Trim.Length <> 7 Then
                messages = messages & Li("MAILONBEHALFNUMBER ") & Lt("value is not the correct length.") & " " & typeAutomate.JobFlow(index).mailOnBeHalf.CPCNumber & " " & Lt("is not") & " " & 7 & " " & Lt("characters long.") & Environment.NewLine
            End If

            ' A popup only; nothing is added here. Unless machineableLabelsOnly is set,
            ' LETTERTAINER is still rejected by the container check just below.
            If Trim(.containerType) = "LETTERTAINER" Then
                IAddressMessage(Nothing, MessageType.mtWarningOKOnly, Lt("Canada Post is replacing Lettertainers with LFTs for Standard (S/L) mailings."), "iAddress")
            End If

            ' With machineable labels only, the container type is not checked at all. Otherwise
            ' only FLATTUB and LETTERFLATAINER are accepted, after trimming and ignoring case.
            If .machineableLabelsOnly = False Then
                If Trim(.containerType) <> "FLATTUB" And Trim(.containerType) <> "LETTERFLATAINER" Then
                    messages = messages & Lt("The container type selected is not valid. ( ") & Trim(.containerType) & " )" & Environment.NewLine
                End If
            End If
            ' A blank or all-space postal code is reported, since Trim reduces it to length 0.
            If .officeOfDepositPC.Trim.Length = 0 Then
                messages = messages & Le("OFFICE_OF_DEPOSIT_PC ") & Lt("value was not sepecified") & Environment.NewLine
            End If

            'check the settings for the sort.
            'check the tax rate
            If .taxRate < 0.0! Then
                ' Zero is accepted; only a negative rate is reported.
                messages = messages & Le("TAX_RATE=") & (.taxRate) & "  :  " & Lt("Value cannot be negative") & Environment.NewLine
            End If
            ' Accepts 2 through 5 inclusive, so 1 or 6 is reported together with the value.
            If .OELNumberOfStars < 2 Or .OELNumberOfStars > 5 Then
                messages = messages & Le("OEL_NUM_OF_STARS=") & (.OELNumberOfStars) & "  :  " & Lt("Value must be at least 2 and no greater than 5") & Environment.NewLine
            End If
            ' Accepts any numeric value from OELStars.first up to OELStars.first_and_last. A value
            ' outside that range is reported without showing the value itself.
            If .OELStarsPosition < OELStars.first Or
               .OELStarsPosition > OELStars.first_and_last Then
                messages = messages & Le("OEL_STARS_POSITION=(Unknown Value)  :  ") & Lt("Value must be one of the following") & ": FIRST, LAST, FIRST_AND_LAST" & Environment.NewLine
            End If
            ' An empty string passes, so a break character is optional; only two or more
            ' characters are reported. CITY_BREAK_STRING below allows up to two.
            If .bundleBreakString.Length > 1 Then
                messages = messages & Le("BUNDLE_BREAK_CHAR=") & (.bundleBreakString) & "  :  " & Lt("Value cannot be more than 1 character") & Environment.NewLine
            End If
            If .containerBreakString.Length > 1 Then
                messages = messages & Le("CONTAINER_BREAK_CHAR=") & (.containerBreakString) & "  :  " & Lt("Value cannot be more than 1 character") & Environment.NewLine
            End If
            If .palletBreakString.Length > 1 Then
                messages = messages & Le("PALLET_BREAK_CHAR=") & (.palletBreakString) & "  :  " & Lt("Value cannot be more than 1 character") & Environment.NewLine
            End If
            If .cityBreakString.Length > 2 Then
                messages = messages & Le("CITY_BREAK_STRING=") & (.cityBreakString) & "  :  " & Lt("Value cannot be more than 2 character") & Environment.NewLine
            End If
            ' All bundle-limit checks are skipped for variable-thickness jobs.
            If Not .variableThickness Then

                ' Equal bundle and container maxima are accepted; only a strictly larger bundle
                ' max is reported.
                If .maxPerBundle > .maxPerContainer Then
                    messages = messages & Lt("Invalid parameters:Bundle max is larger than the Container max.") & Environment.NewLine & _
                            "CONTAINER_MAX=" & CInt(.maxPerContainer) & "BUNDLE_MAX=" & CInt(.maxPerBundle) & Environment.NewLine

                End If
                ' A bundle max below the sort type's minimum is reported unless large bundles are
                ' split for a DIMENSIONAL mailing and either containerMax is at least the bundle
                ' max or pieceThickness is above 50.625. Example: minimum 10, BUNDLE_MAX 8, split
                ' on, DIMENSIONAL, containerMax 400: since 400 >= 8, no line is added. With split
                ' off, the line is added.
                bundleMin = GetBundleMinimum(.sortType)
                If .maxPerBundle < bundleMin Then
                    'get the pieces per container max
                    containerMax = GetContainerMax(typeAutomate.JobFlow(index), stackedPalletWeight)
                    If .splitLargeBundles = True And
                            .mailSize = "DIMENSIONAL" And
                            containerMax >= .maxPerBundle Then
                        'its fine
                    ElseIf .splitLargeBundles = True And
                            .mailSize = "DIMENSIONAL" And
                            .pieceThickness > 50.625 Then
                        'its also fine for over thickness circulars that can't be split
                    Else
                        ' CInt prints the bundle max and the minimum as whole numbers in the
                        ' message.
                        messages = messages & "BUNDLE_MAX=" & CInt(.maxPerBundle) & "  :  " & _
                            Lt("Value must be greater than or equal to") & " " & _
                            CInt(bundleMin) & " " & Lt("for the chosen sort type") & " " & _
                            "(" & .sortType & ")" & Environment.NewLine

                    End If
                End If
            End If

            ' The weight limit depends on monoPalType, compared ignoring case. A type other than
            ' Monotainer or Pallet gets no weight check, but its piece count must still be above
            ' 0.
            If .doBrickPile Then
                Dim checkValue As String
                If UCase(.monoPalType) = UCase("Monotainer") Then
                    ' The limit from GetCASortOptionString is in kilograms and is multiplied by
                    ' 1000 before it is compared with pieces times pieceWeight. Example: if it
                    ' yields 803, the limit is 803000, and 2000 pieces at 450 each give 900000, so
                    ' the line is added.
                    If (.maxBrickPilePiecesPerPallet * .pieceWeight) > (GetCASortOptionString("Monotainer Weight kg Max", 803)) * 1000 Then
                        messages = messages & Le("BRICK_PILE_PIECES_PER_PALLET_MAX=") & _
                                .maxBrickPilePiecesPerPallet & "  :  " & _
                                Lt("This value will result in a monotainer that weighs more than the maximum weight allowed.") & Environment.NewLine
                    End If
                ElseIf UCase(.monoPalType) = UCase("Pallet") Then
                    If (.maxBrickPilePiecesPerPallet * .pieceWeight) > (GetCASortOptionString("Pallet Weight kg Max", 875)) * 1000 Then
                        messages = messages & Le("BRICK_PILE_PIECES_PER_PALLET_MAX=") & _
                            .maxBrickPilePiecesPerPallet & "  :  " & _
                            Lt("This value will result in a pallet that weighs more than the maximum weight allowed.") & Environment.NewLine
                    End If
                End If
                ' A count of 0 or less always passes the weight test above, so it is caught
                ' separately here.
                If .maxBrickPilePiecesPerPallet <= 0 Then
                    messages = messages & Le("BRICK_PILE_PIECES_PER_PALLET_MAX=") & _
                            .maxBrickPilePiecesPerPallet & "  :  " & _
                            Lt("This value must be larger than 0.") & Environment.NewLine
                End If
            End If
            ' Time committed outside the three publication types only shows a warning. Nothing is
            ' added to the result, so this alone never makes the returned text non-empty.
            If .timeCommitted Then
                If Not (.sortType = "PUBMAIL_MACHINEABLE" Or
                        .sortType = "PUBLICATION_SPECIAL_HANDLING" Or
                        .sortType = "PUBLICATION_DFP"
                        ) Then
                    IAddressMessage(Nothing, MessageType.mtWarningOKOnly, Lt("""Time committed"" is permitted for Publication Mail only."), "")
                End If
            End If
        End With


        ' Empty only when no check appended text; popups shown above do not count.
        Return messages

    End Function

    ''' <summary>
    ''' Strips every leading / or \ from prefix, which is ByRef and so is changed for the caller
    ''' too. It then returns the text with forward slashes turned into backslashes. Example:
    ''' "//data/out" leaves prefix as "data/out" and returns "data\out". An empty string skips the
    ''' loop and comes back empty.
    ''' </summary>
    Private Function CleanPrefix(ByRef prefix As String) As String
        Dim clean As String

        ' Loops because several leading separators may be mixed: "/\x" loses the "/" on the first
        ' pass and the "\" on the second, leaving "x".
        While InStr(1, prefix, "/", vbTextCompare) = 1 Or
                InStr(1, prefix, "\", vbTextCompare) = 1
            prefix = Mid(prefix, 2)
        End While

        clean = Replace(prefix, "/", "\")

        Return clean
    End Function

End Module
