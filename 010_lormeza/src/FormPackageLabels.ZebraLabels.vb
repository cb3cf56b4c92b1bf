' Builds Zebra ZPL print jobs for package labels and sends each job raw to a named printer,
' returning an empty string on success or a message on failure. Each routine opens with ^XA and
' recalls a stored format with ^XF, then fills that format's numbered ^FN fields from the shared
' soptions, label, dataRow, dataTable and mdo state. The regular routine fills permit, service
' banner, return address, route code, delivery address and barcode fields. The customs routine
' also places icon bitmaps, the weight, an item chart with totals and an inverted barcode at fixed
' coordinates. Both write label.DeliveryAddress back when it is blank, so later calls see the
' loaded default.
Partial Friend Class FormPackageLabels
	Inherits System.Windows.Forms.Form

    Private Function RenderZebraLabelRegular(printerName As String) As String
        Try
            ' s accumulates the whole job, with one command group per line; only the final string
            ' is sent, so nothing reaches the printer until every section has been appended.
            Dim s As String
            'do static text

            s = "^XA^XFFLGPKG^FS" & Environment.NewLine

            'PERMIT IMPRINT
            If soptions.MailClass = MailClassES.Standard_Mail Or soptions.MailClass = MailClassES.Bound_Printed_Matter Then
                ' For Standard Mail and Bound Printed Matter this draws two ^GD diagonals, one
                ' right-leaning and one left-leaning, each 203 dots square with thickness 3, from
                ' origin 0,0.
                s = s & "^FO0,0" & Environment.NewLine
                s = s & "^GD203,203,3,,R^FS" & Environment.NewLine
                s = s & "^GD203,203,3,,L^FS" & Environment.NewLine
            ElseIf soptions.MailClass = MailClassES.First_Class OrElse soptions.MailClass = MailClassES.GroundAdvantage Then
                ' Field 1 gets "F" only for First-Class and Ground Advantage; other classes leave
                ' field 1 unset in this job.
                s = s & "^FN1^FDF^FS" & Environment.NewLine
            End If

            ' Four slots, indexes 0 to 3, one for each line of the permit block written to field
            ' 2.
            Dim p(3) As String
            If soptions.PostageType = "PERMIT IMPRINT" Then
                ' The negated chain is true only when the class is Priority Mail, First-Class,
                ' Standard, Parcel Select or Bound Printed Matter; OrElse then adds Ground
                ' Advantage to that set.
                If Not (soptions.MailClass <> MailClassES.Priority_Mail AndAlso soptions.MailClass <> MailClassES.First_Class AndAlso soptions.MailClass <> MailClassES.Standard_Mail AndAlso soptions.MailClass <> MailClassES.SelectMail AndAlso soptions.MailClass <> MailClassES.Bound_Printed_Matter) OrElse soptions.MailClass = MailClassES.GroundAdvantage Then
                    If soptions.MailClass = MailClassES.First_Class Then
                        p(0) = "FIRST-CLASS PACKAGE"
                    ElseIf soptions.MailClass = MailClassES.GroundAdvantage Then
                        p(0) = "USPS GROUND ADVANTAGE"
                    ElseIf soptions.MailClass = MailClassES.Priority_Mail Then
                        p(0) = "PRIORITY MAIL"
                    ElseIf soptions.MailClass = MailClassES.Priority_Mail_Express Then
                        p(0) = "PRIORITY MAIL EXPRESS"
                    ElseIf soptions.MailClass = MailClassES.First_Class_Mail_International Then
                        p(0) = "CRITICAL MAIL"
                    ElseIf soptions.MailClass = MailClassES.Standard_Mail Then
                        p(0) = "STANDARD"
                    ElseIf soptions.MailClass = MailClassES.SelectMail Then
                        p(0) = "PARCEL SELECT"
                    ElseIf soptions.MailClass = MailClassES.Bound_Printed_Matter Then
                        p(0) = "BOUND PRINTED MATTER"
                    End If
                    p(1) = "U.S. POSTAGE PAID"
                    ' With a shipping services file the third line reads eVS and the fourth is
                    ' blank; otherwise they carry the origin city and state and the holder's
                    ' permit number.
                    If soptions.DoShippingServicesFile Then
                        p(2) = "eVS"
                        p(3) = ""
                    Else
                        p(2) = soptions.OrigCity & ", " & soptions.OrigState
                        p(3) = "PERMIT NO. " & soptions.PermitHolder.USPermit.PermitNumber
                    End If
                End If
                ' In ZPL, \& starts a new line inside a field block, so field 2 gets four lines.
                ' For classes outside the set above, p stays Nothing and VB concatenates Nothing
                ' as empty, so only the three separators are sent.
                s = s & "^FN2^FD" & p(0) & "\&" & p(1) & "\&" & p(2) & "\&" & p(3) & "^FS" & Environment.NewLine
            End If

            If label.DoServiceBanner Then
                ' The cases compare the numeric MailClass value. p(0) still holds whatever the
                ' permit block put there, and it is overwritten only when a listed case matches.
                Select Case soptions.MailClass
                    Case 106
                        p(0) = "USPS PRIORITY MAIL"
                    Case 100
                        p(0) = "USPS FIRST-CLASS PKG"
                    Case 111
                        p(0) = "USPS GROUND ADVANTAGE"
                    Case 101
                        p(0) = "USPS STANDARD POST"
                    Case 108
                        p(0) = "USPS PARCEL SELECT"
                    Case 103
                        p(0) = "USPS BOUND PRINTED MATTER"
                    Case 102
                    Case 104
                    Case 105
                    Case 107
                        'these do not exist yet.
                End Select
                s = s & "^FN3^FD" & p(0) & "^FS" & Environment.NewLine
            End If

            If label.DoReturnAddress Then
                ' Split replaces p with an array sized to the number of "|" parts; any earlier
                ' contents are discarded.
                p = Split(label.ReturnAddress, "|")
                s = s & "^FN4^FD"
                For i = 0 To UBound(p)
                    p(i) = Fieldify(p(i))
                    ' Length is used as a Boolean, so a part that is empty after trimming adds
                    ' nothing and leaves no blank line.
                    If p(i).Trim.Length Then
                        s = s & p(i) & "\&"
                    End If
                Next
                ' Removes the separator after the last kept part. For example, "A|B|" becomes
                ' "A\&B\&" and then "A\&B". If no part was kept, s ends in ^FD and is left as it
                ' is.
                If Strings.Right(s, 2) = "\&" Then
                    s = Mid(s, 1, Len(s) - 2)
                End If
                s = s & "^FS" & Environment.NewLine
            End If

            ' And does not short-circuit, so the carrier route lookup runs even when DoRouteCode
            ' is false.
            If label.DoRouteCode And Not String.IsNullOrWhiteSpace(FVS(dataRow, "CARRIER_ROUTE")) Then
                s = s & Environment.NewLine
                s = s & "^FX Route Code ^FS" & Environment.NewLine
                ' The route is drawn as a 103 by 60 box with a border of 3 at 540,440. The text
                ' starts 13 dots in from the box corner, in a 39-dot font.
                s = s & "^FO540,440" & Environment.NewLine
                s = s & "^GB103,60,3^FS" & Environment.NewLine
                s = s & "^FO553,453" & Environment.NewLine
                s = s & "^A0N,39,0" & Environment.NewLine
                s = s & "^FB208,1,,L" & Environment.NewLine
                ' ^FN5^FS places field 5 at this position and font. The next ^FN5^FD line then
                ' supplies its data.
                s = s & "^FN5^FS" & Environment.NewLine
                s = s & Environment.NewLine
                s = s & "^FN5^FD" & FVS(dataRow, "CARRIER_ROUTE") & "^FS" & Environment.NewLine
            End If

            If label.DoEndorsement Then
                'For USPS training labels, etc
            End If

            ' delivery address
            If label.DoDeliveryAddress Then
                If String.IsNullOrWhiteSpace(label.DeliveryAddress) Then
                    ' The loaded default is stored on label, so it persists for later labels and
                    ' the blank check fails next time.
                    label.DeliveryAddress = LoadDefaultDeliveryAddress()
                End If
                Dim sString As String
                p = Split(label.DeliveryAddress, "|")
                s &= "^FN6^FD"
                For i = 0 To UBound(p)
                    sString = FillFields(p(i), False)
                    If Trim(sString) <> "" Then
                        ' The separator is appended only for parts before the last index. For
                        ' example, "NAME|STREET|CITY" yields "NAME\&STREET\&CITY".
                        s = s & sString & If(i <> UBound(p), "\&", String.Empty)
                    End If
                Next
                s = s & "^FS" & Environment.NewLine
            End If

            ' Barcode data begins with >; (Code 128 subset C), then >8 (FNC1) and GS1 application
            ' identifier 420 with the ZIP. A second FNC1 precedes the BARCODE value.
            s = s & "^FN7^FD>;>8420" & FVS(dataRow, "ZIP") & ">8" & FVS(dataRow, "BARCODE") & "^FS" & Environment.NewLine
            s = s & "^FN8^FD" & ParseHumanReadable(FVS(dataRow, "BARCODE")) & "^FS" & Environment.NewLine
            s = s & "^XZ"
            ' An exception or a false send result counts as failure here.
            If RawPrinterHelper.SendStringToPrinter(printerName, s) Then
                ' An empty return means success; callers receive the message text only when
                ' printing fails.
                Return String.Empty
            Else
                Return Lt("Failed to print to zebra printer")
            End If
        Catch ex As Exception
            Return Lt("Failed to print to zebra printer")
        End Try
    End Function
    ''' <summary>
    ''' Unlike the regular routine, this one has no Try, so any exception while building or sending
    ''' propagates to the caller.
    ''' </summary>
    Private Function RenderZebraLabelCustoms(printerName As String) As String
        Dim s As String
        s = "^XA^XFFLGPKGCSTM^FS" & Environment.NewLine
        'PERMIT IMPRINT
        If soptions.MailClass = MailClassES.Standard_Mail Or soptions.MailClass = MailClassES.Bound_Printed_Matter Then
            s = s & "^FO0,0" & Environment.NewLine
            s = s & "^GD203,203,3,,R^FS" & Environment.NewLine
            s = s & "^GD203,203,3,,L^FS" & Environment.NewLine
        ElseIf soptions.MailClass = MailClassES.First_Class OrElse soptions.MailClass = MailClassES.GroundAdvantage Then
            s = s & "^FN1^FDF^FS" & Environment.NewLine
        End If
        ' Five slots are needed because Bound Printed Matter at 300 or more rows adds a PRESORTED
        ' line ahead of the usual four.
        Dim p(4) As String
        Dim x As String
        Dim iPermit As Integer
        Dim i As Integer

        If soptions.PostageType = "PERMIT IMPRINT" Then
            ' Uses the same class set as the regular label. When the test fails, i stays 0 and
            ' field 2 receives one empty line.
            If Not (soptions.MailClass <> MailClassES.Priority_Mail AndAlso soptions.MailClass <> MailClassES.First_Class AndAlso soptions.MailClass <> MailClassES.Standard_Mail AndAlso soptions.MailClass <> MailClassES.SelectMail AndAlso soptions.MailClass <> MailClassES.Bound_Printed_Matter) OrElse soptions.MailClass = MailClassES.GroundAdvantage Then
                i = 0
                If soptions.MailClass = MailClassES.First_Class Then
                    p(i) = "FIRST-CLASS PACKAGE"
                ElseIf soptions.MailClass = MailClassES.GroundAdvantage Then
                    p(i) = "USPS GROUND ADVANTAGE"
                ElseIf soptions.MailClass = MailClassES.Priority_Mail Then
                    p(i) = "PRIORITY MAIL"
                ElseIf soptions.MailClass = MailClassES.Priority_Mail_Express Then
                    p(i) = "PRIORITY MAIL EXPRESS"
                ElseIf soptions.MailClass = MailClassES.First_Class_Mail_International Then
                    p(i) = "CRITICAL MAIL"
                ElseIf soptions.MailClass = MailClassES.Standard_Mail Then
                    ' Any value other than PROFIT after upper-casing, including an empty one,
                    ' selects the nonprofit wording.
                    If UCase(soptions.Profit_nonProfit) <> "PROFIT" Then
                        If soptions.ContentMarketing Then
                            p(i) = "PRST Nonprofit MKTG Mail"
                        Else
                            p(i) = "Nonprofit MKTG Mail"
                        End If
                    Else
                        p(i) = "PRSRT MKT"
                    End If
                ElseIf soptions.MailClass = MailClassES.SelectMail Then
                    p(i) = "PARCEL SELECT"
                ElseIf soptions.MailClass = MailClassES.Bound_Printed_Matter Then
                    ' The row count of dataTable decides presorting. At 300 rows or more,
                    ' PRESORTED takes slot 0 and the class name moves to slot 1.
                    If dataTable.Rows.Count >= 300 Then
                        p(i) = "PRESORTED"
                        i = i + 1
                    End If
                    p(i) = "BOUND PRINTED MATTER"
                End If
                i = i + 1
                p(i) = " U.S. POSTAGE PAID"
                i = i + 1
                p(i) = soptions.PermitHolder.CustomerName
                i = i + 1
                p(i) = "eVS"
            End If
            s = s & "^FN2^FD"
            ' i is the last filled index, so the loop is inclusive. For example, presorted Bound
            ' Printed Matter ends with i = 4 and writes five lines.
            For iPermit = 0 To i
                s = s & p(iPermit) & "\&"
            Next
            s = s & "^FS" & Environment.NewLine
        End If

        If label.DoReturnAddress Then
            ' When a telephone number exists, an inline ^GFA bitmap is placed at 22,490 and the
            ' number becomes the first line of field 3.
            If soptions.PreparedFor.Telephone <> "" Then
                x = "^FO22,490^GFA,16,16,2,0038007,I0C707CE0F89FF,7FC,7E,^FS"
                s = s & x
                s = s & "^FN3^FD"
                s = s & soptions.PreparedFor.Telephone & "\&"
            Else
                s = s & "^FN3^FD"
            End If
            ' The mailer ID line is always written into field 3, with or without a telephone line
            ' above it.
            s = s & "MID: " & soptions.PreparedFor.USMailerID.MailerID
            s = s & "^FS" & Environment.NewLine

            s = s & "^FN4^FD"
            ' p is re-split from the return address, so the permit lines built above are no longer
            ' held.
            p = Split(label.ReturnAddress, "|")
            For i = 0 To p.Length - 1
                p(i) = Fieldify(p(i))
                If p(i).Trim.Length Then
                    s = s & p(i) & "\&"
                End If
            Next
            If Strings.Right(s, 2) = "\&" Then
                s = Mid(s, 1, Len(s) - 2)
            End If
            s = s & "^FS" & Environment.NewLine
        End If

        ' delivery address
        If label.DoDeliveryAddress Then
            If String.IsNullOrWhiteSpace(label.DeliveryAddress) Then
                label.DeliveryAddress = LoadDefaultDeliveryAddress()
            End If
            p = Split(label.DeliveryAddress, "|")
            s = s & "^FN5^FD"
            For i = 0 To p.Length - 1
                x = FillFields(p(i), False)
                If Not String.IsNullOrWhiteSpace(x) Then
                    s &= x & If(i <> p.Length - 1, "\&", String.Empty)
                End If
            Next
            s = s & "^FS" & Environment.NewLine
        End If

        ' permit, return addy, to addy, bc
        Dim icPermit As Integer
        Dim icIncrement As Integer
        ' icPermit is 2, 3 or 4 and divides 600 dots into equal steps. With only the tracking
        ' condition true it is 3, so the stamp and weight sit at 200 and tracking at 400. The
        ' conditions match the two blocks below, so the last icon lands at (icPermit − 1) × 600 /
        ' icPermit.
        icPermit = 2 + If(soptions.EsSignatureConfirmation Or soptions.EsInsurance > 500, 1, 0) + If(soptions.EsUSPSTracking Or Not soptions.MailClass = MailClassES.Standard_Mail, 1, 0)
        icIncrement = 1

        ' stamp
        s = s & Le("^FO425,") & icIncrement * (600 / icPermit) & Le("^GFA,195,195,5,N01CM01FEM0FFEL07FCEK03FE0EJ03FF00EI01FF800EI03FCI0EI07CJ0EI07K0E:") & Le(":07C7K0E1FF7K0E3IFK0E783FK0E701FK0EE01FK0EE00FK0E:E01FK0E:703FK0E7C7FK0E3FF3K0E0FE7K0EI07K0E:") & Le(":I078J0EI07EJ0EI03FEI0EJ0FFC00EJ01FF80EK01FF0EL03FFEM07FEN0FEO0C^FS") & Environment.NewLine
        ' weight
        s = s & Le("^FO470,") & icIncrement * (600 / icPermit) & Le("^A0B,") & Zf(16) & Le(",0^FD") & SciRound(soptions.PieceWeight / 16, 2) & Le(" lbs^FS") & Environment.NewLine
        ' The signature or insurance icon takes the next step after the stamp; insurance counts
        ' only above 500.
        If soptions.EsSignatureConfirmation Or soptions.EsInsurance > 500 Then
            icIncrement = icIncrement + 1
            s = s & Le("^FO425,") & icIncrement * (600 / icPermit) & Le("^GFA,180,180,5,L04,K01F07,K03E3F,K0FCFE,J03F9FC,J07E3FC,I01FCE38,I03F1C9,I07E39C,I0FCFBE,001F9F7C,") & Le("003E3E7C,007CFEF9,00F1FDFB8,01E7F9F78,01CFFBE7,031FF3EC,027FC7DE,00FF9F9E,01FF3F9C,07FC7F8,0FF9FF8,") & Le("1FF3FF8,7FC7FFC,FF9IFC,7F1IFC,7C1IFE,380IFE,1007FFE,I07FFE,I03FFE,:::::^FS") & Environment.NewLine
        End If
        ' The tracking icon is placed whenever tracking is set or the class is not Standard Mail,
        ' one step after any icon already placed.
        If soptions.EsUSPSTracking Or Not soptions.MailClass = MailClassES.Standard_Mail Then
            icIncrement = icIncrement + 1
            s = s & Le("^FO425,") & icIncrement * (600 / icPermit) & Le("^GFA,190,190,5,038I038,07C001FC,0FE007FC,1C703F9C,1C71FE1C,383FF01C,383F801C,301E001C,7K01C,") & Le(":7K03C,6J03F8,6I03FF,6003FF8,E007FE,E00FFE,::E00E,") & Le(":E00E7JF8E03E7JF8E0FC7JF8E3F,EFC,FF007JF8FC007JF8F,4,J07JF8::,J07JF8::::^FS") & Environment.NewLine
        End If

        ' Adds a rotated Overseas Military/Diplomatic Mail line when IsUSMilitaryMail accepts the
        ' row's STATE value.
        If IsUSMilitaryMail(FVS(dataRow, "STATE")) Then
            s = s & Le("^FO625,175^A0B,") & Zf(32) & Le(",0^FDOverseas Military/Diplomatic Mail^FS") & Environment.NewLine
        End If

        s = s & Environment.NewLine

        s = s & Le("^FN6^FD") & mdo.DescriptionOfPackage & Le("^FS") & Environment.NewLine
        s = s & Le("^FN7^FD")
        s = s & Le("1\&1\&1\&1\&1\&1\&1\&1\&1\&1\&1\&1\&1")
        s = s & Le("^FS") & Environment.NewLine

        Dim PackageContent As ParcelContent
        Dim TotalNumberParts As Double = 0
        Dim TotalWeight As Double = 0
        Dim TotalValue As Double = 0
        s = s & Le("^FX Chart Values ^FS") & Environment.NewLine
        ' The upper bound is inclusive. Each item is a row 15 dots further along from 392, so i =
        ' 2 is drawn at 422, with columns at 927, 882, 837, 773 and 647.
        For i = 0 To mdo.PackageContentSize()
            PackageContent = mdo.PackageContent(i)
            s = s & Le("^FO") & 392 + i * 15 & Le(",927^A0B,") & Zf(18) & Le(",0^FB49,1,,C^FD1^FS") & Environment.NewLine
            TotalNumberParts += 1
            ' Ounces are divided by 16 for the weight column. For example, 24 ounces prints 1.5,
            ' and the same value is added to TotalWeight.
            s = s & Le("^FO") & 392 + i * 15 & Le(",882^A0B,") & Zf(18) & Le(",0^FB44,1,,C^FD") & PackageContent.Ounces / 16 & Le("^FS") & Environment.NewLine
            TotalWeight += PackageContent.Ounces / 16
            s = s & Le("^FO") & 392 + i * 15 & Le(",837^A0B,") & Zf(18) & Le(",0^FB44,1,,C^FD0^FS") & Environment.NewLine
            s = s & Le("^FO") & 392 + i * 15 & Le(",773^A0B,") & Zf(18) & Le(",0^FB63,1,,C^FD") & PackageContent.Value & Le("^FS") & Environment.NewLine
            TotalValue += PackageContent.Value
            s = s & Le("^FO") & 392 + i * 15 & Le(",647^A0B,") & Zf(18) & Le(",0^FB125,1,,L^FD") & PackageContent.CustomsCategoryArticle & Le("^FS") & Environment.NewLine
        Next

        ' Totals go on a fixed row at 595 in the same columns. The first column is the item count,
        ' because each item adds 1; the third column is always 0.
        s = s & Le("^FO595,927^A0B,") & Zf(18) & Le(",0^FB49,1,,C^FD") & TotalNumberParts & Le("^FS") & Environment.NewLine
        s = s & Le("^FO595,882^A0B,") & Zf(18) & Le(",0^FB44,1,,C^FD") & TotalWeight & Le("^FS") & Environment.NewLine
        s = s & Le("^FO595,837^A0B,") & Zf(18) & Le(",0^FB44,1,,C^FD0^FS") & Environment.NewLine
        s = s & Le("^FO595,773^A0B,") & Zf(18) & Le(",0^FB63,1,,C^FD") & TotalValue & Le("^FS") & Environment.NewLine
        s = s & Environment.NewLine

        'bc
        s = s & Le("^FO70,1060^BY3^BCI,110,N,N,N^FD>;>8420") & FVS(dataRow, "ZIP") & Le(">8") & FVS(dataRow, "BARCODE") & Le("^FS") & Environment.NewLine

        ' The human-readable text is inverted (I) and centred in a 793-dot block at 0,990,
        ' matching the inverted Code 128 barcode above it.
        s = s & Le("^FO0,990^A0I,") & Zf(40) & Le(",0^FB793,1,,C^FD") & ParseHumanReadable(FVS(dataRow, "BARCODE")) & Le("^FS") & Environment.NewLine
        s = s & Le("^XZ")
        ' Only the send result is checked here; a false result returns the customs failure
        ' message.
        If RawPrinterHelper.SendStringToPrinter(printerName, s) Then
            Return String.Empty
        Else
            Return Lt("Failed to print zebra customs label")
        End If
    End Function

End Class
