''' <summary>
''' Size, weight and container-count rules for US mail pieces, keyed by piece type, class number
''' and container code. Weights are in ounces unless converted to pounds, and lengths are in
''' inches.
''' </summary>
Module modUSMins

    ''' <summary>
    ''' function to query the database for min size and max size.
    ''' </summary>
    ''' <param name="dimension"></param>
    ''' <param name="minOrMax"></param>
    ''' <param name="pieceType"></param>
    ''' <param name="parcelType"></param>
    ''' <param name="AUTOMATION"></param>
    ''' <param name="COTRAYED"></param>
    ''' <param name="presorted"></param>
    ''' <param name="MACHINABLE"></param>
    ''' <param name="mailClass"></param>
    ''' <param name="pieceLength"></param>
    ''' <param name="pieceHeight"></param>
    ''' <param name="pieceThickness"></param>
    ''' <param name="pieceWeight"></param>
    ''' <param name="mailingDate"></param>
    ''' <param name="containerTypeCode"></param>
    ''' <returns></returns>
    ''' <remarks>This function was created on 02/26/2019.</remarks>
    Public Function FindPieceMinMaxSpecifyAll(dimension As String, minOrMax As String, pieceType As String, parcelType As String, AUTOMATION As Boolean, COTRAYED As Boolean, presorted As Boolean, MACHINABLE As Boolean, mailClass As Short, pieceLength As Double, pieceHeight As Double, pieceThickness As Double, pieceWeight As Double, mailingDate As DateTime, containerTypeCode As String) As Double

        ' pieceType is compared as passed, so case matters. dimension and minOrMax are
        ' upper-cased before comparison, and any minOrMax other than "MAX" is treated as a
        ' minimum.
        If pieceType = "LETTER" Then

            If UCase(dimension) = "WEIGHT" Then

                If UCase(minOrMax) = "MAX" Then

                    If mailClass = 101 Then
                        If Not MACHINABLE Then
                            '4.0 is the response. Documentation states that for the eDDM max weight, it will be 3.3 or 4.0.
                            '3.3 ounces when it's sorted as 5-Digit, 4.0 when it's not sorted or sorted as higher than 5-Digit.
                            'We will use 4.0 since we can't verify at which level of sorting the piece will be.
                            Return 4
                        Else
                            Return 3.5
                        End If
                    Else
                        Return 3.5
                    End If
                Else
                    Return 0
                End If

            ElseIf UCase(dimension) = "THICKNESS" Then

                If UCase(minOrMax) = "MAX" Then

                    Return 0.25

                Else

                    ' The parentheses are needed because And binds tighter than Or. Without
                    ' them, MACHINABLE would only qualify the height test. Machinable pieces
                    ' over 6 in long or 4.25 in high get 0.009; all other pieces get 0.007.
                    If (pieceLength > 6 Or pieceHeight > 4.25) And MACHINABLE Then

                        Return 0.009

                    Else '6" length or less and 4.25" height or less.

                        Return 0.007

                    End If

                End If

            ElseIf UCase(dimension) = "LENGTH" Then

                If UCase(minOrMax) = "MAX" Then

                    Return 11.5

                Else
                    Return 5.0
                End If

            ElseIf UCase(dimension) = "HEIGHT" Then

                If UCase(minOrMax) = "MAX" Then

                    Return 6.125

                Else
                    Return 3.5
                End If

            End If

        ElseIf pieceType = "CARD" Then

            If UCase(dimension) = "WEIGHT" Then

                If UCase(minOrMax) = "MAX" Then

                    Return 3.5
                Else
                    Return 0
                End If

            ElseIf UCase(dimension) = "THICKNESS" Then

                If UCase(minOrMax) = "MAX" Then

                    Return 0.016

                Else

                    If (pieceLength > 6 Or pieceHeight > 4.25) And MACHINABLE Then

                        Return 0.009

                    Else '6" length or less and 4.25" height or less.

                        Return 0.007

                    End If

                End If

            ElseIf UCase(dimension) = "LENGTH" Then

                If UCase(minOrMax) = "MAX" Then

                    Return 9

                Else
                    Return 5
                End If

            ElseIf UCase(dimension) = "HEIGHT" Then

                If UCase(minOrMax) = "MAX" Then
                    'sorted as mixed 5 digit pieces.
                    Return 6

                Else
                    Return 3.5
                End If

            End If
        ElseIf pieceType = "FLAT" Then

            If UCase(dimension) = "WEIGHT" Then

                If UCase(minOrMax) = "MAX" Then

                    If mailClass = 102 Then

                        If MACHINABLE Then
                            Return 20
                        Else
                            Return 70.4
                        End If

                    ElseIf mailClass = 103 Then

                        If MACHINABLE Then
                            '20 for 5D bundles and trays, 22 for mixed AADC or AADC bundles and trays.
                            Return 20
                        Else
                            '15 lb for 5D bundles and trays, 17 lb for mixed AADC or AADC bundles and trays, 2.40 lb for BCSF.
                            Return 240

                        End If

                    ElseIf mailClass = 100 Then

                        If (AUTOMATION Or COTRAYED) Then

                            Return 13

                        Else

                            Return 13
                        End If

                    ElseIf mailClass = 101 Then

                        If (AUTOMATION Or COTRAYED) Then
                            'For handwork, thick pieces can exceeed 15.86 pounds.
                            Return 15.999
                        Else

                            Return 15.999
                        End If

                    End If

                Else

                    Return 0

                End If

            ElseIf UCase(dimension) = "THICKNESS" Then

                If UCase(minOrMax) = "MAX" Then

                    'For Presort Standarad, the Presort Guide accepts as much as 0.75 for machinable and 1.25 for nonmachinable pieces.
                    'jobWiz assumes that all pieces are nonmachinable, except when they are proved to be, so when they are determined to be machinable, 0.75 will be used.
                    If mailClass = 102 And (MACHINABLE = False) Then

                        Return 1.25

                    Else
                        Return 0.75
                    End If

                Else

                    If AUTOMATION Or COTRAYED Then

                        Return 0.009

                    Else

                        Return 0.007

                    End If

                End If

            ElseIf UCase(dimension) = "LENGTH" Then

                'How much length will fit in the container?
                If UCase(minOrMax) = "MAX" Then

                    If containerTypeCode = "E" Then

                        Return 11.5

                    Else 'eDDM

                        Return 15.0
                    End If

                Else

                    If AUTOMATION Or COTRAYED Then

                        Return 6.0

                    Else

                        Return 5.0

                    End If

                End If


            ElseIf UCase(dimension) = "HEIGHT" Then

                If UCase(minOrMax) = "MAX" Then

                    'how much height will fit into the container?
                    If containerTypeCode = "E" Then

                        Return 6.125

                    Else 'eDDM

                        Return 12

                    End If

                Else
                    If AUTOMATION Or COTRAYED Then

                        Return 5.0
                    Else
                        Return 3.5

                    End If

                End If

            End If


        ElseIf pieceType = "PARCEL" Then

            If mailClass = 100 Then

                '22 in. in Length and 18 in. in Height.
                If UCase(dimension) = "WEIGHT" Then

                    If UCase(minOrMax) = "MAX" Then

                        Return 16


                    Else

                        Return 3.5

                    End If

                ElseIf UCase(dimension) = "THICKNESS" Then

                    If UCase(minOrMax) = "MAX" Then
                        Return 15.0
                    Else
                        '0.25"
                        Return 0.25

                    End If

                ElseIf UCase(dimension) = "LENGTH" Then

                    If UCase(minOrMax) = "MAX" Then

                        Return 22.0

                    Else

                        Return 6
                    End If


                ElseIf UCase(dimension) = "HEIGHT" Then

                    If UCase(minOrMax) = "MAX" Then

                        Return 18.0

                    Else

                        Return 3.0
                    End If

                End If

            ElseIf mailClass = 101 Then

                If UCase(dimension) = "WEIGHT" Then

                    If UCase(minOrMax) = "MAX" Then

                        Return 16


                    Else

                        Return 3.5

                    End If

                ElseIf UCase(dimension) = "THICKNESS" Then

                    If UCase(minOrMax) = "MAX" Then
                        Return 2
                    Else

                        Return 0.009

                    End If

                ElseIf UCase(dimension) = "LENGTH" Then

                    If UCase(minOrMax) = "MAX" Then

                        Return 12

                    Else

                        ' Parcels under 0.25 in thick get the larger minimums of 5 in length
                        ' and 3.5 in height. Thicker ones get 6 in and 3 in.
                        If pieceThickness < 0.25 Then

                            Return 5

                        Else

                            Return 6

                        End If

                    End If


                ElseIf UCase(dimension) = "HEIGHT" Then

                    If UCase(minOrMax) = "MAX" Then

                        Return 9

                    Else

                        If pieceThickness < 0.25 Then
                            Return 3.5
                        Else
                            Return 3
                        End If

                    End If

                End If

            ElseIf mailClass = 111 Then


                ' Thickness, length and height share one limit for class 111: 130 max and
                ' 0.007 min.
                If UCase(dimension) = "WEIGHT" Then

                    If UCase(minOrMax) = "MAX" Then
                        'IRP Max Dimensions
                        Return 1120
                    Else
                        Return 0
                    End If


                ElseIf UCase(dimension) = "THICKNESS" Or UCase(dimension) = "LENGTH" Or UCase(dimension) = "HEIGHT" Then

                    If UCase(minOrMax) = "MAX" Then

                        Return 130.0

                    Else

                        Return 0.007

                    End If

                End If

            Else

                If UCase(dimension) = "WEIGHT" Then

                    If UCase(minOrMax) = "MAX" Then

                        Return 560

                    Else

                        Return 3.5

                    End If

                Else

                    ' For dimensions other than weight, limits step by piece weight: below 5,
                    ' from 5 to below 6, and 6 or more. Weight itself is answered above before
                    ' these bands apply.
                    If pieceWeight < 5.0 Then

                        If UCase(dimension) = "THICKNESS" Then

                            If UCase(minOrMax) = "MAX" Then

                                Return 3

                            Else

                                Return 1.5

                            End If

                            'Not sure there's a difference between length and thickness for a parcel, but added as "thickness".
                        ElseIf UCase(dimension) = "LENGTH" Then

                            If UCase(minOrMax) = "MAX" Then

                                Return 7

                            Else

                                Return 6

                            End If

                        ElseIf UCase(dimension) = "HEIGHT" Then

                            'how much height will fit into the container?

                            If UCase(minOrMax) = "MAX" Then

                                Return 5

                            Else
                                Return 3.5

                            End If

                        End If

                    ElseIf pieceWeight < 6.0 Then

                        If UCase(dimension) = "THICKNESS" Then

                            If UCase(minOrMax) = "MAX" Then

                                Return 6

                            Else

                                Return 0.75

                            End If

                            'Not sure there's a difference between length and thickness for a parcel, but added as "thickness".
                        ElseIf UCase(dimension) = "LENGTH" Then

                            If UCase(minOrMax) = "MAX" Then

                                Return 12

                            Else

                                Return 6

                            End If

                        ElseIf UCase(dimension) = "HEIGHT" Then

                            'how much height will fit into the container?

                            If UCase(minOrMax) = "MAX" Then

                                Return 9

                            Else
                                Return 3.5

                            End If

                        End If

                    Else

                        If UCase(dimension) = "THICKNESS" Then

                            If UCase(minOrMax) = "MAX" Then

                                Return 17

                            Else

                                Return 0.25

                            End If

                            'Not sure there's a difference between length and thickness for a parcel, but added as "thickness".
                        ElseIf UCase(dimension) = "LENGTH" Then

                            If UCase(minOrMax) = "MAX" Then

                                Return 34

                            Else

                                Return 6

                            End If

                        ElseIf UCase(dimension) = "HEIGHT" Then

                            'how much height will fit into the container?

                            If UCase(minOrMax) = "MAX" Then

                                Return 17

                            Else
                                Return 3

                            End If

                        End If

                    End If

                End If

            End If

        ElseIf pieceType = "IRREGULARPARCEL" Then

            'dimension has been passed in.
            If UCase(dimension) = "WEIGHT" Then

                If UCase(minOrMax) = "MAX" Then
                    Return 999
                Else
                    Return 0
                End If

            ElseIf UCase(dimension) = "THICKNESS" Then

                If UCase(minOrMax) = "MAX" Then
                    Return 999
                Else
                    Return 0
                End If


                'Not sure there's a difference between length and thickness for a parcel, but added as "thickness".
            ElseIf UCase(dimension) = "LENGTH" Then

                If UCase(minOrMax) = "MAX" Then

                    Return 999

                Else
                    Return 0

                End If

            ElseIf UCase(dimension) = "HEIGHT" Then

                'how much height will fit into the container?

                If UCase(minOrMax) = "MAX" Then

                    Return 999

                Else
                    Return 0

                End If

            End If


        End If

        ' Any piece type, class or dimension that matches no branch above returns 0. This is
        ' the same value as a real zero minimum.
        FindPieceMinMaxSpecifyAll = 0

    End Function

    ''' <summary>
    ''' function to execute retrieve between min and max weight or dimension.
    ''' </summary>
    ''' <param name="soptions"></param>
    ''' <param name="minMax"></param>
    ''' <param name="dimension"></param>
    ''' <param name="mailingDate"></param>
    ''' <returns></returns>
    ''' <remarks>This function was created on 03/104/2019.</remarks>
    Public Function GetmaxSizeOfDimensionUS(ByRef soptions As USSortOptions, ByRef minMax As String, ByRef dimension As String, mailingDate As Date) As Double


        ' Looks up one min or max value in minMaxSize of pave.mdb for the options' piece type
        ' and class, valid on the mailing date. Returns 0 for an invalid minMax or when no row
        ' matches.
        Dim standardDate As String
        Dim qry As String = String.Empty
        Dim qryParams() As String = {}
        Dim strMailClass As String = String.Empty
        Dim presortAuto As String = String.Empty

        ' minMax is ByRef, so the caller's variable is trimmed and upper-cased as well. Only
        ' "MAX" or "MIN" get past the check below.
        minMax = minMax.Trim().ToUpper()

        ' check that minmax is either min or max
        If minMax <> "MAX" And minMax <> "MIN" Then
            Return 0
        End If


        ' The same date string is bound twice, as validFrom <= date and validTo >= date. Only
        ' rows whose range covers the mailing date match.
        standardDate = modStandardUtils.SetStandardDate(mailingDate)


        '/*********mail class/rate id ->string************/
        If soptions.MailClass = 100 Then
            strMailClass = "FIRST CLASS MAIL"
        ElseIf soptions.MailClass = 101 Then
            strMailClass = "STANDARD MAIL"
        ElseIf soptions.MailClass = 102 Then
            strMailClass = "PERIODICALS MAIL"
        ElseIf soptions.MailClass = 103 Then
            strMailClass = "BOUND PRINTED MATTER"
        End If

        ' Cotraying always takes the AUTOMATION value, whatever Presorted is. Only presorted
        ' mail that is not cotrayed uses PRESORT.
        If soptions.Presorted = True And soptions.CoTraying = False Then 'returns the presort/auto
            presortAuto = Le("PRESORT")
        ElseIf soptions.Presorted = False And soptions.CoTraying = False Then
            presortAuto = Le("AUTOMATION")
        ElseIf soptions.CoTraying = True Then
            presortAuto = Le("AUTOMATION")
        End If

        'Letters and Cards have their aspect range as minmaxsize table through most rates.
        'Cards have them only in the rates prior to 2021 for minmaxsize while letters have them prior to 2021 for minmaxsize and even now for physicalStandards tables.

        If soptions.PieceType = "LETTER" Or soptions.PieceType = "CARD" Then

            'if dimension is aspect.
            If dimension = "ASPECT" Then

                qry = "SELECT * FROM minMaxSize WHERE " &
                    "Machinable = 'YES' AND " &
                    "PresortAuto = 'ALL' AND " &
                    "PieceType = ? AND " &
                    "mailclass = 'ALL' AND " &
                    "Dimension = ? AND " &
                    "validFrom <= ? AND " &
                    "validTo >= ?"
                ' OleDb binds "?" placeholders by position, not by name, so this array must
                ' list values in the same order as the "?" marks in the SQL above. The
                ' Machinable and PresortAuto literals are written into the text and take no
                ' slot.
                qryParams = {soptions.PieceType, dimension, standardDate, standardDate}

                'There's no Aspect requirement that changes based on the rule.

            ElseIf soptions.Machinable = True And (soptions.MailClass = 101 Or soptions.MailClass = 100) And (soptions.Presorted = True And soptions.CoTraying = False) Then
                'This is really a presort handling case.

                qry = "SELECT * FROM minMaxSize WHERE " &
                    "Machinable =  '" & "YES" & "' AND " &
                    "PresortAuto = '" & "PRESORT" & "' AND " &
                    "PieceType = ? AND " &
                    "mailclass = ? AND " &
                    "Dimension = ? AND " &
                    "validFrom <= ? AND " &
                    "validTo >= ?"
                qryParams = {soptions.PieceType, strMailClass, dimension, standardDate, standardDate}

            Else

                qry = "SELECT * FROM minMaxSize WHERE " &
                    "PresortAuto = ? AND " &
                    "PieceType = ? AND " &
                    "mailclass = ? AND " &
                    "Dimension = ? AND " &
                    "validFrom <= ? AND " &
                    "validTo >= ?"
                qryParams = {presortAuto, soptions.PieceType, strMailClass, dimension, standardDate, standardDate}

            End If

        Else 'anything other than a letter or card.

            If dimension = "ASPECT" Then
                Return 0
            ElseIf (strMailClass = "PERIODICALS MAIL") Then 'For eDDM+ Flats

                qry = "SELECT * FROM minMaxSize WHERE " &
                    "PresortAuto = ? AND " &
                    "PieceType = ? AND " &
                    "mailclass = ? AND " &
                    "Machinable =  '" & If(soptions.Machinable = True, "YES", "NO") & "' AND " &
                    "Dimension = ? AND " &
                    "validFrom <= ? AND " &
                    "validTo >= ?"
                ' Machinable is written into the SQL text here rather than bound, so it is not
                ' in qryParams. The array keeps the order PresortAuto, PieceType, mailclass,
                ' Dimension, validFrom, validTo.
                qryParams = {presortAuto, soptions.PieceType, strMailClass, dimension, standardDate, standardDate}

            Else

                'Use this for pieces outside of their min and max sizes.
                qry = "SELECT * FROM minMaxSize WHERE " &
                    "PresortAuto = ? AND " &
                    "PieceType = ? AND " &
                    "mailclass = ? AND " &
                    "Dimension = ? AND " &
                    "validFrom <= ? AND " &
                    "validTo >= ?"
                qryParams = {presortAuto, soptions.PieceType, strMailClass, dimension, standardDate, standardDate}

            End If

        End If

        ' The database is opened for each call and closed by the Using blocks, even when the
        ' function returns early from inside the reader.
        Using db As New DBOLE(modUSSettings.GetUSDataCurrentPath() & "\pave.mdb", DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ, False, "")

            Using dbc As New System.Data.OleDb.OleDbCommand(qry, db.connection)

                For Each qryParam As String In qryParams
                    ' Nothing elements are sent as empty strings, so every placeholder still
                    ' gets a value.
                    dbc.Parameters.AddWithValue("?", If(qryParam, String.Empty))
                Next

                Using dbr As System.Data.OleDb.OleDbDataReader = dbc.ExecuteReader()

                    ' Only the first matching row is used. The SQL has no ORDER BY, so if
                    ' several rows overlap in date, which one comes first is not fixed. No row
                    ' gives 0.
                    If dbr.Read = True Then

                        Return FVD(dbr, minMax)

                    Else

                        Return 0

                    End If

                End Using

            End Using

        End Using

    End Function

    ''' <summary>
    ''' Function to retrieve container's max or min rule for automatiom letters, flats, etc
    ''' </summary>
    ''' <param name="minMax">The function argument.</param>
    ''' <param name="pieceWeight">The function argument.</param>
    ''' <param name="pieceWeightRA">The function argument.</param>
    ''' <param name="pieceThickness">The function argument.</param>
    ''' <param name="pieceLength">The function argument.</param>
    ''' <param name="pieceHeight">The function argument.</param>
    ''' <param name="automation">The function argument.</param>
    ''' <param name="presorted">The function argument.</param>
    ''' <param name="COTRAYED">The function argument.</param>
    ''' <param name="carrierRoute">The function argument.</param>
    ''' <param name="mailClass">The function argument.</param>
    ''' <param name="containerTypeCode">The function argument.</param>
    ''' <param name="pieceType">The function argument.</param>
    ''' <returns>The function's return value.</returns>
    ''' <remarks></remarks>
    Public Function GetContainerMaxMin(minMax As String, pieceWeight As Double, pieceWeightRA As Double, pieceThickness As Double, pieceLength As Double, pieceHeight As Double, automation As Boolean, presorted As Boolean, COTRAYED As Boolean, carrierRoute As Boolean, mailClass As Short, containerTypeCode As String, pieceType As String, Optional ByVal oneFoot As Boolean = False) As Integer

        ' Integers start at 0, so any class and container pair that matches no branch below
        ' returns 0 for both min and max.
        Dim Max12in As Integer
        Dim Max18in As Integer
        Dim Min12in As Integer
        Dim Min18in As Integer

        Dim singlesInBlockOfTens As Boolean

        Dim decimalPounds As Double

        ' Extra weight in pieceWeightRA is counted only for class 102. For any other class it
        ' is zeroed before pounds are worked out.
        If mailClass <> 102 Then
            pieceWeightRA = 0
        End If

        ' Weights come in as ounces and are turned into pounds. For example, 4 oz + 0 = 0.25
        ' lb.
        decimalPounds = (pieceWeight + pieceWeightRA) / 16

        ' Each group is guarded against the divisor it uses later. Tray and tub codes divide
        ' by thickness, and sack and pallet codes divide by weight. Other codes are not
        ' guarded here.
        Select Case containerTypeCode
            Case "12", "E", "E1", "T"

                If pieceThickness = 0 Then
                    Return 0
                End If

            Case "R", "S", "P"

                If decimalPounds = 0 Then
                    Return 0
                End If

        End Select


        ' Automation, cotrayed, or non-presorted pieces count as singles. This decides between
        ' the 150 and 24 piece minimums below.
        singlesInBlockOfTens = automation Or (presorted = False) Or COTRAYED

        If mailClass = 100 Then

            'STAGE 1 First Class

            If containerTypeCode = "12" Then '1/2 USPS Tray

                Max18in = Floor(21.0 / pieceThickness)
                Max12in = Floor(10.25 / pieceThickness)

                ' The minimum is 85% of the rounded-down maximum, rounded up. For example, at
                ' 0.25 in thick: 84 max and ceiling(71.4) = 72 min in 18 in, and 41 max and
                ' ceiling(34.85) = 35 min in 12 in.
                Min18in = Ceiling(Floor(21.0 / pieceThickness) * 0.85)
                Min12in = Ceiling(Floor(10.25 / pieceThickness) * 0.85)

            ElseIf containerTypeCode = "E" Then

                Max18in = Floor(21.75 / pieceThickness)
                Max12in = Floor(21.75 / pieceThickness)

                ' For example, at 0.25 in thick: max floor(87) = 87, min ceiling(73.95) = 74.
                ' The 12 in values equal the 18 in values for this code.
                Min18in = Ceiling(Floor(21.75 / pieceThickness) * 0.85)
                Min12in = Ceiling(Floor(21.75 / pieceThickness) * 0.85)

            ElseIf containerTypeCode = "E1" Then 'ONESIDED ONE-FOOT PRESORT TRAY

                Max18in = Floor(21.75 / pieceThickness)

                Min18in = Ceiling(Floor(21.75 / pieceThickness) * 0.85)

                Dim twoInchHeightWellAngleBack As Double

                twoInchHeightWellAngleBack = CalculateAngleBack(4.625, pieceHeight)

                ' A result of -1 means no pieces are counted in the one-foot section, so both
                ' of its limits are 0. The 18 in limits above are not affected.
                If twoInchHeightWellAngleBack = -1 Then
                    Max12in = 0
                    Min12in = 0
                Else
                    Max12in = Floor((10.25 - twoInchHeightWellAngleBack) / pieceThickness)
                    Min12in = Ceiling(Floor((10.25 - twoInchHeightWellAngleBack) / pieceThickness) * 0.85)
                End If

            ElseIf containerTypeCode = "T" Then

                'limits the number of small pieces that can be processed in a tub.
                Max18in = Floor(FlatTubMaxWeight(decimalPounds, pieceLength, pieceHeight, pieceThickness))
                ' A tub has no separate one-foot section, so both values share the same limit.
                Max12in = Max18in

                ' For example, at 0.1 in thick the tub minimum is ceiling(80) = 80 pieces.
                Min18in = Ceiling(8 / pieceThickness)
                Min12in = Ceiling(8 / pieceThickness)

            ElseIf (containerTypeCode = "R" Or containerTypeCode = "S") Then

                ' For example, a 4 oz piece is 0.25 lb, giving a maximum of floor(280) = 280
                ' and a minimum of ceiling(40) = 40.
                Max18in = Floor(70 / decimalPounds)
                Max12in = Floor(70 / decimalPounds)

                Min18in = Ceiling(10 / decimalPounds)
                Min12in = Ceiling(10 / decimalPounds)

            End If

        ElseIf mailClass = 102 Then

            If containerTypeCode = "12" Then '1/2 USPS Tray

                Max18in = Floor(21.0 / pieceThickness)
                Max12in = Floor(10.25 / pieceThickness)

                ' Singles need 150 pieces to fill the tray, and other pieces need 24. The same
                ' minimum applies to both the 12 in and 18 in values.
                If singlesInBlockOfTens Then
                    Min18in = 150.0
                    Min12in = 150.0
                Else
                    Min18in = 24.0
                    Min12in = 24.0
                End If

            ElseIf containerTypeCode = "E1" Then

                Max18in = Floor(21.75 / pieceThickness)

                Min18in = Ceiling(Floor(21.75 / pieceThickness) * 0.85)

                Dim twoInchHeightWellAngleBack As Double

                twoInchHeightWellAngleBack = CalculateAngleBack(4.625, pieceHeight)

                If twoInchHeightWellAngleBack = -1 Then
                    Max12in = 0
                    Min12in = 0
                Else
                    Max12in = Floor((10.25 - twoInchHeightWellAngleBack) / pieceThickness)
                    Min12in = Ceiling(Floor((10.25 - twoInchHeightWellAngleBack) / pieceThickness) * 0.85)
                End If


            ElseIf containerTypeCode = "E" Then

                'Full Trays of Flats 
                'presort 150 
                'auto or pcs 24

                If pieceType = "LETTER" Then

                    Max18in = Floor(21.75 / pieceThickness)
                    Max12in = Floor(21.75 / pieceThickness)

                    If singlesInBlockOfTens Then
                        Min18in = 150.0
                        Min12in = 150.0

                    Else
                        Min18in = 24.0
                        Min12in = 24.0
                    End If

                ElseIf pieceType = "FLAT" Then

                    'Is there space in the tray for at least two side-by-side pieces?
                    If pieceLength < 11.5 And pieceHeight < 10.875 Or pieceHeight < 11.5 And pieceLength < 10.875 Then

                        ' For example, at 0.25 in thick: floor(24.5) = 24 per column, so 48
                        ' pieces side by side and 24 otherwise.
                        Max18in = Floor(6.125 / pieceThickness) * 2
                        Max12in = Floor(6.125 / pieceThickness) * 2

                    Else

                        Max18in = Floor(6.125 / pieceThickness)
                        Max12in = Floor(6.125 / pieceThickness)

                    End If

                    Min18in = 24
                    Min12in = 24

                End If

            ElseIf containerTypeCode = "T" Then

                Max18in = Floor(FlatTubMaxWeight(decimalPounds, pieceLength, pieceHeight, pieceThickness))
                Max12in = Max18in

                Min18in = 24.0
                Min12in = 24.0


            ElseIf (containerTypeCode = "S" Or containerTypeCode = "P" Or containerTypeCode = "R") Then

                If pieceType = "FLAT" Or pieceType = "PARCEL" Then

                    Max18in = Floor(70 / decimalPounds)
                    Max12in = Floor(70 / decimalPounds)

                    Min18in = 24.0
                    Min12in = 24.0

                End If

            End If


        ElseIf mailClass = 101 Then

            If containerTypeCode = "12" Then '1/2 USPS Tray

                Max18in = Floor(21.0 / pieceThickness)
                Max12in = Floor(10.25 / pieceThickness)


                ' 3 / 16 lb is 3 oz. Only automation carrier-route letters over 3 oz get the
                ' 10-piece minimum. Every other piece in this tray needs 150.
                If pieceType = "LETTER" And decimalPounds > (3 / 16) And (automation And carrierRoute) Then

                    Min18in = 10
                    Min12in = 10

                Else

                    Min18in = 150
                    Min12in = 150

                End If

            ElseIf containerTypeCode = "E1" Then

                Max18in = Floor(21.75 / pieceThickness)

                Min18in = Ceiling(Floor(21.75 / pieceThickness) * 0.85)

                Dim twoInchHeightWellAngleBack As Double

                twoInchHeightWellAngleBack = CalculateAngleBack(4.625, pieceHeight)

                If twoInchHeightWellAngleBack = -1 Then
                    Max12in = 0
                    Min12in = 0
                Else
                    Max12in = Floor((10.25 - twoInchHeightWellAngleBack) / pieceThickness)
                    Min12in = Ceiling(Floor((10.25 - twoInchHeightWellAngleBack) / pieceThickness) * 0.85)
                End If

            ElseIf containerTypeCode = "E" Then

                Max18in = Floor(21.75 / pieceThickness)
                Max12in = Floor(21.75 / pieceThickness)

                If pieceType = "LETTER" Then
                    Min18in = 150
                    Min12in = 150
                ElseIf pieceType = "FLAT" Then

                    ' The two rules meet at 0.12 lb, since 15 / 0.12 = 125. Lighter flats stay
                    ' at 125 pieces, and heavier ones need enough pieces for 15 lb. For
                    ' example, at 0.5 lb, ceiling(30) = 30 pieces.
                    If decimalPounds <= 0.12 Then
                        Min18in = 125.0
                        Min12in = 125.0
                    Else
                        Min18in = Ceiling(15.0 / decimalPounds)
                        Min12in = Ceiling(15.0 / decimalPounds)
                    End If

                End If


            ElseIf containerTypeCode = "T" Then

                Max18in = Floor(FlatTubMaxWeight(decimalPounds, pieceLength, pieceHeight, pieceThickness))
                Max12in = Max18in

                If decimalPounds <= 0.12 Then
                    Min18in = 125.0
                    Min12in = 125.0
                Else
                    Min18in = Ceiling(15.0 / decimalPounds)
                    Min12in = Ceiling(15.0 / decimalPounds)
                End If

            ElseIf (containerTypeCode = "R" Or containerTypeCode = "S") Then

                Max18in = Floor(70 / decimalPounds)
                Max12in = Floor(70 / decimalPounds)

                If pieceType = "FLAT" Then

                    If decimalPounds <= 0.12 Then
                        Min18in = 125
                        Min12in = 125
                    Else
                        Min18in = Ceiling(15.0 / decimalPounds)
                        Min12in = Ceiling(15.0 / decimalPounds)

                    End If


                ElseIf pieceType = "PARCEL" Then
                    ' Parcels and irregular parcels need enough pieces to reach 10 lb. For
                    ' example, at 0.5 lb, ceiling(20) = 20.
                    Min18in = Ceiling(10 / decimalPounds)
                    Min12in = Ceiling(10 / decimalPounds)
                ElseIf pieceType = "IRREGULARPARCEL" Then
                    Min18in = Ceiling(10 / decimalPounds)
                    Min12in = Ceiling(10 / decimalPounds)


                End If

            End If


        ElseIf mailClass = 103 Then

            If containerTypeCode = "S" Then

                Max18in = Floor(70 / decimalPounds)
                Max12in = Floor(70 / decimalPounds)

                If pieceType = "FLAT" Then

                    ' pieceWeight is still in ounces here, so 32 / 2 means over 16 oz. For
                    ' example, a 20 oz flat is 1.25 lb, so the minimum is ceiling(20 / 1.25) =
                    ' 16 pieces.
                    If pieceWeight > (32 / 2) Then

                        Min12in = Ceiling(20 / decimalPounds)
                        Min18in = Ceiling(20 / decimalPounds)

                    Else

                        Min12in = 20
                        Min18in = 20

                    End If

                ElseIf pieceType = "PARCEL" Or pieceType = "IRREGULARPARCEL" Then

                    ' 64 / 2 means over 32 oz. For example, a 40 oz parcel is 2.5 lb, so the
                    ' minimum is ceiling(20 / 2.5) = 8 pieces. Lighter parcels have a fixed
                    ' minimum of 10.
                    If pieceWeight > (64 / 2) Then

                        Min12in = Ceiling(20 / decimalPounds)
                        Min18in = Ceiling(20 / decimalPounds)

                    Else

                        Min12in = 10
                        Min18in = 10

                    End If

                End If

            End If


        End If


        ' oneFoot picks the 12 in section's limits, and the default picks the 18 in ones. Any
        ' minMax other than "MAX", in any case, returns the minimum.
        If oneFoot = True Then

            Return If(UCase(minMax) = "MAX", Max12in, Min12in)

        Else 'eighteen inches is the piece's depth dimension.

            Return If(UCase(minMax) = "MAX", Max18in, Min18in)

        End If


    End Function

    ''' <summary>
    ''' find max weight of a tub
    ''' </summary>
    ''' <param name="pieceWeightInPounds">The subroutine argument.</param>
    ''' <param name="pieceLengthInInches">The subroutine argument.</param>
    ''' <param name="pieceHeightInInches">The subroutine argument.</param>
    ''' <param name="pieceThicknessInInches"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function FlatTubMaxWeight(pieceWeightInPounds As Double, pieceLengthInInches As Double, pieceHeightInInches As Double, pieceThicknessInInches As Double) As Double
        ' The tub count is bounded by both space and weight, whichever is smaller. The caller
        ' passes pounds, not ounces.
        Dim pubRate10NumberOfColumnsForFlatsTub As Double


        'Can two pieces stand side by side in the tub?
        If (pieceLengthInInches < 10.75 And pieceHeightInInches < 7.375) Or (pieceHeightInInches < 10.75 And pieceLengthInInches < 7.375) Then

            ' This returns a number of pieces, not a weight. Each column is 11.25 in deep, and
            ' two columns are used when the piece fits side by side in either orientation. For
            ' example, at 0.25 in thick: floor(45) * 2 = 90 pieces.
            pubRate10NumberOfColumnsForFlatsTub = Floor(11.25 / pieceThicknessInInches) * 2

        Else

            pubRate10NumberOfColumnsForFlatsTub = Floor(11.25 / pieceThicknessInInches)

        End If


        'The tub may not exceed 70 pounds.
        If (pubRate10NumberOfColumnsForFlatsTub * pieceWeightInPounds) > 70 Then

            ' The 70 lb limit overrides the space limit. For example, 90 pieces at 1 lb is 90
            ' lb, so the count drops to floor(70 / 1) = 70. At 0 lb the product never exceeds
            ' 70, so this division is not reached.
            pubRate10NumberOfColumnsForFlatsTub = Floor(70 / pieceWeightInPounds)

        End If

        Return pubRate10NumberOfColumnsForFlatsTub


    End Function

    ''' <summary>
    ''' find max weight / max thickness of a tub
    ''' </summary>
    ''' <param name="pieceLengthInInches">The piece's length in inches.</param>
    ''' <param name="pieceHeightInInches">The piece's height in inches.</param>
    ''' <returns>Tub's maximum piece thickness.</returns>
    ''' <remarks></remarks>
    Public Function FlatTubMaximumPieceThickness(pieceLengthInInches As Double, pieceHeightInInches As Double) As Double

        'Can two pieces stand side by side in the tub?
        If (pieceLengthInInches < 10.75 And pieceHeightInInches < 7.375) Or (pieceHeightInInches < 10.75 And pieceLengthInInches < 7.375) Then

            ' This returns the total stacking depth in inches, not one piece's limit: 22.5
            ' when two columns fit side by side, otherwise 11.25. It uses the same size test
            ' as FlatTubMaxWeight, so the two must be changed together.
            FlatTubMaximumPieceThickness = 11.25 * 2

        Else

            FlatTubMaximumPieceThickness = 11.25

        End If

    End Function

End Module
