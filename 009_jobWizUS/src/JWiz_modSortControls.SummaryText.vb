' Builds the wizard's closing summary as one string of rich-text (RTF) markup that describes the
' sort job the user has configured. The single function reads the sort options and the file-output
' options and appends labelled sections in a fixed order: parties, mail class and piece type,
' pallets, mail handling, dimensions, ride-along, entry office and drop points, postage,
' containers, periodical data, and output-file details. Every line ends with the RTF control word
' \line, and indentation uses \tab. Color switches between \cf1 and \cf2 mark parties that have no
' mailer ID on record.
Imports jobWizUS.USPS_RAG.Cls_USPS_RAG
Imports System.IO
#If WIN64 Then
Imports fileDialog = jobWizUS.WIN64_FileDialog
#Else
Imports fileDialog = System.Windows.Forms.FileDialog
#End If
Imports System.Runtime.InteropServices
Imports jobWizUS.USPSJobSort.ReportPToIV2JSON.Cls_ReportPToIV2JSON

Partial Module JWiz_modSortControls
    ''' <summary>
    ''' Returns an RTF fragment with no header or color table, so the colors chosen by \cf1 and \cf2
    ''' and the bold runs only take effect once the caller places the text inside a full RTF
    ''' document. Neither argument is assigned here; both are only read.
    ''' </summary>
    Public Function LoadSummaryText(ByRef sortOptions As USSortOptions, ByRef mdo As EFileOptions) As String
        'load wizard summary text
        Dim userCustomer As New Customer
        Dim mailingText As String = String.Empty
        With sortOptions
            ' Each label is wrapped in Lt and joined to its value with Space(1), and the section
            ' ends with two \line words so that a blank row follows the mailing date.
            mailingText = mailingText & Lt("Mailing Date:") & Space(1) & modStandardUtils.SetStandardDate(.MailingDate) & "\line "
            mailingText = mailingText & "\line "

            userCustomer.SetCustomerByCustomerName(.PermitHolder.CustomerName)
            ' The color depends on the customer record just looked up by name, not on the party
            ' object in sortOptions. A missing mailer ID switches to color index 2, and a name
            ' that is empty or whitespace is printed as "Blank Name".
            mailingText = mailingText & Lt("Permit Holder:") & Space(1) & If(userCustomer.USMailerID Is Nothing, "\cf2 ", "\cf1 ") & If(String.IsNullOrWhiteSpace(.PermitHolder.CustomerName), Lt("Blank Name"), .PermitHolder.CustomerName) & "\line "
            ' This check reads the party object's own USMailerID, so the MailerID row can show a
            ' value while the name above is in color 2, or the reverse. The ID is printed as
            ' MailerID, a separator, then CRID.
            If .PermitHolder Is Nothing OrElse .PermitHolder.USMailerID Is Nothing Then
                mailingText = mailingText & Space(8) & Lt("MailerID:") & Space(1) & Le("---") & "\line "
            Else
                mailingText = mailingText & Space(8) & Lt("MailerID:") & Space(1) & .PermitHolder.USMailerID.MailerID & Le("-") & .PermitHolder.USMailerID.CRID & "\line "
            End If
            ' Only the permit holder gets a permit row. Space(3) after "Permit:" and Space(1)
            ' after "MailerID:" make the two values start in the same column under the 8-space
            ' indent.
            If .PermitHolder Is Nothing OrElse .PermitHolder.USPermit Is Nothing Then
                mailingText = mailingText & Space(8) & Lt("Permit:") & Space(3) & Le("---") & "\line "
            Else
                mailingText = mailingText & Space(8) & Lt("Permit:") & Space(3) & .PermitHolder.USPermit.PermitNumber & "\line "
            End If
            ' Resets to color 1 so that a \cf2 set for this party does not carry into the next
            ' block.
            mailingText = mailingText & "\cf1 "

            ' Same three-step pattern as the permit holder: the lookup picks the color, the name
            ' falls back to "Blank Name", and the party's own mailer ID is printed. The mailing
            ' agent has no permit row.
            userCustomer.SetCustomerByCustomerName(.MailingAgent.CustomerName)
            mailingText = mailingText & Lt("Mailing Agent:") & Space(1) & If(userCustomer.USMailerID Is Nothing, "\cf2 ", "\cf1 ") & If(String.IsNullOrWhiteSpace(.MailingAgent.CustomerName), Lt("Blank Name"), .MailingAgent.CustomerName) & "\line "
            If .MailingAgent Is Nothing OrElse .MailingAgent.USMailerID Is Nothing Then
                mailingText = mailingText & Space(8) & Lt("MailerID:") & Space(1) & Le("---") & "\line "
            Else
                mailingText = mailingText & Space(8) & Lt("MailerID:") & Space(1) & .MailingAgent.USMailerID.MailerID & Le("-") & .MailingAgent.USMailerID.CRID & "\line "
            End If
            mailingText = mailingText & "\cf1 "

            userCustomer.SetCustomerByCustomerName(.PreparedFor.CustomerName)
            ' When the output options mark prepared-for mailer information for inclusion,
            ' "(Included in SSF)" is appended to the name. The same flag later adds a "Notify:"
            ' row in the shipping services section.
            mailingText = mailingText & Lt("Prepared  For:") & Space(1) & If(userCustomer.USMailerID Is Nothing, "\cf2 ", "\cf1 ") & If(String.IsNullOrWhiteSpace(.PreparedFor.CustomerName), Lt("Blank Name"), .PreparedFor.CustomerName) & If(mdo.IncludePreparedForMailerInformation, Lt("(Included in SSF)"), String.Empty) & "\line "
            If .PreparedFor Is Nothing OrElse .PreparedFor.USMailerID Is Nothing Then
                mailingText = mailingText & Space(8) & Lt("MailerID:") & Space(1) & Le("---") & "\line "
            Else
                mailingText = mailingText & Space(8) & Lt("MailerID:") & Space(1) & .PreparedFor.USMailerID.MailerID & Le("-") & .PreparedFor.USMailerID.CRID & "\line "
            End If
            mailingText = mailingText & "\cf1 "

            ' The fourth party comes only from the file-output options and gets no lookup or
            ' coloring. It is skipped entirely when its name is blank.
            If Not String.IsNullOrWhiteSpace(mdo.FourthPartyCustomerName) Then
                mailingText = mailingText & Lt("Fourth  Party:") & Space(1) & mdo.FourthPartyCustomerName & "\line "
                mailingText = mailingText & Space(8) & Lt("MailerID:") & Space(1) & mdo.FourthPartyMailerID & "\line "
            End If
            mailingText = mailingText & "\line "

            ' Mail class codes map to display names here. For code 100 the piece type also decides
            ' the name: PARCEL or IRREGULARPARCEL give First Class Package Service, and any other
            ' type gives First Class Mail.
            mailingText = mailingText & Lt("Mail Class:") & Space(1)
            If .MailClass = 100 Then
                If .PieceType = "PARCEL" Or .PieceType = "IRREGULARPARCEL" Then
                    mailingText = mailingText & Lt("First Class Package Service") & "\line "
                Else
                    mailingText = mailingText & Lt("First Class Mail") & "\line "
                End If
            ElseIf .MailClass = 101 Then
                mailingText = mailingText & Lt("Marketing Mail") & "\line "
            ElseIf .MailClass = 102 Then
                mailingText = mailingText & Lt("Periodical Mail") & "\line "
            ElseIf .MailClass = 103 Then
                mailingText = mailingText & Lt("Bound Printed Matter") & "\line "
            ElseIf .MailClass = 111 Then
                mailingText = mailingText & Lt("USPS Ground Advantage") & "\line "
            End If

            mailingText = mailingText & Lt("Piece Type:") & Space(1) & .PieceType & "\line "
            ' Marketing content standards are reported only for code 101 with piece type PARCEL.
            ' An IRREGULARPARCEL in the same class gets no row.
            If .MailClass = 101 And .PieceType = "PARCEL" Then
                If .ContentMarketing Then
                    mailingText = mailingText & "\tab " & Lt("Meets marketing content standards") & "\line "
                Else
                    mailingText = mailingText & "\tab " & Lt("Does not meet marketing content standards") & "\line "
                End If
            End If
            ' Parcel shape is reported only for code 111 parcels. A ParcelType outside the four
            ' listed strings adds nothing.
            If .MailClass = 111 And .PieceType = "PARCEL" Then
                If .ParcelType = "RECTANGULAR" Then
                    mailingText = mailingText & "\tab " & Lt("Rectangular Parcel") & "\line "
                ElseIf .ParcelType = "NONRECTANGULAR" Then
                    mailingText = mailingText & "\tab " & Lt("Non-Rectangular Parcel") & "\line "
                ElseIf .ParcelType = "SOFTPACK" Then
                    mailingText = mailingText & "\tab " & Lt("Soft Pack and Padded Envelopes") & "\line "
                ElseIf .ParcelType = "TUBEROLL" Then
                    mailingText = mailingText & "\tab " & Lt("Rolls or Tubes") & "\line "
                End If
            End If
            mailingText = mailingText & "\line "

            ' The whole pallets section, including the merged-pallet and reallocation rows, is
            ' emitted only when pallets are made or bundles go on pallets. Otherwise the summary
            ' moves straight to mail handling.
            If .USMakePallets Or .BundlesOnPallets Then
                mailingText = mailingText & Lt("Pallets:") & "\line "
                ' When both flags are set, the BundlesOnPallets branch wins because the first test
                ' requires BundlesOnPallets to be false. Container codes R and S, the two sack
                ' types listed further down, are described as sacks on pallets; every other code
                ' is described as trays.
                If .USMakePallets And Not .BundlesOnPallets Then
                    If .USContainerTypeCode = Le("R") Or .USContainerTypeCode = Le("S") Then
                        mailingText = mailingText & "\tab " & Lt("Sacks on Pallets") & "\line "
                    Else
                        mailingText = mailingText & "\tab " & Lt("Trays on Pallets") & "\line "
                    End If
                ElseIf .BundlesOnPallets Then
                    ' Marketing parcels and irregular parcels, and every code 111 job, are called
                    ' parcels on pallets. Everything else placed on pallets is called bundles. For
                    ' example, class 101 with piece type FLAT prints "Bundles on Pallets".
                    If (.MailClass = 101 AndAlso (.PieceType = "PARCEL" Or .PieceType = "IRREGULARPARCEL")) OrElse .MailClass = 111 Then
                        mailingText = mailingText & "\tab " & Lt("Parcels on Pallets") & "\line "
                    Else
                        mailingText = mailingText & "\tab " & Lt("Bundles on Pallets") & "\line "
                    End If
                End If
                If .MakeFSFPallets Then mailingText = mailingText & "\tab " & Lt("Include FSF Pallets") & "\line "

                ' The minimum is printed only above 1, so the values 0 and 1 are both treated as
                ' unset and produce no row.
                If .NoMinPalletMin > 1 Then mailingText = mailingText & "\tab " & Lt("No minimum pallets minimum set to") & Space(1) & .NoMinPalletMin.ToString & "\line "
                mailingText = mailingText & "\line "

                ' City/State and 5% rules can both be listed. "Basic Merging" appears only when
                ' neither is set.
                If .Merged Then
                    mailingText = mailingText & Lt("Merged Pallets:") & "\line "
                    If .CityState Then mailingText = mailingText & "\tab " & Lt("Use City/State rules") & "\line "
                    If .FivePercent Then mailingText = mailingText & "\tab " & Lt("Use 5% rules") & "\line "
                    If Not .CityState And Not .FivePercent Then
                        mailingText = mailingText & "\tab " & Lt("Basic Merging") & "\line "
                    End If
                End If

                ' Only one reallocation target is printed, checked in the order SCF, ADC, ASF/NDC.
                ' For SCF, SuppressOptional3DGPallet picks between the without and with 3DG
                ' wording.
                If .PalletReallocationToSCF Then
                    If .SuppressOptional3DGPallet Then
                        mailingText = mailingText & Lt("Pallet reallocation to SCF without 3DG pallets") & "\line "
                    Else
                        mailingText = mailingText & Lt("Pallet reallocation to SCF with 3DG pallets") & "\line "
                    End If
                ElseIf .PalletReallocationToADC Then
                    mailingText = mailingText & Lt("Pallet reallocation to ADC") & "\line "
                ElseIf .PalletReallocationToASFBMC Then
                    mailingText = mailingText & Lt("Pallet reallocation to ASF/NDC") & "\line "
                End If
                mailingText = mailingText & "\line "
            End If

            mailingText = mailingText & Lt("Mail Handling:") & Space(1) & "\line "
            '## Carrier Route
            If .SimpleCarrierRoute Or .SimpleCarrierRouteAutomation Or .SimpleCarrierRouteMachinable Or .SimpleCarrierRouteNonMachinable Then
                mailingText = mailingText & "\tab " & Lt("Carrier Route") & "\line "
                mailingText = mailingText & "\tab " & Lt("Sequenced by") & Space(1) & .CarrierRouteSequence & "\line "
            End If
            '## ends

            '## Merged Packages
            If .Merged And .SimpleCotrayed Then
                mailingText = mailingText & "\tab " & Lt("Merged") & "\line "
            ElseIf .SimpleCotrayed Then
                mailingText = mailingText & "\tab " & Lt("Co-Trayed/Co-Sacked") & "\line "
            ElseIf .Merged Then
                mailingText = mailingText & "\tab \cf2 " & Lt("Critical: Invalid Handling") & "\cf1 \line "
            End If
            '## ends
            If .SimpleAutomation Then mailingText = mailingText & "\tab " & Lt("Automation/Barcoded") & "\line "
            If .SimplePresort Or .SimpleNonAutomation Then
                ' The Not/Or test suppresses the non-automation row only for code 100 letters.
                ' Code 100 FLAT still prints it, and code 101 LETTER prints it as well.
                If Not .MailClass = 100 Or Not .PieceType = "LETTER" Then
                    mailingText = mailingText & "\tab " & Lt("Non-Automation/Presort") & "\line "
                End If
            End If

            If .SimpleMachinable Then mailingText = mailingText & "\tab " & Lt("Machinable") & "\line "
            ' A flat that does not qualify as machinable is listed as non-machinable even when
            ' SimpleNonMachinable is false. Irregular parcels get their own wording instead.
            If .SimpleNonMachinable Or .FlatDoesntQualifyMachinable Then
                If .PieceType <> "IRREGULARPARCEL" Then
                    mailingText = mailingText & "\tab " & Lt("Non-Machinable") & "\line "
                Else
                    mailingText = mailingText & "\tab " & Lt("Irregular Parcel Processing") & "\line "
                End If
            End If
            If .UncodedAsSinglePiece Then mailingText = mailingText & "\tab " & Lt("Include uncoded pieces at single piece rate") & "\line "
            mailingText = mailingText & "\line "
            '###End of Mail Handling

            mailingText = mailingText & Lt("Piece Dimensions:") & "\line "
            ' The quartered-sheet note is added only for a card of exactly 5.5 by 4.25 inches,
            ' half of 11 by half of 8.5. Doubles are compared exactly, so 5.50001 would not match.
            If .PieceType = "CARD" And .PieceLength = 5.5 And .PieceHeight = 4.25 Then mailingText = mailingText & "\tab " & Lt("(Quartered Letter Size Sheet)") & "\line "
            ' Weight is shown in ounces and then in pounds rounded to four places. For example,
            ' 3.2 oz gives 0.2 lbs, and 1.5 oz gives 0.09375, which rounds to 0.0938.
            mailingText = mailingText & "\tab " & Lt("Weight =") & Space(1) & .PieceWeight & Lt("oz") & Le(" (") & System.Math.Round(.PieceWeight / 16, 4) & Lt("lbs") & Le(")") & "\line "
            mailingText = mailingText & "\tab " & Lt("Length =") & Space(1) & .PieceLength & Lt("in") & "\line "
            ' For parcels the thickness field is labelled Width. The height field is labelled
            ' Depth for tubes and rolls and Height for other parcels. Non-parcels show height and
            ' thickness under their own names.
            If .PieceType = "PARCEL" Then
                mailingText = mailingText & "\tab " & Lt("Width =") & Space(1) & .PieceThickness & Lt("in") & "\line "
                If .ParcelType = "TUBEROLL" Then
                    mailingText = mailingText & "\tab " & Lt("Depth =") & Space(1) & .PieceHeight & Lt("in") & "\line "
                Else
                    mailingText = mailingText & "\tab " & Lt("Height =") & Space(1) & .PieceHeight & Lt("in") & "\line "
                End If
            Else
                mailingText = mailingText & "\tab " & Lt("Height =") & Space(1) & .PieceHeight & Lt("in") & "\line "
                mailingText = mailingText & "\tab " & Lt("Thickness =") & Space(1) & .PieceThickness & Lt("in") & "\line "
            End If
            mailingText = mailingText & "\line "

            ' PubRideAlong value 1 is titled as a ride-along piece and value 2 as a repositionable
            ' note. Both print the same four dimension rows from the PubRA fields, and any other
            ' value prints none of them.
            If .PubRideAlong = 1 Or .PubRideAlong = 2 Then
                If .PubRideAlong = 1 Then
                    mailingText = mailingText & Lt("Ride Along Piece:") & "\line "
                ElseIf .PubRideAlong = 2 Then
                    mailingText = mailingText & Lt("Repositionable Note:") & "\line "
                End If

                mailingText = mailingText & "\tab " & Lt("Weight =") & Space(1) & .PubRAWeight & Lt("oz") & Le(" (") & System.Math.Round(.PubRAWeight / 16, 4) & Le("lbs") & Le(")") & "\line "
                mailingText = mailingText & "\tab " & Lt("Length =") & Space(1) & .PubRALength & Lt("in") & "\line "
                mailingText = mailingText & "\tab " & Lt("Height =") & Space(1) & .PubRAHeight & Lt("in") & "\line "
                mailingText = mailingText & "\tab " & Lt("Thickness =") & Space(1) & .PubRAThickness & Lt("in") & "\line "
                mailingText = mailingText & "\line "
            End If

            ' The entry office row is always printed, with the locale in parentheses, even when
            ' the city, state and ZIP are empty.
            mailingText = mailingText & Lt("Entry Office:") & Space(1) & .OrigCity & Space(1) & .OrigState & Space(2) & .OrigZip & Space(1) & "(" & .OrigLocale & ")" & "\line "
            mailingText = mailingText & "\line "

            If Not String.IsNullOrWhiteSpace(.USDDU) Then mailingText = mailingText & Lt("DDU Drop Points:") & Space(1) & .USDDU & "\line "
            If Not String.IsNullOrWhiteSpace(.USDSCF) Then mailingText = mailingText & Lt("DSCF Drop Points:") & Space(1) & .USDSCF & "\line "
            If Not String.IsNullOrWhiteSpace(.USDADC) Then mailingText = mailingText & Lt("DADC Drop Points:") & Space(1) & .USDADC & "\line "
            If Not String.IsNullOrWhiteSpace(.USDNDC) Then mailingText = mailingText & Lt("DNDC Drop Points:") & Space(1) & .USDNDC & "\line "
            ' The four drop-point strings are joined and tested once. The trailing blank row is
            ' added only when at least one drop-point row was printed above.
            If Not String.IsNullOrWhiteSpace(.USDDU & .USDSCF & .USDNDC & .USDADC) Then mailingText = mailingText & "\line "

            mailingText = mailingText & Lt("Postage Type:") & Space(1) & .PostageType & "\line "
            ' Postage types compare against exact upper-case strings. Only precanceled stamps,
            ' federal agency, and metered or smart meter postage add an extra detail row.
            If .PostageType = "PRECANCELED STAMPS" Then mailingText = mailingText & Lt("Stamp price:") & Space(1) & .StampPrice & "\line "
            If .PostageType = "FEDERAL AGENCY" Then mailingText = mailingText & Lt("Chargeback Code:") & Space(1) & .ChargebackCode & "\line "
            If .PostageType = "METERED" Or .PostageType = "SMART METER" Then mailingText = mailingText & Lt("Meter Serial Number:") & Space(1) & .MeterSerialNumber & "\line "

            ' Profit status appears only for code 101. Any Profit_nonProfit value that does not
            ' equal the wrapped "PROFIT", including an empty one, is reported as Non-Profit with
            ' its number.
            If .MailClass = 101 Then
                If .Profit_nonProfit = Le("PROFIT") Then
                    mailingText = mailingText & Lt("Profit Mailing") & "\line "
                Else
                    mailingText = mailingText & Lt("Non-Profit Mailing") & "\line "
                    mailingText = mailingText & Lt("Non-Profit Number:") & Space(1) & .NonProfitNumber & "\line "
                End If
            End If
            mailingText = mailingText & "\line "

            mailingText = mailingText & Lt("Container Type:") & Space(1)
            ' Groups entries hold the limits shown here: index 1 for 1-foot trays, index 2 for the
            ' main tray or sack group, and later index 0 for bundles and index 3 for pallets. Code
            ' 12 is the only one that also labels index 2 as a 2-foot tray.
            Select Case .USContainerTypeCode
                Case Le("12")
                    mailingText = mailingText & Lt("MM Letter Trays") & "\line "
                    mailingText = mailingText & Lt("1 foot MM tray max:") & Space(1) & .Groups(1).Max & "\line "
                    mailingText = mailingText & Lt("2 foot MM tray max:") & Space(1) & .Groups(2).Max & "\line "
                Case Le("E1")
                    mailingText = mailingText & Lt("EMM & 1ft MM Letter Trays") & "\line "
                    mailingText = mailingText & Lt("1 foot MM tray max:") & Space(1) & .Groups(1).Max & "\line "
                    mailingText = mailingText & Lt("EMM tray max:") & Space(1) & .Groups(2).Max & "\line "
                Case Le("E")
                    mailingText = mailingText & Lt("EMM Letter Trays") & "\line "
                    mailingText = mailingText & Lt("EMM tray max:") & Space(1) & .Groups(2).Max & "\line "
                Case Le("T")
                    mailingText = mailingText & Lt("Flat Tray") & "\line "
                    mailingText = mailingText & Lt("Flat tray max:") & Space(1) & .Groups(2).Max & "\line "
                Case Le("S")
                    mailingText = mailingText & Lt("125 piece/15 pound Sacks") & "\line "
                    ' Sack weight is derived rather than stored: the piece count maximum times the
                    ' piece weight, converted from ounces to pounds and rounded to two places. For
                    ' example, 125 pieces at 1.2 oz gives 150 oz, which is 9.375 lbs and is shown
                    ' as 9.38.
                    mailingText = mailingText & Lt("Sack weight max:") & Space(1) & System.Math.Round(.Groups(2).Max * .PieceWeight / 16, 2) & Lt("lbs") & "\line "
                Case Le("R")
                    mailingText = mailingText & Lt("10 pound Sacks") & "\line "
                    mailingText = mailingText & Lt("Sack weight max:") & Space(1) & System.Math.Round(.Groups(2).Max * .PieceWeight / 16, 2) & Lt("lbs") & "\line "
                Case Le("N")
                    mailingText = mailingText & Lt("No trays/sacks") & "\line "
            End Select

            If .ForceSortType = Le("TRAY") Then
                mailingText = mailingText & "\tab " & Lt("Optional tray preparation") & "\line "
            End If
            If .AllowOverFlow Then
                mailingText = mailingText & "\tab " & Lt("Allow overflow") & "\line "
            End If

            ' Sacks (S and R), the P code and no-container jobs (N) limit pallets by weight. Every
            ' tray code limits them by linear feet from the same index 3 group.
            If .USContainerTypeCode = Le("S") OrElse .USContainerTypeCode = Le("R") OrElse .USContainerTypeCode = Le("P") OrElse .USContainerTypeCode = Le("N") Then
                mailingText = mailingText & Lt("Pallet Max Weight:") & Space(1) & .Groups(3).Max & Lt("lbs") & "\line "
            Else
                mailingText = mailingText & Lt("Pallet Max Linear Feet:") & Space(1) & .Groups(3).LinearFeet & Lt("ft") & "\line "
            End If

            ' Bundle limits come from Groups(0) and are printed for every container type,
            ' including N.
            mailingText = mailingText & Lt("Bundle Max:") & Space(1) & .Groups(0).Max & Space(1) & Lt("pieces") & "\line "
            mailingText = mailingText & Lt("Bundle Min:") & Space(1) & .Groups(0).Min & Space(1) & Lt("pieces") & "\line "

            ' Periodical-only fields. News and UsInCounty go through BooleanToYesNo before YtoYes,
            ' while the other flags are passed to YtoYes directly.
            If .MailClass = 102 Then
                mailingText = mailingText & "\line "
                mailingText = mailingText & Lt("Publication Title:") & Space(1) & .PubTitle & "\line "
                If Not String.IsNullOrWhiteSpace(.SubscriberField) Then
                    mailingText = mailingText & Lt("Use subscriber copies") & "\line "
                End If
                mailingText = mailingText & Lt("Edition Code:") & Space(1) & .PubEditionCode & "\line "
                mailingText = mailingText & Lt("Issue Date:") & Space(1) & .PubIssueDate & "\line "
                mailingText = mailingText & Lt("Science of Agriculture:") & Space(1) & modInternationalization.YtoYes(.ScienceOfAgriculture) & "\line "
                mailingText = mailingText & Lt("Limited Circulation Eligibility Claimed:") & Space(1) & modInternationalization.YtoYes(.LimitedCirculation) & "\line "
                mailingText = mailingText & Lt("Periodical News:") & Space(1) & modInternationalization.YtoYes(modStandardUtils.BooleanToYesNo(.News)) & "\line "
                mailingText = mailingText & Lt("Classroom:") & Space(1) & modInternationalization.YtoYes(.Classroom) & "\line "
                mailingText = mailingText & Lt("Advertising Percent:") & Space(1) & .PercentAdvertising & "%" & "\line "
                mailingText = mailingText & Lt("Price In County:") & Space(1) & modInternationalization.YtoYes(modStandardUtils.BooleanToYesNo(.UsInCounty)) & "\line "
                ' A FirmBundleMin of zero leaves the row out. CInt rounds half values to the
                ' nearest even integer, so 2.5 is shown as 2.
                If .FirmBundleMin <> 0 Then mailingText = mailingText & Lt("Create firm bundles at") & Space(1) & CInt(.FirmBundleMin) & Space(1) & Lt("pieces") & "\line "
            End If
            ' Mail.Dat takes precedence, so when both outputs are flagged only the Mail.Dat
            ' heading is bold. The block that follows is shared by both outputs.
            If .DoMailDat Then
                mailingText = mailingText & "\line \b " & Lt("Generating Mail.Dat file") & "\b0 \line "
            ElseIf .DoShippingServicesFile Then
                mailingText = mailingText & "\line \b " & Lt("Generating Shipping Services File") & "\b0 \line "
            End If
            If .DoMailDat OrElse .DoShippingServicesFile Then
                ' Only the wrapped "F" counts as full service. Any other segment value, including
                ' an empty one, is shown as Basic Service.
                If mdo.SEG_FullService = Le("F") Then
                    mailingText = mailingText & RightJustify(Lt("Service:") & Space(1), 30) & Lt("Full Service") & "\line "
                Else
                    mailingText = mailingText & RightJustify(Lt("Service:") & Space(1), 30) & Lt("Basic Service") & "\line "
                End If
                ' Move-update codes 1, 2 and 4 to 8 have names. Code 3, zero and any other value
                ' fall to "None".
                Select Case mdo.SEG_MoveUpdateMethod
                    Case 1
                        mailingText = mailingText & RightJustify(Lt("Move Update Method:") & Space(1), 30) & Lt("ACS") & "\line "
                    Case 2
                        mailingText = mailingText & RightJustify(Lt("Move Update Method:") & Space(1), 30) & Lt("NCOA") & "\line "
                    Case 4
                        mailingText = mailingText & RightJustify(Lt("Move Update Method:") & Space(1), 30) & Lt("New List") & "\line "
                    Case 5
                        mailingText = mailingText & RightJustify(Lt("Move Update Method:") & Space(1), 30) & Lt("ASE") & "\line "
                    Case 6
                        mailingText = mailingText & RightJustify(Lt("Move Update Method:") & Space(1), 30) & Lt("Multiple Methods") & "\line "
                    Case 7
                        mailingText = mailingText & RightJustify(Lt("Move Update Method:") & Space(1), 30) & Lt("Not Needed") & "\line "
                    Case 8
                        mailingText = mailingText & RightJustify(Lt("Move Update Method:") & Space(1), 30) & Lt("One Code ACS") & "\line "
                    Case Else
                        mailingText = mailingText & RightJustify(Lt("Move Update Method:") & Space(1), 30) & Lt("None") & "\line "
                End Select
                ' The service type heading has no value of its own. The two rows below indent by
                ' 20 spaces and use a narrower width of 20 for the full and basic codes.
                mailingText = mailingText & RightJustify(Lt("Service Type Code:") & Space(1), 30) & "\line "
                mailingText = mailingText & Space(20) & RightJustify(Lt("Full Service") & Space(1), 20) & .ServiceTypeCodeF & "\line "
                mailingText = mailingText & Space(20) & RightJustify(Lt("Basic Service") & Space(1), 20) & .ServiceTypeCodeB & "\line "
                ' "\\" is an escaped backslash in RTF, so the row displays "...\" followed by
                ' whatever StripPathName returns for the output path.
                mailingText = mailingText & RightJustify(Lt("Saving file to:") & Space(1), 30) & Le("...\\") & StripPathName(mdo.Path) & "\line "
            End If

            ' Transaction ID and customer reference number are always printed for Mail.Dat output.
            ' The printer, agreement, carrier and dispatch rows appear only when their values are
            ' non-blank.
            If .DoMailDat Then
                mailingText = mailingText & RightJustify(Lt("Job Transaction ID:") & Space(1), 30) & mdo.TransactionID & "\line "
                If Not String.IsNullOrWhiteSpace(mdo.PDR_MachineID) Then
                    mailingText = mailingText & RightJustify(Lt("Barcode Printer Identifier:") & Space(1), 30) & mdo.PDR_MachineID & "\line "
                End If
                If Not String.IsNullOrWhiteSpace(mdo.CSAAgreementID) Then
                    mailingText = mailingText & RightJustify(Lt("CSA Agreement ID:") & Space(1), 30) & mdo.CSAAgreementID & "\line "
                End If
                If Not String.IsNullOrWhiteSpace(mdo.CSM_TransportationCarrierID) Then
                    mailingText = mailingText & RightJustify(Lt("Transportaion Carrier ID:") & Space(1), 30) & mdo.CSM_TransportationCarrierID & "\line "
                End If
                If Not String.IsNullOrWhiteSpace(mdo.Truck_DispatchNumber) Then
                    mailingText = mailingText & RightJustify(Lt("Truck Dispatch Number:") & Space(1), 30) & mdo.Truck_DispatchNumber & "\line "
                End If
                mailingText = mailingText & RightJustify(Lt("Customer Reference Number:") & Space(1), 30) & .CustomerReferenceNumber & "\line "
            ' The shipping-services details are reached only when Mail.Dat is off, matching the
            ' heading choice above.
            ElseIf .DoShippingServicesFile Then
                If Not String.IsNullOrWhiteSpace(mdo.FourthPartyCustomerName) Then
                    mailingText = mailingText & "\line "
                    mailingText = mailingText & RightJustify(Lt("Notify fourth party:") & Space(1), 30) & mdo.FourthPartyCustomerName & "\line "
                    mailingText = mailingText & RightJustify(Lt("Mailer ID:") & Space(1), 30) & mdo.FourthPartyMailerID & "\line "
                End If
                If mdo.IncludePreparedForMailerInformation Then
                    mailingText = mailingText & "\line "
                    ' The name comes from the sort options' prepared-for party, the same party
                    ' shown near the top with "(Included in SSF)".
                    mailingText = mailingText & RightJustify(Lt("Notify:") & Space(1), 30) & .PreparedFor.CustomerName & "\line "
                End If
                ' The customs block is printed only for shipping-services output. Its value,
                ' description, restriction, certificate and invoice rows appear even when they are
                ' empty.
                If mdo.DoInternationalCustoms Then
                    mailingText = mailingText & "\line \b " & Lt("Doing Domestic International Shipping") & "\b0 \line "
                    mailingText = mailingText & RightJustify(Lt("Total Package Value:") & Space(1), 30) & mdo.TotalPackageValue & "\line "
                    mailingText = mailingText & RightJustify(Lt("Package Description:") & Space(1), 30) & mdo.DescriptionOfPackage & "\line "
                    mailingText = mailingText & RightJustify(Lt("Description Comments:") & Space(1), 30) & mdo.ContentComments & "\line "
                    mailingText = mailingText & RightJustify(Lt("Package Restrictions:") & Space(1), 30) & mdo.PackageRestrictions & "\line "
                    mailingText = mailingText & RightJustify(Lt("Restrictions Comments:") & Space(1), 30) & mdo.PackageRestrictionComments & "\line "
                    mailingText = mailingText & RightJustify(Lt("Certificate Number:") & Space(1), 30) & mdo.CertificateNumber & "\line "
                    mailingText = mailingText & RightJustify(Lt("Invoice Number:") & Space(1), 30) & mdo.InvoiceNumber & "\line "
                    ' The package value text is parsed with GetAnyNumber, and the proof-of-filing
                    ' row appears only above 2500. A value of "3000" shows it, while "2500" does
                    ' not.
                    If modStandardUtils.GetAnyNumber(mdo.TotalPackageValue) > 2500 Then mailingText = mailingText & RightJustify(Lt("Proof of Filing:") & Space(1), 30) & mdo.PFC & "\line "
                    mailingText = mailingText & RightJustify(Lt("Senders Custom Ref. No.:") & Space(1), 30) & mdo.SenderCustomsReferenceNumber & "\line "
                    If Not String.IsNullOrWhiteSpace(mdo.ExportLicense) Then mailingText = mailingText & RightJustify(Lt("General Export License:") & Space(1), 30) & mdo.ExportLicense
                    ' The importer type 1, 2 or 3 picks how the reference is labelled. Any other
                    ' non-blank type prints no reference row but still prints the telephone, fax
                    ' and email rows.
                    If Not String.IsNullOrWhiteSpace(mdo.ImportersReferenceType) Then
                        mailingText = mailingText & "\line "
                        Select Case mdo.ImportersReferenceType
                            Case Le("1")
                                mailingText = mailingText & RightJustify(Lt("Importer's Tax Code:") & Space(1), 30) & mdo.ImportersReference & "\line "
                            Case Le("2")
                                mailingText = mailingText & RightJustify(Lt("Importer's VAT No.:") & Space(1), 30) & mdo.ImportersReference & "\line "
                            Case Le("3")
                                mailingText = mailingText & RightJustify(Lt("Importer's Importer Code:") & Space(1), 30) & mdo.ImportersReference & "\line "
                        End Select
                        mailingText = mailingText & RightJustify(Lt("Importer's Telephone No.:") & Space(1), 30) & mdo.ImportersTelephoneNumber & "\line "
                        mailingText = mailingText & RightJustify(Lt("Importer's Fax No.:") & Space(1), 30) & mdo.ImportersFaxNumber & "\line "
                        mailingText = mailingText & RightJustify(Lt("Importer's Email Address:") & Space(1), 30) & mdo.ImportersEmailAddress & "\line "
                    End If
                End If
            End If

        End With
        ' Sections are appended strictly in the order they appear here, so moving a block changes
        ' where it appears in the summary. The blank-line spacing between sections depends on each
        ' block's trailing "\line ".
        Return mailingText
    End Function

End Module
