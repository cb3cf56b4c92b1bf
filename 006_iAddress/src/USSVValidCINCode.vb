' Validates a CIN code and its verbiage against the sort options, handling code, tray type,
' carrier route and rate code. It returns an empty string when everything agrees, or one
' CRLF-terminated message for the first rule that fails. It first loads the content lines recorded
' for the CIN code, using a module-level cache filled from the DTManager's CIN table, and requires
' the verbiage to contain one of them. It then walks the space-separated tokens, checks each
' against the mail class, piece type, tray or handling it implies, and finishes with
' whole-verbiage checks for route numbers and barcode tokens. Option Compare Text makes the = and
' <> string tests and Select Case matches case-insensitive.
Option Compare Text
Option Explicit On
Module USSVValidCINCode

    ''' <summary>
    ''' Cache keyed by CIN code that holds that code's content lines. Entries are added on the first
    ''' lookup and never removed, so later changes to the table are not seen for a code already
    ''' cached. A code with no rows caches an empty list, which makes every later call for it report
    ''' a verbiage mismatch.
    ''' </summary>
    Private CINCache As New Dictionary(Of String, List(Of String))

    ''' <summary>
    ''' soptions and dtm are passed ByRef but only read here. Checking stops at the first failing
    ''' token, so later tokens and the final checks run only when all earlier ones pass.
    ''' </summary>
    Public Function CheckValidCINCode(ByRef soptions As USSortOptions, handling As Integer, cinCode As String, cinVerbiage As String, trayType As String, crrt As String, ByRef dtm As DTManager, rateCode As String) As String
        ' Blank or whitespace-only verbiage is rejected before the cache or the table is touched.
        If (String.IsNullOrWhiteSpace(cinVerbiage)) Then Return "CIN Verbiage: Empty." & vbCrLf
        Dim validStart As Boolean = False
        Dim crrtInCinCode As Boolean = False
        Dim foundHeader As Boolean = False
        Dim validEnd As Boolean = False
        Dim handleListOfTokens As String() 'We will try to confirm the tokens of the CIN code is a valid ccombination of codes.
        Dim tempLong As Long = GetAnyLong(soptions.MailingDate.ToString("yyyyMMdd"))
        Dim dr As DataRow
        Dim cincontents As New List(Of String)
        If CINCache.ContainsKey(cinCode) Then
            cincontents = CINCache(cinCode)
        Else
            'not found in cache, retrieve from database
            Dim drs = dtm.CINInfo.Select("Content_id_Num=" & cinCode)
            For Each dr In drs
                cincontents.Add(FVS(dr, "Content_Line"))
            Next
            'add to cache
            CINCache.Add(cinCode, cincontents)
        End If

        For Each c As String In cincontents
            ' String.Contains is ordinal and case-sensitive whatever Option Compare says, so the
            ' header must match exactly. Any one line found anywhere in the verbiage is enough: a
            ' line "FCM LTRS" inside "FCM LTRS 5D BC" passes.
            If cinVerbiage.Contains(c) Then
                foundHeader = True
                Exit For
            End If
        Next

        If (Not foundHeader) Then
            Return String.Format("Verbiage does not match the CIN code.{0}", vbCrLf)
        End If


        ' Splitting on single spaces turns a double space into an empty token. That token reaches
        ' Case Else and is rejected unless crrt is also empty and a carrier-route token came
        ' first.
        handleListOfTokens = cinVerbiage.Split(" "c)
        For i = 0 To handleListOfTokens.Count - 1
            ' In each case below, an empty Then branch means the token is accepted, and only the
            ' Else branch returns a message.
            Select Case handleListOfTokens(i)
                Case "FC"
                    If soptions.MailClass = 100 AndAlso soptions.PieceType = "PARCEL" Then

                    Else
                        Return String.Format("CIN Verbiage: FC for a non first class mail and package.{0}", vbCrLf)
                    End If
                Case "FCM"
                    If (soptions.MailClass = 100 AndAlso (soptions.PieceType <> "PARCEL" OrElse soptions.IsPaveSort)) Then
                    Else
                        Return String.Format("CIN Verbiage: FCM for a non first class mail or first class mail package.{0}", vbCrLf)
                    End If
                Case "NEWS"
                    If (soptions.MailClass = 102 AndAlso soptions.News) Then
                    Else
                        Return String.Format("CIN Verbiage: NEWS for non periodical News.{0}", vbCrLf)
                    End If
                Case "PER"
                    If (soptions.MailClass = 102 AndAlso soptions.News = False) Then
                    Else
                        Return String.Format("CIN Verbiage: PER for a non periodical mail.{0}", vbCrLf)
                    End If
                Case "MKT"
                    If (soptions.MailClass = 101) Then
                    Else
                        Return String.Format("CIN Verbiage: STD for a non standard mail.{0}", vbCrLf)
                    End If
                Case "PSV", "PSVC"
                    If (soptions.MailClass = 103) Then
                    Else
                        Return String.Format("CIN Verbiage: PSV or PSVC is for Bound Printed Matter.{0}", vbCrLf)
                    End If
                Case "MKT/PSV", "MKT/PSVC"
                    If (soptions.MailClass = 103 OrElse soptions.MailClass = 101) Then
                    Else
                        Return String.Format("CIN Verbiage: STD/PSV or STD/PSVC is for Standard or Bound Printed Matter.{0}", vbCrLf)
                    End If
                Case "IRREG"
                    If soptions.PieceType = "IRREGULARPARCEL" Then
                    Else
                        Return String.Format("CIN Verbiage: IRREG where type isn't a irregular US_PARCEL_TYPE.{0}", vbCrLf)
                    End If
                Case "FLTS", "FLT"
                    If soptions.PieceType = "FLAT" Then
                    Else
                        Return String.Format("CIN Verbiage: FLTS where type isn't a US_FLAT_TYPE.{0}", vbCrLf)
                    End If
                Case "LTRS", "LTR"
                    If soptions.PieceType = "LETTER" OrElse soptions.PieceType = "CARD" Then
                    Else
                        Return String.Format("CIN Verbiage: LTRS where type isn't US_LETER_TYPE.{0}", vbCrLf)
                    End If
                Case "US_PARCEL_TYPES"
                    If (soptions.PieceType = "PARCEL") Then
                    Else
                        Return String.Format("CIN Verbiage: US_PARCEL_TYPES where type isn't US_PARCEL_TYPE.{0}", vbCrLf)
                    End If
                Case "MACH-IRREG"
                    If (soptions.PieceType = "PARCEL" OrElse soptions.PieceType = "IRREGULARPARCEL") Then
                    Else
                        Return String.Format("CIN Verbiage: MACH-IRREG where type isn't US_PARCEL_TYPE.{0}", vbCrLf)
                    End If
                Case "FSS", "FAC"
                    If (trayType = "FSS" OrElse trayType = "FSF") Then
                    Else
                        Return String.Format("CIN Verbiage: FSS token in non-FSS tray.{0}", vbCrLf)
                    End If
                Case "5D"
                    ' Substring(0, 3) needs trayType to be at least three characters long,
                    ' otherwise it throws instead of returning a message.
                    If (trayType.Substring(0, 3) = "5DG" OrElse trayType = "CR5" OrElse trayType = "FSS" OrElse trayType = "FSF") Then
                    Else
                        Return String.Format("CIN Verbiage: 5D in non 5DG tray.{0}", vbCrLf)
                    End If
                Case "3D"
                    If (trayType.Substring(0, 3) = "3DG" OrElse trayType = "CR3") Then
                    Else
                        Return String.Format("CIN Verbiage: 3D in non 3DG tray.{0}", vbCrLf)
                    End If
                Case "SCHEME", "SCH", "SCHEME2"
                    If (trayType = "3DGS" OrElse trayType = "5DGS" OrElse trayType = "M5DS" OrElse trayType = "CR5S" OrElse trayType = "FSS" OrElse trayType = "FSF") Then
                    Else
                        Return String.Format("CIN Verbiage: SCHEME in non SCHEME tray.{0}", vbCrLf)
                    End If
                Case "SCF"
                    If (trayType = "SCF") Then
                    Else
                        Return String.Format("CIN Verbiage: SCF in non SCF tray.{0}", vbCrLf)
                    End If
                Case "ADC"
                    If (trayType = "ADC") Then
                    Else
                        Return String.Format("CIN Verbiage: ADC in non ADC tray.{0}", vbCrLf)
                    End If
                Case "ASF"
                    If (trayType = "ASF") Then
                    Else
                        Return String.Format("CIn Verbiage ASF In non ASF tray.{0}", vbCrLf)
                    End If
                Case "NDC"
                    If (trayType = "NDC") Then
                    Else
                        Return String.Format("CIN Verbiage: NDC in non NDC tray.{0}", vbCrLf)
                    End If
                Case "AADC"
                    If (trayType = "AADC") Then
                    Else
                        Return String.Format("CIN Verbiage: AADC in non AADC tray.{0}", vbCrLf)
                    End If
                Case "W"
                    If (trayType = "OMX") Then
                        ' On an OMX tray, a W immediately followed by FCM advances i past the FCM,
                        ' so the FCM mail-class rule is never applied to it. For example, "WKG W
                        ' FCM" accepts FCM even for a first-class parcel.
                        If (handleListOfTokens.Count - 1 > i AndAlso "FCM" = handleListOfTokens(i + 1)) Then
                            i = i + 1
                        End If
                    Else
                        Return String.Format("CIN Verbiage: WKG in non OMX/MAAD/MADC tray.{0}", vbCrLf)
                    End If
                Case "WKG", "W"
                    If (trayType = "MAAD" OrElse trayType = "MADC" OrElse trayType = "OMX" OrElse trayType = "MAADC" OrElse trayType = "MNDC") Then
                    Else
                        Return String.Format("CIN Verbiage: WKG in non OMX/MAAD/MADC tray.{0}", vbCrLf)
                    End If
                Case "MANUAL", "MAN"
                    ' AndAlso binds tighter than OrElse. The test passes for handling 4; for
                    ' handling 1 or a simple carrier-route sort with weight up to 3; or when
                    ' SimpleAutomation and SimpleMachinable are both False.
                    If (handling = 4 OrElse ((handling = 1 OrElse soptions.SimpleCarrierRouteAutomation OrElse soptions.SimpleCarrierRouteMachinable) AndAlso soptions.PieceWeight <= 3) OrElse soptions.SimpleAutomation = False AndAlso soptions.SimpleMachinable = False) Then
                    Else
                        Return String.Format("CIN Verbiage: MANUAL in an automation tray.{0}", vbCrLf)
                    End If
                Case "CR-RTS", "CR-RT", "CR", "LOT", "ECRLOT", "WSS", "ECRWSS", "WSH", "ECRWSH", "CR1", "WSS1", "WSH1", "LOT1", "ECRLOT1", "ECRWSS1", "ECRLOT1"
                    ' Records that a carrier-route token was seen. This lets a later token equal
                    ' to crrt be accepted at Case Else and turns on the route-number check after
                    ' the loop.
                    validStart = True
                    ' Only WSS, WSH, LOT, CR-RT and CR get extra tray or rate-code tests here; the
                    ' other tokens in the group skip straight to the handling test.
                    Select Case handleListOfTokens(i)
                        Case "WSS"
                            If (trayType <> "CRD") Then
                                Return String.Format("CIN Verbiage: WSS in non carrier route tray.{0}", vbCrLf)
                            Else
                                If (rateCode <> "WS") Then
                                    Return String.Format("CIN Verbiage: WSS in non-Saturation Tray.{0}", vbCrLf)
                                End If
                            End If
                        Case "WSH"
                            If (trayType <> "CRD") Then
                                Return String.Format("CIN Verbiage: WSH in non carrier route tray.{0}", vbCrLf)
                            End If
                            If (rateCode <> "HDP" AndAlso rateCode <> "HD") Then
                                Return String.Format("CIN Verbiage: WSH used in non-High Density Tray.{0}", vbCrLf)
                            End If
                        Case "LOT"
                            If (rateCode <> "CR") Then
                                Return String.Format("CIn Verbiage LOT used In non-Basic Density Tray.{0}", vbCrLf)
                            End If
                        Case "CR-RT"
                            If (trayType <> "CR5" AndAlso trayType <> "CR3") Then
                                Return String.Format("CIn Verbiage CR-RT in non carrier route tray.{0}", vbCrLf)
                            End If
                        Case "CR"
                            If (rateCode = "WS" OrElse rateCode = "HDP" OrElse rateCode = "HD") Then
                                Return String.Format("CIN Verbiage: CR (basic) indicated on a saturation or high density tray.{0}", vbCrLf)
                            End If


                    End Select
                    ' Every token in this group also requires handling 1 after its own checks. For
                    ' example, "WSS" passes only with tray CRD, rate code WS and handling 1.
                    If handling <> 1 Then Return String.Format("CIN Verbiage: CR-RTS in non carrier route tray.{0}", vbCrLf)
                Case "CR/5D", "CR/5D/3D"
                    If soptions.Merged Then
                    Else
                        Return String.Format("CIN Verbiage: Merged token in non presort tray.{0}", vbCrLf)
                    End If
                Case "MACH"
                    ' The weight limit here is 3.3, while MANUAL accepts handling 1 only up to 3.
                    If handling = 3 OrElse (handling = 1 AndAlso soptions.PieceWeight <= 3.3) Then
                    Else
                        Return String.Format("CIN Verbiage: MACH in non machinable tray.{0}", vbCrLf)
                    End If
                Case "BC", "BC1"
                    ' Handling 1 or 2, or an FSS/FSF tray, is accepted, and setting validEnd lets
                    ' the barcode check after the loop pass.
                    If handling <> 2 AndAlso handling <> 1 AndAlso trayType <> "FSS" AndAlso trayType <> "FSF" Then
                        Return String.Format("CIN Verbiage: BC in non BARCODED tray.{0}", vbCrLf)
                    Else
                        validEnd = True
                    End If
                Case "NON"


                    ' Skips the token after NON, typically BC, so that token is not checked and
                    ' does not set validEnd.
                    i = i + 1
                    If handling = 4 OrElse handling = 6 Then
                    Else
                        Return String.Format("CIN Verbiage: NON BC in BARCODED tray.{0}", vbCrLf)
                    End If
                Case "BC/NBC"
                    If soptions.CoTraying Then
                    Else
                        Return String.Format("CIN Verbiage: BC/NBC in a non cotrayed sort.{0}", vbCrLf)
                    End If
                Case "A", "B", "C"
                    If trayType.Substring(0, 3) = "3DG" Then
                    Else
                        Return String.Format("CIN Verbiage: Schema class character in non 3dg tray.{0}", vbCrLf)
                    End If
                Case Else
                    ' A token equal to crrt is accepted only after a carrier-route token. With
                    ' crrt "C001", "CR-RT C001" passes but "C001 CR-RT" reports Unrecognized.
                    If handleListOfTokens(i) = crrt AndAlso validStart = True Then
                        crrtInCinCode = True
                    Else
                        Return String.Format("CIN Verbiage: Unrecognized{0}", vbCrLf)
                    End If
            End Select

        Next
        ' Carrier-route verbiage on a CRD tray must also name the route. For example, "WSS BC" on
        ' a CRD tray with no route token fails here.
        If validStart = True AndAlso crrtInCinCode = False AndAlso trayType = "CRD" Then
            Return String.Format("CIN indicates a carrier route tray without a carrier route number.{0}", vbCrLf)
        End If
        ' validEnd is set only by BC or BC1. For handling 2, verbiage without either fails unless
        ' it equals "PER FLTS WKG W FCM" (compared case-insensitively) or the piece is a
        ' periodical news flat in an OMX tray. Other handling values skip this check.
        If validEnd = False Then
            If handling = 2 Then
                If cinVerbiage = "PER FLTS WKG W FCM" Then
                Else
                    If (soptions.MailClass = 102 AndAlso soptions.News = True AndAlso soptions.PieceType = "FLAT" AndAlso trayType = "OMX") Then
                    Else
                        Return String.Format("Automation piece without a BC token.{0}", vbCrLf)
                    End If

                End If

            End If
        End If

        ' An empty string tells the caller that every check passed.
        Return String.Empty
    End Function
End Module
