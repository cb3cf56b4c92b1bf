' Supplies size, weight and tray-count limits for US mail pieces in three independent ways.
' FindPieceMinMaxSpecifyAll returns hard-coded minimum or maximum values chosen by piece type,
' class code and handling flags. GetmaxSizeOfDimensionUS reads the same kind of limit from the
' minMaxSize table in pave.mdb, keeping only rows whose validity window contains the mailing date.
' GetContainerMaxMin computes how many pieces a tray of a given container code may hold at most or
' must hold at least, calling FlatTubMaxWeight for flat tubs. No state is kept between calls, and
' Option Compare Text makes every = comparison and string Select Case here case-insensitive, so
' "letter" and "LETTER" take the same branch.
Option Compare Text

Imports System.Data.OleDb

Module modUSMins
    ''' <summary>
    ''' Returns practical min/max piece size limits for most circumstances.
    ''' </summary>
    Public Function FindPieceMinMaxSpecifyAll(ByVal dimension As String, ByVal minOrMax As String, ByVal pieceType As String, ByVal parcelType As String, ByVal AUTOMATION As Boolean, ByVal COTRAYED As Boolean, ByVal presorted As Boolean, ByVal MACHINABLE As Boolean, ByVal mailClass As Short, ByVal pieceLength As Double, ByVal pieceHeight As Double, ByVal pieceThickness As Double, ByVal pieceWeight As Double, ByVal mailingDate As Date, ByVal containerTypeCode As String) As Double

        ' Branches first on piece type, then on dimension, then on MAX versus anything else, so
        ' any minOrMax other than "MAX" gets the minimum. A piece type or dimension that matches
        ' no branch drops out of the chain to the final Return 0, and so does a FLAT weight
        ' maximum for a class code outside 100 to 103.
        If pieceType = "LETTER" Then
            If UCase(dimension) = "WEIGHT" Then
                If UCase(minOrMax) = "MAX" Then
                    ' Only class code 101 looks at machinability for letter weight: a
                    ' non-machinable letter gets 4 and a machinable one 3.5, and every other class
                    ' gets 3.5.
                    If mailClass = 101 Then
                        If Not MACHINABLE Then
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
                    ' The thicker minimum applies only to machinable pieces longer than 6 or
                    ' higher than 4.25. The tests are strict, so a 6 by 4.25 machinable piece
                    ' still gets 0.007, while one 6.5 long gets 0.009.
                    If (pieceLength > 6 Or pieceHeight > 4.25) And MACHINABLE Then
                        Return 0.009
                    Else
                        Return 0.007
                    End If
                End If
            ElseIf UCase(dimension) = "LENGTH" Then
                If UCase(minOrMax) = "MAX" Then
                    Return 11.5
                Else
                    Return 5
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
                    ' Cards share the letter rule for minimum thickness, with the same strict
                    ' comparisons.
                    If (pieceLength > 6 Or pieceHeight > 4.25) And MACHINABLE Then
                        Return 0.009
                    Else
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
                    Return 6
                Else
                    Return 3.5
                End If
            End If
        ElseIf pieceType = "FLAT" Then
            If UCase(dimension) = "WEIGHT" Then
                If UCase(minOrMax) = "MAX" Then
                    ' Class 102 and 103 flats have separate caps for machinable and non-machinable
                    ' pieces. Classes 100 and 101 return 13 and 15.999 whether or not the piece is
                    ' automated or co-trayed.
                    If mailClass = 102 Then
                        If MACHINABLE Then
                            Return 20
                        Else
                            Return 70.4
                        End If
                    ElseIf mailClass = 103 Then
                        If MACHINABLE Then
                            Return 20
                        Else
                            Return 240
                        End If
                    Else
                        If AUTOMATION Or COTRAYED Then
                            If mailClass = 100 Then
                                Return 13
                            ElseIf mailClass = 101 Then
                                Return 15.999
                            End If
                        Else
                            If mailClass = 100 Then
                                Return 13
                            ElseIf mailClass = 101 Then
                                Return 15.999
                            End If
                        End If
                    End If
                Else
                    Return 0
                End If
            ElseIf UCase(dimension) = "THICKNESS" Then
                If UCase(minOrMax) = "MAX" Then
                    ' Only non-machinable class 102 flats get the larger 1.25 thickness cap; every
                    ' other flat gets 0.75.
                    If mailClass = 102 And Not MACHINABLE Then
                        Return 1.25
                    Else
                        Return 0.75
                    End If
                Else
                    ' Automation or co-traying raises the flat minimums for thickness, length and
                    ' height alike.
                    If AUTOMATION Or COTRAYED Then
                        Return 0.009
                    Else
                        Return 0.007
                    End If
                End If
            ElseIf UCase(dimension) = "LENGTH" Then
                If UCase(minOrMax) = "MAX" Then
                    ' Container code "E" (or "e", since comparison is case-insensitive) caps flat
                    ' length and height at the letter maximums of 11.5 and 6.125. Any other code,
                    ' including an empty one, allows 15 by 12.
                    If containerTypeCode = "E" Then
                        Return 11.5
                    Else
                        Return 15
                    End If
                Else
                    If AUTOMATION Or COTRAYED Then
                        Return 6
                    Else
                        Return 5
                    End If
                End If
            ElseIf UCase(dimension) = "HEIGHT" Then
                If UCase(minOrMax) = "MAX" Then
                    If containerTypeCode = "E" Then
                        Return 6.125
                    Else
                        Return 12
                    End If
                Else
                    If AUTOMATION Or COTRAYED Then
                        Return 5
                    Else
                        Return 3.5
                    End If
                End If
            End If
        ElseIf pieceType = "PARCEL" Then
            ' Parcel limits are keyed on class code first: 100, 101 and 111 have their own tables,
            ' and every other code uses the weight-banded limits further down.
            If mailClass = 100 Then
                If UCase(dimension) = "WEIGHT" Then
                    If UCase(minOrMax) = "MAX" Then
                        Return 16
                    Else
                        Return 3.5
                    End If
                ElseIf UCase(dimension) = "THICKNESS" Then
                    If UCase(minOrMax) = "MAX" Then
                        Return 15
                    Else
                        Return 0.25
                    End If
                ElseIf UCase(dimension) = "LENGTH" Then
                    If UCase(minOrMax) = "MAX" Then
                        Return 22
                    Else
                        Return 6
                    End If
                ElseIf UCase(dimension) = "HEIGHT" Then
                    If UCase(minOrMax) = "MAX" Then
                        Return 18
                    Else
                        Return 3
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
                        ' For class 101 parcels the minimum length and height depend on the
                        ' piece's own thickness. Below 0.25 they are 5 long and 3.5 high; at 0.25
                        ' or above they are 6 and 3.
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
                If UCase(dimension) = "WEIGHT" Then
                    If UCase(minOrMax) = "MAX" Then
                        Return 1120
                    Else
                        Return 0
                    End If
                ElseIf UCase(dimension) = "THICKNESS" Or UCase(dimension) = "LENGTH" Or UCase(dimension) = "HEIGHT" Then
                    If UCase(minOrMax) = "MAX" Then
                        Return 130
                    Else
                        Return 0.007
                    End If
                End If
            Else
                ' WEIGHT is tested before the weight bands, so the weight limits of 560 and 3.5 do
                ' not depend on pieceWeight. The other dimensions fall into three bands: below 5,
                ' from 5 to under 6, and 6 or more.
                If UCase(dimension) = "WEIGHT" Then
                    If UCase(minOrMax) = "MAX" Then
                        Return 560
                    Else
                        Return 3.5
                    End If
                ElseIf pieceWeight < 5 Then
                    If UCase(dimension) = "THICKNESS" Then
                        If UCase(minOrMax) = "MAX" Then
                            Return 3
                        Else
                            Return 1.5
                        End If
                    ElseIf UCase(dimension) = "LENGTH" Then
                        If UCase(minOrMax) = "MAX" Then
                            Return 7
                        Else
                            Return 6
                        End If
                    ElseIf UCase(dimension) = "HEIGHT" Then
                        If UCase(minOrMax) = "MAX" Then
                            Return 5
                        Else
                            Return 3.5
                        End If
                    End If
                ElseIf pieceWeight < 6 Then
                    If UCase(dimension) = "THICKNESS" Then
                        If UCase(minOrMax) = "MAX" Then
                            Return 6
                        Else
                            Return 0.75
                        End If
                    ElseIf UCase(dimension) = "LENGTH" Then
                        If UCase(minOrMax) = "MAX" Then
                            Return 12
                        Else
                            Return 6
                        End If
                    ElseIf UCase(dimension) = "HEIGHT" Then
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
                    ElseIf UCase(dimension) = "LENGTH" Then
                        If UCase(minOrMax) = "MAX" Then
                            Return 34
                        Else
                            Return 6
                        End If
                    ElseIf UCase(dimension) = "HEIGHT" Then
                        If UCase(minOrMax) = "MAX" Then
                            Return 17
                        Else
                            Return 3
                        End If
                    End If
                End If
            End If
        ElseIf pieceType = "IRREGULARPARCEL" Then
            ' Irregular parcels get the same 999 maximum and 0 minimum for every named dimension.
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
            ElseIf UCase(dimension) = "LENGTH" Then
                If UCase(minOrMax) = "MAX" Then
                    Return 999
                Else
                    Return 0
                End If
            ElseIf UCase(dimension) = "HEIGHT" Then
                If UCase(minOrMax) = "MAX" Then
                    Return 999
                Else
                    Return 0
                End If
            End If
        End If
        ' Any combination not returned above reaches this line, so callers get 0 both for a real
        ' zero minimum and for an unrecognised input.
        Return 0
    End Function
    ''' <summary>
    ''' Looks up a minimum or maximum for one dimension in the minMaxSize table instead of the
    ''' hard-coded values, choosing the WHERE clause from the sort options. minMax is ByRef, so its
    ''' trimmed, upper-cased value is written back to the caller. Any value other than MAX or MIN
    ''' returns 0 before the database is opened.
    ''' </summary>
    Public Function GetmaxSizeOfDimensionUS(ByRef soptions As USSortOptions, ByRef minMax As String, ByRef dimension As String, ByVal mailingDate As Date) As Double
        Dim sql As String = String.Empty
        Dim sDate As String = String.Empty
        Dim mClass As String = String.Empty
        Dim presortAuto As String = String.Empty
        Dim sqlParams As New List(Of String)
        minMax = minMax.Trim.ToUpper
        If minMax <> "MAX" And minMax <> "MIN" Then Return 0
        ' sDate is bound to both ends of the validity test, so a row applies when validFrom <=
        ' date <= validTo, inclusive at both ends.
        sDate = iAddress.modStandardUtils.SetStandardDate(mailingDate)
        ' Maps the numeric class code to the mailclass text stored in the table. Any other code
        ' leaves mClass empty, and it is still bound in the branches that use it.
        If soptions.MailClass = 100 Then
            mClass = "FIRST CLASS MAIL"
        ElseIf soptions.MailClass = 101 Then
            mClass = "STANDARD MAIL"
        ElseIf soptions.MailClass = 102 Then
            mClass = "PERIODICALS MAIL"
        ElseIf soptions.MailClass = 103 Then
            mClass = "BOUND PRINTED MATTER"
        End If

        ' The three tests cover every combination of Presorted and CoTraying, so presortAuto is
        ' always set. Co-traying always selects the automation key; otherwise Presorted chooses
        ' between presort and automation.
        If soptions.Presorted And Not soptions.CoTraying Then
            presortAuto = Le("PRESORT")
        ElseIf Not soptions.Presorted And Not soptions.CoTraying Then
            presortAuto = Le("AUTOMATION")
        ElseIf soptions.CoTraying Then
            presortAuto = Le("AUTOMATION")
        End If

        ' Letters and cards asking for ASPECT use a row keyed only on piece type, with Machinable
        ' YES and both PresortAuto and mailclass set to ALL. Class and presort options therefore
        ' do not change that result.
        If soptions.PieceType = "LETTER" Or soptions.PieceType = "CARD" Then
            If dimension = "ASPECT" Then
                sql = "SELECT * FROM minMaxSize " _
                 & "WHERE Machinable = 'YES' AND PresortAuto = 'ALL' AND PieceType = ?" _
                 & " AND mailclass = 'ALL' AND Dimension = ?" _
                 & " AND validFrom <= ? AND validTo >= ?"
                sqlParams.AddRange({soptions.PieceType, dimension, sDate, sDate})
            Else
                ' Machinable, presorted, non-co-trayed letters and cards of class 100 or 101 match
                ' a row with a literal 'PRESORT' and Machinable YES. Every other letter or card
                ' falls to the general query keyed by presortAuto, which has no Machinable filter.
                If soptions.Machinable And (soptions.MailClass = 101 Or soptions.MailClass = 100) And (soptions.Presorted And Not soptions.CoTraying) Then
                    sql = "SELECT * FROM minMaxSize " _
                        & "WHERE Machinable =  'YES' AND PresortAuto = 'PRESORT' AND PieceType = ?" _
                     & " AND mailclass = ?" _
                     & " AND Dimension = ?" _
                     & " AND validFrom <= ? AND validTo >= ?"
                    sqlParams.AddRange({soptions.PieceType, mClass, dimension, sDate, sDate})
                Else
                    sql = "SELECT * FROM minMaxSize " _
                & "WHERE PresortAuto = ? AND PieceType = ?" _
             & " AND mailclass = ?" _
             & " AND Dimension = ?" _
             & " AND validFrom <= ? AND validTo >= ?"
                    sqlParams.AddRange({presortAuto, soptions.PieceType, mClass, dimension, sDate, sDate})
                End If

            End If
        Else
            ' For piece types other than letters and cards, no statement is built when dimension
            ' is ASPECT, so sql stays empty.
            If dimension <> "ASPECT" Then
                ' Periodicals also filter on machinability. The YES or NO is spliced into the text
                ' rather than bound, so both branches still bind the same six values in the same
                ' order.
                If mClass = "PERIODICALS MAIL" Then
                    sql = "SELECT * FROM minMaxSize " _
                      & "WHERE PresortAuto = ? AND PieceType = ?" _
                      & " AND mailclass = ?" _
                      & " AND Machinable =  '" + If(soptions.Machinable, "YES", "NO") _
                 & "' AND Dimension = ?" _
                 & " AND validFrom <= ? AND validTo >= ?"
                    sqlParams.AddRange({presortAuto, soptions.PieceType, mClass, dimension, sDate, sDate})
                Else
                    sql = "SELECT * FROM minMaxSize " _
                      & "WHERE PresortAuto = ? AND PieceType = ?" _
                      & " AND mailclass = ?" _
                      & " AND Dimension = ?" _
                      & " AND validFrom <= ? AND validTo >= ?"
                    sqlParams.AddRange({presortAuto, soptions.PieceType, mClass, dimension, sDate, sDate})
                End If
            End If
        End If

        ' The database is opened for reading from the US data path. The nested Using blocks close
        ' the reader, command and connection on every return.
        Using dbOle As New DBOLE(GetUSDataCurrentPath() + "\pave.mdb", DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ, False, "")
            Using cmdP As New OleDbCommand(sql, dbOle.connection)
                ' OLE DB parameters are positional: each ? takes the next added value, whatever
                ' name it is given. sqlParams must therefore follow the order of the placeholders,
                ' and adding, removing or moving a clause means changing the matching AddRange.
                For Each paramValue As String In sqlParams
                    ' A Nothing entry, such as an unset PieceType, is bound as an empty string.
                    cmdP.Parameters.AddWithValue("?", If(paramValue, String.Empty))
                Next
                Using dr1 As OleDbDataReader = cmdP.ExecuteReader()
                    ' Only the first matching row is used. The query has no ORDER BY, so if
                    ' several rows cover the date, the SQL does not define which one comes first.
                    If dr1.Read Then
                        ' FVD receives the reader together with the normalized minMax, which at
                        ' this point is always MAX or MIN.
                        Return iAddress.modSTDRecordSetUtils.FVD(CType(dr1, OleDbDataReader), minMax)
                    End If
                    ' No matching row gives 0, which callers cannot tell apart from a stored zero.
                    Return 0
                End Using
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Get Maximum number of pieces in a tray
    ''' </summary>
    Public Function GetContainerMaxMin(ByVal minMax As String, ByVal pieceWeight As Double, ByVal pieceWeightRA As Double, ByVal pieceThickness As Double, ByVal pieceLength As Double, ByVal pieceHeight As Double, ByVal automation As Boolean, ByVal presorted As Boolean, ByVal COTRAYED As Boolean, ByVal carrierRoute As Boolean, ByVal mailClass As Short, ByVal containerTypeCode As String, ByVal pieceType As String, Optional ByVal oneFoot As Boolean = False) As Integer
        ' Each branch below fills a maximum and minimum for the full tray length and another pair
        ' for the smaller direction. The end of the function returns one of the four according to
        ' oneFoot and minMax. Locals start at 0, so any class, container code or piece type that
        ' no branch handles returns 0.
        Dim piecesPerTrayMax As Integer
        Dim piecesPerTraySmallerDirectionMax As Integer
        Dim piecesPerTraySmallerDirectionMin As Integer
        Dim piecesPerTrayMin As Integer

        Dim totalPieceWeight As Double
        Dim totalPieceWeightPerOunce As Double
        Dim thickerOrTaller As Boolean

        ' Only class 102 counts pieceWeightRA toward the tray weight; for every other class it is
        ' zeroed before the sum.
        If mailClass <> 102 Then pieceWeightRA = 0

        totalPieceWeight = pieceWeight + pieceWeightRA
        ' The summed weight is divided by 16. The 70, 15, 10 and 20 weight rules divide into this
        ' quotient, and FlatTubMaxWeight receives it as pieceWeightInPounds; for example, a total
        ' of 8 gives 0.5.
        totalPieceWeightPerOunce = totalPieceWeight / 16

        ' Guards the divisions each container code relies on: thickness-based codes return 0 for
        ' zero thickness, and weight-based codes return 0 for zero weight. The "T" tub also
        ' divides by weight inside FlatTubMaxWeight, but only when count times weight exceeds 70,
        ' which a zero weight never does.
        Select Case containerTypeCode
            Case "12", "E", "E1", "T"
                If pieceThickness = 0 Then Return 0
            Case "R", "S", "P"
                If totalPieceWeightPerOunce = 0 Then Return 0
        End Select

        ' thickerOrTaller is read only by the class 102 "12" tray and the class 102 "E" tray for
        ' letters, where it raises the minimum from 24 to 150.
        thickerOrTaller = automation Or Not presorted Or COTRAYED


        If mailClass = 100 Then

            If containerTypeCode = "12" Then
                '12 tray
                piecesPerTrayMax = modStandardUtils.Floor(21 / pieceThickness)
                ' For a piece 0.25 thick, the full-length maximum comes from 21 / 0.25 = 84 and
                ' the smaller direction from 10.25 / 0.25 = 41.
                piecesPerTraySmallerDirectionMax = modStandardUtils.Floor(10.25 / pieceThickness)

                ' The minimum is 85 percent of the floored maximum: 84 * 0.85 = 71.4 and 41 * 0.85
                ' = 34.85 are the values passed to Ceiling.
                piecesPerTrayMin = modStandardUtils.Ceiling(modStandardUtils.Floor(21 / pieceThickness) * 0.85)
                piecesPerTraySmallerDirectionMin = modStandardUtils.Ceiling(modStandardUtils.Floor(10.25 / pieceThickness) * 0.85)

            ElseIf containerTypeCode = "E" Then
                'E tray
                piecesPerTrayMax = modStandardUtils.Floor(21.75 / pieceThickness)
                ' E trays use the same 21.75 span in both directions, so oneFoot makes no
                ' difference for them.
                piecesPerTraySmallerDirectionMax = modStandardUtils.Floor(21.75 / pieceThickness)

                piecesPerTrayMin = modStandardUtils.Ceiling(modStandardUtils.Floor(21.75 / pieceThickness) * 0.85)
                piecesPerTraySmallerDirectionMin = modStandardUtils.Ceiling(modStandardUtils.Floor(21.75 / pieceThickness) * 0.85)


            ElseIf containerTypeCode = "E1" Then
                'E1 tray
                piecesPerTrayMax = modStandardUtils.Floor(21.75 / pieceThickness)
                piecesPerTrayMin = modStandardUtils.Ceiling(modStandardUtils.Floor(21.75 / pieceThickness) * 0.85)

                ' For E1 trays, the smaller-direction span is 10.25 less the value
                ' CalculateAngleBack returns for 4.625 and the piece height. A return of -1 sets
                ' both smaller-direction counts to 0 instead of being subtracted.
                Dim angleBack = modStandardUtils.CalculateAngleBack(4.625, pieceHeight)
                If (-1 = angleBack) Then
                    piecesPerTraySmallerDirectionMax = 0
                    piecesPerTraySmallerDirectionMin = 0
                Else
                    piecesPerTraySmallerDirectionMax = modStandardUtils.Floor((10.25 - angleBack) / pieceThickness)
                    piecesPerTraySmallerDirectionMin = modStandardUtils.Ceiling(modStandardUtils.Floor((10.25 - angleBack) / pieceThickness) * 0.85)
                End If
            ElseIf containerTypeCode = "T" Then
                'Flat tub tray
                piecesPerTrayMax = modStandardUtils.Floor(FlatTubMaxWeight(totalPieceWeightPerOunce, pieceLength, pieceHeight, pieceThickness))

                ' Flat tubs use one count for both directions. The class 100 minimum comes from 8
                ' / thickness, so a piece 0.25 thick passes 32 to Ceiling.
                piecesPerTraySmallerDirectionMax = piecesPerTrayMax
                piecesPerTrayMin = modStandardUtils.Ceiling(8 / pieceThickness)
                piecesPerTraySmallerDirectionMin = modStandardUtils.Ceiling(8 / pieceThickness)


            ElseIf containerTypeCode = "R" Or containerTypeCode = "S" Then
                'R,S tray
                piecesPerTrayMax = modStandardUtils.Floor(70 / totalPieceWeightPerOunce)
                ' R and S trays are limited by weight only: a quotient of 0.5 gives 70 / 0.5 = 140
                ' for the maximum and 10 / 0.5 = 20 for the minimum.
                piecesPerTraySmallerDirectionMax = modStandardUtils.Floor(70 / totalPieceWeightPerOunce)
                piecesPerTrayMin = modStandardUtils.Ceiling(10 / totalPieceWeightPerOunce)
                piecesPerTraySmallerDirectionMin = modStandardUtils.Ceiling(10 / totalPieceWeightPerOunce)
            End If

        ElseIf mailClass = 102 Then

            If containerTypeCode = "12" Then
                '12 tray
                piecesPerTrayMax = modStandardUtils.Floor(21 / pieceThickness)
                piecesPerTraySmallerDirectionMax = modStandardUtils.Floor(10.25 / pieceThickness)
                ' For class 102 "12" trays the minimum is a fixed count rather than a share of
                ' capacity: 150 when the piece is automated, not presorted or co-trayed, and 24
                ' otherwise.
                If thickerOrTaller Then
                    piecesPerTrayMin = 150
                    piecesPerTraySmallerDirectionMin = 150
                Else
                    piecesPerTrayMin = 24
                    piecesPerTraySmallerDirectionMin = 24
                End If
            ElseIf containerTypeCode = "E1" Then
                'E1 tray
                piecesPerTrayMax = modStandardUtils.Floor(21.75 / pieceThickness)
                piecesPerTrayMin = modStandardUtils.Ceiling(modStandardUtils.Floor(21.75 / pieceThickness) * 0.85)
                ' Uses the same angle-back rule and the same -1 handling as the class 100 E1 tray.
                Dim angleBack = modStandardUtils.CalculateAngleBack(4.625, pieceHeight)
                If (-1 = angleBack) Then
                    piecesPerTraySmallerDirectionMax = 0
                    piecesPerTraySmallerDirectionMin = 0
                Else
                    piecesPerTraySmallerDirectionMax = modStandardUtils.Floor((10.25 - angleBack) / pieceThickness)
                    piecesPerTraySmallerDirectionMin = modStandardUtils.Ceiling(modStandardUtils.Floor((10.25 - angleBack) / pieceThickness) * 0.85)
                End If
            ElseIf containerTypeCode = "E" Then


                'E tray
                If pieceType = "LETTER" Then
                    piecesPerTrayMax = modStandardUtils.Floor(21.75 / pieceThickness)
                    piecesPerTraySmallerDirectionMax = modStandardUtils.Floor(21.75 / pieceThickness)
                    If thickerOrTaller Then
                        piecesPerTrayMin = 150
                        piecesPerTraySmallerDirectionMin = 150
                    Else
                        piecesPerTrayMin = 24
                        piecesPerTraySmallerDirectionMin = 24
                    End If
                ElseIf pieceType = "FLAT" Then

                    '16330
                    If (pieceLength < 11.5 And pieceHeight < 10.875) Or (pieceHeight < 11.5 And pieceLength < 10.875) Then
                        ' A flat that fits under 11.5 by 10.875 in either orientation gets the
                        ' 6.125 count doubled. A 10 by 9 piece 0.25 thick passes 24.5 to Floor and
                        ' doubles the result, while a 12 by 9 piece gets the single count.
                        piecesPerTrayMax = modStandardUtils.Floor(6.125 / pieceThickness) * 2
                        piecesPerTraySmallerDirectionMax = modStandardUtils.Floor(6.125 / pieceThickness) * 2
                    Else
                        piecesPerTrayMax = modStandardUtils.Floor(6.125 / pieceThickness)
                        piecesPerTraySmallerDirectionMax = modStandardUtils.Floor(6.125 / pieceThickness)
                    End If

                    ' Class 102 E flats always need 24. Piece types other than letters and flats
                    ' set nothing in a class 102 E tray and so return 0.
                    piecesPerTrayMin = 24
                    piecesPerTraySmallerDirectionMin = 24
                End If

            ElseIf containerTypeCode = "T" Then
                'Flat tub tray
                piecesPerTrayMax = modStandardUtils.Floor(FlatTubMaxWeight(totalPieceWeightPerOunce, pieceLength, pieceHeight, pieceThickness))
                piecesPerTraySmallerDirectionMax = piecesPerTrayMax
                ' Class 102 tubs use the fixed minimum of 24 regardless of weight or thickness.
                piecesPerTrayMin = 24
                piecesPerTraySmallerDirectionMin = 24

            ElseIf (containerTypeCode = "S" Or containerTypeCode = "P" Or containerTypeCode = "R") AndAlso (pieceType = "FLAT" Or pieceType = "PARCEL") Then
                'S, P and R tray
                piecesPerTrayMax = modStandardUtils.Floor(70 / totalPieceWeightPerOunce)
                ' Class 102 S, P and R trays are handled only for flats and parcels; letters in
                ' these trays return 0.
                piecesPerTraySmallerDirectionMax = modStandardUtils.Floor(70 / totalPieceWeightPerOunce)
                piecesPerTrayMin = 24
                piecesPerTraySmallerDirectionMin = 24
            End If

        ElseIf mailClass = 101 Then

            If containerTypeCode = "12" Then
                '12 tray
                piecesPerTrayMax = modStandardUtils.Floor(21 / pieceThickness)
                piecesPerTraySmallerDirectionMax = modStandardUtils.Floor(10.25 / pieceThickness)


                ' The reduced minimum of 10 applies only to letters whose quotient exceeds 0.1875,
                ' meaning a summed weight above 3 (3 / 16 = 0.1875), and that are both automated
                ' and carrier route. Everything else in a class 101 "12" tray needs 150.
                If pieceType = "LETTER" And totalPieceWeightPerOunce > 0.1875 And (automation And carrierRoute) Then
                    piecesPerTrayMin = 10
                    piecesPerTraySmallerDirectionMin = 10
                Else
                    piecesPerTrayMin = 150
                    piecesPerTraySmallerDirectionMin = 150
                End If
            ElseIf containerTypeCode = "E1" Then
                'E1 tray
                piecesPerTrayMax = modStandardUtils.Floor(21.75 / pieceThickness)
                piecesPerTrayMin = modStandardUtils.Ceiling(modStandardUtils.Floor(21.75 / pieceThickness) * 0.85)
                Dim angleBack = modStandardUtils.CalculateAngleBack(4.625, pieceHeight)
                If (-1 = angleBack) Then
                    piecesPerTraySmallerDirectionMax = 0
                    piecesPerTraySmallerDirectionMin = 0
                Else
                    piecesPerTraySmallerDirectionMax = modStandardUtils.Floor((10.25 - angleBack) / pieceThickness)
                    piecesPerTraySmallerDirectionMin = modStandardUtils.Ceiling(modStandardUtils.Floor((10.25 - angleBack) / pieceThickness) * 0.85)
                End If
            ElseIf containerTypeCode = "E" Then
                'E tray
                piecesPerTrayMax = modStandardUtils.Floor(21.75 / pieceThickness)
                piecesPerTraySmallerDirectionMax = modStandardUtils.Floor(21.75 / pieceThickness)

                ' Class 101 E letters need 150, while flats follow the weight rule below; other
                ' piece types leave the minimum at 0.
                If pieceType = "LETTER" Then
                    piecesPerTrayMin = 150
                    piecesPerTraySmallerDirectionMin = 150
                ElseIf pieceType = "FLAT" Then
                    ' Flats at or below 0.12 need 125, and heavier ones need 15 / quotient. The
                    ' two rules meet at the boundary, since 15 / 0.12 = 125, and a quotient of
                    ' 0.25 gives 60.
                    If totalPieceWeightPerOunce <= 0.12 Then
                        piecesPerTrayMin = 125
                        piecesPerTraySmallerDirectionMin = 125
                    Else
                        piecesPerTrayMin = modStandardUtils.Ceiling(15 / totalPieceWeightPerOunce)
                        piecesPerTraySmallerDirectionMin = modStandardUtils.Ceiling(15 / totalPieceWeightPerOunce)
                    End If
                End If
            ElseIf containerTypeCode = "T" Then
                'Flat tub tray
                piecesPerTrayMax = modStandardUtils.Floor(FlatTubMaxWeight(totalPieceWeightPerOunce, pieceLength, pieceHeight, pieceThickness))
                piecesPerTraySmallerDirectionMax = piecesPerTrayMax
                ' Class 101 tubs use the same flat minimum as E trays, with the maximum taken from
                ' FlatTubMaxWeight.
                If totalPieceWeightPerOunce <= 0.12 Then
                    piecesPerTrayMin = 125
                    piecesPerTraySmallerDirectionMin = 125
                Else
                    piecesPerTrayMin = modStandardUtils.Ceiling(15 / totalPieceWeightPerOunce)
                    piecesPerTraySmallerDirectionMin = modStandardUtils.Ceiling(15 / totalPieceWeightPerOunce)
                End If
            ElseIf containerTypeCode = "R" Or containerTypeCode = "S" Then
                'R,S tray
                piecesPerTrayMax = modStandardUtils.Floor(70 / totalPieceWeightPerOunce)
                piecesPerTraySmallerDirectionMax = modStandardUtils.Floor(70 / totalPieceWeightPerOunce)
                ' For R and S trays, flats use the 125 or 15 / quotient rule, parcels and
                ' irregular parcels need 10 / quotient, and letters leave the minimum at 0.
                If pieceType = "FLAT" Then
                    If totalPieceWeightPerOunce <= 0.12 Then
                        piecesPerTrayMin = 125
                        piecesPerTraySmallerDirectionMin = 125
                    Else
                        piecesPerTrayMin = modStandardUtils.Ceiling(15 / totalPieceWeightPerOunce)
                        piecesPerTraySmallerDirectionMin = modStandardUtils.Ceiling(15 / totalPieceWeightPerOunce)
                    End If
                ElseIf pieceType = "PARCEL" Then
                    piecesPerTrayMin = modStandardUtils.Ceiling(10 / totalPieceWeightPerOunce)
                    piecesPerTraySmallerDirectionMin = modStandardUtils.Ceiling(10 / totalPieceWeightPerOunce)
                ElseIf pieceType = "IRREGULARPARCEL" Then
                    piecesPerTrayMin = modStandardUtils.Ceiling(10 / totalPieceWeightPerOunce)
                    piecesPerTraySmallerDirectionMin = modStandardUtils.Ceiling(10 / totalPieceWeightPerOunce)
                End If
            End If
        ElseIf mailClass = 103 Then
            ' Class 103 handles only S containers; every other code returns 0.
            If containerTypeCode = "S" Then
                piecesPerTrayMax = modStandardUtils.Floor(70 / totalPieceWeightPerOunce)
                piecesPerTraySmallerDirectionMax = modStandardUtils.Floor(70 / totalPieceWeightPerOunce)
                If pieceType = "FLAT" Then
                    ' The thresholds test the raw pieceWeight, which here equals the summed weight
                    ' because pieceWeightRA was zeroed. A flat over 16 needs 20 / quotient, which
                    ' meets the fixed 20 at 16, since 16 / 16 = 1; a weight of 32 gives a quotient
                    ' of 2 and passes 10 to Ceiling.
                    If pieceWeight > 16 Then
                        piecesPerTraySmallerDirectionMin = modStandardUtils.Ceiling(20 / totalPieceWeightPerOunce)
                        piecesPerTrayMin = modStandardUtils.Ceiling(20 / totalPieceWeightPerOunce)
                    Else
                        piecesPerTraySmallerDirectionMin = 20
                        piecesPerTrayMin = 20
                    End If
                ElseIf pieceType = "PARCEL" Or pieceType = "IRREGULARPARCEL" Then
                    ' Parcels switch at 32 instead, where 20 / 2 = 10 matches the fixed minimum of
                    ' 10.
                    If pieceWeight > 32 Then
                        piecesPerTraySmallerDirectionMin = modStandardUtils.Ceiling(20 / totalPieceWeightPerOunce)
                        piecesPerTrayMin = modStandardUtils.Ceiling(20 / totalPieceWeightPerOunce)
                    Else
                        piecesPerTraySmallerDirectionMin = 10
                        piecesPerTrayMin = 10
                    End If
                End If
            End If
        End If

        ' oneFoot selects the smaller-direction pair. minMax is compared case-insensitively, and
        ' any value other than MAX returns the minimum.
        If oneFoot Then
            If UCase(minMax) = "MAX" Then
                Return piecesPerTraySmallerDirectionMax
            Else
                Return piecesPerTraySmallerDirectionMin
            End If
        Else
            If UCase(minMax) = "MAX" Then
                Return piecesPerTrayMax
            Else
                Return piecesPerTrayMin
            End If
        End If

    End Function
    ''' <summary>
    ''' Returns the largest piece count for a flat tub as a Double. Pieces that fit under 10.75 by
    ''' 7.375 in either orientation get the stack count doubled, and the count is then cut so that
    ''' count times the weight argument stays within 70. It is called from GetContainerMaxMin after
    ''' that function's zero-thickness guard.
    ''' </summary>
    Private Function FlatTubMaxWeight(ByVal pieceWeightInPounds As Double, ByVal pieceLengthInInches As Double, ByVal pieceHeightInInches As Double, ByVal pieceThicknessInInches As Double) As Double
        Dim fmaxPieces As Double
        '16300
        If (pieceLengthInInches < 10.75 And pieceHeightInInches < 7.375) Or (pieceHeightInInches < 10.75 And pieceLengthInInches < 7.375) Then
            '15 inches(11.25 * 2) is the maximum stacked thickness of a letter size piece when placing the long
            'side of the piece in the shorter 14.75 inch dimension of the tub
            fmaxPieces = modStandardUtils.Floor(11.25 / pieceThicknessInInches) * 2
        Else
            fmaxPieces = modStandardUtils.Floor(11.25 / pieceThicknessInInches)
        End If
        ' Example: a 10 by 7 piece 0.25 thick gives 45, doubled to 90. With a weight argument of
        ' 1, 90 exceeds 70, so Floor is applied to 70. A weight of 0 makes the product 0, so this
        ' division is skipped.
        If fmaxPieces * pieceWeightInPounds > 70.0 Then
            fmaxPieces = modStandardUtils.Floor(70.0 / pieceWeightInPounds)
        End If
        Return fmaxPieces
    End Function

    ''' <summary>
    ''' Returns the stack thickness a flat tub allows, 22.5 or 11.25, using the same
    ''' either-orientation fit test as FlatTubMaxWeight. The two tests must change together to keep
    ''' the thickness and count limits consistent.
    ''' </summary>
    Public Function FlatTubMaximumPieceThickness(ByVal pieceLengthInInches As Double, ByVal pieceHeightInInches As Double) As Double
        '16300
        If (pieceLengthInInches < 10.75 And pieceHeightInInches < 7.375) Or (pieceHeightInInches < 10.75 And pieceLengthInInches < 7.375) Then
            '15 inches(11.25 * 2) is the maximum stacked thickness of a letter size piece when placing the long
            'side of the piece in the shorter 14.75 inch dimension of the tub
            Return 11.25 * 2
        Else
            Return 11.25
        End If
    End Function

End Module
