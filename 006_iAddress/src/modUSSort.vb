' Builds the working tables for a US presort job and renders a drop-ship summary as HTML.
' CreateUSSortTables drops and recreates the tray, bundle, pallet, report, detail and statistics
' tables in a fixed order. It writes one job-details row from the sort options and the addlist
' piece count, indexes addlist by ZIP, and last creates Qual_Report_Body, whose count columns
' depend on the options. The string constants name tables, columns and codes, and the SQL below
' uses them, sometimes as literals with the same text. GenerateHTMLReport stands apart and turns a
' delimited string into a four-column HTML table. Option Compare Text makes the = and <> string
' tests in this module case-insensitive.
Option Compare Text

Module modUSSort


    ''' <summary>
    ''' Keys for the postage classes and periodical pricing schemes; none of them is read anywhere
    ''' in this module.
    ''' </summary>
    Public Const POSTAGE_BPM As String = "BoundPrintedMatted_K"
    Public Const POSTAGE_FCM As String = "FirstClass_K"
    Public Const POSTAGE_STD As String = "Standard_K"

    Public Const POSTAGE_PER As String = "Periodical_K"
    Public Const POSTAGE_PER_BUNDLE As String = "PERIODICALS_BUNDLE_PRICING_K"
    Public Const POSTAGE_PER_TRAY As String = "PERIODICALS_TRAY_PRICING_K"
    Public Const POSTAGE_PER_PALLET As String = "PERIODICALS_PALLET_PRICING_K"
    ''' <summary>
    ''' Table and column names used to build the CREATE TABLE statements below. Several of the same
    ''' names also appear there as literal text, for example ORDER_REPORT as a literal in TRAY but
    ''' as the constant in BUNDLE, so renaming a constant does not rename every column that carries
    ''' its value.
    ''' </summary>
    Public Const COLUMN_ENTRY_SORT As String = "ENTRYSORT"
    Public Const SORT_NUMBER As String = "sortNumber"
    Public Const SORT_NUMBER_CONTAINER As String = "containerSortNumber"
    Public Const SORT_NUMBER_BUNDLE As String = "bundleSortNumber"
    Public Const ORDER_REPORT As String = "ORDER_REPORT"
    Public Const tray_num As String = "TRAY_NUM"
    Public Const CONST_BUNDLE_NUM As String = "BundleNum"
    Public Const TABLE_TRAY As String = "TRAY"
    Public Const TRAY_SIZE As String = "TRAY_SIZE"
    Public Const TRAY_ORIGIN As String = "TRAY_ORIGIN"
    Public Const container_type As String = "CONTAINER_TYPE"
    Public Const TRAY_LEVEL As String = "TRAY_LEVEL"
    Public Const TRAY_LEVEL_CODE As String = "TRAY_LEVEL_CODE"
    Public Const TRAY_ZIP As String = "TRAY_ZIP"
    Public Const PKG_DEST As String = "PKG_DEST"
    ''' <summary>
    ''' TRAY_RATE_LEVEL and RATE_LEVEL further down hold the same text, Rate_Level, which is the
    ''' column name in both TRAY and BUNDLE.
    ''' </summary>
    Public Const TRAY_RATE_LEVEL As String = "Rate_Level"
    Public Const LABEL_LIST_SOURCE As String = "Label_List_Source"
    Public Const TABLE_BUNDLE As String = "BUNDLE"
    Public Const PRESORT_PIECES As String = "PRESORT_PIECES"
    Public Const BUNDLES_PER_TRAY As String = "BUNDLES_PER_TRAY"
    Public Const TRAY_LINE1 As String = "TRAY_LINE1"
    Public Const PIECE_TYPE_LETTER As String = "Letter"
    Public Const PIECE_TYPE_CARD As String = "Card"
    Public Const PIECE_TYPE_FLAT As String = "Flat"
    Public Const PIECE_TYPE_IRREGULAR_PARCEL As String = "Irregular Parcel"
    Public Const PIECE_TYPE_MACHINABLE_PARCEL As String = "Machinable Parcel"
    Public Const PIECE_TYPE_NOT_FLAT_MACHINABLE As String = "Not Flat Machinable"
    Public Const LABEL_LIST_TABLE As String = "Label_List_Table"
    Public Const DELIVERY_STATISTICS_TABLE As String = "DeliveryStatistics"
    Public Const ZONEINFO_TABLE As String = "ZoneInfo"
    ''' <summary>
    ''' Same text as QUAL_REPORT_BODY below; both name the table that CreateUSSortTables creates
    ''' last.
    ''' </summary>
    Public Const QUAL_REPORT_BODY_TABLE As String = "Qual_Report_Body"
    ''' <summary>
    ''' Single-letter codes that only their names tell apart; this module does not compare against
    ''' them, nor against BUNDLE_SORT and NO_BUNDLE_SORT.
    ''' </summary>
    Public Const VENDOR_SATURATION As String = "A"
    Public Const VENDOR_HIGH_DENSITY As String = "B"
    Public Const VENDOR_BASIC As String = "C"
    Public Const QUAL_REPORT_TABLE As String = "Qualification_Report_Table"
    Public Const MANIFEST_REPORT_TABLE As String = "Manifest_Report_Table"
    Public Const WEIGHT_REPORT_TABLE As String = "Weight_Report_Table"
    Public Const PRODUCTION_REPORT_TABLE As String = "Production_Report_Table"
    Public Const QUAL_REPORT_BODY As String = "Qual_Report_Body"
    Public Const OUTSIDE_COUNTY_REPORT As String = "Outside_County_Report"
    Public Const US_MAILING_SUMMARY_REPORT_TABLE As String = "US_Mailing_Summary_Report_Table"
    Public Const POSTAGE_STATEMENT_TABLE As String = "Postage_Statement_Table"
    Public Const DROP_SHIPMENT_TABLE As String = "Drop_Shipment_Table"
    Public Const PALLET_TABLE As String = "Pallet"
    Public Const PALLET_ID As String = "Pallet_ID"
    Public Const PALLET_REALLOC_LEVEL As String = "Pallet_Realloc_Level"
    Public Const PALLET_LINE1 As String = "Pallet_line1"
    Public Const PALLET_LINE2 As String = "Pallet_line2"
    Public Const PALLET_LEVEL As String = "Pallet_Level"
    Public Const PALLET_LEVEL_CODE As String = "Pallet_Level_Code"
    Public Const PALLET_DEST As String = "Pallet_Dest"
    Public Const CONT_TRAY_GROUP_ID_ANS As String = "Cont_Tray_Group_ID_Ans"
    Public Const GROUP_PACK_ID_ANS As String = "Group_Pack_ID_Ans"
    Public Const CIN_CODE As String = "Cin_Code"
    Public Const TRAY_PROCESS_CODE As String = "Tray_process_code"
    Public Const CIN_VERBIAGE As String = "CIN_Verbiage"
    Public Const GROUP_PACK_INDICATOR As String = "Group_Pack_Indicator"
    Public Const RATE_LEVEL As String = "Rate_Level"
    Public Const RATE_CODE As String = "Rate_Code"
    Public Const RATE_CODE_PLUS_ENTRY_POINT As String = "Rate_Code_Entry_Point"
    Public Const ZONE_ANS As String = "Zone_ans"
    Public Const DEST_ENTRY_ANS As String = "Dest_entry_ans"
    Public Const QUAL_PIECE_POST As String = "Qual_piece_postage"
    Public Const FIELD_PRICE As String = "Price"
    Public Const BMC_PRICE As String = "BMC_PRICE"
    Public Const BUNDLE_SORT As String = "P"
    Public Const NO_BUNDLE_SORT As String = "G"
    Public Const ELOT_SEQ As String = "Elot_SequenceNumber"
    Public Const SECONDARY_MAILING As String = "Secondary_Mailing"
    Public Const PRIMARY_MAILING As String = "Primary_Mailing"

    ''' <summary>
    ''' Returns an empty string on success or a message naming the step that failed. Each table is
    ''' dropped if it exists and then created, so every call discards the data of an earlier run.
    ''' Steps run in source order and the first failure stops the rest, leaving the tables already
    ''' rebuilt in place. The addlist table must exist beforehand, because its rows are counted and
    ''' its ZIP column indexed.
    ''' </summary>
    Public Function CreateUSSortTables(ByRef db As DBOLE, ByRef soptions As USSortOptions) As String
        Dim cmdText As New Text.StringBuilder
        ' Overwritten before each step so the catch block can report which step was running when
        ' an exception escaped.
        Dim operation As String = ""
        Try
            operation = Lt("Tray Table")
            If db.DoesTableExist(TABLE_TRAY) Then db.Execute("Drop table " & TABLE_TRAY)

            cmdText.Clear()
            cmdText.Append("CREATE TABLE ").Append(TABLE_TRAY).Append(" (")

            ' Tray rows get a generated id as primary key; no other TRAY column carries a
            ' constraint.
            cmdText.Append("[id] AUTOINCREMENT PRIMARY KEY,")

            cmdText.Append("[").Append(COLUMN_ENTRY_SORT).Append("] integer, ")
            cmdText.Append("[").Append(SORT_NUMBER).Append("] integer, ")
            cmdText.Append("[").Append(PALLET_ID).Append("] integer, ")
            cmdText.Append("[").Append(tray_num).Append("] integer, ")
            ' From here on most columns use literal names that equal constants above
            ' (ORDER_REPORT, TRAY_SIZE, CONTAINER_TYPE and others), so a constant and its literal
            ' must be kept in step by hand.
            cmdText.Append("[").Append("ORDER_REPORT").Append("] integer, ")
            cmdText.Append("[").Append("TRAY_ORIGIN").Append("] varchar(1), ")
            cmdText.Append("[").Append("TRAY_SIZE").Append("] integer, ")
            cmdText.Append("[").Append("CONTAINER_TYPE").Append("] varchar(3), ")
            cmdText.Append("[").Append("TRAY_LEVEL").Append("] varchar(6), ")
            cmdText.Append("[").Append("TRAY_LEVEL_CODE").Append("] integer, ")
            cmdText.Append("[").Append("TRAY_ZIP").Append("] varchar(5), ")
            cmdText.Append("[").Append("PKG_DEST").Append("] varchar(9), ")
            cmdText.Append("[").Append("PRESORT_PIECES").Append("] integer, ")
            cmdText.Append("[").Append("BUNDLES_PER_TRAY").Append("] integer, ")
            cmdText.Append("[").Append("TRAY_LINE1").Append("] varchar(70), ")
            cmdText.Append("[").Append("Cin_Code").Append("] integer, ")
            cmdText.Append("[").Append("CIN_Verbiage").Append("] varchar(50), ")
            cmdText.Append("[").Append("Tray_process_code").Append("] varchar(5), ")
            cmdText.Append("[").Append("Automation_or_Presort").Append("] varchar(25), ")
            cmdText.Append("[").Append("CARRIER_ROUTE").Append("] varchar(10), ")
            cmdText.Append("[").Append("Rate_Level").Append("] varchar(10), ")
            cmdText.Append("[").Append("MailStreamSplitIndicator").Append("] varchar(6), ")
            cmdText.Append("[").Append("Rate_Code").Append("] varchar(10), ")
            cmdText.Append("[").Append("Rate_Code_Entry_Point").Append("] varchar(17), ")
            cmdText.Append("[").Append("Qual_piece_postage").Append("] double, ")
            cmdText.Append("[").Append("Price").Append("] double, ")
            cmdText.Append("[").Append("Label_List_Source").Append("] varchar(10), ")
            cmdText.Append("[").Append("Dest_entry_ans").Append("] varchar(2), ")
            cmdText.Append("[").Append("Barcode").Append("] varchar(65), ")
            cmdText.Append("[").Append("convertedBOP").Append("] varchar(1), ")
            ' The last column definition closes the parenthesis, so every earlier definition must
            ' end with a comma and a space.
            cmdText.Append("[").Append("DEntryCode").Append("] varchar(1))")
            db.Execute(cmdText.ToString)

            operation = Lt("Bundle Table")
            If db.DoesTableExist(TABLE_BUNDLE) Then db.Execute("Drop table " & TABLE_BUNDLE)


            cmdText.Clear()
            cmdText.Append("CREATE TABLE ").Append(TABLE_BUNDLE).Append("(")
            cmdText.Append("[").Append(COLUMN_ENTRY_SORT).Append("] integer, ")
            cmdText.Append("[").Append(SORT_NUMBER_BUNDLE).Append("] integer, ")
            cmdText.Append("[").Append(SORT_NUMBER_CONTAINER).Append("] integer, ")
            cmdText.Append("[").Append(PALLET_ID).Append("] long, ")
            cmdText.Append("[").Append(ORDER_REPORT).Append("] integer, ")
            cmdText.Append("[").Append(tray_num).Append("] integer, ")
            cmdText.Append("[").Append(CONST_BUNDLE_NUM).Append("] integer, ")
            cmdText.Append("[").Append("BunSource").Append("] varchar(10), ")
            cmdText.Append("[").Append("zip").Append("] varchar(5), ")
            cmdText.Append("[").Append("PKG_DEST").Append("] varchar(9), ")
            cmdText.Append("[").Append("CARRIER_ROUTE").Append("] varchar(10), ")
            cmdText.Append("[").Append("PRESORT_PIECES").Append("] integer, ")
            ' BundleNumAuto numbers rows as they are inserted; BUNDLE declares no primary key.
            cmdText.Append("[").Append("BundleNumAuto").Append("] AUTOINCREMENT, ")
            cmdText.Append("[").Append("Group_Pack_Indicator").Append("] varchar(10), ")
            cmdText.Append("[").Append("Automation_or_Presort").Append("] varchar(25), ")
            cmdText.Append("[").Append("ReducedOverflow").Append("] varchar(5), ")
            cmdText.Append("[").Append("BunType").Append("] varchar(50), ")
            cmdText.Append("[").Append("OEL").Append("] varchar(75), ")
            cmdText.Append("[").Append("Zone").Append("] varchar(2), ")
            cmdText.Append("[").Append("Rate_Level").Append("] varchar(10), ")
            cmdText.Append("[").Append("Rate_Code").Append("] varchar(10), ")
            cmdText.Append("[").Append("Rate_Code_Entry_Point").Append("] varchar(17), ")
            cmdText.Append("[").Append("Qual_piece_postage").Append("] double, ")
            cmdText.Append("[").Append("Price").Append("] double, ")
            cmdText.Append("[").Append("BMC_PRICE").Append("] double, ")
            cmdText.Append("[").Append("MailStreamSplitIndicator").Append("] varchar(5), ")
            cmdText.Append("[").Append("Dest_entry_ans").Append("] varchar(2), ")
            cmdText.Append("[").Append("Dest_entry_zips").Append("] varchar(5), ")
            cmdText.Append("[").Append("ENTRY_RATE").Append("] varchar(5), ")
            cmdText.Append("[").Append("Pallet_Realloc_Level").Append("] varchar(5), ")
            cmdText.Append("[").Append("Barcode").Append("] varchar(65), ")
            cmdText.Append("[").Append("FIRM").Append("] varchar(5))")
            db.Execute(cmdText.ToString)

            operation = Lt("Pallet Table")
            If db.DoesTableExist(PALLET_TABLE) Then db.Execute("Drop table " & PALLET_TABLE)

            cmdText.Clear()
            cmdText.Append("CREATE TABLE ").Append(PALLET_TABLE).Append("(")
            cmdText.Append("[").Append(COLUMN_ENTRY_SORT).Append("] integer, ")
            cmdText.Append("[").Append(SORT_NUMBER).Append("] integer, ")
            ' PALLET_ID is the primary key of Pallet, so inserting two pallets with the same ID
            ' fails.
            cmdText.Append("[").Append(PALLET_ID).Append("] integer PRIMARY KEY, ")
            cmdText.Append("[").Append(PALLET_LINE1).Append("] varchar(100), ")
            cmdText.Append("[").Append(PALLET_LINE2).Append("] varchar(100), ")
            cmdText.Append("[").Append("MailStreamSplitIndicator").Append("] varchar(5), ")
            cmdText.Append("[").Append(PALLET_LEVEL).Append("] varchar(100), ")
            cmdText.Append("[").Append(PALLET_LEVEL_CODE).Append("] integer, ")
            cmdText.Append("[").Append(PALLET_DEST).Append("] varchar(100), ")
            cmdText.Append("[").Append("PRESORT_PIECES").Append("] integer, ")
            cmdText.Append("[").Append("Price").Append("] double, ")
            cmdText.Append("[").Append("ORIGIN").Append("] varchar(5), ")
            cmdText.Append("[").Append("Barcode").Append("] varchar(65), ")
            cmdText.Append("[").Append("Courtesy").Append("] varchar(1), ")
            cmdText.Append("[").Append("DEntryCode").Append("] varchar(1))")
            db.Execute(cmdText.ToString)


            ' The four report tables and the mailing-summary table share one layout: an autonumber
            ' id, the report Data as long text and a PortraitOrLandscape integer.
            operation = Lt("Qualification Report Table")
            If db.DoesTableExist(QUAL_REPORT_TABLE) Then db.Execute("Drop table Qualification_Report_Table")
            cmdText.Clear()
            cmdText.Append("CREATE TABLE Qualification_Report_Table(")
            cmdText.Append("[id] AUTOINCREMENT, ")
            cmdText.Append("[Data] longtext, ")
            cmdText.Append("[PortraitOrLandscape] integer)")
            db.Execute(cmdText.ToString)


            operation = Lt("Weight Report Table")
            If db.DoesTableExist(WEIGHT_REPORT_TABLE) Then db.Execute("Drop table Weight_Report_Table")
            cmdText.Clear()
            cmdText.Append("CREATE TABLE Weight_Report_Table(")
            cmdText.Append("[id] AUTOINCREMENT, ")
            cmdText.Append("[Data] longtext, ")
            cmdText.Append("[PortraitOrLandscape] integer)")
            db.Execute(cmdText.ToString)


            operation = Lt("Manifest Report Table")
            If db.DoesTableExist(MANIFEST_REPORT_TABLE) Then db.Execute("Drop table Manifest_Report_Table")

            cmdText.Clear()
            cmdText.Append("CREATE TABLE Manifest_Report_Table(")
            cmdText.Append("[id] AUTOINCREMENT, ")
            cmdText.Append("[Data] longtext, ")
            cmdText.Append("[PortraitOrLandscape] integer)")
            db.Execute(cmdText.ToString)


            operation = Lt("Production Report Table")
            If db.DoesTableExist(PRODUCTION_REPORT_TABLE) Then db.Execute("Drop table Production_Report_Table")
            cmdText.Clear()
            cmdText.Append("CREATE TABLE Production_Report_Table(")
            cmdText.Append("[id] AUTOINCREMENT, ")
            cmdText.Append("[Data] longtext, ")
            cmdText.Append("[PortraitOrLandscape] integer)")
            db.Execute(cmdText.ToString)


            operation = Lt("Statement of Mailing Table")
            If db.DoesTableExist(US_MAILING_SUMMARY_REPORT_TABLE) Then db.Execute("Drop Table US_Mailing_Summary_Report_Table")

            cmdText.Clear()
            cmdText.Append("CREATE TABLE US_Mailing_Summary_Report_Table(")
            cmdText.Append("[id] AUTOINCREMENT, ")
            cmdText.Append("[Data] longtext, ")
            cmdText.Append("[PortraitOrLandscape] integer)")
            db.Execute(cmdText.ToString)


            operation = Lt("Sub Sort Details Table")
            ' SubSortDetails, Label_List_Table, DeliveryStatistics and ZoneInfo are only created
            ' here, empty; this method writes no rows into them.
            If db.DoesTableExist("SubSortDetails") Then db.Execute("Drop table SubSortDetails")

            cmdText.Clear()
            cmdText.Append("CREATE TABLE SubSortDetails(")
            cmdText.Append("[sortNumber] integer, ")
            cmdText.Append("[mailClass] varchar(20), ")
            cmdText.Append("[sortType] integer, ")
            cmdText.Append("[pieceType] varchar(30), ")
            cmdText.Append("[BundleMin] integer, ")
            cmdText.Append("[BundleMax] integer, ")
            cmdText.Append("[EntryLevel] varchar(20), ")
            cmdText.Append("[EntryZip] varchar(20), ")
            cmdText.Append("[EntryFacility] varchar(100), ")
            cmdText.Append("[DEntryDDU] varchar(255), ")
            cmdText.Append("[DEntrySCF] varchar(255), ")
            cmdText.Append("[DEntryADC] varchar(255), ")
            cmdText.Append("[DEntryASF] varchar(255), ")
            cmdText.Append("[DEntryNDC] varchar(255))")
            db.Execute(cmdText.ToString)


            operation = Lt("Job Sort Details Table")
            If db.DoesTableExist("Job_Sort_Details") Then db.Execute("Drop table Job_Sort_Details")

            cmdText.Clear()
            ' Job_Sort_Details gets exactly one row below. The INSERT names every column
            ' explicitly, so its column order need not follow the order declared here.
            cmdText.Append("CREATE TABLE Job_Sort_Details(")
            cmdText.Append("[MailClass] integer, ")
            cmdText.Append("[PieceType] varchar(50), ")
            cmdText.Append("[PieceWeight] double, ")
            cmdText.Append("[PieceThick] double, ")
            cmdText.Append("[PieceLength] double, ")
            cmdText.Append("[PieceHeight] double, ")
            cmdText.Append("[OriginZip] varchar(15), ")
            cmdText.Append("[OriginCity] varchar(50), ")
            cmdText.Append("[OriginState] varchar(3), ")
            cmdText.Append("[BMCEntry] varchar(255), ")
            cmdText.Append("[ID] integer, ")
            cmdText.Append("[Presort_Automation] varchar(50), ")
            cmdText.Append("[MailingDate] varchar(10), ")
            cmdText.Append("[PieceCount] integer, ")
            cmdText.Append("[TraySize1Max] integer, ")
            cmdText.Append("[TraySize1Min] integer, ")
            cmdText.Append("[TraySize2Max] integer, ")
            cmdText.Append("[TraySize2Min] integer, ")
            cmdText.Append("[BundleMax] integer, ")
            cmdText.Append("[BundleMin] integer, ")
            cmdText.Append("[DBMC] bit, ")
            cmdText.Append("[DSCF] bit, ")
            cmdText.Append("[PercentAdvertising] double, ")
            cmdText.Append("[ScienceAndAgriculture] varchar(4), ")
            cmdText.Append("[PeriodicalNews] varchar(10), ")
            cmdText.Append("[ProfitNonProfit] varchar(15))")
            db.Execute(cmdText.ToString)

            operation = Lt("Label List Table")
            If db.DoesTableExist(LABEL_LIST_TABLE) Then db.Execute("Drop table Label_List_Table")

            cmdText.Clear()
            cmdText.Append("CREATE TABLE Label_List_Table (")
            cmdText.Append("[Location] varchar(255), ")
            cmdText.Append("[Table_Name] varchar(255))")
            db.Execute(cmdText.ToString)

            operation = Lt("Delivery Statistcs Table")
            If db.DoesTableExist(DELIVERY_STATISTICS_TABLE) Then db.Execute("Drop table " & DELIVERY_STATISTICS_TABLE)

            cmdText.Clear()
            cmdText.Append("CREATE TABLE DeliveryStatistics (")
            cmdText.Append("[CarrierRoute] varchar(12), ")
            cmdText.Append("[RouteResidential] integer, ")
            cmdText.Append("[RouteTotal] integer, ")
            cmdText.Append("[SortResidential] integer, ")
            cmdText.Append("[SortTotal] integer)")
            db.Execute(cmdText.ToString)


            operation = Lt("Add Job Details Records")
            Dim tPieceCount As Integer = 0
            ' Counts the rows of addlist to store as PieceCount, read from the cc alias; if the
            ' reader yields no row the count stays 0. A missing addlist makes the command throw,
            ' ending the method with this step's message.
            Using cmd As New OleDb.OleDbCommand("SELECT count(*) as cc FROM addlist", db.connection)
                Using rdr As OleDb.OleDbDataReader = cmd.ExecuteReader
                    If rdr.Read Then tPieceCount = FVI(rdr, "cc")
                End Using
            End Using

            cmdText.Clear()
            cmdText.Append("INSERT INTO JOB_SORT_DETAILS ([mailClass],[PieceType],[PieceWeight],[PieceThick],")
            cmdText.Append("[PieceLength],[PieceHeight],[OriginZip],[OriginCity],[OriginState],[MailingDate],[PieceCount],")
            cmdText.Append("[TraySize1Max],[TraySize1Min],[TraySize2Max],[TraySize2Min],[PercentAdvertising],[ScienceAndAgriculture],")
            cmdText.Append("[BundleMax],[BundleMin],[PeriodicalNews],[Presort_Automation],[ProfitNonProfit],")
            cmdText.Append("[BMCEntry],[ID],[DBMC],[DSCF]) VALUES (")
            cmdText.Append("@fvmailClass,@fvPieceType,@fvPieceWeight,@fvPieceThick,@fvPieceLength,@fvPieceHeight,")
            cmdText.Append("@fvOriginZip,@fvOriginCity,@fvOriginState,@fvMailingDate,@fvPieceCount,@fvTraySize1Max,")
            cmdText.Append("@fvTraySize1Min,@fvTraySize2Max,@fvTraySize2Min,@fvPercentAdvertising,@fvScienceAndAgriculture,")
            cmdText.Append("@fvBundleMax,@fvBundleMin,@fvPeriodicalNews,@fvPresort_Automation,@fvProfitNonProfit,")
            cmdText.Append("@fvBMCEntry,@fvID,@fvDBMC,@fvDSCF)")

            ' OleDb binds parameters by position, not by name, so the Add calls must follow the
            ' order of the placeholders in VALUES. The @fv names only label them, and one extra or
            ' missing Add shifts every later value into the wrong column.
            Using cmd As New OleDb.OleDbCommand(cmdText.ToString, db.connection)
                cmd.Parameters.Clear()
                cmd.Parameters.Add("@fvmailClass", OleDb.OleDbType.Integer).Value = soptions.MailClass
                cmd.Parameters.Add("@fvPieceType", OleDb.OleDbType.VarWChar).Value = soptions.PieceType
                cmd.Parameters.Add("@fvPieceWeight", OleDb.OleDbType.Double).Value = soptions.PieceWeight
                cmd.Parameters.Add("@fvPieceThick", OleDb.OleDbType.Double).Value = soptions.PieceThickness
                cmd.Parameters.Add("@fvPieceLength", OleDb.OleDbType.Double).Value = soptions.PieceLength
                cmd.Parameters.Add("@fvPieceHeight", OleDb.OleDbType.Double).Value = soptions.PieceHeight
                cmd.Parameters.Add("@fvOriginZip", OleDb.OleDbType.VarWChar).Value = soptions.OrigZip
                cmd.Parameters.Add("@fvOriginCity", OleDb.OleDbType.VarWChar).Value = soptions.OrigCity
                cmd.Parameters.Add("@fvOriginState", OleDb.OleDbType.VarWChar).Value = soptions.OrigState
                ' The date is the current day; in a .NET custom format each '/' is replaced by the
                ' current culture's date separator.
                cmd.Parameters.Add("@fvMailingDate", OleDb.OleDbType.VarWChar).Value = Now.ToString("yyyy/MM/dd")
                cmd.Parameters.Add("@fvPieceCount", OleDb.OleDbType.Integer).Value = tPieceCount
                ' Groups(1) and Groups(2) supply the two tray size limits, and Groups(0) below
                ' supplies the bundle limits, so the options must hold at least three groups.
                cmd.Parameters.Add("@fvTraySize1Max", OleDb.OleDbType.Integer).Value = soptions.Groups(1).Max
                cmd.Parameters.Add("@fvTraySize1Min", OleDb.OleDbType.Integer).Value = soptions.Groups(1).Min
                cmd.Parameters.Add("@fvTraySize2Max", OleDb.OleDbType.Integer).Value = soptions.Groups(2).Max
                cmd.Parameters.Add("@fvTraySize2Min", OleDb.OleDbType.Integer).Value = soptions.Groups(2).Min
                cmd.Parameters.Add("@fvPercentAdvertising", OleDb.OleDbType.Double).Value = soptions.PercentAdvertising
                cmd.Parameters.Add("@fvScienceAndAgriculture", OleDb.OleDbType.VarWChar).Value = soptions.ScienceOfAgriculture
                cmd.Parameters.Add("@fvBundleMax", OleDb.OleDbType.Integer).Value = soptions.Groups(0).Max
                cmd.Parameters.Add("@fvBundleMin", OleDb.OleDbType.Integer).Value = soptions.Groups(0).Min
                cmd.Parameters.Add("@fvPeriodicalNews", OleDb.OleDbType.VarWChar).Value = CStr(soptions.News)

                ' Exactly one of these three lines adds @fvPresort_Automation: co-traying takes
                ' precedence, then presorted, otherwise automation. That keeps the positional
                ' count intact.
                If soptions.CoTraying Then cmd.Parameters.Add("@fvPresort_Automation", OleDb.OleDbType.VarWChar).Value = Le("CO-TRAY")
                If Not soptions.CoTraying Then If soptions.Presorted Then cmd.Parameters.Add("@fvPresort_Automation", OleDb.OleDbType.VarWChar).Value = Le("PRESORT")
                If Not soptions.CoTraying Then If Not soptions.Presorted Then cmd.Parameters.Add("@fvPresort_Automation", OleDb.OleDbType.VarWChar).Value = Le("AUTOMATION")

                ' Only mail class 101 can be stored as non-profit. Class 101 with a
                ' Profit_nonProfit other than PROFIT (case ignored) jumps to nonProfit. Every
                ' other class, and 101 with PROFIT, falls through to the PROFIT line and jumps
                ' past the non-profit one. Example: class 100 with NON_PROFIT still stores PROFIT.
                If soptions.MailClass = 101 Then If soptions.Profit_nonProfit <> Lt("PROFIT") Then GoTo nonProfit
                cmd.Parameters.Add("@fvProfitNonProfit", OleDb.OleDbType.VarWChar).Value = Lt("PROFIT")
                GoTo skipNon
nonProfit:
                cmd.Parameters.Add("@fvProfitNonProfit", OleDb.OleDbType.VarWChar).Value = Lt("NON_PROFIT")
skipNon:
                ' BMCEntry is always stored as null, ID as 1, and DBMC and DSCF as false, whatever
                ' the options hold.
                cmd.Parameters.Add("@fvBMCEntry", OleDb.OleDbType.VarWChar).Value = DBNull.Value
                cmd.Parameters.Add("@fvID", OleDb.OleDbType.Integer).Value = 1
                cmd.Parameters.Add("@fvDBMC", OleDb.OleDbType.Boolean).Value = False
                cmd.Parameters.Add("@fvDSCF", OleDb.OleDbType.Boolean).Value = False
                cmd.ExecuteNonQuery()

                operation = Lt("Adding zip code index to data list")
                ' Indexes addlist by ZIP after its rows were counted. The remaining steps sit
                ' inside the Using block of the insert command but no longer use it.
                db.CreateIndex("addlist", "ZIP", "ZIP_INDEX", False)

                operation = Lt("Zone Info Table")
                If db.DoesTableExist(ZONEINFO_TABLE) Then db.Execute("Drop table ZoneInfo")

                cmdText.Clear()
                cmdText.Append("CREATE TABLE ZoneInfo (")
                cmdText.Append("[AUTO_ID] AUTOINCREMENT, ")
                cmdText.Append("[DDU] integer, ")
                cmdText.Append("[DSCF] integer, ")
                cmdText.Append("[DADC] integer, ")
                cmdText.Append("[Z1] integer, ")
                cmdText.Append("[Z2] integer, ")
                cmdText.Append("[Z3] integer, ")
                cmdText.Append("[Z4] integer, ")
                cmdText.Append("[Z5] integer, ")
                cmdText.Append("[Z6] integer, ")
                cmdText.Append("[Z7] integer, ")
                cmdText.Append("[Z8] integer)")
                db.Execute(cmdText.ToString)


                operation = Lt("Qual_Report_Body Table")
                If db.DoesTableExist(QUAL_REPORT_BODY_TABLE) Then db.Execute("Drop table " & QUAL_REPORT_BODY_TABLE)

                cmdText.Clear()
                ' Qual_Report_Body starts with fixed columns; the integer count columns that
                ' follow vary with the options, and PRICE_SUM closes the statement.
                cmdText.Append("CREATE TABLE Qual_Report_Body (")
                cmdText.Append("[AUTO_ID] AUTOINCREMENT, ")
                cmdText.Append("[ENTRYSORT] integer, ")
                cmdText.Append("[bundleSortNumber] integer, ")
                cmdText.Append("[containerSortNumber] integer, ")
                cmdText.Append("[PALLET_ID] integer, ")
                cmdText.Append("[ORDER_REPORT] integer, ")
                cmdText.Append("[BundleNum] integer, ")
                cmdText.Append("[BundlePartNum] integer, ")
                cmdText.Append("[firm] varchar(100), ")
                cmdText.Append("[TRAY_NUM] integer, ")
                cmdText.Append("[TRAY_SIZE] integer, ")
                cmdText.Append("[PIECE_COUNT] integer, ")
                cmdText.Append("[PIECE_FIRST_ID] integer, ")
                cmdText.Append("[PIECE_LAST_ID] integer, ")
                cmdText.Append("[TRAY_LEVEL] varchar(100), ")
                cmdText.Append("[Tray_DEST] varchar(100), ")
                cmdText.Append("[Bundle_Dest] varchar(100), ")
                cmdText.Append("[Piece_Dest] varchar(100), ")
                cmdText.Append("[Piece_Zip] varchar(100), ")
                cmdText.Append("[BunType] varchar(100), ")
                cmdText.Append("[ReducedOverflow] varchar(100), ")
                cmdText.Append("[Zone] varchar(100), ")
                cmdText.Append("[CRPiecesBusMailed] integer, ")
                cmdText.Append("[CRPiecesResMailed] integer, ")
                cmdText.Append("[CRTotalDelivery] integer, ")
                cmdText.Append("[CRResidentialDelivery] integer, ")
                cmdText.Append("[CQTID] varchar(100), ")
                cmdText.Append("[MailStreamSplitIndicator] varchar(100), ")
                cmdText.Append("[group_Pack_Indicator] varchar(100), ")
                ' Holds the count columns already added as a '|'-joined string so that no column
                ' is defined twice. Contains tests substrings, so a name that appears inside any
                ' listed name counts as present.
                Dim qrbColumnList As String = String.Empty

                ' For simple co-trayed class 100 flats the four B columns come first; the list is
                ' still empty here, so all four are added. The list is updated only after the four
                ' appends.
                If soptions.SimpleCotrayed And soptions.MailClass = 100 And soptions.PieceType = "FLAT" Then
                    If Not qrbColumnList.Contains("5B") Then cmdText.Append("[5B] integer DEFAULT 0, ")
                    If Not qrbColumnList.Contains("3B") Then cmdText.Append("[3B] integer DEFAULT 0, ")
                    If Not qrbColumnList.Contains("AB") Then cmdText.Append("[AB] integer DEFAULT 0, ")
                    If Not qrbColumnList.Contains("MB") Then cmdText.Append("[MB] integer DEFAULT 0, ")
                    qrbColumnList &= "|5B|3B|AB|MB"
                End If

                ' Checked in order, none of these fifteen names occurs inside an earlier one (the
                ' 5B to MB entries are skipped if the block above already added them). So each
                ' ends up once as an integer column defaulting to 0.
                Dim letterColumnList() As String = {"5B", "3B", "AB", "MB", "5D", "3D", "MD", "PRESORT", "SP",
                                                    "CR", "AD", "SB", "SD", "NDC", "MNDC"}
                For Each tstr As String In letterColumnList
                    If Not String.IsNullOrWhiteSpace(tstr) Then
                        If Not qrbColumnList.Contains(tstr) Then cmdText.Append("[" & tstr & "] integer DEFAULT 0, ") : qrbColumnList &= "|" & tstr
                        If soptions.SimpleCotrayed OrElse soptions.Merged Then
                            ' When co-trayed or merged, a name whose second letter is D also gets
                            ' its first letter plus B. For 5D, 3D, MD, AD and SD that B column
                            ' already exists and is skipped. NDC yields NB, a column added nowhere
                            ' else. Every entry has at least two characters, so index 1 always
                            ' exists.
                            If "D"c = tstr.ToCharArray()(1) Then
                                tstr = tstr.Substring(0, 1) & "B"
                                If Not qrbColumnList.Contains(tstr) Then cmdText.Append("[" & tstr & "] integer DEFAULT 0, ") : qrbColumnList &= "|" & tstr
                            End If
                        End If
                    End If
                Next
                ' FB, BB and BS are appended without checking qrbColumnList; the list never holds
                ' those names, so they cannot clash.
                If soptions.FirmBundleMin > 0 Then cmdText.Append("[FB] integer DEFAULT 0, ")

                ' In-county jobs add BB for automation or co-trayed options and BS for machinable,
                ' non-machinable, presort or co-trayed ones, so co-trayed gets both.
                If soptions.UsInCounty Then
                    If soptions.SimpleAutomation OrElse soptions.SimpleCotrayed Then cmdText.Append("[BB] integer DEFAULT 0, ")
                    If soptions.SimpleMachinable OrElse soptions.SimpleNonMachinable OrElse soptions.SimplePresort OrElse soptions.SimpleCotrayed Then
                        cmdText.Append("[BS] integer DEFAULT 0, ")
                    End If
                End If

                ' CR is always in qrbColumnList after the loop, so only WS, HDP and HD are added
                ' here. These three are not recorded in the list, which is why HD is still added
                ' although HDP contains it.
                If soptions.SimpleCarrierRoute OrElse soptions.SimpleCarrierRouteAutomation OrElse soptions.SimpleCarrierRouteMachinable Or soptions.SimpleCarrierRouteNonMachinable Then
                    If Not qrbColumnList.Contains("CR") Then cmdText.Append("[CR] integer DEFAULT 0, ")
                    If Not qrbColumnList.Contains("WS") Then cmdText.Append("[WS] integer DEFAULT 0, ")
                    If Not qrbColumnList.Contains("HDP") Then cmdText.Append("[HDP] integer DEFAULT 0, ")
                    If Not qrbColumnList.Contains("HD") Then cmdText.Append("[HD] integer DEFAULT 0, ")
                End If
                ' PRICE_SUM is the only definition without a trailing comma and ends the
                ' statement, so any new column must be appended before it.
                cmdText.Append("[PRICE_SUM] double)")
                db.Execute(cmdText.ToString)
            End Using

        Catch ex As Exception
            ' Every step's exception lands here; the message ends with the step name held in
            ' operation.
            Return Lt("Failed generating US Sort tables: ") & operation
        End Try
        Return ""
    End Function

    ''' <summary>
    ''' Builds an HTML table with Entry Level, Facility, Zip Area and Potential Drop Ship Pieces
    ''' columns from a string made of a leading P, one skipped character, then '|'-separated pairs
    ''' of entry level and records. Records are split by '*', each holding zip, facility and count
    ''' separated by commas. Example: 'P|DSCF|123,ABC,40*456,DEF,12|DNDC|789,GHI,5' gives two white
    ''' DSCF rows and one grey DNDC row.
    ''' </summary>
    Public Function GenerateHTMLReport(raw As String) As String

        Dim htmlString As String = "<html><body><table style='border-collapse:collapse;border:1px solid black'><tr><th style='border:1px solid black;padding:5px;'>Entry Level</th><th style='border:1px solid black;padding:5px;'>Facility</th><th style='border:1px solid black;padding:5px;'>Zip Area</th><th style='border:1px solid black;padding:5px;'>Potential Drop Ship Pieces</th></tr>"

        ' Under Option Compare Text a lowercase p also matches. For any other first character, or
        ' an empty input, only the opening markup and the header row are returned, without closing
        ' tags.
        If Mid(raw, 1, 1) = "P" Then
            Dim mainSplit() As String = Split(Mid(raw, 3), "|")
            ' Steps by two over the entry-level/records pairs. An odd number of '|' pieces, for
            ' example from a trailing '|', makes mainSplit(x + 1) index past the end and throw.
            For x As Integer = 0 To mainSplit.Length - 1 Step 2
                Dim bySFacility() As String = Split(mainSplit(x + 1), "*")
                For y As Integer = 0 To bySFacility.Length - 1
                    Dim pieces() As String
                    ' Empty record segments, such as one left by a trailing '*', are skipped.
                    If bySFacility(y) <> "" Then
                        pieces = Split(bySFacility(y), ",")
                        ' Only records with exactly three comma fields produce a row; a record
                        ' with two or four fields is dropped without notice.
                        If pieces.Length - 1 = 2 Then
                            ' Shading alternates per entry level, not per row: (x \ 2) Mod 2 is 0
                            ' for the first, third and later odd-numbered pairs, giving white, and
                            ' 1 otherwise, giving grey. Field 1 fills Facility and field 0 fills
                            ' Zip Area, the reverse of their order in the record.
                            htmlString &= "<tr style='background-color:#" & IIf((x \ 2) Mod 2 = 0, "FFFFFF", "DDDDDD").ToString & "'>" & _
                                "<td style='border:1px solid black;padding:5px;'>" & mainSplit(x) & "</td>" &
                                "<td style='border:1px solid black;padding:5px;'>" & pieces(1) & "</td>" &
                                "<td style='border:1px solid black;padding:5px;'>" & pieces(0) & "</td>" &
                                "<td style='border:1px solid black;padding:5px;'>" & pieces(2) & "</td></tr>"
                        End If
                    End If
                Next
            Next
            ' The closing tags are appended only on this branch.
            htmlString &= "</table></body></html>"
        End If

        Return htmlString
    End Function
End Module
