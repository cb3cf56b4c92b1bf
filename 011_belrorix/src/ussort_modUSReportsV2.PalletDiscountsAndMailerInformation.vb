' Counts pallet pieces eligible for discounts and writes mailer contact lines into a report.
' CalculatePalletDiscounts queries addlist joined to SubSortDetails and Pallet through the
' caller's DBOLE connection. It groups pieces by rate code and by whether a ZIP+4 is present, then
' adds each group's count to a PalletDiscounts field chosen by handling type or the CR automation
' flag. DoPopulateMailerInformation writes the non-empty customer fields under numbered keys built
' from the mailer type, plus a separate telephone key.
Imports System.Data.OleDb
Imports System.Deployment.Internal.CodeSigning
Imports System.Windows
Imports System.Windows.Forms.Design

Partial Module ussort_modUSReportsV2

    Private Function CalculatePalletDiscounts(ByRef db As DBOLE, palletLevel As String, sortTypeText As String, isCRAutomation As Boolean, HandlingType As String) As PalletDiscounts
        Dim mDiscount As New PalletDiscounts

        ' sortTypeText is a comma-separated list whose entries are pasted into the SQL unquoted,
        ' so each must be a numeric literal; "1,3" yields "(s.sortType)=1 Or (s.sortType)=3".
        Dim sortTypes() As String = sortTypeText.Split(","c)

        mDiscount.PalletType = palletLevel

        Dim discountQuery As String = "SELECT Count(*) AS pieceCount, a.RATE_CODE, iif(a.ZIP_4 = '' or a.ZIP_4 is null, 0,1) as hasZip4 FROM (addlist AS a INNER JOIN SubSortDetails AS s ON a.containerSortNumber = s.sortNumber) INNER JOIN Pallet ON a.PALLET = Pallet.Pallet_ID WHERE (("
        For lp As Integer = 0 To sortTypes.Length - 1
            ' Comparing against UBound leaves " Or " off the last entry, so the OR group closes
            ' cleanly.
            discountQuery &= "(s.sortType)=" & sortTypes(lp) & If(lp = UBound(sortTypes), "", " Or ")
        Next
        ' Only rows with a non-empty rate code and a listOrder are counted. OleDb binds "?"
        ' markers by position, so the parameter added below fills the pallet level.
        discountQuery &= ") AND ((a.RATE_CODE)<>'' And Not (a.RATE_CODE) Is Null))  AND not listOrder is null " &
            " AND pallet.Pallet_Level=?" &
            " GROUP BY a.RATE_CODE, iif(a.ZIP_4 = '' or a.ZIP_4 is null, 0,1) ORDER BY a.RATE_CODE"

        Using discountReader As OleDbCommand = New OleDbCommand(discountQuery, db.connection)
            ' A Nothing pallet level is sent as an empty string.
            discountReader.Parameters.AddWithValue("@palletLevel", If(palletLevel, ""))
            Using dataReader As OleDbDataReader = discountReader.ExecuteReader()
                While dataReader.Read()
                    ' Each row is one rate code and ZIP+4 flag pair, so one code can arrive in two
                    ' rows. Their counts are summed with +=, and codes not listed here are
                    ' skipped.
                    Select Case FVS(dataReader, "RATE_CODE")
                        Case "5B" 'Auto
                            ' Automation and non-automation codes of the same level feed one
                            ' field. HandlingType decides which code counts, and any value other
                            ' than "AUTO" or "NONAUTO" leaves these fields at zero.
                            If HandlingType = "AUTO" Then
                                mDiscount.Pieces5DG += FVI(dataReader, "pieceCount")
                            End If
                        Case "5D" 'Non-auto
                            If HandlingType = "NONAUTO" Then
                                mDiscount.Pieces5DG += FVI(dataReader, "pieceCount")
                            End If
                        Case "3B" 'Auto
                            If HandlingType = "AUTO" Then
                                mDiscount.Pieces3DG += FVI(dataReader, "pieceCount")
                            End If
                        Case "3D" 'Non-auto
                            If HandlingType = "NONAUTO" Then
                                mDiscount.Pieces3DG += FVI(dataReader, "pieceCount")
                            End If
                        Case "AB" 'Auto
                            If HandlingType = "AUTO" Then
                                mDiscount.PiecesADC += FVI(dataReader, "pieceCount")
                            End If
                        Case "AD" 'Non-auto
                            If HandlingType = "NONAUTO" Then
                                mDiscount.PiecesADC += FVI(dataReader, "pieceCount")
                            End If
                        Case "WS" ' CTHSCF1 “WSS Automated” – 5 digit firmburst w/ZIP+4 and barcoded (rate code 'WS')
                            ' For these codes the split is by isCRAutomation plus a ZIP+4. A "WS"
                            ' group with hasZip4 = 0 goes to PiecesWSSnon even when isCRAutomation
                            ' is True.
                            If isCRAutomation And 1 = FVI(dataReader, "hasZip4") Then
                                mDiscount.PiecesWSSauto += FVI(dataReader, "pieceCount")
                            Else
                                mDiscount.PiecesWSSnon += FVI(dataReader, "pieceCount")
                            End If
                        Case "HDP" ' CTHSCF2 “WSS Automated” – 5 digit barcoded and not firmburst (rate code 'HDP')
                            If isCRAutomation And 1 = FVI(dataReader, "hasZip4") Then
                                mDiscount.PiecesHDPlusauto += FVI(dataReader, "pieceCount")
                            Else
                                mDiscount.PiecesHDPlusnon += FVI(dataReader, "pieceCount")
                            End If
                        Case "HD" ' CTHSCF4 “WSS Automated” – Presort first class flats with rate code ‘HD’
                            If isCRAutomation And 1 = FVI(dataReader, "hasZip4") Then
                                mDiscount.PiecesHDauto += FVI(dataReader, "pieceCount")
                            Else
                                mDiscount.PiecesHDnon += FVI(dataReader, "pieceCount")
                            End If
                        Case "CR" ' CTHSCR1 “High Density & Saturation Auto” – First class heavy pieces in flats trays (rate code 'CR')
                            If isCRAutomation And 1 = FVI(dataReader, "hasZip4") Then
                                mDiscount.PiecesCRauto += FVI(dataReader, "pieceCount")
                            Else
                                mDiscount.PiecesCRnon += FVI(dataReader, "pieceCount")
                            End If
                    End Select
                End While
            End Using
        End Using

        Return mDiscount
    End Function
    Private Sub DoPopulateMailerInformation(ByRef report As BackGroundReport, ByRef db As DBOLE, inCompany As Customer, ByRef mailerType As String)
        ' tIndex advances only when a line is written, so blank fields leave no gaps. With no
        ' address, the city line goes to key mailerType_2.
        Dim tIndex As Integer = 1

        If inCompany.CustomerName.Trim.Length > 0 Then
            report.InsertValue(db, mailerType & "_" & tIndex, inCompany.CustomerName, False)
            tIndex += 1
        End If
        If inCompany.Address.Trim.Length > 0 Then
            report.InsertValue(db, mailerType & "_" & tIndex, inCompany.Address, False)
            tIndex += 1
        End If
        ' The test passes if any of city, province/state or postal code has text. Parts are
        ' trimmed and joined with single spaces, so a missing part leaves an extra space.
        If (inCompany.City & inCompany.ProvState & inCompany.PCZip).Trim.Length > 0 Then
            report.InsertValue(db, mailerType & "_" & tIndex, Trim(inCompany.City) & " " & Trim(inCompany.ProvState) & " " & Trim(inCompany.PCZip), False)
            tIndex += 1
        End If
        ' Email takes the next number but does not advance tIndex, because it is the last numbered
        ' line.
        If inCompany.Email.Trim.Length > 0 Then
            report.InsertValue(db, mailerType & "_" & tIndex, inCompany.Email, False)
        End If
        If inCompany.Telephone.Trim.Length > 0 Then
            ' The key keeps mailerType up to and including its last underscore, so "A_B" gives
            ' "A_TELEPHONE". With no underscore InStrRev returns 0, Mid returns an empty string,
            ' and the key is just "TELEPHONE".
            report.InsertValue(db, Mid(mailerType, 1, InStrRev(mailerType, "_")) & "TELEPHONE", inCompany.Telephone, False)
        End If
    End Sub
End Module
