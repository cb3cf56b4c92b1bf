' Checks whether changing the piece weight of a post-sort job is allowed, and then applies the
' change. ValidatePostSort compares the new weight with the weight still stored in
' ImpFile.soptions, so it must run before UpdatePostSortJob overwrites that value. It checks, in
' order, the whole-ounce pricing category, pallet weight limits from the Pallet table, and fill
' limits for each container in the TRAY table. It stops at the first problem it finds.
' UpdatePostSortJob stores the new weight, drops the old postage statement table and regenerates
' the reports through USSort.
Option Compare Text
Imports ADODB

Module modPostSort
    ''' <summary>
    ''' Validates whether a weight change constitutes a pricing category change
    ''' for a post-sort job.
    ''' </summary>
    ''' <param name="weightText">string containing a numeric value in ounces</param>
    ''' <returns>A non-empty string if the weight change causes a price change, otherwise empty string</returns>
    Function ValidatePostSort(ByRef weightText As String) As String
        Dim newWeight, oldWeight As Double
        Dim newLocalMax, newExternMax As Integer
        Dim newLocalMin, newExternMin As Integer
        Dim oldLocalMin, oldExternMin As Integer
        Dim rs As Recordset = Nothing
        Dim numPieces As Double
        Dim sSQL As String

        ' A blank or non-numeric weight is rejected before any database access.
        If Not (IsNumeric(weightText)) OrElse String.IsNullOrWhiteSpace(weightText) Then
            Return Lt("Piece weight is not a valid number.")
        Else
            newWeight = GetAnyNumber(weightText)
        End If
        ' The old weight is read from the shared job options, which still hold the value from
        ' before this change.
        oldWeight = ImpFile.soptions.PieceWeight
        'pricing category has changed
        If Floor(newWeight) <> Floor(oldWeight) Then Return Lt("The pricing category of your mailing has changed.")

        'Check whether there are now pallets below the newly defined minimums
        Try
            sSQL = "SELECT PRESORT_PIECES as pieces FROM Pallet"
            rs = ImpFile.DbTemp.OpenRecordSet(sSQL, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
            While Not rs.EOF
                numPieces = GetAnyNumber(FVADODB(rs.Fields("pieces")))
                ' Pallet weight in pounds is pieces times ounces divided by 16. For example, 1000
                ' pieces going from 9 oz (562.5 lbs) to 7.5 oz (468.75 lbs) crosses 500 and
                ' returns. The 500 lb test runs first, so a drop that crosses both limits reports
                ' only 500. An old weight of exactly 500 or 250 is not counted as over the
                ' minimum.
                If numPieces * (oldWeight / 16) > 500 And (numPieces * (newWeight / 16)) < 500 Then
                    Return Lt("A pallet that was over the minimum of 500lbs is now below said minimum.") & Le(" (") & Math.Round(numPieces * (newWeight / 16), 4) & Le(" lbs < ") & Math.Round(numPieces * (oldWeight / 16), 4) & Le(" lbs)")
                ElseIf numPieces * (oldWeight / 16) > 250 And numPieces * (newWeight / 16) < 250 Then
                    Return Lt("A pallet that was over the minimum of 250lbs is now below said minimum.") & Le(" (") & Math.Round(numPieces * (newWeight / 16), 4) & Le(" lbs < ") & Math.Round(numPieces * (oldWeight / 16), 4) & Le(" lbs)")
                End If
                ' The maximum is tested against the new weight alone, whatever the old weight was.
                If numPieces * (newWeight / 16) > 2100 Then
                    Return Lt("A pallet is now over the maximum of 2100 lbs") & Le(" (") & Math.Round(numPieces * (newWeight / 16), 4) & Le(" lbs)")
                End If
                rs.MoveNext()
            End While
        Catch ex As Exception
            ' Any error while reading pallets is reported and returned as a failure message; the
            ' Finally block still closes the recordset.
            GenericException(ex, Le("IADD:5000a"), Lt("Failed to validate post-sort process."), Lt("Update Failed"), modIAddressMessage.MessageType.mtWarningOKOnly)
            Return Lt("Failed to validate post-sort process.")
        Finally
            If rs IsNot Nothing Then
                rs.Close()
            End If
            rs = Nothing
        End Try

        'Check whether there are now containers below the newly defined minimums or over the maximums
        Try
            With ImpFile.soptions
                ' Limits are computed for the new weight, and minimums also for the old weight, so
                ' a container can be flagged only when the new weight moves it across a limit. The
                ' final False or True argument selects the limit set used for other containers or
                ' for 1 foot trays.
                newLocalMax = modUSMins.GetContainerMaxMin("MAX", newWeight, 0, .PieceThickness, .PieceLength, .PieceHeight, .SimpleAutomation Or .Automation, .SimplePresort, .SimpleCotrayed, .SimpleCarrierRoute Or .SimpleCarrierRouteAutomation Or .SimpleCarrierRouteMachinable Or .SimpleCarrierRouteNonMachinable, .MailClass, .USContainerTypeCode, .PieceType, False)
                newLocalMin = modUSMins.GetContainerMaxMin("MIN", newWeight, 0, .PieceThickness, .PieceLength, .PieceHeight, .SimpleAutomation Or .Automation, .SimplePresort, .SimpleCotrayed, .SimpleCarrierRoute Or .SimpleCarrierRouteAutomation Or .SimpleCarrierRouteMachinable Or .SimpleCarrierRouteNonMachinable, .MailClass, .USContainerTypeCode, .PieceType, False)
                oldLocalMin = modUSMins.GetContainerMaxMin("MIN", oldWeight, 0, .PieceThickness, .PieceLength, .PieceHeight, .SimpleAutomation Or .Automation, .SimplePresort, .SimpleCotrayed, .SimpleCarrierRoute Or .SimpleCarrierRouteAutomation Or .SimpleCarrierRouteMachinable Or .SimpleCarrierRouteNonMachinable, .MailClass, .USContainerTypeCode, .PieceType, False)

                newExternMax = modUSMins.GetContainerMaxMin("MAX", newWeight, 0, .PieceThickness, .PieceLength, .PieceHeight, .SimpleAutomation Or .Automation, .SimplePresort, .SimpleCotrayed, .SimpleCarrierRoute Or .SimpleCarrierRouteAutomation Or .SimpleCarrierRouteMachinable Or .SimpleCarrierRouteNonMachinable, .MailClass, .USContainerTypeCode, .PieceType, True)
                newExternMin = modUSMins.GetContainerMaxMin("MIN", newWeight, 0, .PieceThickness, .PieceLength, .PieceHeight, .SimpleAutomation Or .Automation, .SimplePresort, .SimpleCotrayed, .SimpleCarrierRoute Or .SimpleCarrierRouteAutomation Or .SimpleCarrierRouteMachinable Or .SimpleCarrierRouteNonMachinable, .MailClass, .USContainerTypeCode, .PieceType, True)
                oldExternMin = modUSMins.GetContainerMaxMin("MIN", oldWeight, 0, .PieceThickness, .PieceLength, .PieceHeight, .SimpleAutomation Or .Automation, .SimplePresort, .SimpleCotrayed, .SimpleCarrierRoute Or .SimpleCarrierRouteAutomation Or .SimpleCarrierRouteMachinable Or .SimpleCarrierRouteNonMachinable, .MailClass, .USContainerTypeCode, .PieceType, True)

            End With
            sSQL = "SELECT PRESORT_PIECES as pieces, CONTAINER_TYPE as ctype FROM TRAY"
            rs = ImpFile.DbTemp.OpenRecordSet(sSQL, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
            While Not rs.EOF
                numPieces = GetAnyNumber(FVADODB(rs.Fields("pieces")))
                ' Under Option Compare Text, the container type field is compared with "1" as
                ' text; rows of that type are checked against the True-argument limits.
                If "1" = rs.Fields("ctype").Value Then  'tray
                    If numPieces > newExternMax Then
                        Return Lt("A 1 foot tray is now over the maximum fill.")
                    ElseIf numPieces < newExternMin And numPieces >= oldExternMin Then
                        Return Lt("A 1 foot tray is now under the minimum fill.")
                    End If
                Else ' other container type
                    If numPieces > newLocalMax Then
                        Return Lt("A container is now over the maximum fill.")
                    ElseIf numPieces < newLocalMin And numPieces >= oldLocalMin Then
                        Return Lt("A container is now under the minimum fill.")
                    End If
                End If
                rs.MoveNext()
            End While

        Catch ex As Exception
            GenericException(ex, Le("IADD:5000b"), Lt("Failed to validate post-sort process."), Lt("Update Failed"), modIAddressMessage.MessageType.mtWarningOKOnly)
            Return Lt("Failed to validate post-sort process.")

        Finally
            If rs IsNot Nothing Then
                rs.Close()
            End If
            rs = Nothing
        End Try
        ' An empty string means every pallet and container passed.
        Return String.Empty
    End Function

    ''' <summary>
    ''' Update the post-sort job:
    ''' - the new weight is stored, replacing the old weight
    ''' - the SSF is regenerated
    ''' </summary>
    ''' <param name="weightText">new weight, in ounces, numeric value as a string</param>
    ''' <returns>empty string on success. Otherwise a descriptive error message, possibly containing multiple lines separated by cr/lf pairs and possibly empty but not null</returns>
    ''' <remarks>A calling procedure should check that ValidatePostSort returns an empty string before calling this procedure</remarks>
    Function UpdatePostSortJob(ByRef weightText As String) As String
        Dim xml As String
        Dim pieceType As String

        ' This guard returns an unlocalized message for blank or non-numeric input.
        If Not IsNumeric(weightText) Or weightText = "" Then
            Return "Piece weight is not a valid number."
        End If

        ' The new weight is written into the shared options before the sort XML is built, so the
        ' XML and the description use it.
        ImpFile.soptions.PieceWeight = GetAnyNumber(weightText)
        Using usSrtObj As New USSort With {
                .UseIMB = ImpFile.soptions.UseIMB,
                .ImbEncode = ImpFile.soptions.ImbEncode,
                .MailClass = ImpFile.soptions.MailClass,
                .PieceType = ImpFile.soptions.PieceType,
                .Presorted = ImpFile.soptions.Presorted,
                .WorkName = ImpFile.WorkName}
            xml = CreateXMLforSort(ImpFile.soptions, ImpFile.mdo, False, USSort.AppVersion)
            ' The existing postage statement table is dropped so that the report run creates it
            ' again.
            If ImpFile.DbTemp.DoesTableExist("Postage_Statement_Table") Then
                ImpFile.DbTemp.Execute(String.Format("DROP TABLE [{0}]", "Postage_Statement_Table"))
            End If
            ' The description joins type, dimensions and weight; for example, length 11, height 6,
            ' thickness 0.25 and 3.5 oz give "<type> 11x6x0.25  3.5oz", with two spaces before the
            ' weight.
            pieceType = ImpFile.soptions.PieceType & " " & ImpFile.soptions.PieceLength & "x" & ImpFile.soptions.PieceHeight & "x" & ImpFile.soptions.PieceThickness & "  " & ImpFile.soptions.PieceWeight & "oz"
            ImpFile.mdo.CPT_Description = pieceType
            ImpFile.mdo.MPU_Descriptor = pieceType
            ' The report run's return value is passed back as this function's result.
            Return usSrtObj.DoReportsOnly(xml)
        End Using
    End Function

End Module
