Imports System.Data.OleDb
Imports System.IO
Imports belrorix.modInternationalization
Imports belrorix.modStandardUtils
Imports belrorix.modUSSettings
Imports belrorix.ussort_modUSReportsV2

Module modPackageServices
	''' <summary>
	''' An entry with a blank code is a free slot for AddToExtraServices.
	''' </summary>
	Structure CodeCost
		''' <summary>
		''' Three digit code to specify extra services item
		''' </summary>
		Public code As String

		''' <summary>
		''' Cost of item
		''' </summary>
		Public cost As Double
	End Structure

	Public Function GenerateShippingServicesFile(ByRef db As DBOLE, ByRef soptions As USSortOptions, ByRef mdo As EFileOptions, ByRef usr As USSortRep) As String
		Return GenerateShippingServicesFile17(db, soptions, mdo, usr)
	End Function

	Public Function GenerateShippingServicesFile17(ByRef db As DBOLE, ByRef soptions As USSortOptions, ByRef mdo As EFileOptions, ByRef usr As USSortRep) As String

		' Only these four mail classes can produce the file. Any other class returns a message and
		' writes nothing.
		If Not (soptions.MailClass = 100 OrElse soptions.MailClass = 101 OrElse soptions.MailClass = 103 OrElse soptions.MailClass = 111) Then
			Return Lt("The selected class of mail cannot generate shipping services files.")
		End If

		' Six slots, indexes 0 to 5. At most three codes are added below, and the detail record
		' writes only slots 0 to 4.
		Dim extraServices(5) As CodeCost

		Dim USPS_Postage As String = AddDirSep(GetUSDataCurrentPath()) + "US_Postage.mdb"
		Dim extraServicesTable As New DataTable
		Dim groundAdvantageTable As New DataTable

		Try

			' The postage database is opened read-only and closed before the mailing query. Both
			' tables stay in memory for the price lookups that follow.
			Using conUSPS_Postage As New DBOLE(USPS_Postage, DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ, False, "")

				Using loadGroundAdvantageCommand As New OleDbCommand("SELECT * FROM GroundAdvantage", conUSPS_Postage.connection)
					groundAdvantageTable.Load(loadGroundAdvantageCommand.ExecuteReader)
				End Using

				Using loadCommand As New OleDbCommand("SELECT * FROM Extra_Services", conUSPS_Postage.connection)
					extraServicesTable.Load(loadCommand.ExecuteReader)
				End Using

			End Using

			For Z As Integer = 0 To UBound(extraServices)
				extraServices(Z).code = ""
				extraServices(Z).cost = 0.0
			Next

			' Insurance above 500 uses code 931, otherwise 930. Both are priced by the same lookup
			' on the qualified amount.
			If soptions.EsInsurance > 0 Then
				If (soptions.EsInsurance > 500) Then
					AddToExtraServices(extraServices, "931", GetInsurancePrice(extraServicesTable, QualifyInsurance(soptions.EsInsurance), soptions.MailingDate))
				Else
					AddToExtraServices(extraServices, "930", GetInsurancePrice(extraServicesTable, QualifyInsurance(soptions.EsInsurance), soptions.MailingDate))
				End If
			End If

			' Classes 111 and 103 get signature confirmation only when insurance is 500 or less.
			' Class 101 stops the whole file before anything is written, and class 100 adds
			' nothing.
			If soptions.EsSignatureConfirmation Then
				If (soptions.MailClass = 111) AndAlso soptions.EsInsurance <= 500 Then
					AddToExtraServices(extraServices, "921", GetUSExtraServicesPrice(extraServicesTable, "SIGNATURE CONFIRMATION", "GROUND ADVANTAGE COMMERCIAL E", soptions.MailingDate))
				ElseIf soptions.MailClass = 103 And soptions.EsInsurance <= 500 Then
					AddToExtraServices(extraServices, "921", GetUSExtraServicesPrice(extraServicesTable, "SIGNATURE CONFIRMATION", "PKG SERVICE E", soptions.MailingDate))
				ElseIf soptions.MailClass = 101 Then
					Return Lt("Marketing mail parcels cannot have the signature confirmation service.")
				End If
			End If

			' Tracking is added for classes 111 and 103 only when neither signature confirmation
			' nor insurance is requested. Class 101 always gets it.
			If soptions.EsUSPSTracking Then
				If (soptions.MailClass = 111) AndAlso (Not soptions.EsSignatureConfirmation) AndAlso (soptions.EsInsurance = 0) Then
					AddToExtraServices(extraServices, "920", GetUSExtraServicesPrice(extraServicesTable, "USPS TRACKING", "FCPS COMMERCIAL", soptions.MailingDate))
				ElseIf soptions.MailClass = 103 And (Not soptions.EsSignatureConfirmation) And soptions.EsInsurance = 0 Then
					AddToExtraServices(extraServices, "920", GetUSExtraServicesPrice(extraServicesTable, "USPS TRACKING", "PKG SERVICE", soptions.MailingDate))
				ElseIf soptions.MailClass = 101 Then
					AddToExtraServices(extraServices, "920", GetUSExtraServicesPrice(extraServicesTable, "USPS TRACKING", "USPS MKT MAIL", soptions.MailingDate))
				End If
			End If

			' The LEFT JOINs keep pieces that have no bundle, tray or pallet, with null container
			' columns, and the WHERE drops pieces with no listOrder. There is no ORDER BY, so
			' detail order is whatever order the provider returns.
			Using mainCommand As New OleDbDataAdapter("SELECT addlist.*, BUNDLE.PKG_DEST as bPkgDest, BUNDLE.CARRIER_ROUTE as bCarrierRoute, BUNDLE.PRESORT_PIECES as bPresortPieces, BUNDLE.Group_Pack_Indicator as bGroupPackIndicator, BUNDLE.BunType as bBunType, BUNDLE.Barcode as bBarcode, TRAY.CONTAINER_TYPE as tContainerType, TRAY.PKG_DEST as tPkgDest, TRAY.TRAY_LEVEL as tLevel, TRAY.PRESORT_PIECES as tPresortPieces, TRAY.Barcode as tBarcode, Pallet.Pallet_Level as pPalletLevel, Pallet.Pallet_Dest as pPalletDest, Pallet.PRESORT_PIECES as pPresortPieces, Pallet.Barcode as pBarcode FROM ((addlist LEFT JOIN BUNDLE ON (addlist.PALLET = BUNDLE.Pallet_ID) AND (addlist.TRAY_NUM = BUNDLE.TRAY_NUM) AND (addlist.BundleNum = BUNDLE.BundleNum)) LEFT JOIN TRAY ON (addlist.PALLET = TRAY.Pallet_ID) AND (addlist.TRAY_NUM = TRAY.TRAY_NUM)) LEFT JOIN Pallet ON addlist.PALLET = Pallet.Pallet_ID WHERE not addlist.listOrder is null", db.connection)

				Using rs As New DataTable
					mainCommand.Fill(rs)

					' Setting the key fails on a duplicate or null iAddressID, and the outer Catch
					' turns that into the returned error.
					rs.PrimaryKey = {rs.Columns("iAddressID")}

					' An empty address list writes no file and still returns an empty string,
					' which callers read as success.
					If rs.Rows.Count > 0 Then

						Dim row0 As DataRow = rs.Rows(0)
						'start header

						Dim EFN As String = GetEFN(FVS(row0, "barcode"))

						Dim file As String
						' When IsPaveSort is set, mdo.Path is used as given. Otherwise the name
						' takes the form yyyyMMdd_EFN_base.manifest in the folder of mdo.Path.
						If soptions.IsPaveSort Then
							file = mdo.Path
						Else
							file = AddDirSep(StripFileName(mdo.Path)) & soptions.MailingDate.ToString("yyyyMMdd") & "_" & EFN & "_" & StripPathAndExtension(mdo.Path) & ".manifest"
							' The name without its extension is cut to its first 51 characters.
							' The date and EFN come first, so the base name is what gets
							' shortened.
							If Len(StripPathAndExtension(file)) > 51 Then file = AddDirSep(StripFileName(file)) & Mid(StripPathAndExtension(file), 1, 51) & ".manifest"
						End If

						If System.IO.File.Exists(file) Then Kill(file)

						Using sfile As New StreamWriter(file, False)

							Dim headerErrorMessage As String = BuildHeaderRecord(rs, soptions, mdo, sfile, EFN)

							If Not String.IsNullOrWhiteSpace(headerErrorMessage) Then
								Return headerErrorMessage
							End If

							' A detail failure returns here and leaves the records written so far
							' in the file. The Using block still closes it.
							Dim detailErrorMessage As String = BuildDetailRecords(rs, groundAdvantageTable, soptions, mdo, usr, sfile, extraServices)

							If Not String.IsNullOrWhiteSpace(detailErrorMessage) Then
								Return detailErrorMessage
							End If

							sfile.Close()
						End Using
					End If
				End Using
			End Using

		Catch ex As Exception
			' Any failure above, including file or database errors, comes back as text built from
			' the caught error rather than being thrown.
			Return Err.Number & Le(": ") & Err.Description
		End Try

		Return String.Empty
	End Function

	''' <summary>
	''' Adds extra services to the shipping services file extra service subrecord.
	''' </summary>
	''' <param name="es">CodeCost object containing extra services and their costs. There are six CodeCost objects in the array.</param>
	''' <param name="code">A three digit code associated with a particular service.</param>
	''' <param name="cost">The cost of the service.</param>
	Private Sub AddToExtraServices(ByRef es() As CodeCost, code As String, cost As String)
		' Fills the first slot whose code is blank. When every slot is taken, the service is
		' dropped without notice.
		For Y = 0 To UBound(es)

			If String.IsNullOrWhiteSpace(es(Y).code) Then
				es(Y).code = code
				es(Y).cost = cost
				Exit For
			End If

		Next
	End Sub

	''' <summary>
	''' Returns the name of a service given the three digit code.
	''' </summary>
	''' <param name="code">A string containing a three digit service code.</param>
	''' <returns>The service name.</returns>
	Private Function CodeToService(ByRef code As String) As String
		If code = "920" Then
			Return "USPS TRACKING"
		ElseIf code = "921" Then
			Return "SIGNATURE CONFIRMATION"
		ElseIf code = "930" Or code = "931" Then
			Return "INSURANCE"
		Else : Return String.Empty
		End If
	End Function

	Public Function BuildHeaderRecord(ByRef rs As DataTable, ByRef soptions As USSortOptions, ByRef mdo As EFileOptions, ByRef file As StreamWriter, ByRef EFN As String) As String

		Dim retstr As String
		'go through: bundles, trays, pallet to get total number
		'then go through each piece to get total destinations

		Dim mailerId As String

		' Any value other than the two named ones falls back to the permit holder's mailer ID. The
		' same choice is repeated in BuildContainerRecord and BuildDetailRecords, and all three
		' should stay in step.
		If soptions.UseWhichIMB = "MAILING_AGENT" Then
			mailerId = soptions.MailingAgent.USMailerID.MailerID
		ElseIf soptions.UseWhichIMB = "PERPARED_FOR" Then
			mailerId = soptions.PreparedFor.USMailerID.MailerID
		Else
			mailerId = soptions.PermitHolder.USMailerID.MailerID
		End If

		Try

			Dim destinationCount As Integer = 1

			For Each addressRow As DataRow In rs.Rows
				' 2 header/trailer rows are required for each container. Fix for SA-1178.
				destinationCount += 2
				If IsUSInternationalDomestic(FVS(addressRow, "STATE")) Then
					destinationCount += 2 + mdo.PackageContentSize
				End If
			Next

			retstr = "H1"
			retstr &= SpaceFix(EFN, 34)
			retstr &= "1"
			retstr &= soptions.MailingDate.ToString("yyyyMMdd")
			retstr &= SpaceFix("1200000", 6)
			retstr &= " "
			retstr &= SpaceFix(soptions.OrigZip, 5)
			retstr &= SpaceFix("0000", 4)
			retstr &= SpaceFix(soptions.MailingAgent.Country, 2)
			retstr &= SpaceFix("", 3)
			retstr &= SpaceFix("000000", 6)
			retstr &= SpaceFix("01", 2)
			retstr &= SpaceFix("017", 3)
			' Today's date plus the last four characters of TransactionID, zero-padded: 7 gives
			' "0007" and 12345 gives "2345".
			retstr &= SpaceFix(Now.ToString("yyyyMMdd") & Right("0000" & mdo.TransactionID, 4), 12)
			retstr &= SpaceFix("9210", 4)
			retstr &= SpaceFix(soptions.SoftwareVersion, 8)
			' Right keeps the last nine digits after left-padding with zeros, so 42 becomes
			' 000000042.
			retstr &= SpaceFix(Right("000000000" & destinationCount, 9), 9)
			retstr &= SpaceFix(mailerId, 9)
			retstr &= SpaceFix("", 11)


			file.WriteLine(retstr)
			Return ""
		Catch ex As Exception
			Return Lt("An error occurred in the header record: ") & ex.Message
		End Try

	End Function
	Public Function GetEFN(ByRef barcodeIn As String) As String
		' Keeps the first two characters, inserts "750", then takes Len - 6 characters from
		' position 6. This drops characters 3 to 5 and the last character, and a check digit is
		' then appended. A 22-character barcode gives 2 + 3 + 16 characters plus the check digit,
		' 22 in all.
		GetEFN = Mid(barcodeIn, 1, 2) & "750" & Mid(barcodeIn, 6, Len(barcodeIn) - 6)
		GetEFN = GetEFN & GetIMPbCheckDigit(GetEFN)
		Return GetEFN
	End Function

	Public Function BuildContainerRecord(ByRef db As DBOLE, ByRef soptions As USSortOptions, ByRef usr As USSortRep, ByRef file As StreamWriter, ByRef EFN As String) As Boolean

		Dim retstr As String

		' Starts at Integer.MaxValue so that, if the count returns no row, the percentage stays
		' near 0 instead of dividing by zero.
		Dim totalItems As Integer = Integer.MaxValue
		Dim currentItem As Integer = 0

		Dim percentComplete As Double = 0

		Dim uspsMailerID As String

		If soptions.UseWhichIMB = "MAILING_AGENT" Then
			uspsMailerID = soptions.MailingAgent.USMailerID.MailerID
		ElseIf soptions.UseWhichIMB = "PERPARED_FOR" Then
			uspsMailerID = soptions.PreparedFor.USMailerID.MailerID
		Else
			uspsMailerID = soptions.PermitHolder.USMailerID.MailerID
		End If

		Try

			' This count must use the same FROM as the query below, or the progress percentage
			' drifts. Rows with a null Courtesy fail the <> 'Y' test in SQL and are also left out.
			Using countCommand As New OleDbCommand("SELECT count(*) as total FROM(SELECT Barcode, CONTAINER_TYPE as cType, PKG_DEST as dest FROM TRAY UNION ALL SELECT Barcode, 'P' as cType, Pallet_Dest as dest FROM PALLET WHERE Courtesy <> 'Y')", db.connection)
				Using reader As OleDbDataReader = countCommand.ExecuteReader
					If reader.Read Then
						totalItems = FVI(reader, "total")
					End If
				End Using
			End Using

			Using rs As OleDbCommand = New OleDbCommand("SELECT Barcode, CONTAINER_TYPE as cType, PKG_DEST as dest FROM TRAY UNION ALL SELECT Barcode, 'P' as cType, Pallet_Dest as dest FROM PALLET WHERE Courtesy <> 'Y'", db.connection)
				Using reader As OleDbDataReader = rs.ExecuteReader
					Do While reader.Read
						currentItem += 1
						System.Windows.Forms.Application.DoEvents()
						' The status is sent only when the rounded percentage rises, so there are
						' at most about 100 updates. DoEvents keeps the form responsive during the
						' loop.
						If (Math.Round((currentItem / totalItems) * 100, 0) > percentComplete) Then
							percentComplete = Math.Round((currentItem / totalItems) * 100, 0)
							usr.SetCurrentStatus(Lt("Generating Reports: Shipping Services Container"), percentComplete)
						End If

						retstr = "C1"
						retstr &= SpaceFix(FVS(reader, "barcode"), 34)
						retstr &= SpaceFix(GetSSFContainerType(FVS(reader, "cType")), 2)
						retstr &= SpaceFix(EFN, 34)
						retstr &= SpaceFix(soptions.OrigZip, 5)
						retstr &= SpaceFix("", 22)

						file.WriteLine(retstr)
					Loop
				End Using
			End Using

			Return True

		Catch ex As Exception
			' Any failure returns False with no message, and lines already written stay in the
			' file.
			Return False
		End Try

	End Function

	''' <summary>
	''' Returns the shipping services file container type code for a container type.
	''' </summary>
	''' <param name="containerType">The container type of a tray or pallet.</param>
	''' <returns>Two digit code that specifies the container type.</returns>
	Private Function GetSSFContainerType(ByRef containerType As String) As String
		Select Case containerType
			Case "1"
				 'USPS Bulk Mail Container (BMC)
			Case "2"
				 'This container must be approved by the USPS.
			Case "E"
				 'PVS Approved Common Mailing Container (CMC)
			Case "T"
			' Visual Basic Select Case never falls through. "1", "2", "E" and "T" each match their
			' own empty case and end at the String.Empty return. Only "R", "S" and "P" produce a
			' code.
			Case "R", "S"
				 ' Unsecured Tray--Not containerized
				Return "SK"
			Case "P"
				' Pallets with sides. Pallets must have four sides, an enclosed top made of plastic or metal mesh or other similarly rigid material, and a base/skirting.
				Return "PT"
		End Select
		Return String.Empty
	End Function


	''' <summary>
	''' Creates the detail records in the shipping services files. These records are the address records.
	''' </summary>
	''' <param name="rs"></param>
	''' <param name="soptions">Stores all the mailing information for a particular mailing agent. 
	''' This information includes number of sort levels, the barcode format and exceptions, the names and addresses of the customers, rate calculation criterea, etc.
	''' </param>
	''' <param name="mdo">Stores more mailing information for a particular customer. Includes customs data, supplemental information, mailpiece types.</param>
	''' <param name="usr">Interacts with the GUI by reporting progress back to the app and messaging</param>
	''' <param name="file">The file the detail record is being saved to.</param>
	''' <param name="es">Extra services array</param>
	''' <returns>An empty string if the detail records are successfully built. If unsuccessful, returns the reason why.</returns>	
	Public Function BuildDetailRecords(ByRef rs As DataTable, ByRef groundAdvantageTable As DataTable, ByRef soptions As USSortOptions, ByRef mdo As EFileOptions, ByRef usr As USSortRep, ByRef file As StreamWriter, ByRef es() As CodeCost) As String

		Dim recordNumber As Integer = 0
		Dim totalCount As Integer

		Dim retstr As String = ""
		Dim percentComplete As Double = 0

		'customer number
		Dim MailerID As String

		If soptions.UseWhichIMB = "MAILING_AGENT" Then
			MailerID = soptions.MailingAgent.USMailerID.MailerID
		ElseIf soptions.UseWhichIMB = "PERPARED_FOR" Then
			MailerID = soptions.PreparedFor.USMailerID.MailerID
		Else
			MailerID = soptions.PermitHolder.USMailerID.MailerID
		End If

		usr.SetCurrentStatus(Lt("Generating Reports: Shipping Services Details"), 0)
		totalCount = rs.Rows.Count
		Try

			For Each r As DataRow In rs.Rows

				' Errors build up in retstr and are checked at the top of each pass, so a failure
				' stops the run before the next address. A failure on the last address is returned
				' after the loop.
				If Not String.IsNullOrWhiteSpace(retstr) Then
					Return retstr
				End If

				recordNumber += 1
				'update about once a percent
				System.Windows.Forms.Application.DoEvents()
				If (Math.Round((recordNumber / totalCount) * 100, 0) > percentComplete) Then
					percentComplete = Math.Round((recordNumber / totalCount) * 100, 0)
					usr.SetCurrentStatus(Lt("Generating Reports: Shipping Services Details"), percentComplete)
				End If

				retstr &= BuildDetailRecord1(r, groundAdvantageTable, soptions, mdo, file, es, MailerID)
				retstr &= BuildDetailRecord2(r, soptions, file)

				If IsUSInternationalDomestic(FVS(r, "STATE")) And mdo.DoInternationalCustoms Then

					retstr &= IsValidCustomsRecord(soptions)

					' The customs check adds its message to retstr. D3 and D4 are therefore
					' written only when D1, D2 and the check all succeeded for this address.
					If String.IsNullOrWhiteSpace(retstr) Then
						retstr &= BuildDetailRecord3(r, soptions, mdo, file)
						retstr &= BuildDetailRecord4(r, mdo, file)
					End If

				End If

			Next
			Return retstr

		Catch ex As Exception
			Return Lt("An error occurred in the detail record parent.")
		End Try

	End Function
	''' <summary>
	''' Checks to see if building customs subrecords can be built. Returns a nonempty string if one of the components needed to build the 
	''' records are incorrect or unobtainable.
	''' </summary>
	''' <param name="soptions">Stores all the mailing information for a particular mailing agent. 
	''' This information includes number of sort levels, the barcode format and exceptions, the names and addresses of the customers, rate calculation criterea, etc.
	''' </param>
	''' <returns>An empty string if the customs subrecords can be built, otherwise the reason why not.</returns>
	Private Function IsValidCustomsRecord(ByRef soptions As USSortOptions) As String
		' Fails only when both names are empty. In Visual Basic, Nothing compares equal to "",
		' while a name made of spaces passes.
		If "" = soptions.PreparedFor.ContactName And "" = soptions.PreparedFor.CustomerName Then
			Return "A personal or company name must be provided in the ""Prepared For"" customer record."
		Else : Return ""
		End If
	End Function

	''' <summary>
	''' Creates the first detail subrecord in the Shipping Services file.
	''' </summary>
	''' <param name="dr">Contains the information for a specific address.</param>
	''' <param name="soptions">Stores all the mailing information for a particular mailing agent. 
	''' This information includes number of sort levels, the barcode format and exceptions, the names and addresses of the customers, rate calculation criterea, etc.
	''' </param>
	''' <param name="mdo">Stores more mailing information for a particular customer. Includes customs data, supplemental information, mailpiece types.</param>
	''' <param name="file">The file that the detail record is being saved to.</param>
	''' <param name="es">Extra services array</param>
	''' <param name="MailerID">Customer number assigned by the USPS that is paying soley for postage.</param>
	''' <returns>An empty string if the header was built without error. If it was built with error, returns the reason why.</returns>
	Private Function BuildDetailRecord1(ByRef dr As DataRow, ByRef groundAdvantageTable As DataTable, ByRef soptions As USSortOptions, ByRef mdo As EFileOptions, ByRef file As StreamWriter, ByRef es() As CodeCost, ByRef MailerID As String) As String

		Dim retstr As String
		Dim FNAM = dr.Table.Columns.Contains("FNAM")
		Dim LNAM = dr.Table.Columns.Contains("LNAM")
		Dim NAME1 = dr.Table.Columns.Contains("NAME1")
		Dim NAME2 = dr.Table.Columns.Contains("NAME2")
		Dim NAME3 = dr.Table.Columns.Contains("NAME3")

		Dim recipientName As String

		'Postage cumulative
		Dim postageamount As Double

		Try
			retstr = "D1"
			' The same key, built from ZIP, ZIP_4 and barcode, starts the D2, D3 and D4 lines for
			' this address.
			retstr &= SpaceFix("420" & FVS(dr, "ZIP") & FVS(dr, "ZIP_4") & FVS(dr, "barcode"), 34)

			'manually determine mailClass from there
			If soptions.MailClass = 103 Then
				retstr &= SpaceFix("BB", 2)
			ElseIf soptions.MailClass = 105 Then
				retstr &= SpaceFix("BL", 2)
			ElseIf soptions.MailClass = 104 Then
				retstr &= SpaceFix("BS", 2)
			ElseIf soptions.MailClass = 111 Then
				retstr &= SpaceFix("FC", 2)  'FCPS ignores but value cannot be empty
			ElseIf soptions.MailClass = 100 Then
				retstr &= SpaceFix("FC", 2)  'FCPS ignores but value cannot be empty
			ElseIf soptions.MailClass = 101 Then
				If soptions.ContentMarketing Then
					retstr &= SpaceFix("S2", 2)
				Else
					retstr &= SpaceFix("SA", 2)
				End If
			End If


			retstr &= SpaceFix(soptions.ServiceTypeCodeB, 4) 'Is there a b?

			' The code depends on whether MailerID has exactly nine characters and whether ZIP_4
			' is present.
			If Len(MailerID) = 9 Then
				If FVS(dr, "ZIP_4") <> "" Then
					retstr &= SpaceFix("C01", 4)
				Else
					retstr &= SpaceFix("C03", 4)
				End If
			Else
				If FVS(dr, "ZIP_4") <> "" Then
					retstr &= SpaceFix("C05", 4)
				Else
					retstr &= SpaceFix("C07", 4)
				End If
			End If

			retstr &= SpaceFix(FVS(dr, "ZIP"), 5)
			retstr &= SpaceFix(FVS(dr, "ZIP_4"), 4)
			retstr &= SpaceFix("D", 1)
			retstr &= SpaceFix(soptions.MailingAgent.Country, 2)
			retstr &= SpaceFix("", 11)
			retstr &= SpaceFix(FVS(dr, "CARRIER_ROUTE"), 5)
			' Only the text before the first hyphen is used. With no hyphen, the whole value is
			' kept.
			retstr &= SpaceFix(mdo.FourthPartyMailerID.Split("-"c)(0), 9)
			If mdo.IncludePreparedForMailerInformation Then
				retstr &= SpaceFix(soptions.PreparedFor.USMailerID.MailerID, 9)
			Else
				retstr &= SpaceFix("", 9)
			End If

			retstr &= SpaceFix(FVS(dr, "tBarcode"), 34)
			retstr &= SpaceFix("SK", 2) 'presort level 1
			retstr &= SpaceFix(FVS(dr, "pBarcode"), 34)
			retstr &= SpaceFix("PT", 2) 'presort level 2
			retstr &= SpaceFix("", 34) 'sort level 3
			retstr &= SpaceFix("", 2) 'sort level 3

			If mdo.IncludePreparedForMailerInformation Then
				retstr &= SpaceFix(soptions.PreparedFor.USMailerID.CRID, 15)
			Else
				retstr &= SpaceFix("", 15)
			End If

			retstr &= SpaceFix(soptions.CustomerReferenceNumber, 30)
			retstr &= SpaceFix(mdo.FAST_ReservationNumber, 15)

			If mdo.FAST_InductionDate = "" Then
				retstr &= SpaceFix("00000000", 8)
			Else
				retstr &= SpaceFix(mdo.FAST_InductionDate, 8)
			End If

			If mdo.FAST_InductionTime = "" Then
				retstr &= SpaceFix("000000", 6)
			Else
				retstr &= SpaceFix(mdo.FAST_InductionTime, 6)
			End If

			If soptions.PostageType = "PERMIT IMPRINT" Then
				retstr &= Right("0000000000" & soptions.PermitHolder.USPermit.PermitNumber, 10)
			Else
				retstr &= "0000000000"
			End If

			If soptions.PostageType = "PERMIT IMPRINT" Then
				retstr &= SpaceFix("01", 2)
			ElseIf soptions.PostageType = "FEDERAL AGENCY" Then
				retstr &= SpaceFix("03", 2)
			ElseIf soptions.PostageType = "PC POSTAGE" Then
				retstr &= SpaceFix("04", 2)
			ElseIf soptions.PostageType = "SMART METER" Then
				retstr &= SpaceFix("05", 2)
			ElseIf soptions.PostageType = "METERED" Then
				retstr &= SpaceFix("06", 2)
			ElseIf soptions.PostageType = "PRECANCELED STAMPS" Then
				retstr &= SpaceFix("07", 2)
			Else
				' An unrecognised postage type returns before this address's D1 line is written.
				Return Lt("INVALID METHOD OF PAYMENT")
			End If

			retstr &= SpaceFix("20260", 5)

			If soptions.PostageType = "SMART METER" Or soptions.PostageType = "METERED" Then
				retstr &= SpaceFix(soptions.MeterSerialNumber, 20)
			Else
				retstr &= SpaceFix("", 20)
			End If

			If soptions.PostageType = "FEDERAL AGENCY" Then
				retstr &= SpaceFix(soptions.ChargebackCode, 6)
			Else
				retstr &= SpaceFix("", 6)
			End If

			' The three price columns are summed only where the query returned them. A missing
			' column adds nothing.
			postageamount = 0.0
			'for calculate postage
			If dr.Table.Columns.Contains("price") Then
				postageamount += FVD(dr, "price")
			End If

			If dr.Table.Columns.Contains("piece_price") Then
				postageamount += FVD(dr, "piece_price")
			End If

			If dr.Table.Columns.Contains("pound_price") Then
				postageamount += FVD(dr, "pound_price")
			End If

			retstr &= DoubleFix(postageamount, 4, 3, False)
			retstr &= SpaceFix("P", 1)
			retstr &= SpaceFix("", 22) 'tran id

			retstr &= SpaceFix("", 14) 'space
			retstr &= SpaceFix("1", 1) 'piece count
			' Ounces to pounds, rounded to four places: 13 oz gives 0.8125.
			retstr &= DoubleFix(Math.Round(soptions.PieceWeight / 16, 4), 5, 4, False)

			If soptions.PieceType = "PARCEL" Then
				If soptions.SimpleMachinable = True Then
					retstr &= SpaceFix("3", 1)
				Else
					retstr &= SpaceFix("5", 1)
				End If
			ElseIf soptions.PieceType = "IRREGULARPARCEL" Then
				retstr &= SpaceFix("4", 1) 'type of piece
			Else
				retstr &= SpaceFix("", 1)
			End If

			retstr &= SpaceFix(GetRateIndicator(dr, soptions), 2)

			retstr &= SpaceFix("N", 1)


			' Zone IC is written as 01. Other zones get a leading 0, so zone 5 becomes 05.
			If FVS(dr, "ZONE") = "IC" Then
				retstr &= SpaceFix("01", 2)
			Else
				retstr &= SpaceFix("0" & GetAnyNumber(Mid(FVS(dr, "ZONE"), 1)), 2)
			End If


			If soptions.MailClass = 108 Or soptions.MailClass = 106 Or soptions.MailClass = 107 Or soptions.MailClass = 111 Then
				'use value from options file
				retstr &= DoubleFix(soptions.PieceLength, 3, 2, False)
			Else
				retstr &= ZeroFix("00000", 5)
			End If

			If soptions.MailClass = 108 Or soptions.MailClass = 106 Or soptions.MailClass = 107 Or soptions.MailClass = 111 Then
				'use value from options file
				retstr &= DoubleFix(soptions.PieceThickness, 3, 2, False)
			Else
				retstr &= ZeroFix("00000", 5)
			End If

			If soptions.MailClass = 108 Or soptions.MailClass = 106 Or soptions.MailClass = 107 Or soptions.MailClass = 111 Then
				'use value from options file
				retstr &= DoubleFix(soptions.PieceHeight, 3, 2, False)
			Else
				retstr &= ZeroFix("00000", 5)
			End If

			If soptions.MailClass = 108 Or soptions.MailClass = 106 Or soptions.MailClass = 107 Then
				retstr &= DoubleFix(soptions.PieceWeight, 4, 2, False)
			ElseIf soptions.MailClass = 111 Then
				'calculated
				retstr &= DoubleFix(CalculateDimensionalWeight(soptions), 4, 2, False)
			Else
				retstr &= ZeroFix("000000", 6)
			End If

			' An unused slot gives a blank code and a cost of 0.
			retstr &= SpaceFix(es(0).code, 3)
			retstr &= DoubleFix(es(0).cost, 4, 2, False)
			retstr &= SpaceFix(es(1).code, 3)
			retstr &= DoubleFix(es(1).cost, 4, 2, False)
			retstr &= SpaceFix(es(2).code, 3)
			retstr &= DoubleFix(es(2).cost, 4, 2, False)
			retstr &= SpaceFix(es(3).code, 3)
			retstr &= DoubleFix(es(3).cost, 4, 2, False)
			retstr &= SpaceFix(es(4).code, 3)
			retstr &= DoubleFix(es(4).cost, 4, 2, False)

			retstr &= DoubleFix(soptions.EsInsurance, 5, 2, False)
			retstr &= ZeroFix("000000", 6)
			retstr &= ZeroFix("0000", 4)

			Dim surchargeAmount As Double = 0

			retstr &= SpaceFix(DetermineSurchargeType(soptions, groundAdvantageTable, surchargeAmount), 2)
			retstr &= DoubleFix(surchargeAmount, 4, 3, False)

			retstr &= SpaceFix("", 2)
			retstr &= ZeroFix("0000000", 7)
			retstr &= SpaceFix("", 2)
			retstr &= SpaceFix("", 2)
			retstr &= ZeroFix("0000000", 7)
			retstr &= ZeroFix("000000000", 9)
			retstr &= SpaceFix("", 1)
			retstr &= SpaceFix("1", 1)

			' These class-dependent fields change the record length. Classes 106 and 107 leave out
			' these two characters, and 107 also leaves out the next two single-character fields,
			' so every later offset shifts.
			If soptions.MailClass <> 106 And soptions.MailClass <> 107 Then
				retstr &= SpaceFix("", 2)
			End If

			retstr &= SpaceFix("N", 1)

			If soptions.MailClass <> 107 Then
				retstr &= SpaceFix("N", 1)
			End If

			If soptions.MailClass = 107 Then
			ElseIf soptions.MailClass = 110 Then
				retstr &= SpaceFix("P", 1)
			Else
				retstr &= SpaceFix("1", 1)
			End If

			retstr &= SpaceFix(FVS(dr, "DELIVERY_POINT"), 2)
			retstr &= SpaceFix("", 1)
			retstr &= SpaceFix("", 2)
			retstr &= SpaceFix("", 4)
			retstr &= SpaceFix("", 34)
			retstr &= SpaceFix(soptions.CustomerReferenceNumber, 30)

			recipientName = ""
			' Names come only from columns present in the query, joined with single spaces and
			' trimmed.
			If FNAM Then recipientName &= FVS(dr, "FNAM") & Space(1)
			If LNAM Then recipientName &= FVS(dr, "LNAM") & Space(1)
			If NAME1 Then recipientName &= FVS(dr, "NAME1") & Space(1)
			If NAME2 Then recipientName &= FVS(dr, "NAME2") & Space(1)
			If NAME3 Then recipientName &= FVS(dr, "NAME3") & Space(1)
			retstr &= SpaceFix(Trim(recipientName), 48)

			retstr &= SpaceFix(FVS(dr, "ADD") & Space(1) & FVS(dr, "ADD2"), 48)

			retstr &= SpaceFix("", 3) 'Clear originating ipp code field trailing 81-84
			retstr &= SpaceFix("", 9) 'Clear originating ipp barcode field 85-93
			retstr &= SpaceFix("", 16) 'Clear originating recipient id field 94-109

			retstr &= SpaceFix(soptions.PreparedFor.Address, 48)
			retstr &= SpaceFix(soptions.PreparedFor.City, 28)
			retstr &= SpaceFix(soptions.PreparedFor.ProvState, 2)
			retstr &= SpaceFix(soptions.PreparedFor.PCZip, 5)
			retstr &= SpaceFix(soptions.MailingAgent.USMailerID.CRID, 15)
			retstr &= SpaceFix("", 88) 'space fill to column 520 (33 + 520)

			file.WriteLine(retstr)
			Return ""

		Catch ex As Exception
			Return Lt("An error occurred building detail record 1: ") & ex.Message
		End Try
	End Function


	''' <summary>
	''' Creates the second detail subrecord in the Shipping Services file.
	''' </summary>
	''' <param name="dr">Contains the information for a specific address.</param>
	''' <param name="soptions">Stores all the mailing information for a particular mailing agent. 
	''' This information includes number of sort levels, the barcode format and exceptions, the names and addresses of the customers, rate calculation criterea, etc.
	''' </param>
	''' <param name="file">The file that the detail record is being saved to.</param>
	''' <returns>An empty string if the second detail subrecord was built without error. If it was built with error, returns the reason why.</returns>
	Private Function BuildDetailRecord2(ByRef dr As DataRow, ByRef soptions As USSortOptions, ByRef file As StreamWriter) As String

		Dim retstr As String

		Try
			retstr = "D2"
			retstr &= SpaceFix("420" & FVS(dr, "ZIP") & FVS(dr, "ZIP_4") & FVS(dr, "barcode"), 34)
			retstr &= SpaceFix("", 96)
			retstr &= SpaceFix(FVS(dr, "CITY"), 28)
			retstr &= SpaceFix(FVS(dr, "STATE"), 2)
			retstr &= SpaceFix(FVS(dr, "ZIP"), 5)
			retstr &= SpaceFix(FVS(dr, "ZIP_4"), 4)
			retstr &= SpaceFix("", 64)
			retstr &= SpaceFix("", 64)

			retstr &= SpaceFix(soptions.PreparedFor.ContactName, 48)
			retstr &= SpaceFix(soptions.PreparedFor.Email, 64)
			' Parentheses, hyphens and spaces are removed: "(800) 555-0100" becomes 8005550100.
			retstr &= SpaceFix(Replace(Replace(Replace(Replace(soptions.PreparedFor.Telephone, "(", ""), ")", ""), "-", ""), " ", ""), 64)
			retstr &= SpaceFix("", 25) 'space fill to column 520 (33 + 520)

			file.WriteLine(retstr)
			Return ""

		Catch ex As Exception
			Return Lt("An error occurred building detail record 2: ") & ex.Message
		End Try

	End Function


	''' <summary>
	''' Creates the third detail subrecord in the Shipping Services file.
	''' </summary>
	''' <param name="dr">Contains the information for a specific address.</param>
	''' <param name="soptions">Stores all the mailing information for a particular mailing agent. 
	''' This information includes number of sort levels, the barcode format and exceptions, the names and addresses of the customers, rate calculation criterea, etc.
	''' </param>
	''' <param name="mdo">Stores more mailing information for a particular customer. Includes customs data, supplemental information, mailpiece types.</param>
	''' <param name="file">The file that the detail record is being saved to.</param>
	''' <returns>An empty string if the third detail subrecord was built without error. If it was built with error, returns the reason why.</returns>
	Private Function BuildDetailRecord3(ByRef dr As DataRow, ByRef soptions As USSortOptions, ByRef mdo As EFileOptions, ByRef file As StreamWriter) As String

		Dim retstr As String
		Dim hasFNAM, hasLNAM, hasName1, hasName2, hasName3 As Boolean
		hasFNAM = False
		hasLNAM = False
		hasName1 = False
		hasName2 = False
		hasName3 = False

		Try
			' If FVS raises ArgumentException for a missing column, the flag stays False.
			Try
				hasFNAM = Not String.IsNullOrWhiteSpace(FVS(dr, "FNAM"))
			Catch ex1 As ArgumentException
			End Try

			Try
				hasLNAM = Not String.IsNullOrWhiteSpace(FVS(dr, "LNAM"))
			Catch ex1 As ArgumentException
			End Try

			Try
				hasName1 = Not String.IsNullOrWhiteSpace((FVS(dr, "NAME1")))
			Catch ex1 As ArgumentException
			End Try

			Try
				hasName2 = Not String.IsNullOrWhiteSpace((FVS(dr, "NAME2")))
			Catch ex1 As ArgumentException
			End Try

			Try
				hasName3 = Not String.IsNullOrWhiteSpace(FVS(dr, "NAME3"))
			Catch ex1 As ArgumentException
			End Try

			retstr = "D3"
			retstr &= SpaceFix("420" & FVS(dr, "ZIP") & FVS(dr, "ZIP_4") & FVS(dr, "barcode"), 34)
			retstr &= SpaceFix(FVS(dr, "Barcode"), 34)
			retstr &= SpaceFix(soptions.PreparedFor.ContactName, 75)
			retstr &= SpaceFix("", 49)
			retstr &= SpaceFix("", 1)
			retstr &= SpaceFix(soptions.PreparedFor.CustomerName, 100)
			retstr &= SpaceFix(soptions.PreparedFor.Address, 148)
			retstr &= SpaceFix(soptions.PreparedFor.City, 50)
			retstr &= SpaceFix(soptions.PreparedFor.ProvState, 2)

			Dim newzip = TrimNonAlphaNumeric(soptions.PreparedFor.PCZip)

			' A cleaned code longer than five characters is split into the first five and the
			' rest, so 123456789 gives 12345 and 6789. Shorter codes leave the four-character part
			' blank.
			If Len(newzip) > 5 Then
				retstr &= SpaceFix(Mid(newzip, 1, 5), 5)
				retstr &= SpaceFix(Mid(newzip, 6), 4)
			Else
				retstr &= SpaceFix(newzip, 5)
				retstr &= SpaceFix("", 4)
			End If

			retstr &= SpaceFix("", 2)
			retstr &= SpaceFix(soptions.PreparedFor.Telephone, 30)
			retstr &= SpaceFix(soptions.PreparedFor.Country, 2)

			If hasFNAM And hasLNAM Then
				retstr &= SpaceFix(FVS(dr, "LNAM"), 75)
				retstr &= SpaceFix(FVS(dr, "FNAM"), 49)
				retstr &= SpaceFix("", 1)
				retstr &= SpaceFix("", 100)
			ElseIf (Not hasFNAM) And hasLNAM Or hasName1 Or hasName2 Or hasName3 Then
				retstr &= SpaceFix("", 75)
				retstr &= SpaceFix("", 49)
				retstr &= SpaceFix("", 1)
				If hasLNAM Then
					retstr &= SpaceFix(FVS(dr, "LNAM"), 100)
				ElseIf hasName1 Then
					retstr &= SpaceFix(FVS(dr, "NAME1"), 100)
				ElseIf hasName2 Then
					retstr &= SpaceFix(FVS(dr, "NAME2"), 100)
				ElseIf hasName3 Then
					retstr &= SpaceFix(FVS(dr, "NAME3"), 100)
				End If
			Else
				Return "Invalid recipient name for address " & DisplayAddress(dr)
			End If

			retstr &= SpaceFix(FVS(dr, "ADD") & Space(1) & FVS(dr, "ADD2"), 148)
			retstr &= SpaceFix(FVS(dr, "CITY"), 50)
			retstr &= SpaceFix(FVS(dr, "STATE"), 40)
			retstr &= SpaceFix(FVS(dr, "ZIP"), 25)
			retstr &= SpaceFix(FVS(dr, "STATE"), 2)
			retstr &= SpaceFix(mdo.ImportersReferenceType, 1) 'import info
			retstr &= SpaceFix(mdo.ImportersReference, 40)
			retstr &= SpaceFix(mdo.ImportersTelephoneNumber, 30)
			retstr &= SpaceFix(mdo.ImportersFaxNumber, 30)
			retstr &= SpaceFix(mdo.ImportersEmailAddress, 40)
			retstr &= DoubleFix(GetAnyNumber(FVS(dr, "price")), 7, 2, False)
			retstr &= DoubleFix(soptions.PieceWeight / 16, 3, 2, False)
			retstr &= DoubleFix(0, 2, 0, False)
			retstr &= DoubleFix(GetAnyNumber(mdo.TotalPackageValue), 7, 2, False) 'total value

			' Classes 102, 104, 105 and any unlisted class write nothing for this one-character
			' field, so the rest of the record moves left by one.
			Select Case soptions.MailClass
				Case 101, 103, 111
					retstr &= SpaceFix("2", 1)
				Case 100, 106, 107
					retstr &= SpaceFix("1", 1)
				Case 102
				Case 104
				Case 105
			End Select


			' An unknown description throws, and the Catch below reports it as a detail record 3
			' error. An unknown restriction only writes a blank.
			retstr &= SpaceFix(PackageDescriptionIndex(mdo.DescriptionOfPackage), 1)
			retstr &= SpaceFix(mdo.ContentComments, 25)
			retstr &= SpaceFix(PackageRestrictionIndex(mdo.PackageRestrictions), 1)
			retstr &= SpaceFix(mdo.PackageRestrictionComments, 25)
			retstr &= SpaceFix((mdo.ExportLicense), 16)
			retstr &= SpaceFix((mdo.CertificateNumber), 12)
			retstr &= SpaceFix((mdo.InvoiceNumber), 15)
			retstr &= SpaceFix("1", 1)
			retstr &= DoubleFix(0, 5, 3, False)
			retstr &= SpaceFix("NOEEI 30.37(a)", 25)
			retstr &= SpaceFix(mdo.PFC, 35)

			retstr &= SpaceFix("", 48)
			retstr &= SpaceFix("", 64)
			retstr &= SpaceFix("", 64)
			retstr &= SpaceFix("", 48)
			retstr &= SpaceFix("", 28)
			retstr &= SpaceFix("", 2)
			retstr &= SpaceFix("", 5)
			retstr &= SpaceFix("", 4)
			retstr &= SpaceFix(mdo.SenderCustomsReferenceNumber, 14)
			retstr &= SpaceFix("", 13)
			retstr &= DoubleFix(0, 6, 3, False)
			retstr &= SpaceFix("", 17)

			file.WriteLine(retstr)
			Return ""

		Catch ex As Exception
			Return Lt("An error occurred building detail record 3: ") & ex.Message
		End Try
	End Function

	Private Function DisplayAddress(ByRef dr As DataRow) As String
		Dim address As String = String.Empty

		Try
			address &= FVS(dr, "ADD").Trim
		Catch ex1 As ArgumentException
		End Try

		Try
			address &= FVS(dr, "ADD2").Trim
		Catch ex1 As ArgumentException
		End Try

		' Missing ADD or ADD2 columns are skipped without notice. A missing city, state or ZIP
		' adds a placeholder instead.
		Try
			address &= FVS(dr, "CITY").Trim
		Catch ex1 As ArgumentException
			address &= Space(1) & Lt("NO CITY")
		End Try

		Try
			address &= FVS(dr, "STATE").Trim
		Catch ex2 As ArgumentException
			address &= Space(1) & Lt("NO STATE")
		End Try

		Try
			address &= FVS(dr, "ZIP").Trim
		Catch ex3 As ArgumentException
			address &= Space(1) & Lt("NO ZIP")
		End Try

		If String.IsNullOrWhiteSpace(address) Then
			address = Lt("No valid address")
		End If

		Return address
	End Function

	''' <summary>
	''' Creates the fourth detail subrecord in the Shipping Services file.
	''' </summary>
	''' <param name="dr">Contains the information for a specific address.</param>
	''' <param name="mdo">Stores more mailing information for a particular customer. Includes customs data, supplemental information, mailpiece types.</param>
	''' <param name="file">The file that the detail record is being saved to.</param>
	''' <returns>An empty string if the fourth detail subrecord was built without error. If it was built with error, returns the reason why.</returns>
	Private Function BuildDetailRecord4(ByRef dr As DataRow, ByRef mdo As EFileOptions, ByRef file As StreamWriter) As String

		Dim retstr As String
		Dim pC As ParcelContent

		Try
			' PackageContentSize is the last index, not the count. A value of 2 writes three lines
			' numbered 1 to 3, each stating a total of 3.
			For pr = 0 To mdo.PackageContentSize
				pC = mdo.PackageContent(pr)
				retstr = "D4"
				retstr &= SpaceFix("420" & FVS(dr, "ZIP") & FVS(dr, "ZIP_4") & FVS(dr, "barcode"), 34)
				retstr &= DoubleFix((pr + 1), 3, 0, False)
				retstr &= SpaceFix(pC.CustomsCategoryArticle, 12) 'article number
				retstr &= SpaceFix(pC.CustomsDescription, 30)
				retstr &= DoubleFix((mdo.PackageContentSize + 1), 4, 0, False)
				retstr &= DoubleFix(pC.Value, 6, 2, False) 'content value of itesm
				' Ounces to pounds, rounded to two places: 8 oz gives 0.5.
				retstr &= DoubleFix(Math.Round(pC.Ounces / 16, 2), 3, 2, False) 'content weight of item 24 after pound
				retstr &= DoubleFix(0, 2, 0, False) 'country code 38 to 39
				retstr &= SpaceFix(FVS(dr, "STATE"), 2)
				retstr &= SpaceFix("", 18)
				file.WriteLine(retstr)
			Next

			Return ""

		Catch ex As Exception
			Return Lt("An error occurred building detail record 4: ") & ex.Message
		End Try

	End Function


	''' <summary>
	''' Returns the description of package content index based on the package description.
	''' </summary>
	''' <param name="packageDescription">A string containing the name of a package description.</param>
	''' <returns>A string containing that package description's index within the shipping services file.</returns>
	Private Function PackageDescriptionIndex(ByVal packageDescription As String) As String
		Select Case packageDescription
			Case "Merchandise"
				Return "1"
			Case "Gift"
				Return "2"
			Case "Document"
				Return "3"
			Case "Commercial Sample"
				Return "4"
			Case "Returned Goods"
				Return "5"
			Case "Other (Explain in Comments)"
				Return "6"
			Case "Humanitarian Donations"
				Return "7"
			Case "Dangerous Goods"
				Return "8"
			Case Else
				Throw New IndexOutOfRangeException(Lt("Invalid package description"))
		End Select
	End Function

	''' <summary>
	''' Returns the package restriction content index based on the restrictions on the package.
	''' </summary>
	''' <param name="packageRestrictions">A string containing the name of package restriction.</param>
	''' <returns>A string containing that package restriction's index within the shipping services file.</returns>
	Private Function PackageRestrictionIndex(ByVal packageRestrictions As String) As String
		Select Case packageRestrictions

			Case "Quarantine"
				Return "1"
			Case "Sanitary Inspection"
				Return "2"
			Case "Phytosanitary Inspection"
				Return "3"
			Case "Other Restriction"
				Return "4"
			Case Else
				Return String.Empty

		End Select

	End Function

	Private Function GetRateIndicator(ByRef dr As DataRow, ByRef soptions As USSortOptions) As String
		With soptions
			If .MailClass = 111 Then
				If GetAnyNumber(.CubicType) > 0 AndAlso (.ParcelType = "RECTANGULAR" Or .ParcelType = "NONRECTANGULAR" Or .ParcelType = "SOFTPACK") Then
					Select Case .CubicType
						Case "0"
							If .ParcelType = "RECTANGULAR" Then
								Return "DR"
							ElseIf .ParcelType = "NONRECTANGULAR" Then
								Return "DN"
							ElseIf .ParcelType = "SOFTPACK" Then
								Return "DN"
							End If
						' CubicType is matched as text. A value such as "0.1" passes the numeric
						' test above but reaches Case Else and throws.
						Case "0.10"
							If .ParcelType = "SOFTPACK" Then
								Return "P5"
							Else
								Return "CP"
							End If
						Case "0.20"
							If .ParcelType = "SOFTPACK" Then
								Return "P6"
							Else
								Return "CP"
							End If
						Case "0.30"
							If .ParcelType = "SOFTPACK" Then
								Return "P7"
							Else
								Return "CP"
							End If
						Case "0.40"
							If .ParcelType = "SOFTPACK" Then
								Return "P8"
							Else
								Return "CP"
							End If
						Case "0.50"
							If .ParcelType = "SOFTPACK" Then
								Return "P9"
							Else
								Return "CP"
							End If
						Case "0.60"
							If .ParcelType = "SOFTPACK" Then
								Return "Q6"
							Else
								Return "CP"
							End If
						Case "0.70"
							If .ParcelType = "SOFTPACK" Then
								Return "Q7"
							Else
								Return "CP"
							End If
						Case "0.80"
							If .ParcelType = "SOFTPACK" Then
								Return "Q8"
							Else
								Return "CP"
							End If
						Case "0.90"
							If .ParcelType = "SOFTPACK" Then
								Return "Q9"
							Else
								Return "CP"
							End If
						Case "1.00"
							If .ParcelType = "SOFTPACK" Then
								Return "Q0"
							Else
								Return "CP"
							End If
						Case Else
							Throw New ArgumentOutOfRangeException(Lt("Invalid cubic type:") & Space(1) & .CubicType)
					End Select

				Else
					If GetAnyNumber(soptions.CubicType) = 0 Then
						Dim dimensionalWeight As Double = CalculateDimensionalWeight(soptions)

						If .ParcelType = "RECTANGULAR" Then
							' Over 70 returns OS for either shape.
							If dimensionalWeight > 70 Then
								Return "OS"
							Else
								Return "DR"
							End If
						Else
							If dimensionalWeight > 70 Then
								Return "OS"
							Else
								Return "DN"
							End If
						End If
					Else
						' A nonzero CubicType with a parcel type outside the three cubic shapes is
						' rejected.
						Throw New ArgumentException(Lt("USPS Ground Advantage parcel does not meet DMM 280 guidelines"))
					End If
				End If
			' Class 100 returns SP only for that rate code. Every other row falls through to an
			' empty indicator.
			ElseIf .MailClass = 100 Then
				Dim firstClassRateCodeField As String = FVS(dr, "RATE_CODE")
				If firstClassRateCodeField = "SP" Then
					Return "SP"
				End If
			ElseIf .MailClass = 106 Then
			ElseIf .MailClass = 110 Then
			ElseIf .MailClass = 101 Then
				' Nonprofit mail maps each rate code group to its own indicator, while profit mail
				' is mapped only for parcel and irregular parcel pieces. Unmatched codes give an
				' empty indicator.
				If .Profit_nonProfit <> "PROFIT" Then
					Select Case FVS(dr, "RATE_CODE")
						Case "5B", "5D"
							Return "N5"
						Case "3B", "3D", "SCF"
							Return "NT"
						Case "AB", "AD", "NDC"
							Return "ND"
						Case "MB", "MD", "MNDC"
							Return "NM"
					End Select
				ElseIf .PieceType = "PARCEL" Or .PieceType = "IRREGULARPARCEL" Then
					Select Case FVS(dr, "RATE_CODE")
						Case "5B", "5D"
							Return "5D"
						Case "3B", "3D", "SCF"
							Return "3D"
						Case "AB", "AD", "NDC"
							Return "BM"
						Case "MB", "MD", "MNDC"
							Return "MB"
					End Select
				End If
			ElseIf .MailClass = 108 Then
			ElseIf .MailClass = 103 Then
				' Fewer than 300 records gives NP, otherwise PR.
				If .RecordCount < 300 Then
					Return "NP"
				Else
					Return "PR"
				End If
			ElseIf .MailClass = 104 Then
			ElseIf .MailClass = 105 Then
			End If
		End With

		Return ""
	End Function

	Private Function CalculateDimensionalWeight(ByRef soptions As USSortOptions) As Double
		Dim dimensionalWeight As Double
		With soptions
			' Each dimension is rounded before multiplying, and Math.Round defaults to
			' round-half-to-even, so 10.5 becomes 10 and 11.5 becomes 12. Example: 12 x 10 x 6 =
			' 720. A rectangular piece gives Ceiling(720 / 166) = 5; any other shape gives
			' Ceiling(720 x 0.785 / 166) = Ceiling(3.40) = 4.
			dimensionalWeight = Math.Round(.PieceLength) * Math.Round(.PieceHeight) * Math.Round(.PieceThickness)

			If .ParcelType = "RECTANGULAR" Then
				Return Math.Ceiling(dimensionalWeight / 166)
			Else
				Const VF As Double = 0.785

				Return Math.Ceiling(dimensionalWeight * VF / 166)
			End If
		End With
	End Function

	Private Function DetermineSurchargeType(ByRef soptions As USSortOptions, ByRef GAPriceTable As DataTable, ByRef surchargeAmount As Double) As String
		surchargeAmount = 0.0
		If (soptions.MailClass = 111) Then
			Dim NonFlatMachinableSurchargeCodeLength As Double = soptions.PieceLength
			If (NonFlatMachinableSurchargeCodeLength < soptions.PieceHeight) Then
				NonFlatMachinableSurchargeCodeLength = soptions.PieceHeight
			End If

			If (NonFlatMachinableSurchargeCodeLength < soptions.PieceThickness) Then
				NonFlatMachinableSurchargeCodeLength = soptions.PieceThickness
			End If

			' The longest of the three dimensions decides the fee. Below 22 no surcharge type is
			' written and the amount stays 0, and the volume fee below is never checked for such
			' pieces.
			If (NonFlatMachinableSurchargeCodeLength < 22) Then
				Return ""
			End If

			' From 22 up to just under 30 the 22IN fee applies, and from 30 up the 30IN fee
			' applies. The fee is taken only when exactly one row is valid on the mailing date;
			' none or several leave the amount at 0.
			If (NonFlatMachinableSurchargeCodeLength < 30) Then
				Dim nonflatMachinableSurchargeFeeRows() As DataRow = GAPriceTable.Select("Sort_Level = 'NONSTANDARD_LENGTH_FEE_22IN' AND Pricing_Type= 'FEE' AND (validTo >= '" & soptions.MailingDate.ToString("yyyy-MM-dd") & "') AND (validFrom <= '" & soptions.MailingDate.ToString("yyyy-MM-dd") & "')")
				If 1 = nonflatMachinableSurchargeFeeRows.Length Then
					surchargeAmount = FVD(nonflatMachinableSurchargeFeeRows(0), "price")
				End If
			Else
				Dim nonflatMachinableSurchargeFeeRows() As DataRow = GAPriceTable.Select("Sort_Level = 'NONSTANDARD_LENGTH_FEE_30IN' AND Pricing_Type= 'FEE' AND (validTo >= '" & soptions.MailingDate.ToString("yyyy-MM-dd") & "') AND (validFrom <= '" & soptions.MailingDate.ToString("yyyy-MM-dd") & "')")
				If 1 = nonflatMachinableSurchargeFeeRows.Length Then
					surchargeAmount = FVD(nonflatMachinableSurchargeFeeRows(0), "price")
				End If
			End If

			' A volume over 3456 adds this fee on top of the length fee. For example, 24 x 12 x 13
			' = 3744 adds it, while 24 x 12 x 12 = 3456 does not.
			If soptions.PieceLength * soptions.PieceHeight * soptions.PieceThickness > 3456 Then
				Dim nonflatMachinableSurchargeFeeRows() As DataRow = GAPriceTable.Select("Sort_Level = 'NONSTANDARD_VOLUME_FEE_2FT' AND Pricing_Type= 'FEE' AND (validTo >= '" & soptions.MailingDate.ToString("yyyy-MM-dd") & "') AND (validFrom <= '" & soptions.MailingDate.ToString("yyyy-MM-dd") & "')")
				If 1 = nonflatMachinableSurchargeFeeRows.Length Then
					surchargeAmount += FVD(nonflatMachinableSurchargeFeeRows(0), "price")
				End If
			End If
			' S5 is returned for any piece with a dimension of 22 or more, even when no fee row
			' was found and the amount is 0.
			Return "S5"
		Else
			Return ""
		End If

	End Function

	Private Function GetFCMNonMachinableSurcharge(ByRef firstClassTable As DataTable, ByRef soptions As USSortOptions) As Double
		Try
			Dim nonmachineSurchargeRows() As DataRow = firstClassTable.Select("Auto_PreSort = 'NonAutomation' and Sort_Level = 'SURCHARGE' and PieceType='LETTER' and validFrom <= '" & soptions.MailingDate.ToString("yyyy-MM-dd") & "' and validTo >= '" & soptions.MailingDate.ToString("yyyy-MM-dd") & "'")
			' The first matching row is taken when several are valid on the mailing date.
			If nonmachineSurchargeRows.Length > 0 Then
				Return CDbl(nonmachineSurchargeRows(0)("price"))
			Else
				Return 0
			End If
		Catch
			' When the lookup fails, a message is shown and 0 is returned, so processing continues
			' without the surcharge.
			IAddressMessage(Err(), MessageType.ERROR_MESSAGE, Lt("The shipping services file could not find the nonmachinable surcharge price but the price is required."), Lt("Error"), typeAutomate.Automation_ON)
			Return 0
		End Try

	End Function

End Module
