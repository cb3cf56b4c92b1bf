' Computes the extra-service section (Part S) of a postage statement for parcel mailings. It takes
' a piece count from `addlist`, prices insurance and signature confirmation per piece, and writes
' fee, count and total fields into the background report. The section total goes back to the
' caller through `PartSTotal`. `QualifyInsurance` turns a declared insurance value into the tier
' used for the price lookup.
Imports System.Reflection
Imports System.Data.OleDb
Imports belrorix.modSTDRecordSetUtils

Partial Module ussort_modUSReportsV2
    ''' <summary>
    ''' Returns an empty string on success. `PartSTotal` is an output and is reset to 0 only inside
    ''' the parcel branch once the count query has rows.
    ''' </summary>
    Private Function FirstClassPostageStatementTablePartS(ByRef soptions As USSortOptions, ByRef db As DBOLE, ByRef extraServiceTable As DataTable, ByRef report As BackGroundReport, ByRef PartSTotal As Double) As String
        Try
            Dim numberOfOldPieces As Integer
            Dim subTotalOfOldService As Double
            Dim subTotalOfOldSignatureService As Double
            Dim subTotalOfOldAddonService As Double
            Dim oldServicePrice As Double
            ' Other piece types write nothing and leave `PartSTotal` as the caller passed it.
            If (soptions.PieceType = "PARCEL" Or soptions.PieceType = "IRREGULARPARCEL") Then
                ' COUNT(*) without grouping yields one row, so the loop body runs once with the
                ' number of rows whose `listOrder` is set.
                Using cmd As New OleDbCommand("SELECT count(*) as cnt From [addlist] WHERE Not [listOrder] Is null", db.connection)
                    Using rs As OleDbDataReader = cmd.ExecuteReader
                        If rs.HasRows Then
                            PartSTotal = 0
                            subTotalOfOldService = 0
                            subTotalOfOldSignatureService = 0
                            subTotalOfOldAddonService = 0
                            Do While rs.Read
                                numberOfOldPieces = FVI(rs, "cnt")
                                ' For example, an insured value of 120 is looked up as the 200
                                ' tier; a price of 2.5 with 10 pieces gives a subtotal of 25.
                                If soptions.EsInsurance > 0 Then
                                    oldServicePrice = GetInsurancePrice(extraServiceTable, QualifyInsurance(soptions.EsInsurance), soptions.MailingDate)
                                    If oldServicePrice > 0 Then
                                        subTotalOfOldService = oldServicePrice * numberOfOldPieces
                                        report.InsertValue(db, "SERVICE_INSURANCE_FEE", oldServicePrice, False)
                                        report.InsertValue(db, "SERVICE_INSURANCE_NUMBER", numberOfOldPieces, False)
                                        report.InsertValue(db, "SERVICE_INSURANCE_SUB_TOTAL", subTotalOfOldService, False)
                                        report.InsertValue(db, "SERVICE_INSURANCE_DISCOUNT_TOTAL", "0", False)
                                        report.InsertValue(db, "SERVICE_INSURANCE_TOTAL", subTotalOfOldService, False)
                                    End If
                                End If
                                ' Uses the declared insurance value as entered, not the qualified
                                ' tier, so values above 500 suppress signature confirmation.
                                If soptions.EsSignatureConfirmation And soptions.EsInsurance <= 500 Then
                                    oldServicePrice = GetUSExtraServicesPrice(extraServiceTable, "SIGNATURE CONFIRMATION", "GROUND ADVANTAGE COMMERCIAL E", soptions.MailingDate)
                                    If oldServicePrice > 0 Then
                                        subTotalOfOldSignatureService = oldServicePrice * numberOfOldPieces
                                        report.InsertValue(db, "SERVICE_SIGNATURE_CONFIRMATION_FEE", oldServicePrice, False)
                                        report.InsertValue(db, "SERVICE_SIGNATURE_CONFIRMATION_NUMBER", numberOfOldPieces, False)
                                        report.InsertValue(db, "SERVICE_SIGNATURE_CONFIRMATION_SUB_TOTAL", subTotalOfOldSignatureService, False)
                                        report.InsertValue(db, "SERVICE_SIGNATURE_CONFIRMATION_DISCOUNT_TOTAL", "0", False)
                                        report.InsertValue(db, "SERVICE_SIGNATURE_CONFIRMATION_TOTAL", subTotalOfOldSignatureService, False)
                                    End If
                                End If
                                ' The add-on subtotal is never set here and stays 0. A service
                                ' whose price lookup returns 0 or less adds nothing.
                                PartSTotal = SciRound(subTotalOfOldService + subTotalOfOldSignatureService + subTotalOfOldAddonService, 4) + PartSTotal
                            Loop
                        End If
                        ' Section markers and the software line are written only when some fee was
                        ' charged.
                        If PartSTotal = 0 Then
                        Else
                            report.InsertValue(db, "SERVICE_PART_S_TOTAL", PartSTotal, False)
                            report.InsertValue(db, "PAGE_PART_S", "X", False)
                            report.InsertValue(db, "PART_S", "X", False)
                            ' Yields, for example, "Company, Name 1.0 Facsimile CR# 123", and
                            ' drops the CR# part when no reference number is set.
                            report.InsertValue(db, "PRODUCT_AND_VERSION_6", soptions.SoftwareCompany & ", " & soptions.SoftwareName & " " & soptions.SoftwareVersion & " Facsimile" & If(soptions.CustomerReferenceNumber <> "", " CR# " & soptions.CustomerReferenceNumber, ""), False)
                        End If
                    End Using
                End Using
            End If
            Return String.Empty
        Catch ex As Exception
            ' Any exception is turned into the returned message, so callers must check for a
            ' non-empty result.
            Return Le("firstClassPostageStatementTablePartS failed.")
        End Try
    End Function
    Public Function QualifyInsurance(ByRef Value As Double) As Double
        ' Values below 50 map to the 50 tier; 50 or more round up to the next multiple of 100, so
        ' 50 gives 100, 120 gives 200 and 300 stays 300.
        If Value < 50.0 Then Return 50.0
        Return Ceiling(Value / 100) * 100
    End Function

End Module
