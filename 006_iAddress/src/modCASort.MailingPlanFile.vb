' Builds a mailing plan XML from a sort's project database and then zips it, moves it to the
' configured file, or leaves it in the work folder. It also prints a container and bundle text
' report from the work database, reading pallet details per bag. Both main routines close the
' ImpFile ADO connection first and reopen it in their Finally block only if CloseADO reported it
' was open. Smaller helpers map mail type and size to an article number and produce a unique file
' name while returning the generated name. Option Compare Text makes string comparisons such as
' fieldType = "RES" and the monoPalType checks case-insensitive.
Option Compare Text

Imports System.Data.OleDb
Imports System.IO

Partial Module modCASort


    Public Sub CreateMailingPlanFile(ByRef sortDetails As CASortDetails, _
                                     ByRef zipped As Boolean, _
                                     ByRef progBar As ProgressBar, _
                                     ByRef progTitle As Label)

        Dim estXML As String
        Dim SOMZip As String

        Dim ADOstate As Boolean
        Try
            ' The returned state is kept so the Finally block reopens the connection only when it
            ' was open before, including after every early Return below.
            ADOstate = ImpFile.CloseADO
            Dim strReturn As String

            ' And binds tighter than Or, so this skips an NDG sort unless the override flag is
            ' set, or skips mail type 11 when only machineable labels are requested.
            If IsNDGSort(CStr(sortDetails.mailType)) And Not ImpFile.UNDOCUMENTED_OVERIDE_AND_CREATE_MAILING_PLAN Or (sortDetails.mailType = 11 And sortDetails.MachineableLabelsOnly) Then
                Return
            End If

            If ImpFile.allUncoded Then

                ' No file is written when every record is uncoded; the user gets a fatal message
                ' and the routine returns.
                IAddressMessage(Nothing, MessageType.mtFatal, Lt("Mailing plan was not created because there are no sorted records."), Lt("Mailing Plan Error"))
                Return
            End If

            SOMZip = sortDetails.MailingPlanFile

            ' GenerateESTFileName also writes the generated name back into ImpFile.SOMId through
            ' its ByRef argument.
            estXML = GenerateESTFileName(GetWorkPath(String.Empty), ".xml", sortDetails.mailingPlanID, False, ImpFile.SOMId)

            ' Without a configured target, a zipped plan is named after the XML, for example
            ' "name.xml" becomes "name.zip" in the same folder.
            If SOMZip = "" And zipped Then
                SOMZip = estXML.Replace(".xml", ".zip")
            End If

            Using db As New DBOLE(sortDetails.PJFFile, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READ, False, "")
                ' UTF8Encoding(False) writes no byte order mark, so the file starts with the XML
                ' declaration that announces UTF-8.
                Dim outXML As System.IO.StreamWriter = My.Computer.FileSystem.OpenTextFileWriter(estXML, False, New System.Text.UTF8Encoding(False))

                outXML.WriteLine("<?xml version=""1.0"" encoding=""UTF-8""?>")
                ' The root Id joins the vendor constant and the mailing plan ID with no separator.
                outXML.WriteLine("<MailingPlanHeader Id=""" & C.MAILING_PLAN_ID_ALPHA_VENDOR_NUMBER & sortDetails.mailingPlanID & """>")
                outXML.WriteLine(GenerateXMLHeader(sortDetails, ImpFile.dmdAuditCode))
                outXML.WriteLine(GenerateXMLSERPVendorInfo())
                ' GenerateXMLDeposit writes the deposit section into the open stream and returns
                ' error text; an empty string means success.
                strReturn = GenerateXMLDeposit(outXML, sortDetails, db)

                outXML.WriteLine("</MailingPlanHeader>")
                outXML.Close()
                ' MP_PRINT_EST is saved only when the deposit section succeeded.
                If strReturn = "" Then SaveField(db, "MP_PRINT_EST", sortDetails.mailingPlanID)
            End Using


            ' On failure the partial XML is deleted and the error text is appended to the message,
            ' so no zip or rename happens.
            If strReturn <> "" Then
                Kill(estXML)
                IAddressMessage(Nothing, MessageType.mtFatal, Lt("Mailing plan was not created because the following error occurred") & " " & strReturn, Lt("Mailing Plan Error"))
                Return
            End If


            ' ZipArchiveMode.Create cannot open a file that already exists, and Rename fails on an
            ' existing target, so any old output is removed first.
            If File.Exists(SOMZip) Then File.Delete(SOMZip)

            'zip up mailing plan
            If zipped Then
                Using zip As IO.Compression.ZipArchive = IO.Compression.ZipFile.Open(SOMZip, IO.Compression.ZipArchiveMode.Create)
                    ' The entry is stored under the XML's bare file name, without its work folder
                    ' path.
                    IO.Compression.ZipFileExtensions.CreateEntryFromFile(zip, estXML, Path.GetFileName(estXML), IO.Compression.CompressionLevel.Fastest)
                End Using

                If File.Exists(estXML) Then File.Delete(estXML)
            Else
                ' When not zipping and no target is configured, the XML stays in the work folder
                ' under its generated name.
                If SOMZip <> "" Then
                    Rename(estXML, SOMZip)
                End If
            End If

        Finally
            If ADOstate Then ImpFile.OpenADO()
        End Try

    End Sub

    ''' <summary>
    ''' Mail types 11, 12 and 13 each pick one article for size 1001 and another for any other size;
    ''' every other type gives 2. For example, type 12 with size 500 returns 2056.
    ''' </summary>
    Public Function GetArticleNumber(ByRef mailType As Short, ByRef mailSize As Short) As Short
        Dim articleNumber As Short

        Select Case mailType
            Case 11
                If mailSize = 1001 Then
                    articleNumber = 1867
                Else
                    articleNumber = 1868
                End If
            Case 12
                If mailSize = 1001 Then
                    articleNumber = 1883
                Else
                    articleNumber = 2056
                End If
            Case 13
                If mailSize = 1001 Then
                    articleNumber = 1861
                Else
                    articleNumber = 1864
                End If
            Case Else
                articleNumber = 2
        End Select

        Return articleNumber
    End Function

    ''' <summary>
    ''' The EST name is always built with the Machineable value passed in, then made unique within
    ''' fileDir with the given extension.
    ''' </summary>
    Public Function GenerateESTFileName(ByVal fileDir As String, ByVal EXT As String, ByVal mailingPlanID As String, ByRef Machineable As Boolean, ByRef SOMId As String) As String
        SOMId = modCASortUtils.GenerateESTName(mailingPlanID, Machineable)

        Return modStandardUtils.GenerateUniqueFileName(fileDir, SOMId, EXT)
    End Function

    Public Sub GetPalletInfo(ByRef db As DBOLE, _
                             ByRef palletNum As Integer, _
                             ByRef fieldType As String, _
                             ByRef pc As String, _
                             ByRef routingInfo As String)
        Using cnd As New System.Data.OleDb.OleDbCommand("select * from pallet where monopal=" & palletNum, db.connection)
            ' Outputs are cleared before the query, so a pallet number with no row returns three
            ' empty strings.
            fieldType = ""
            pc = ""
            routingInfo = ""
            Using rdr As OleDbDataReader = cnd.ExecuteReader()
                If rdr.Read() Then

                    fieldType = FVS(rdr, "FieldType")
                    routingInfo = FVS(rdr, "RoutingInfo")

                    ' For "RES" pallets the postal code stays empty while field type and routing
                    ' are still returned.
                    If fieldType = "RES" Then
                        pc = ""
                        Return
                    End If

                    pc = FVS(rdr, "PC")
                End If
            End Using
        End Using
    End Sub


    Public Function CreateBagBunReportList() As System.Text.StringBuilder

        Dim totalPiecesInBag As Integer
        Dim ADOstate As Boolean
        Dim containStr As String
        Dim monoPalStr As String
        Dim itemStr As String

        Dim bagCtr As Integer
        Dim bagCount As Integer

        Dim Service469PostalZoneShowOnCustomerReports As Boolean
        Dim reportStr As New System.Text.StringBuilder

        Try
            ADOstate = ImpFile.CloseADO

            Using db As New DBOLE(ImpFile.WorkName, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READ, False, "")
                ' The distance column appears only for the two Publications Mail sort types, and
                ' only when DoesFieldExist reports the field.
                Service469PostalZoneShowOnCustomerReports = If(ImpFile.CASortOptions.sortType = "Publications Mail LCP" OrElse ImpFile.CASortOptions.sortType = "Publications Mail SH", db.DoesFieldExist(Le("BUNDLE"), Le("RESTRUCTURE")), False)

                Dim extraInfo As String = String.Empty
                Dim routing As String = String.Empty
                Dim fieldType As String = String.Empty
                Dim pc As String = String.Empty

                ' A work database without a PALLET table produces Nothing instead of a report.
                If db.DoesTableExist("PALLET") = False Then Return Nothing
                If ImpFile.CASortOptions.monoPalType = "Monotainer" Then
                    monoPalStr = Lt("Monotainer")
                ElseIf ImpFile.CASortOptions.monoPalType = "Pallet" Then
                    monoPalStr = Lt("Pallet")
                Else
                    ' An empty label makes the loop skip the per-bag pallet line.
                    monoPalStr = ""
                End If

                containStr = Lt("Container")

                reportStr.AppendLine("")
                reportStr.AppendLine(Center(Lt("Container and Bundle Report"), 50))
                reportStr.AppendLine("")
                reportStr.AppendLine(Lt("Job Name: ") & ImpFile.JOBNAME)
                reportStr.AppendLine("")
                reportStr.AppendLine("")
                reportStr.AppendLine(ImpFile.CASortOptions.sortType)

                If ImpFile.CASortOptions.doBrickPile Then
                    ' The brick pile section's returned piece count seeds the running total that
                    ' the bag loop keeps adding to.
                    totalPiecesInBag = DoBrickPileReport(db, reportStr)
                End If

                ' Ordering by monopal then contain keeps bags on the same pallet together in the
                ' report.
                Using bagRST As DataTable = db.GetDataTable("SELECT * FROM bag ORDER BY monopal, contain")
                    ' For each bag the bundles with its container number are selected from the
                    ' bundle table, in bundle order.
                    Using bundleRST As DataTable = db.GetDataTable("SELECT * FROM bundle WHERE contain > 0 ORDER BY CONTAIN, BUNDLE")
                        'grab bag stuff first 
                        bagCount = bagRST.Rows.Count
                        If bagCount = 0 Then
                            reportStr.AppendLine("")

                            reportStr.AppendLine(Lt("No containers"))

                            ' An empty bag table still returns a report, with header lines and "No
                            ' containers", and without the closing legend.
                            Return reportStr
                        End If

                        Dim bnd As String
                        Dim percentageDone As Integer = 0

                        For Each bagRow As DataRow In bagRST.Rows

                            If String.IsNullOrWhiteSpace(monoPalStr) = False Then
                                'display the pallet or monopal field value
                                Call GetPalletInfo(db, FVShort(bagRow, "monopal"), fieldType, pc, routing)
                                ' GetPalletInfo refills fieldType, pc and routing for each bag, so
                                ' values never carry over from the previous bag.
                                itemStr = monoPalStr & "(" & FVS(bagRow, "MONOPAL") & ") " & fieldType & Space(1) & pc & Space(1) & routing & Space(1) & extraInfo
                                ' Each pair of spaces collapses to one, so an empty pc turns "RES
                                ' route" into "RES route".
                                itemStr = Trim(Replace(itemStr, Space(2), Space(1)))
                                reportStr.AppendLine(itemStr)
                            End If


                            ' The container number labels the line and filters the bundles for
                            ' this bag.
                            bagCtr = FVI(bagRow, "CONTAIN")

                            ' Machineable sorts print one summary line per container and no bundle
                            ' listing.
                            If isMachineable(ImpFile.CASortOptions.sortType) Then

                                itemStr = containStr & "(" & bagCtr & ")" & Space(1) & FVS(bagRow, "LINE2") & Space(1) & FVS(bagRow, "LINE3") & Space(2) & _
                                          Lt("Pieces:") & Space(1) & FVS(bagRow, "TotalPieces") & Space(2) & _
                                          Lt("Weight:") & Space(1) & FVS(bagRow, "TotalWeight") & Le(" kg.  ") & FVD(bagRow, "PercentFull").ToString("#.0") & "% " & Lt("Full")
                                itemStr = Trim(Replace(itemStr, Space(2), Space(1)))
                                reportStr.AppendLine(itemStr)

                                'running total
                                totalPiecesInBag += FVI(bagRow, "TotalPieces")
                                reportStr.AppendLine("   ***" & Lt("Running Total") & " = " & totalPiecesInBag & " ***")
                                reportStr.AppendLine("")
                            Else
                                itemStr = containStr & "(" & bagCtr & ")" & Space(2) & FVS(bagRow, "FIELDTYPE") & Space(2) & Trim(FVS(bagRow, "LINE1") & Space(1) & FVS(bagRow, "LINE2") & Space(1) & FVS(bagRow, "LINE3"))
                                itemStr = Trim(Replace(itemStr, Space(2), Space(1)))
                                reportStr.AppendLine(itemStr)
                                ' Optional THICK and Distance headings are added only when the
                                ' matching columns are printed in the bundle rows.
                                reportStr.AppendLine(Lt("Bun #") & Space(3) & Lt("Count") & Space(3) & If(ImpFile.CASortOptions.variableThickness, Lt("THICK") & Space(4), String.Empty) & "TYPE" & Space(4) & "WALK" & Space(4) & If(Service469PostalZoneShowOnCustomerReports, Lt("Distance") & Space(4), String.Empty) & Lt("Office"))

                                'bundles
                                For Each bundleRow As DataRow In bundleRST.Select("CONTAIN = " & bagCtr, "BUNDLE")
                                    bnd = FVS(bundleRow, "BUNDLE")
                                    If Service469PostalZoneShowOnCustomerReports Then
                                        ' Column widths are 8 for bundle, count, type and walk, 9
                                        ' for thickness, 12 for the Rate_Code distance and 7 for
                                        ' PC, followed by city, province and DFN.
                                        itemStr = SpacePad(bnd, 8) & SpacePad(FVS(bundleRow, "COUNT"), 8) & If(ImpFile.CASortOptions.variableThickness, SpacePad(FVD(bundleRow, "THICKNESS").ToString("#.000"), 9), String.Empty) & SpacePad(FVS(bundleRow, "BUNTYPE"), 8) & SpacePad(FVS(bundleRow, "walk"), 8) & If(Service469PostalZoneShowOnCustomerReports, SpacePad(FVS(bundleRow, "Rate_Code"), 12), String.Empty) & SpacePad(FVS(bundleRow, "PC"), 7) & FVS(bundleRow, "CITY") & Space(1) & FVS(bundleRow, "PROV") & Space(1) & FVS(bundleRow, "DFN")

                                    Else
                                        itemStr = SpacePad(bnd, 8) & SpacePad(FVS(bundleRow, "COUNT"), 8) & If(ImpFile.CASortOptions.variableThickness, SpacePad(FVD(bundleRow, "THICKNESS").ToString("#.000"), 9), String.Empty) & SpacePad(FVS(bundleRow, "BUNTYPE"), 8) & SpacePad(FVS(bundleRow, "walk"), 8) & SpacePad(FVS(bundleRow, "PC"), 7) & FVS(bundleRow, "CITY") & Space(1) & FVS(bundleRow, "PROV") & Space(1) & FVS(bundleRow, "DFN")
                                    End If
                                    reportStr.AppendLine(itemStr)
                                Next

                                itemStr = Lt("Totals:") & Space(2) & Lt("Bundles:") & Space(1) & FVS(bagRow, "TotalBundle") & Space(2) & Lt("Pieces:") & Space(1) & FVS(bagRow, "TotalPieces") & Space(2) & Lt("Weight:") & Space(1) & FVS(bagRow, "TotalWeight") & Le(" kg.  ") & FVD(bagRow, "PercentFull").ToString("#.0") & "% " & Lt("Full")

                                ' The bag's pieces are added after its bundles are listed, so the
                                ' running total printed below includes this container.
                                totalPiecesInBag += FVI(bagRow, "TotalPieces")
                                reportStr.AppendLine(itemStr)
                                reportStr.AppendLine("")
                                reportStr.AppendLine("   ***" & Lt("Running Total") & " = " & totalPiecesInBag & " ***")
                                reportStr.AppendLine("")
                                reportStr.AppendLine("")
                            End If

                            ' percentageDone counts bags already processed, so with four bags the
                            ' indicator shows 0, 25, 50 and 75 and never reaches 100 inside the
                            ' loop.
                            If bagCount > 0 Then INDICATORS(True, False, True, Lt("Creating Report (Bag/Bun):"), Floor(percentageDone * 100 / bagCount))

                            percentageDone += 1
                        Next

                    End Using
                End Using

                reportStr.AppendLine("")
                reportStr.AppendLine("")
                ' The legend line is appended after all containers.
                reportStr.AppendLine(Lt("* = Virtual Bundle (Reported for pricing, but no bundle is prepared)"))
                Return reportStr

            End Using
        Catch ex As Exception
            ' Any exception discards the partial report, so callers see Nothing just as for a
            ' missing PALLET table.
            Return Nothing
        Finally
            ' This runs after every Return above, restoring the ADO connection only if it was open
            ' on entry.
            If ADOstate Then ImpFile.OpenADO()
        End Try

    End Function


End Module
