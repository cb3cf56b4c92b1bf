' Writes the body of a mailing deposit XML file, with header fields, vendor info, then nested
' Deposit, Burst, Container and Grouping elements, line by line through a caller-supplied
' StreamWriter. GenerateXMLDeposit reads the distinct mailing and sequence pairs from the bag
' table (or the pallet table for brick-pile jobs with no bags) and calls GenerateXMLBurst once per
' pair. GenerateXMLBurst picks one of three layouts from the sort details and queries pallets,
' bags and bundles through the shared DBOLE. Each container then descends into PrintXMLGroup for
' its bundles. Errors are logged with an IADD code; the deposit and burst functions also return
' the message text, and an empty string means success. Option Compare Text makes every string
' comparison below case-insensitive.
Option Compare Text
Option Strict Off
Option Explicit On

Imports iAddress.modInternationalization
Module modEventManager

    ''' <summary>
    ''' Fills only mailType from the job options, so the header's Size and CustRef come from
    ''' whatever a new CASortDetails starts with.
    ''' </summary>
    Public Function GenerateXMLHeaderJobInfo(ByRef jobInfo As JobInformation) As String
        Dim sortDetails As New CASortDetails
        sortDetails.mailType = GetIntMailType(jobInfo.CASortOptions.sortType)

        Return GenerateXMLHeader(sortDetails, jobInfo.dmdAuditCode)
    End Function
    ''' <summary>
    ''' Returns five sibling elements separated by new lines, not a complete XML document. The
    ''' customer reference is cut to its first 12 characters before URL encoding. On any exception
    ''' the error is logged and the function falls through to return an empty string.
    ''' </summary>
    Public Function GenerateXMLHeader(ByRef sortDetails As CASortDetails, ByVal auditCode As String) As String
        Try
            GenerateXMLHeader = "<SrvOffering>" & mailTypeToServiceOffering(sortDetails.mailType) & "</SrvOffering>" & Environment.NewLine & "<SrvOption>" & mailTypeToServiceOption(sortDetails.mailType) & "</SrvOption>" & Environment.NewLine & "<Size>" & GetCanadaPostMailSize(sortDetails.mailType, sortDetails.mailSize) & "</Size>" & Environment.NewLine & "<DMC>" & auditCode & "</DMC>" & Environment.NewLine & "<CustRef>" & URLEncode(Left(sortDetails.customerReference, 12)) & "</CustRef>"
            ' Leaves right away so the empty-string assignment after the Try block only applies
            ' when an exception was caught.
            Exit Function
        Catch ex As Exception
            GenericException(ex, "IADD:2100", ex.Message)
        End Try
        GenerateXMLHeader = ""
    End Function

    ''' <summary>
    ''' Builds the vendor element on one line, with a fixed expiry constant and the product name and
    ''' version read from C; returns an empty string if building it throws.
    ''' </summary>
    Public Function GenerateXMLSERPVendorInfo() As String
        Const SERP_exp = "2026-01-09"
        Try
            GenerateXMLSERPVendorInfo = "<SERPVendorInfo><Name>" & C.SERPProductName & "</Name><Version>" & C.SERPVersion & "</Version><ExpiryDate>" & SERP_exp & "</ExpiryDate></SERPVendorInfo>"
            Exit Function
        Catch ex As Exception
            GenericException(ex, "IADD:2101", ex.Message)
        End Try
        GenerateXMLSERPVendorInfo = ""
    End Function

    ''' <summary>
    ''' Writes one Deposit element per distinct (mailing, Sequence) row and nests that deposit's
    ''' bursts inside it. Returns "" on success, or the first error text from GenerateXMLBurst or
    ''' from its own exception. depositLocationNum stays 1 for every deposit.
    ''' </summary>
    Public Function GenerateXMLDeposit(ByRef file As System.IO.StreamWriter, ByRef sortDetails As CASortDetails, ByRef db As DBOLE) As String
        Dim sMailingDate As String
        Dim depositLocationNum As Integer, mailingNum As Integer
        Dim sQuery As String, rsDeposit As DataTable, rw As DataRow, shipmentNum As Integer

        Try
            shipmentNum = 1
            depositLocationNum = 1

            sQuery = "Select distinct mailing,Sequence,depositDate from bag order by mailing, Sequence"
            rsDeposit = db.GetDataTable(sQuery)
            ' Brick-pile jobs can have no bags, so the pallet table supplies the mailing, sequence
            ' and deposit date instead.
            If sortDetails.brickPile And rsDeposit.Rows.Count = 0 Then
                'pick up the pallets
                sQuery = "Select distinct mailing,Sequence,depositDate from pallet order by mailing"
                rsDeposit = db.GetDataTable(sQuery)
            End If
            ' This default date is only used while no row with a non-blank mailing has been read
            ' yet.
            sMailingDate = GetStandardDateFromString(sortDetails.mailingDate)
            For Each rw In rsDeposit.Rows
                ' A row with a blank mailing keeps the previous mailing number, deposit date and
                ' the incremented shipment number. For example, a blank row after sequence 2
                ' writes shipment 3 with the earlier date.
                If Not String.IsNullOrWhiteSpace(rw("mailing").ToString()) Then
                    mailingNum = Convert.ToInt32(rw("mailing").ToString())
                    shipmentNum = Convert.ToInt32(rw("Sequence"))
                    sMailingDate = GetStandardDateTextFromDate(Convert.ToDateTime(rw("depositDate")))
                End If
                file.WriteLine("<Deposit>" & "<LocationSeqNumber>" & depositLocationNum & "</LocationSeqNumber><DepositDate>" & sMailingDate & "</DepositDate><DailyShipmentNumber>" & shipmentNum & "</DailyShipmentNumber>")
                ' The mailing number is passed as GenerateXMLBurst's depositLocationNum, which
                ' filters bags by Mailing. A non-empty return value stops the loop and is passed
                ' back to the caller.
                GenerateXMLDeposit = GenerateXMLBurst(file, sortDetails, mailingNum, shipmentNum, db)
                ' The closing tag is written before the error check, so each opened Deposit
                ' element is closed even when the burst failed.
                file.WriteLine("</Deposit>")
                If GenerateXMLDeposit <> "" Then Exit Function
                shipmentNum = shipmentNum + 1
            Next rw
        Catch ex As Exception
            GenericException(ex, "IADD:2102", ex.Message)
            GenerateXMLDeposit = ex.Message
            Exit Function
        End Try
        GenerateXMLDeposit = ""

    End Function
    ''' <summary>
    ''' Converts job options into the four CASortDetails fields that GenerateXMLBurst reads:
    ''' container type, brick-pile flag, pallet type and piece weight.
    ''' </summary>
    Public Function GenerateXMLBurstJobInfo(ByRef file As System.IO.StreamWriter, ByRef jobInfo As JobInformation, ByRef depositLocationNum As Integer, ByRef shipmentNumber As Integer, ByRef db As DBOLE) As String
        Dim sortDetails As New CASortDetails()
        sortDetails.ContainerTypeID = getIntContainerType(jobInfo.CASortOptions.containerType)
        sortDetails.brickPile = jobInfo.CASortOptions.doBrickPile
        sortDetails.Pallet = getIntMonoPalletType(jobInfo.CASortOptions.monoPalType)
        sortDetails.PieceWeightGrams = jobInfo.CASortOptions.pieceWeight

        Return GenerateXMLBurst(file, sortDetails, depositLocationNum, shipmentNumber, db)
    End Function
    ''' <summary>
    ''' Chooses a layout by sortDetails.Pallet. When it equals 3001, bags are grouped by postal
    ''' code. Any other value writes the consolidated-pallet bursts, preceded for brick-pile jobs by
    ''' bursts for bundles that sit directly on pallets (CONTAIN = 0). Returns "" on success, or the
    ''' error text.
    ''' </summary>
    Public Function GenerateXMLBurst(ByRef file As System.IO.StreamWriter, ByRef sortDetails As CASortDetails, ByRef depositLocationNum As Integer, ByRef shipmentNumber As Integer, ByRef db As DBOLE) As String
        Dim i As Integer
        Dim sQuery As String
        Dim rs As DataTable, lastPc As String, pc As String, container As String
        Dim palletTypeAlpha As String, rw As DataRow

        Try
            Dim sTmp As String = CStr(sortDetails.ContainerTypeID)

            ' An empty alpha code stops the whole burst before anything is written. The same
            ' message is shown as fatal and returned, so GenerateXMLDeposit ends its loop.
            Dim containerTypeAlpha As String = GetXMLContainerTypeAlpha(sTmp)
            If containerTypeAlpha = "" Then
                IAddressMessage(Nothing, MessageType.mtFatal, Lt("An Invalid Container type has been used."), "iAddress")
                Return Lt("An Invalid Container type has been used.")
            End If
            If sortDetails.Pallet <> 3001 Then 'only for mixed package enter
                If sortDetails.brickPile Then
                    'dipatch bundles
                    sQuery = "SELECT Pallet.PC, Pallet.FieldType, Pallet.BARCODE, Count(*) AS sumBundle, Pallet.MonoPal,sum(bundle.COUNt) as sumPiece " &
                      "From bundle, Pallet Where (((bundle.MonoPal) = [Pallet].[MonoPal]) And ((bundle.CONTAIN) = 0)) and [Pallet].SEQUENCE = " & shipmentNumber &
                      " GROUP BY Pallet.PC, Pallet.FieldType, Pallet.barcode, Pallet.MonoPal order by Pallet.MonoPal,Pallet.pc,Pallet.fieldtype"
                    rs = db.GetDataTable(sQuery)
                    'field pallet
                    palletTypeAlpha = GetXMLPalletTypeAlpha(sortDetails.Pallet)
                    ' Consecutive rows with the same postal code share one Burst. Rows with PC A,
                    ' A, B give i=0 and 1 in the first Burst. At i=2 the code sees B, steps i back
                    ' to 1 and leaves the Do loop, and Next moves i to 2 for B's Burst.
                    For i = 0 To rs.Rows.Count - 1
                        pc = rs.Rows(i).Item("pc").ToString().Trim()
                        If pc = "" Then
                            ' A blank postal code is written and compared as O0O0O0, so all
                            ' blank-code rows in a run fall into the same Burst.
                            pc = "O0O0O0"
                        End If
                        lastPc = pc
                        file.WriteLine("<Burst>")
                        ' Writes the burst-level PostalCode, Weight and totals from a separate
                        ' query on the same postal code, before the individual pallets are listed.
                        DoBrickPillingBurstDetails(file, pc, CDbl(sortDetails.PieceWeightGrams), db)
                        'first the data about the parent containers
                        Do While (lastPc = pc) AndAlso (i < rs.Rows.Count)
                            file.WriteLine("<Container>")
                            file.WriteLine("<ContainerId>" & Reformat1DBarcodeValue(rs.Rows(i).Item("BARCODE").ToString()) & "</ContainerId>")
                            file.WriteLine("<LevelOfAccess>" & GetLevelOfAccess(rs.Rows(i).Item("FieldType").ToString()) & "</LevelOfAccess>")
                            file.WriteLine("<GroupingsInContainer>" & rs.Rows(i).Item("sumBundle").ToString() & "</GroupingsInContainer>")
                            file.WriteLine("<ContainerType>" & palletTypeAlpha & "</ContainerType>")
                            ' Container number "0" selects the bundles on this pallet that are not
                            ' inside any bag.
                            PrintXMLGroup(file, rs.Rows(i).Item("MONOPAL").ToString().Trim(), "0", db)
                            file.WriteLine("</Container>")
                            i = i + 1
                            'the Do While check above should get all the parent containers, this is just insurance
                            If i < rs.Rows.Count Then
                                lastPc = rs.Rows(i).Item("pc").ToString().Trim()
                                If lastPc = "" Then
                                    lastPc = "O0O0O0"
                                End If
                                ' Stepping back one row cancels the increment above, so the
                                ' enclosing For loop's Next lands on the first row of the next
                                ' postal code instead of skipping it.
                                If Not (lastPc = pc) Then
                                    i = i - 1
                                End If
                            End If
                        Loop
                        file.WriteLine("</Burst>")
                        Application.DoEvents()
                    Next i
                End If
                'consolidated Pallets
                sQuery = "SELECT Pallet.MonoPal, Sum(BAG.TotalWeight) AS sumWeight, Count(*) AS sumBag, Sum(BAG.TotalBundle) AS sumBundle, Pallet.PC, Pallet.FieldType, Pallet.BARCODE " &
                "From Pallet, Bag Where (((Pallet.MONOPAL) = [Bag].[MONOPAL])) and [Bag].[Mailing] = " & depositLocationNum & " and [BAG].SEQUENCE = " & shipmentNumber & " GROUP BY Pallet.MonoPal, Pallet.PC, Pallet.FieldType, Pallet.BARCODE " &
                "order by Pallet.MonoPal"
                'monoPalletType
                rs = db.GetDataTable(sQuery)
                'field pallet
                palletTypeAlpha = GetXMLPalletTypeAlpha(sortDetails.Pallet)
                For i = 0 To rs.Rows.Count - 1
                    pc = rs.Rows(i).Item("pc").ToString().Trim()
                    If pc = "" Then
                        pc = "O0O0O0"
                    End If
                    lastPc = pc
                    file.WriteLine("<Burst>")
                    file.WriteLine("<PostalCode>" & pc & "</PostalCode>")
                    ' The en-CA culture with F2 always gives two decimals and a period, so 12.5 is
                    ' written as 12.50.
                    file.WriteLine("<Weight>" & sortDetails.PieceWeightGrams.ToString("F2", System.Globalization.CultureInfo.CreateSpecificCulture("en-CA")) & "</Weight>")
                    ' Totals over all pallets in this postal-code run, written after the
                    ' ParentContainer elements. Two pallets with 3 and 4 bags give
                    ' NumberOfContainers 7.
                    Dim pNumContainer As Integer = 0, pNumGroupings As Integer = 0
                    Do While (lastPc = pc) AndAlso (i < rs.Rows.Count)
                        pNumContainer += Convert.ToInt32(rs.Rows(i).Item("sumBag").ToString())
                        pNumGroupings += Convert.ToInt32(rs.Rows(i).Item("sumBundle").ToString())
                        file.WriteLine("<ParentContainer>")
                        file.WriteLine("<ContainerId>" & Reformat1DBarcodeValue(rs.Rows(i).Item("BARCODE").ToString()) & "</ContainerId>")
                        file.WriteLine("<LevelOfAccess>" & GetLevelOfAccess(rs.Rows(i).Item("FieldType").ToString()) & "</LevelOfAccess>")
                        file.WriteLine("<GroupingsInContainer>" & rs.Rows(i).Item("sumBundle").ToString() & "</GroupingsInContainer>")
                        file.WriteLine("<ContainerType>" & palletTypeAlpha & "</ContainerType>")
                        ' Lists each bag on this pallet as a Container inside the current
                        ' ParentContainer.
                        PrintXMLContainersOnPallet(file, rs.Rows(i).Item("MONOPAL").ToString().Trim(), containerTypeAlpha, db)
                        i = i + 1
                        If i < rs.Rows.Count Then
                            lastPc = rs.Rows(i).Item("pc").ToString().Trim()
                            If lastPc = "" Then
                                lastPc = "O0O0O0"
                            End If
                            If Not (lastPc = pc) Then
                                i = i - 1
                            End If
                        End If
                        ' Unlike the brick-pile loop, this closing tag comes after the row-advance
                        ' logic; it still closes the pallet just written, because the row index
                        ' was already read.
                        file.WriteLine("</ParentContainer>")
                    Loop
                    file.WriteLine("<NumberOfContainers>" & pNumContainer & "</NumberOfContainers>")
                    file.WriteLine("<NumberOfGroupings>" & pNumGroupings & "</NumberOfGroupings>")
                    file.WriteLine("</Burst>")
                    Application.DoEvents()
                Next
            Else
                'direct entry
                sQuery = "SELECT pc, count(*) as sumContainer, sum(totalBundle) as sumBundle FROM bag WHERE SEQUENCE = " & shipmentNumber & " GROUP BY pc"
                rs = db.GetDataTable(sQuery)
                For Each rw In rs.Rows
                    container = rw("pc").ToString().Trim()
                    If container = "" Then
                        container = "O0O0O0"
                    End If
                    file.WriteLine("<Burst>")
                    file.WriteLine("<PostalCode>" & container & "</PostalCode>")
                    file.WriteLine("<Weight>" & sortDetails.PieceWeightGrams.ToString("F2", System.Globalization.CultureInfo.CreateSpecificCulture("en-CA")) & "</Weight>")
                    file.WriteLine("<NumberOfContainers>" & rw("sumContainer").ToString() & "</NumberOfContainers>")
                    file.WriteLine("<NumberOfGroupings>" & rw("sumBundle").ToString() & "</NumberOfGroupings>")
                    ' Passes the trimmed original code, not the O0O0O0 substitute, so blank-code
                    ' bags are looked up with PC = ''.
                    PrintXMLContainer(file, rw("PC").ToString().Trim(), containerTypeAlpha, db)
                    file.WriteLine("</Burst>")
                    Application.DoEvents()
                Next rw
            End If
        Catch ex As Exception
            GenericException(ex, "IADD:2230", ex.Message)
            GenerateXMLBurst = ex.Message
            Exit Function
        End Try
        GenerateXMLBurst = ""
    End Function

    ''' <summary>
    ''' Counts one container per (PC, FieldType, MonoPal) group of loose bundles (CONTAIN = 0) for
    ''' this postal code, and sums their bundle counts. Writes nothing when no rows match, so the
    ''' Burst then has no PostalCode or Weight elements. Errors are logged and not passed on.
    ''' </summary>
    Private Sub DoBrickPillingBurstDetails(ByRef file As System.IO.StreamWriter, ByRef pc As String, ByRef PieceWeightGrams As Double, ByRef db As DBOLE)
        Dim singleRow As DataRow, sQuery As String, rsParent As DataTable
        Dim sumPiece As Integer
        Dim sumBundle As Integer
        Dim sumContainer As Integer

        Try
            'parent container specific query
            sQuery = "SELECT Pallet.PC, Pallet.FieldType, Count(*) AS sumBundle, Pallet.MonoPal,sum(bundle.COUNT) as sumPiece From bundle, Pallet " &
            "Where bundle.MonoPal=[Pallet].[MonoPal] And bundle.CONTAIN=0 and Pallet.pc='" & Replace(pc, "'", "''") & "' GROUP BY Pallet.PC, Pallet.FieldType, Pallet.MonoPal"
            rsParent = db.GetDataTable(sQuery)
            sumPiece = 0
            sumBundle = 0
            sumContainer = 0
            For Each singleRow In rsParent.Rows
                sumContainer = sumContainer + 1
                sumBundle = sumBundle + Convert.ToInt32(singleRow("sumBundle").ToString())
                sumPiece = sumPiece + Convert.ToInt32(singleRow("sumPiece").ToString())
            Next singleRow
            If sumContainer > 0 Then
                file.WriteLine("<PostalCode>" & pc & "</PostalCode>")
                file.WriteLine("<Weight>" & PieceWeightGrams.ToString("F2", System.Globalization.CultureInfo.CreateSpecificCulture("en-CA")) & "</Weight>")
                file.WriteLine("<NumberOfContainers>" & sumContainer & "</NumberOfContainers>")
                file.WriteLine("<NumberOfGroupings>" & sumBundle & "</NumberOfGroupings>")
            End If
        Catch ex As Exception
            GenericException(ex, "IADD:2251", ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' PalletNumber is placed into the SQL unquoted, so it must be numeric text. Bags come out in
    ''' CONTAIN order, and each bag's bundles are nested inside it.
    ''' </summary>
    Private Sub PrintXMLContainersOnPallet(ByRef file As System.IO.StreamWriter, ByVal PalletNumber As String, ByVal ContainerType As String, ByRef db As DBOLE)
        Dim sQuery As String, rsBag As DataTable
        Dim singleRow As DataRow
        Try
            sQuery = "SELECT BARCODE ,FieldType, TOTALBUNDLE, CONTAIN FROM bag where monopal=" & PalletNumber & " order BY contain"
            rsBag = db.GetDataTable(sQuery)
            For Each singleRow In rsBag.Rows
                file.WriteLine("<Container>")
                file.WriteLine("<ContainerId>" & Reformat1DBarcodeValue(singleRow("BARCODE").ToString()) & "</ContainerId>")
                file.WriteLine("<LevelOfAccess>" & GetLevelOfAccess(singleRow("FieldType").ToString()) & "</LevelOfAccess>")
                file.WriteLine("<GroupingsInContainer>" & singleRow("TOTALBUNDLE").ToString() & "</GroupingsInContainer>")
                file.WriteLine("<ContainerType>" & ContainerType & "</ContainerType>")
                PrintXMLGroup(file, PalletNumber, singleRow("CONTAIN").ToString(), db)
                file.WriteLine("</Container>")
            Next singleRow
        Catch ex As Exception
            GenericException(ex, "IADD:2112", ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Lists every bag with this postal code as a Container. Its bundles are found by the bag's own
    ''' MonoPal and CONTAIN values.
    ''' </summary>
    Private Sub PrintXMLContainer(ByRef file As System.IO.StreamWriter, ByRef bagPc As String, ByRef ContainerType As String, ByRef db As DBOLE)
        Dim sQuery As String, rsBag As DataTable
        Dim singleRow As DataRow
        Dim MonoPal As String
        Try
            sQuery = "SELECT BARCODE, FieldType, TOTALBUNDLE, CONTAIN, MONOPAL FROM bag WHERE PC ='" & Replace(bagPc, "'", "''") & "' ORDER BY CONTAIN"
            rsBag = db.GetDataTable(sQuery)
            For Each singleRow In rsBag.Rows
                MonoPal = If(singleRow("MONOPAL").ToString(), "")
                ' A bag with no pallet is looked up with MONOPAL 0. Option Strict Off turns the
                ' number into the string "0".
                If Trim(MonoPal) = "" Then
                    MonoPal = 0
                End If
                file.WriteLine("<Container>")
                file.WriteLine("<ContainerId>" & Reformat1DBarcodeValue(singleRow("BARCODE").ToString()) & "</ContainerId>")
                file.WriteLine("<LevelOfAccess>" & GetLevelOfAccess(singleRow("FieldType").ToString()) & "</LevelOfAccess>")
                file.WriteLine("<GroupingsInContainer>" & singleRow("TOTALBUNDLE").ToString() & "</GroupingsInContainer>")
                file.WriteLine("<ContainerType>" & ContainerType & "</ContainerType>")
                PrintXMLGroup(file, MonoPal, singleRow("CONTAIN").ToString(), db)
                file.WriteLine("</Container>")
                Application.DoEvents()
            Next singleRow
        Catch ex As Exception
            GenericException(ex, "IADD:2229", ex.Message)
        End Try
    End Sub
    'added monoPal
    Private Sub PrintXMLGroup(ByRef file As System.IO.StreamWriter, ByVal PalletNumber As String, ByVal containerNumber As String, ByRef db As DBOLE)
        Dim sQuery As String, rsBundles As DataTable
        Dim singleRow As DataRow
        Try
            sQuery = "SELECT UNIQUE_BUNDLE,SERV_DESCRIPT,PC,WALK,COUNT FROM bundle WHERE MONOPAL=" & PalletNumber & " AND CONTAIN=" & containerNumber & " ORDER BY UNIQUE_BUNDLE"
            rsBundles = db.GetDataTable(sQuery)
            For Each singleRow In rsBundles.Rows
                file.WriteLine("<Grouping>")
                file.WriteLine("<Identifier>" & singleRow("UNIQUE_BUNDLE").ToString() & "</Identifier>")
                file.WriteLine("<ServiceDescription>" & singleRow("SERV_DESCRIPT").ToString() & "</ServiceDescription>")
                file.WriteLine("<PostalCode>" & singleRow("PC").ToString() & "</PostalCode>")
                file.WriteLine("<DeliveryModeDetails>" & singleRow("WALK").ToString().Trim() & "</DeliveryModeDetails>")
                file.WriteLine("<Pieces>" & singleRow("COUNT").ToString() & "</Pieces>")
                file.WriteLine("</Grouping>")
            Next singleRow
        Catch ex As Exception
            GenericException(ex, "IADD:2109", ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Upper-cases the field type and maps CITYC to CITY. For example, "cityc" gives "CITY" and
    ''' "lcd" gives "LCD".
    ''' </summary>
    Private Function GetLevelOfAccess(ByVal Level As String) As String
        GetLevelOfAccess = UCase(Level)
        If GetLevelOfAccess = "CITYC" Then
            GetLevelOfAccess = "CITY"
        End If
    End Function

    ''' <summary>
    ''' Drops the first character and reorders the next six. For "ABCDEFGHIJ" the parts are BC, E,
    ''' G, D, F, then HIJ, giving "BCEGDFHIJ". Mid returns "" for positions past the end, so short
    ''' values give shorter output rather than an error.
    ''' </summary>
    Function Reformat1DBarcodeValue(ByVal inVal As String) As String
        Reformat1DBarcodeValue = Mid(inVal, 2, 2) + Mid(inVal, 5, 1) + Mid(inVal, 7, 1) + Mid(inVal, 4, 1) + Mid(inVal, 6, 1) + Mid(inVal, 8)
    End Function

End Module
