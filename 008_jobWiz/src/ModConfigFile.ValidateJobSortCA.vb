' Validates the Canada Post sort settings of one JobFlow entry and gathers the problems it finds
' into a single block of text. ValidateJob_Sort_CA reads the job's caSortOptions along with its
' mail-on-behalf and company records, then checks each setting in turn. Each failed check adds a
' message to the returned string. Some retired values and advisory cases are only shown through
' IAddressMessage and are not added. The bundle and brick-pile checks also call GetBundleMinimum,
' GetContainerMax and GetCASortOptionString, while CleanPrefix is a separate helper that
' normalises a path prefix.
Option Strict Off
Option Explicit On

Imports System.Math
Imports Microsoft.Win32
Imports System.ComponentModel

Partial Module ModConfigFile

    ''' <summary>
    ''' index selects the JobFlow entry, and this function may replace that entry's mailOnBeHalf
    ''' record. An empty return means none of the appended checks failed. Cases reported only
    ''' through IAddressMessage leave the result unchanged.
    ''' </summary>
    Public Function ValidateJob_Sort_CA(ByRef index As Integer) As String
        ' Collects the message of each failed check; its final content is what the function
        ' returns.
        Dim tempString As String = ""
        ' Holds the result of GetBundleMinimum for the current sort type.
        Dim maxBndlVal As Short
        Dim ctrMax As Integer
        Dim noBndlOutput As String = ""
        Dim sortOpts As CASortOptions

        ' Later checks read the options through sortOpts, but the mail-on-behalf data and the
        ' GetContainerMax call use JobFlow(index) directly.
        sortOpts = JobFlow(index).caSortOptions

        With sortOpts
            'mail_size
            If sortOpts.mailSize = "SHORT" Then
                'throw an error saying this parameter value is no longer accepted
                IAddressMessage(Nothing, MessageType.CriticalError, Lt("Config file parameter MAIL_SIZE value no longer supports the value") & " " & sortOpts.mailSize & ". " & System.Environment.NewLine & Lt("The parameter MAIL_SIZE is being changed to") & " STANDARD. " & System.Environment.NewLine & Lt("Please update the value."), Le("iAddress"), False)
                ' SHORT is shown as an error but not added to the result. Rewriting it lets the
                ' bundle check below treat the job as STANDARD rather than fail on an unknown
                ' size.
                sortOpts.mailSize = "STANDARD"

            ElseIf sortOpts.mailSize = "SMALL" Or sortOpts.mailSize = "MEDIUM" Or sortOpts.mailSize = "LARGE" Then
                'throw an error saying this parameter value is no longer accepted
                IAddressMessage(Nothing, MessageType.CriticalError, Lt("Config file parameter MAIL_SIZE value no longer supports the value") & " " & sortOpts.mailSize & ". " & System.Environment.NewLine & Lt("The parameter MAIL_SIZE should be changed to") & " DIMENSIONAL", Le("iAddress"), False)
                ' Unlike SHORT, these sizes are added to the result, so they fail validation. They
                ' also never match DIMENSIONAL in the bundle exemptions further down.
                tempString &= Lt("Config file parameter MAIL_SIZE value no longer supports the value") & " " & sortOpts.mailSize & ". " & System.Environment.NewLine & Lt("The parameter MAIL_SIZE value should be changed to") & " DIMENSIONAL"
            End If

            'sort type
            If InStr(",PERSONALIZED_SPECIAL_HANDLING,PUBLICATION_SPECIAL_HANDLING,PUBLICATION_DFP,PERSONALIZED_MACHINEABLE,PUBMAIL_MACHINEABLE,LETTERMAIL_MACHINEABLE,PCT_SPECIAL_HANDLING,PCT_MACHINEABLE," _
                    , "," & sortOpts.sortType & "," _
                    , CompareMethod.Binary) = 0 Then
                ' The list and the value are both wrapped in commas, so only a whole entry
                ' matches; PUBLICATION alone is not found inside PUBLICATION_DFP. The binary
                ' compare makes the match case-sensitive, so lower-case values land in these
                ' branches. Retired values get a message naming their replacement, and anything
                ' else gets the generic unsupported message.
                If sortOpts.sortType = "INCENTIVE_LCP" Then
                    'these values are no longer supported by canada post
                    tempString &= Lt("Canada Post has discontinued Lettermail Presort on January 12 2017.") & System.Environment.NewLine

                ElseIf sortOpts.sortType = "DIMENSIONAL" Then
                    'throw an error saying this parameter value is no longer accepted
                    IAddressMessage(Nothing, MessageType.CriticalError, Lt("Config file parameter MAIL_TYPE value no longer supports the value") & " " & sortOpts.sortType & ". " & System.Environment.NewLine & Lt("The parameter MAIL_TYPE should be changed to") & " PERSONALIZED_SPECIAL_HANDLING", Le("iAddress"), False)
                    tempString &= Lt("Config file parameter MAIL_TYPE value no longer supports the value") & " " & sortOpts.sortType & ". " & System.Environment.NewLine & Lt("The parameter MAIL_TYPE value should be changed to") & " PERSONALIZED_SPECIAL_HANDLING"

                ElseIf sortOpts.sortType = "ADDRESSED_LCP" Or sortOpts.sortType = "ADMAIL_SPECIAL_HANDLING" Then
                    'throw an error saying this parameter value is no longer accepted
                    IAddressMessage(Nothing, MessageType.CriticalError, Lt("Config file parameter MAIL_TYPE value no longer supports the value") & " " & sortOpts.sortType & ". " & System.Environment.NewLine & Lt("The parameter MAIL_TYPE should be changed to") & " PERSONALIZED_SPECIAL_HANDLING", Le("iAddress"), False)
                    tempString &= Lt("Config file parameter MAIL_TYPE value no longer supports the value") & " " & sortOpts.sortType & ". " & System.Environment.NewLine & Lt("The parameter MAIL_TYPE value should be changed to") & " PERSONALIZED_SPECIAL_HANDLING"

                ElseIf sortOpts.sortType = "ADMAIL_MACHINEABLE" Then
                    'throw an error saying this parameter value is no longer accepted
                    IAddressMessage(Nothing, MessageType.CriticalError, Lt("Config file parameter MAIL_TYPE value no longer supports the value") & " " & sortOpts.sortType & ". " & System.Environment.NewLine & Lt("The parameter MAIL_TYPE should be changed to") & " PERSONALIZED_MACHINEABLE", Le("iAddress"), False)
                    tempString &= Lt("Config file parameter MAIL_TYPE value no longer supports the value") & " " & sortOpts.sortType & ". " & System.Environment.NewLine & Lt("The parameter MAIL_TYPE value should be changed to") & " PERSONALIZED_MACHINEABLE"

                ElseIf sortOpts.sortType = "PUBLICATION_LCP" Then
                    'throw an error saying this parameter value is no longer accepted
                    IAddressMessage(Nothing, MessageType.CriticalError, Lt("Config file parameter MAIL_TYPE value no longer supports the value") & " " & sortOpts.sortType & ". " & System.Environment.NewLine & Lt("The parameter MAIL_TYPE should be changed to") & " PUBLICATION_SPECIAL_HANDLING", Le("iAddress"), False)
                    tempString &= Lt("Config file parameter MAIL_TYPE value no longer supports the value") & " " & sortOpts.sortType & ". " & System.Environment.NewLine & Lt("The parameter MAIL_TYPE value should be changed to") & " PUBLICATION_SPECIAL_HANDLING"

                ElseIf sortOpts.sortType = "PUBLICATION_NDG" Then
                    'throw an error saying this parameter value is no longer accepted
                    IAddressMessage(Nothing, MessageType.CriticalError, Lt("Config file parameter MAIL_TYPE value no longer supports the value") & " " & sortOpts.sortType & ". " & System.Environment.NewLine & Lt("The parameter MAIL_TYPE should be changed to") & " PUBLICATION_DFP", Le("iAddress"), False)
                    tempString &= Lt("Config file parameter MAIL_TYPE value no longer supports the value") & " " & sortOpts.sortType & ". " & System.Environment.NewLine & Lt("The parameter MAIL_TYPE value should be changed to") & " PUBLICATION_DFP"
                Else
                    'throw an error saying this is no longer supported
                    IAddressMessage(Nothing, MessageType.CriticalError, Lt("The value") & " " & sortOpts.sortType & " " & Lt("is not a supported value for parameter MAIL_TYPE"), Le("iAddress"), False)
                    tempString &= Lt("The value") & " " & sortOpts.sortType & " " & Lt("is not a supported value for parameter MAIL_TYPE")
                End If
            End If

            ' The company record is cloned into mailOnBeHalf only when both its name and number
            ' are blank. In that case the copied number is checked under the CUSTOMERNUMBER label.
            If String.IsNullOrWhiteSpace(JobFlow(index).mailOnBeHalf.CustomerName) And String.IsNullOrWhiteSpace(JobFlow(index).mailOnBeHalf.CPCNumber) Then
                JobFlow(index).mailOnBeHalf = JobFlow(index).company.Clone
                If JobFlow(index).mailOnBeHalf.CPCNumber.Trim.Length = 0 Then
                    tempString &= Li("CUSTOMERNUMBER  ") & Lt("value was not specified") & System.Environment.NewLine
                ElseIf JobFlow(index).mailOnBeHalf.CPCNumber.Trim.Length <> 7 Then
                    tempString &= Li("CUSTOMERNUMBER ") & Lt("value is not the correct length.") & " " & JobFlow(index).company.CPCNumber & " " & Lt("is not") & " " & CStr(7) & " " & Lt("characters long.") & System.Environment.NewLine
                End If
            End If

            ' Runs whether or not the clone happened, so a blank or wrong-length company number
            ' copied above is reported twice, once under each label. Length is counted after
            ' trimming, so ' 1234567 ' passes.
            If JobFlow(index).mailOnBeHalf.CPCNumber.Trim.Length = 0 Then
                tempString &= Li("MAILONBEHALFNUMBER  ") & Lt("value was not specified") & System.Environment.NewLine
            ElseIf JobFlow(index).mailOnBeHalf.CPCNumber.Trim.Length <> 7 Then
                tempString &= Li("MAILONBEHALFNUMBER ") & Lt("value is not the correct length.") & " " & JobFlow(index).mailOnBeHalf.CPCNumber & " " & Lt("is not") & " " & CStr(7) & " " & Lt("characters long.") & System.Environment.NewLine
            End If

            'ContainerConfiguration.pdf (contained in the Canada Post Support Site >> Business Support Site, enter the user name and password)
            'contaner_type
            If (Trim(sortOpts.containerType) = "LETTERTAINER") Then
                ' Only a message, so LETTERTAINER adds nothing to the result here. The check below
                ' still rejects it when machineableLabelsOnly is False.
                IAddressMessage(Nothing, MessageType.CriticalError, Lt("Canada Post is replacing Lettertainers with LFTs for Standard (S/L) mailings."), "iAddress", False)
            End If

            'validate fields with machineableLabelsOnly value
            If sortOpts.machineableLabelsOnly = False Then
                ' With machineableLabelsOnly False, only FLATTUB and LETTERFLATAINER are accepted,
                ' compared after trimming. When it is True, the container type is not checked
                ' here.
                If Trim(sortOpts.containerType) <> "FLATTUB" And Trim(sortOpts.containerType) <> "LETTERFLATAINER" Then
                    tempString &= Lt("The container type selected is not valid. ( ") & Trim(sortOpts.containerType) & " )" & System.Environment.NewLine
                End If
            End If

            If .officeOfDepositPC.Trim().Length = 0 Then
                ' A blank or whitespace-only office of deposit postal code is rejected.
                tempString &= Le("OFFICE_OF_DEPOSIT_PC ") & Lt("value was not sepecified") & System.Environment.NewLine
            End If

            ' Zero is accepted; only negative rates are reported.
            If .taxRate < 0 Then
                tempString &= Le("TAX_RATE=") & CStr(.taxRate) & "  :  " & Lt("Value cannot be negative") & System.Environment.NewLine
            End If

            ' The accepted range is 2 to 5 inclusive, so 1 and 6 are both rejected.
            If .OELNumberOfStars < 2 Or .OELNumberOfStars > 5 Then
                tempString &= Le("OEL_NUM_OF_STARS=") & CStr(.OELNumberOfStars) & "  :  " & Lt("Value must be at least 2 and no greater than 5") & System.Environment.NewLine
            End If
            ' Only codes 4001 to 4003 inclusive pass, and the message does not echo the stored
            ' number.
            If .OELStarsPosition < 4001 Or .OELStarsPosition > 4003 Then
                tempString &= Le("OEL_STARS_POSITION=(Unknown Value)  :  ") & Lt("Value must be one of the following") & ": FIRST, LAST, FIRST_AND_LAST" & System.Environment.NewLine
            End If
            ' Empty break strings pass. Bundle, container and pallet strings fail above one
            ' character, the city string above two.
            If .bundleBreakString.Length > 1 Then
                tempString &= Le("BUNDLE_BREAK_CHAR=") & .bundleBreakString & "  :  " & Lt("Value cannot be more than 1 character") & System.Environment.NewLine
            End If
            If .containerBreakString.Length > 1 Then
                tempString &= Le("CONTAINER_BREAK_CHAR=") & .containerBreakString & "  :  " & Lt("Value cannot be more than 1 character") & System.Environment.NewLine
            End If
            If .palletBreakString.Length > 1 Then
                tempString &= Le("PALLET_BREAK_CHAR=") & .palletBreakString & "  :  " & Lt("Value cannot be more than 1 character") & System.Environment.NewLine
            End If
            If .cityBreakString.Length > 2 Then
                tempString &= Le("CITY_BREAK_STRING=") & .cityBreakString & "  :  " & Lt("Value cannot be more than 2 character") & System.Environment.NewLine
            End If

            ' All bundle limit checks are skipped for variable-thickness jobs.
            If .variableThickness = False Then
                ' Equal bundle and container maxima pass.
                If .maxPerBundle > .maxPerContainer Then
                    tempString &= Lt("Invalid parameters:Bundle max is larger than the Container max.") & System.Environment.NewLine & "CONTAINER_MAX=" & CInt(.maxPerContainer) & "BUNDLE_MAX=" & CInt(.maxPerBundle) & System.Environment.NewLine
                End If
                'Check the bundle joining value must be greater than or equal to the bundle minimum of the given sort type

                maxBndlVal = GetBundleMinimum(.sortType)

                'we are going to split bundles to fit them into containers. In a bundle module term we are joining bundles.
                If .maxPerBundle < maxBndlVal Then
                    ' Reached only when BUNDLE_MAX is below the sort type's minimum. Two cases are
                    ' excused by empty branches: split large bundles on DIMENSIONAL mail where
                    ' GetContainerMax gives at least BUNDLE_MAX, or the same settings with
                    ' pieceThickness over 50.625. For example, with minimum 10, BUNDLE_MAX 8,
                    ' split on, DIMENSIONAL and container max 40, no message is added; with split
                    ' off, 'must be greater than or equal to 10' is added.
                    ctrMax = GetContainerMax(JobFlow(index), noBndlOutput)
                    'Validate for splitLargeBundles
                    If .splitLargeBundles = True And .mailSize = "DIMENSIONAL" And ctrMax >= .maxPerBundle Then
                        'SplitLargeBundles = true, and DIMENSION flat mail...so use the container_max to allow ANY smaller bundle size

                        'Mail Size validation - Original code
                    ElseIf .splitLargeBundles = True And .mailSize = "DIMENSIONAL" And .pieceThickness > 50.625 Then
                        'they are going to mod the master bundles so the bundle max multiplied by the piece thickness cannot exceed the container thickness.
                    Else
                        tempString &= "BUNDLE_MAX=" & CInt(.maxPerBundle) & "  :  " & Lt("Value must be greater than or equal to") & " " & CInt(maxBndlVal) & " " & Lt("for the chosen sort type") & " (" & .sortType & ")" & System.Environment.NewLine
                    End If
                End If
            End If

            'ensure the brick pile pieces per pallet max when configuring the cmv parameters
            If .doBrickPile Then
                ' Type names compare case-insensitively, and any type other than Monotainer or
                ' Pallet skips the weight check. The limits are multiplied by 1000 before
                ' comparing, and the key names give them in kilograms, so pieceWeight is compared
                ' as grams.
                If UCase(.monoPalType) = UCase("Monotainer") Then
                    ' For example, with a limit of 803, 5000 pieces at 170 gives 850000, which is
                    ' above 803000, so the message is added.
                    If (.maxBrickPilePiecesPerPallet * .pieceWeight) > (GetCASortOptionString("Monotainer Weight kg Max", CStr(803)) * 1000) Then
                        tempString &= Le("BRICK_PILE_PIECES_PER_PALLET_MAX=") & CStr(.maxBrickPilePiecesPerPallet) & "  :  " & Lt("This value will result in a monotainer that weighs more than the maximum weight allowed.") & System.Environment.NewLine
                    End If
                ElseIf UCase(.monoPalType) = UCase("Pallet") Then
                    If (.maxBrickPilePiecesPerPallet * .pieceWeight) > (GetCASortOptionString("Pallet Weight kg Max", CStr(875)) * 1000) Then
                        tempString &= Le("BRICK_PILE_PIECES_PER_PALLET_MAX=") & CStr(.maxBrickPilePiecesPerPallet) & "  :  " & Lt("This value will result in a pallet that weighs more than the maximum weight allowed.") & System.Environment.NewLine
                    End If
                End If
                ' Checked regardless of container type, so a zero or negative count, which passes
                ' the weight test with a positive piece weight, is still caught here.
                If (.maxBrickPilePiecesPerPallet <= 0) Then
                    tempString &= Le("BRICK_PILE_PIECES_PER_PALLET_MAX=") & CStr(.maxBrickPilePiecesPerPallet) & "  :  " & Lt("This value must be larger than 0.") & System.Environment.NewLine
                End If
            End If

            'validate the timeCommitted key
            If .timeCommitted Then
                ' Only a message with an empty title. Nothing is added to the result, so a
                ' non-publication sort type with timeCommitted does not fail validation here.
                If Not (.sortType = "PUBMAIL_MACHINEABLE" Or .sortType = "PUBLICATION_SPECIAL_HANDLING" Or .sortType = "PUBLICATION_DFP") Then
                    IAddressMessage(Nothing, MessageType.CriticalError, Lt("""" + "Time committed" + """" + " is permitted for Publication Mail only."), "", False)
                End If
            End If

        End With
        ' Messages appear in the order the checks ran.
        Return tempString
    End Function

    ''' <summary>
    ''' Strips every leading slash or backslash, then turns the remaining forward slashes into
    ''' backslashes. Because prefix is ByRef, the caller's variable keeps the stripped form but not
    ''' the conversion: '//a/b' leaves prefix as 'a/b' and returns 'a\b'. An empty prefix comes back
    ''' empty.
    ''' </summary>
    Private Function CleanPrefix(ByRef prefix As String) As String
        ' InStr returning 1 means the first character is a separator, and Mid from 2 drops it. The
        ' loop repeats for runs such as '\\/'.
        While (InStr(1, prefix, "/") = 1 Or InStr(1, prefix, "\") = 1)
            prefix = Mid(prefix, 2)
        End While
        CleanPrefix = Replace(prefix, "/", "\")
    End Function

End Module
