' Works out the minimum and maximum pieces per bundle for the current job, and builds an RTF
' summary string. GetBundleFills reads typeAutomate.JobFlow(JobNumber).USSortOptions and derives a
' per-piece weight and thickness. It then picks the limits by mail class, container type code and
' piece type, and returns them through its ByRef parameters. LoadSummary joins header, body text
' and footer strings in that order. The header starts the RTF document that the later parts
' continue.
Partial Module JWiz_modSortControls
    Sub GetBundleFills(ByRef Min As Integer, ByRef Max As Integer)
        Dim bCotrayInCart As Boolean
        Dim itemWeight, itemThickness As Double

        With typeAutomate.JobFlow(JobNumber).USSortOptions
            If .MailClass = 102 Then
                ' Weights are divided by 16, so the 20, 10 and 0.3125 limits below apply to this
                ' scaled weight. Class 102 adds the PubRA weight and thickness to the piece's own
                ' values.
                itemWeight = (.PieceWeight + .PubRAWeight) / 16
                itemThickness = (.PieceThickness + .PubRAThickness)
            Else
                itemWeight = .PieceWeight / 16
                itemThickness = .PieceThickness
            End If
            ' Both outputs start at 0, so any class, container or piece type not matched below
            ' returns 0/0.
            Min = 0
            Max = 0
            bCotrayInCart = .Automation Or .Presorted = False Or .SimpleAutomation Or .SimpleCotrayed
            'FCMComm
            If .MailClass = 100 Then
                If (.USContainerTypeCode = "12") Then
                    ' Max is the number of pieces that fit in 6 thickness units, and Min is 10
                    ' capped at Max. With thickness 0.25, Max is 24 and Min is 10. With thickness
                    ' 1, both are 6. A zero thickness gives an infinite quotient that cannot
                    ' convert to Integer.
                    Max = Floor(6 / itemThickness)
                    Min = If(Max < 10, Max, 10)
                ElseIf (.USContainerTypeCode = "E") OrElse (.USContainerTypeCode = "E1") Then
                    Max = Floor(6 / itemThickness)
                    Min = If(Max < 10, Max, 10)
                ElseIf (.USContainerTypeCode = "T") Then
                    Max = Floor(6 / itemThickness)
                    Min = If(Max < 10, Max, 10)
                ElseIf (.USContainerTypeCode = "R") Or (.USContainerTypeCode = "S") Then
                    Max = 1
                    Min = 1
                End If
            ElseIf (.MailClass = 102) Then
                If (.USContainerTypeCode = "12") Then
                    Max = Floor(6 / itemThickness)
                    Min = If(Max < 6, Max, 6)
                ElseIf (.USContainerTypeCode = "E") OrElse (.USContainerTypeCode = "E1") Then
                    If (.PieceType = "LETTER") Then
                        Max = Floor(6 / itemThickness)
                        Min = If(Max < 6, Max, 6)
                    ElseIf (.PieceType = "FLAT") Then
                        ' Max is the smaller of the thickness cap and the 20-weight cap. With
                        ' thickness 0.5 and weight 2, the caps are 12 and 10, so Max is 10 and Min
                        ' is 6.
                        If Floor(6 / itemThickness) < Floor(20 / itemWeight) Then Max = Floor(6 / itemThickness) Else Max = Floor(20 / itemWeight)
                        Min = If(Max < 6, Max, 6)
                    End If
                ElseIf (.USContainerTypeCode = "T") Then
                    If Floor(6 / itemThickness) < Floor(20 / itemWeight) Then Max = Floor(6 / itemThickness) Else Max = Floor(20 / itemWeight)
                    Min = If(Max < 6, Max, 6)
                ElseIf (.USContainerTypeCode = "R") Or (.USContainerTypeCode = "S") Then
                    If (.PieceType = "FLAT") Then
                        If Floor(6 / itemThickness) < Floor(20 / itemWeight) Then Max = Floor(6 / itemThickness) Else Max = Floor(20 / itemWeight)
                        Min = If(Max < 6, Max, 6)
                    End If
                ElseIf (.USContainerTypeCode = "P") Then
                    If (.PieceType = "FLAT") Then
                        If Floor(6 / itemThickness) < Floor(20 / itemWeight) Then Max = Floor(6 / itemThickness) Else Max = Floor(20 / itemWeight)
                        Min = If(Max < 6, Max, 6)
                    End If
                End If
            ElseIf (.MailClass = 101) Then
                If (.USContainerTypeCode = "12") Then
                    Max = Floor(6 / itemThickness)
                    Min = If(Max < 10, Max, 10)
                ElseIf (.USContainerTypeCode = "E") OrElse (.USContainerTypeCode = "E1") Then
                    If (.PieceType = "LETTER") Then
                        Max = Floor(6 / itemThickness)
                        Min = If(Max < 10, Max, 10)
                    ElseIf (.PieceType = "FLAT") Then
                        ' Falls back to the weight cap only when a full 6-unit stack would weigh
                        ' over 20. With weight 2 and thickness 0.25, 24 pieces weigh 48, so Max is
                        ' 10.
                        If Floor(6 / itemThickness) * itemWeight > 20 Then Max = Floor(20 / itemWeight) Else Max = Floor(6 / itemThickness)
                        ' Light pieces (weight up to 0.3125) need 15 per bundle and others need
                        ' 10, both capped at Max.
                        If itemWeight <= 0.3125 Then Min = If(Max < 15, Max, 15) Else Min = If(Max < 10, Max, 10)
                    End If
                ElseIf (.USContainerTypeCode = "T") Then
                    If Floor(6 / itemThickness) * itemWeight > 20 Then Max = Floor(20 / itemWeight) Else Max = Floor(6 / itemThickness)
                    If itemWeight <= 0.3125 Then Min = If(Max < 15, Max, 15) Else Min = If(Max < 10, Max, 10)

                ElseIf (.USContainerTypeCode = "R") Or (.USContainerTypeCode = "S") Then
                    'by container
                    If .MailClass = 101 And (.PieceType = "IRREGULARPARCEL" Or .PieceType = "PARCEL") Then
                        Max = 1
                        Min = 1
                    Else
                        If Floor(6 / itemThickness) * itemWeight > 20 Then
                            Max = Floor(20 / itemWeight)
                        Else
                            ' When a 6-unit stack holds fewer than the required minimum, an 8-unit
                            ' stack is allowed. With weight 0.5 and thickness 0.75, Floor(6/0.75)
                            ' is 8, which is under 10, so Max is Floor(8/0.75) = 10 and Min is 10.
                            If Floor(6 / itemThickness) < If(itemWeight <= 0.3125, 15, 10) Then Max = Floor(8 / itemThickness) Else Max = Floor(6 / itemThickness)
                        End If
                        If itemWeight <= 0.3125 Then Min = If(Max < 15, Max, 15) Else Min = If(Max < 10, Max, 10)
                    End If
                End If
            ElseIf (.MailClass = 103) Then
                If (.PieceType = "FLAT") Then
                    Max = Floor(20 / itemWeight)
                    ' Min is the piece count that reaches a weight of 10, when that is under 10
                    ' pieces. Weight 2 gives Min 5 and Max 10. Weight 0.5 gives Ceiling 20, so Min
                    ' is 10.
                    If Ceiling(10 / itemWeight) < 10 Then
                        Min = Ceiling(10 / itemWeight)
                    Else
                        Min = If(Max < 10, Max, 10)
                    End If

                ElseIf (.PieceType = "PARCEL") Then
                    Max = 1
                    Min = 1
                ElseIf (.PieceType = "IRREGULARPARCEL") Then
                    Max = Floor(20 / itemWeight)
                    ' Weight 4 gives Max 5 and Min Ceiling(2.5) = 3.
                    If itemWeight < 1 Then Min = 10 Else Min = Ceiling(10 / itemWeight)
                    ' Heavy pieces can push Min above Max. Weight 25 gives Max 0 and Min 1, which
                    ' is clamped to 0.
                    If Min > Max Then Min = Max
                End If
            ElseIf (.MailClass = 111) Then
                Max = 1
                Min = 1
            End If
        End With
    End Sub

    ''' <summary>
    ''' The parts are appended in a fixed order: header, then text, then footer.
    ''' </summary>
    Function LoadSummary(ByRef sortOptions As USSortOptions, ByRef mdo As EFileOptions) As String

        LoadSummary = LoadSummaryHeader()
        LoadSummary = LoadSummary & LoadSummaryText(sortOptions, mdo)
        LoadSummary = LoadSummary & LoadSummaryFooter()

    End Function

    Function LoadSummaryHeader() As String
        ' Starts the RTF group with the ANSI character set and font 0 as the default. The color
        ' table then defines entry 1 as black and entry 2 as red, since entry 0 is the empty
        ' automatic color.
        LoadSummaryHeader = Le("{\rtf1\ansi\deff0")
        LoadSummaryHeader = LoadSummaryHeader & Le("{\colortbl;\red0\green0\blue0;\red255\green0\blue0;}")
    End Function
End Module
