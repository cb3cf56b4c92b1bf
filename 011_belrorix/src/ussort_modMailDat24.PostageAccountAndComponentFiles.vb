Imports System.Data.OleDb
Imports System.IO
Imports belrorix.lcpuspsmart.USPSMART.USPSMART_USEFILE

Partial Module ussort_modMailDat24
    ''' <summary>
    ''' Builds the single mailer postage account record, counts it in mpa.RecordCount and appends it
    ''' to mpa.Data; the record ends with "#".
    ''' </summary>
    Private Sub GenerateMailerPostageAccountFile(ByRef db As DBOLE, ByRef soptions As USSortOptions, ByRef mdo As EFileOptions, ByRef mpa As MailDatFilePiece)
        currentSection = lt("MPA File") : Dim x As String = ""

        'writes all records in the MPA file
        'mailer postage account record
        mpa.RecordCount += 1
        x += SpaceFix(mdo.HDR_JobId, 8) 'jobid is concatenated file name
        x += DoubleFix(1, 10) 'SEQUENCE NUMBER - A JOB WITH JUST ONE MAILER IS GOING TO BE A 1, IF ITS THE FIRST OF TWO, ITS 2
        x += SpaceFix("1", 30) 'MPA ID - THIS IS NOT DEFINED IN DOMESTIC PUB 199 OR 201 - BUT 1 SEEMS REASONABLE
        ' Both branches write 17 characters in total, so later fields keep their positions whether
        ' the publication number or the permit number is used.
        If (soptions.MailClass = 102 And soptions.PubNumber <> "") Then
            x += SpaceFix(soptions.PubNumber, 9)
            x += SpaceFix("", 8)
        Else
            x += SpaceFix("", 9)
            x += SpaceFix(soptions.PermitHolder.USPermit.PermitNumber, 8)
        End If
        ' A blank or whitespace permit ZIP falls back to the origin ZIP.
        If (String.IsNullOrWhiteSpace(soptions.PermitHolder.USPermit.PermitZip)) Then
            x += SpaceFix(soptions.OrigZip, 9)
        Else
            x += SpaceFix(soptions.PermitHolder.USPermit.PermitZip, 9)
        End If
        x += SpaceFix("", 8) 'mail house vendor id
        'postage type
        If soptions.PostageType = "PERMIT IMPRINT" Then
            x += SpaceFix("P", 1)
        ElseIf soptions.PostageType = "METERED" Then
            x += SpaceFix("M", 1)
        ElseIf soptions.PostageType = "PRECANCELED STAMPS" Then
            x += SpaceFix("S", 1)
        Else
            x += SpaceFix("P", 1)
        End If
        ' Known codes pass through unchanged; any other value, including empty, becomes B.
        Select Case mdo.PostagePaymentMethod
            Case "C" : x += SpaceFix("C", 1) 'customer reimbursement
            Case "V" : x += SpaceFix("V", 1)
            Case "T" : x += SpaceFix("T", 1)
            Case "D" : x += SpaceFix("D", 1)
            Case "O" : x += SpaceFix("O", 1)
            Case "B" : x += SpaceFix("B", 1)
            Case Else
                x += SpaceFix("B", 1) 'bill mailer
        End Select
        x += SpaceFix(soptions.CustomerReferenceNumber, 40) 'by definition the first mailer has the customer reference number - but if this is a followup mailer - this may be blank..
        x += Space(40) 'cost center code
        ' Known codes pass through unchanged; any other value becomes P.
        Select Case mdo.MPA_PaymentMethod
            Case "S" : x += SpaceFix("S", 1)
            Case "P" : x += SpaceFix("P", 1)
            Case "L" : x += SpaceFix("L", 1)
            Case "C" : x += SpaceFix("C", 1)
            Case "M" : x += SpaceFix("M", 1)
            Case "A" : x += SpaceFix("A", 1)
            Case "H" : x += SpaceFix("H", 1)
            Case "I" : x += SpaceFix("I", 1)
            Case "G" : x += SpaceFix("G", 1)
            Case "T" : x += SpaceFix("T", 1)
            Case Else : x += SpaceFix("P", 1) 'physical -default
        End Select
        x += SpaceFix("", 5) 'secondary endorsement

        x += SpaceFix(soptions.NonProfitNumber, 10) 'this should be non-profit authorization number??
        x += SpaceFix(soptions.PubTitle, 30)
        ' When the prepared-for and mailing agent mailer IDs are equal, only the agent's is
        ' written, in the later field.
        If (soptions.PreparedFor.USMailerID.Equals(soptions.MailingAgent.USMailerID)) Then
            x += SpaceFix("", 9)
        Else
            x += SpaceFix(soptions.PreparedFor.USMailerID.MailerID, 9)
        End If
        x += SpaceFix(soptions.PreparedFor.USMailerID.CRID, 12) 'prepared/pub mailer id and crid
        x += SpaceFix(soptions.MailingAgent.USMailerID.MailerID, 9)
        x += SpaceFix(soptions.MailingAgent.USMailerID.CRID, 12) 'mailing agent mailer id and crid
        x += SpaceFix("", 20)
        x += SpaceFix(soptions.CAPSAccountNumber, 20)
        x += SpaceFix("O", 1)
        x += SpaceFix("", 4)
        x += SpaceFix("#", 1)

        mpa.Data.Add(x)
    End Sub

    ''' <summary>
    ''' Writes one component record for the main piece and, for periodicals with ride-alongs, one
    ''' more; each record ends with "#".
    ''' </summary>
    Private Sub GenerateComponentFile(ByRef db As DBOLE, ByRef soptions As USSortOptions, ByRef mdo As EFileOptions, ByRef cpt As MailDatFilePiece)
        Dim x As String
        Dim i As Short
        currentSection = lt("CPT File")

        'writes all records in CPT file
        i = 1
        ' Index 1 is the main piece; any other index takes its weight and dimensions from the
        ' PubRA fields.
        Do While i <> 0
            cpt.RecordCount += 1
            x = ""
            x += SpaceFix(mdo.HDR_JobId, 8) 'concatenated file name
            ' Uses the count after incrementing, so each record number matches its position in the
            ' file.
            x += ZeroPad(cpt.RecordCount, 8) 'sequential record number
            If i = 1 Then
                x += SpaceFix("Main mail portion", 30)
            ElseIf i = 2 Then
                x += SpaceFix("Ride along piece", 30)
            ElseIf i = 3 Then
                x += SpaceFix("Repositionable piece", 30)
            Else
                x += SpaceFix("", 30)
            End If
            If i = 1 Then
                ' Weight is held in ounces and written in pounds, rounded to four places; for
                ' example 8 oz becomes 0.5.
                x += DoubleFix(Math.Round(soptions.PieceWeight / 16, 4), 2, 4) 'convert to lbs
            Else
                x += DoubleFix(Math.Round(soptions.PubRAWeight / 16, 4), 2, 4) 'convert to lbs
            End If
            x += SpaceFix("A", 1) 'mail class shapes
            x += SpaceFix("F", 1) 'mail class brackets
            If i = 1 Then
                x += DoubleFix(soptions.PieceLength, 3, 4)
            Else
                x += DoubleFix(soptions.PubRALength, 3, 4)
            End If
            If i = 1 Then
                x += DoubleFix(soptions.PieceHeight, 2, 4)
            Else
                x += DoubleFix(soptions.PubRAHeight, 2, 4)
            End If
            If i = 1 Then
                x += DoubleFix(soptions.PieceThickness, 2, 4)
            Else
                x += DoubleFix(soptions.PubRAThickness, 2, 4)
            End If
            x += DoubleFix(soptions.PercentAdvertising, 3, 2)
            If soptions.MailClass = 102 Then
                x += SpaceFix("F", 1) 'nothing applies when periodicals??
            Else
                x += SpaceFix("N", 1)
            End If
            Select Case soptions.MailClass
                Case 100 : x += SpaceFix("1", 1)
                Case 102 : x += SpaceFix("2", 1)
                Case 101 : x += SpaceFix("3", 1)
                Case 103 : x += SpaceFix("4", 1)
            End Select
            If soptions.MailClass = 103 Then
                x += SpaceFix("B", 2) 'bound printed mail
            ElseIf soptions.MailClass = 102 Then 'periodicals
                ' For periodicals the rate code follows the component: the main piece gets S, R or
                ' N by its science-of-agriculture and profit settings, index 2 gets H, index 3
                ' gets M.
                If i = 1 Then
                    If (YesToBoolean(soptions.ScienceOfAgriculture)) Then
                        x += SpaceFix("S", 2)
                    ElseIf soptions.Profit_nonProfit = "PROFIT" Or soptions.Profit_nonProfit = "Y" Then
                        x += SpaceFix("R", 2)
                    Else
                        x += SpaceFix("N", 2)
                    End If
                ElseIf i = 2 Then
                    x += SpaceFix("H", 2)
                ElseIf i = 3 Then
                    x += SpaceFix("M", 2)
                Else
                    x += SpaceFix("R", 2)
                End If
            ElseIf soptions.MailClass = 101 And (soptions.Profit_nonProfit <> "PROFIT" And soptions.Profit_nonProfit <> "Y") Then
                x += SpaceFix("N", 2)
            Else
                x += SpaceFix("R", 2)
            End If
            If soptions.PieceType = "LETTER" Then
                x += SpaceFix("LT", 2)
            ElseIf soptions.PieceType = "CARD" Then
                x += SpaceFix("CD", 2)
            ElseIf soptions.PieceType = "FLAT" Then
                x += SpaceFix("FL", 2)
            ElseIf soptions.PieceType = "IRREGULARPARCEL" Then
                x += SpaceFix("IR", 2)
            ElseIf soptions.PieceType = "PARCEL" Then
                If soptions.MailClass = 100 Then
                    x += SpaceFix("PF", 2)
                Else
                    x += SpaceFix("MP", 2)
                End If
            End If
            ' A mailer ID equal to the mailing agent's is left blank; the CRID field is filled
            ' independently.
            If soptions.PreparedFor.USMailerID.Equals(soptions.MailingAgent.USMailerID) Then
                x += SpaceFix("", 9)
            Else
                x += SpaceFix(soptions.PreparedFor.USMailerID.MailerID, 9)
            End If
            ' A CRID that is not numeric is written as blanks rather than passed through.
            If Not (IsNumeric(soptions.PreparedFor.USMailerID.CRID)) Then
                x += SpaceFix("", 12)
            Else
                x += SpaceFix(soptions.PreparedFor.USMailerID.CRID, 12)
            End If
            ' Only periodicals with some advertising percentage are flagged S.
            If soptions.MailClass = 102 And soptions.PercentAdvertising > 0 Then
                x += SpaceFix("S", 1)
            Else
                x += SpaceFix("N", 1)
            End If
            x += SpaceFix(soptions.PubEditionCode, 5)
            x += SpaceFix(soptions.PubNumber, 6)
            ' Dashes are removed so the issue date fits the 8-character field.
            x += SpaceFix(Replace(soptions.PubIssueDate, "-", ""), 8)
            x += SpaceFix(WordsToFrequency(soptions.PubIssueFrequency), 3)
            x += SpaceFix("", 4) 'pub issue year first two digits
            x += SpaceFix("", 8) 'plan end date
            x += SpaceFix("", 8) 'plan run date
            x += SpaceFix("", 1) 'customer pickup flag
            x += DoubleFix(soptions.PercentAdvertising, 4, 2) 'combined AD pct
            x += SpaceFix("", 30) 'pub name
            If soptions.PieceType = "PARCEL" Then
                If soptions.PieceWeight <= 6 Then
                    x += SpaceFix("M", 1)
                Else
                    x += SpaceFix("F", 1)
                End If
            Else
                x += SpaceFix("", 1)
            End If
            x += SpaceFix("", 1) 'container charge indicator
            x += SpaceFix("", 7) 'container charge number
            x += SpaceFix("", 20) 'this gets it to the 137 total bytes
            x += SpaceFix("O", 1)
            x += SpaceFix("", 24)
            x += SpaceFix("", 24) 'did not find explanation for these 48 blank characters - in 201A - they are usps data
            x += SpaceFix("#", 1)

            cpt.Data.Add(x)
            ' The loop runs at most twice: the main piece, then, for periodicals with ride-alongs,
            ' one more record whose index is PubRideAlong + 1, so a value of 1 gives the
            ' ride-along description and 2 the repositionable one.
            If i = 1 Then
                If soptions.MailClass = 102 And soptions.PubRideAlong > 0 Then
                    'includes main mailpiece then add ride alongs
                    i = soptions.PubRideAlong + 1
                Else
                    i = 0
                End If
            Else
                i = 0
            End If
        Loop
    End Sub

    Private Sub GenerateComponentCharacteristicsFile(ByRef db As DBOLE, ByRef soptions As USSortOptions, ByRef mdo As EFileOptions, ByRef ccr As MailDatFilePiece)
        currentSection = lt("CCR File") : Dim x As String = ""
    End Sub
End Module
