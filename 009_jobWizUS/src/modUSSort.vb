' Builds the working schema for a US presort job and renders a drop-ship summary string as an HTML
' table. CreateUSSortTables drops and recreates, in a fixed order, the tray, bundle, pallet,
' report, detail, label, statistics, zone and qualification-body tables using the Access (Jet) SQL
' dialect over OleDb. It then seeds Job_Sort_Details with one row drawn from the sort options plus
' the row count of addlist. It also adds optional integer columns to Qual_Report_Body according to
' those options. The public constants give the table and column names used in that SQL, and
' GenerateHTMLReport is independent of the database work.
Imports System.Text
Imports jobWizUS.modGlobals
Imports jobWizUS.modMailingStatement
Imports jobWizUS.modUSGlobals
Imports jobWizUS.clsUSSortGroup.MailClass
Imports jobWizUS.clsUSSortGroup.PieceType

''' <summary>
''' Every member is Public, so these table and column names are available project-wide. Each string
''' must match, character for character, the name used in the CREATE TABLE text below.
''' </summary>
Module modUSSort

    ''' <summary>
    ''' Postage-type keys, one per mail class name. They are compared as opaque strings, so the
    ''' exact text matters.
    ''' </summary>
    Public Const POSTAGE_BPM As String = "BoundPrintedMatted_K"
    Public Const POSTAGE_FCM As String = "FirstClass_K"
    Public Const POSTAGE_STD As String = "Standard_K"
    Public Const POSTAGE_PER As String = "Periodical_K"

    ''' <summary>
    ''' Periodical pricing keys, one for each container level: bundle, tray and pallet.
    ''' </summary>
    Public Const POSTAGE_PER_BUNDLE As String = "PERIODICALS_BUNDLE_PRICING_K"
    Public Const POSTAGE_PER_TRAY As String = "PERIODICALS_TRAY_PRICING_K"
    Public Const POSTAGE_PER_PALLET As String = "PERIODICALS_PALLET_PRICING_K"

    ''' <summary>
    ''' Each value matches a column created below; for example SORT_NUMBER_BUNDLE is the Bundle
    ''' table's bundleSortNumber and SORT_NUMBER_CONTAINER its containerSortNumber.
    ''' </summary>
    Public Const COLUMN_ENTRY_SORT As String = "ENTRYSORT"
    Public Const SORT_NUMBER     As String = "sortNumber"
    Public Const SORT_NUMBER_CONTAINER     As String = "containerSortNumber"
    Public Const SORT_NUMBER_BUNDLE     As String = "bundleSortNumber"
    Public Const ORDER_REPORT As String = "ORDER_REPORT"

    ''' <summary>
    ''' Same text as the TRAY_NUM column, which exists in Tray, Bundle and Qual_Report_Body alike.
    ''' </summary>
    Public Const tray_num As String = "TRAY_NUM"
    Public Const CONST_BUNDLE_NUM As String = "BundleNum"

    ''' <summary>
    ''' TRAY_RATE_LEVEL holds the same string as RATE_LEVEL further down, so both constants address
    ''' the one Rate_Level column.
    ''' </summary>
    Public Const TABLE_TRAY As String = "TRAY"
    Public Const TRAY_SIZE As String = "TRAY_SIZE"
    Public Const TRAY_ORIGIN As String = "TRAY_ORIGIN"
    Public Const container_type As String = "CONTAINER_TYPE"
    Public Const TRAY_LEVEL As String = "TRAY_LEVEL"
    Public Const TRAY_LEVEL_CODE As String = "TRAY_LEVEL_CODE"
    Public Const TRAY_ZIP As String = "TRAY_ZIP"
    Public Const PKG_DEST As String = "PKG_DEST"
    Public Const TRAY_RATE_LEVEL As String = "Rate_Level"
    Public Const LABEL_LIST_SOURCE As String = "Label_List_Source"

    ''' <summary>
    ''' PRESORT_PIECES is a column of Tray, Bundle and Pallet alike, so one constant serves all
    ''' three tables.
    ''' </summary>
    Public Const TABLE_BUNDLE As String = "BUNDLE"
    Public Const PRESORT_PIECES As String = "PRESORT_PIECES"
    Public Const BUNDLES_PER_TRAY As String = "BUNDLES_PER_TRAY"
    Public Const TRAY_LINE1 As String = "TRAY_LINE1"

    ''' <summary>
    ''' Display names for piece types. CreateUSSortTables tests PieceType against the literal
    ''' "FLAT", not against these constants.
    ''' </summary>
    Public Const PIECE_TYPE_LETTER As String = "Letter"
    Public Const PIECE_TYPE_CARD As String = "Card"
    Public Const PIECE_TYPE_FLAT As String = "Flat"
    Public Const PIECE_TYPE_IRREGULAR_PARCEL As String = "Irregular Parcel"
    Public Const PIECE_TYPE_MACHINABLE_PARCEL As String = "Machinable Parcel"
    Public Const PIECE_TYPE_NOT_FLAT_MACHINABLE As String = "Not Flat Machinable"

    ''' <summary>
    ''' QUAL_REPORT_BODY_TABLE here and QUAL_REPORT_BODY further down hold the same table name.
    ''' </summary>
    Public Const LABEL_LIST_TABLE As String = "Label_List_Table"
    Public Const DELIVERY_STATISTICS_TABLE As String = "DeliveryStatistics"
    Public Const ZONEINFO_TABLE As String = "ZoneInfo"
    Public Const QUAL_REPORT_BODY_TABLE As String = "Qual_Report_Body"
    ''' <summary>
    ''' Single-letter codes compared as given; they must stay distinct from one another.
    ''' </summary>
    Public Const VENDOR_SATURATION As String = "A"
    Public Const VENDOR_HIGH_DENSITY As String = "B"
    Public Const VENDOR_BASIC As String = "C"

    ''' <summary>
    ''' The qualification, weight, manifest, production and mailing-summary tables created below
    ''' share one id/Data/PortraitOrLandscape layout. OUTSIDE_COUNTY_REPORT, POSTAGE_STATEMENT_TABLE
    ''' and DROP_SHIPMENT_TABLE are not created in this module.
    ''' </summary>
    Public Const QUAL_REPORT_TABLE As String = "Qualification_Report_Table"
    Public Const MANIFEST_REPORT_TABLE As String = "Manifest_Report_Table"
    Public Const WEIGHT_REPORT_TABLE As String = "Weight_Report_Table"
    Public Const PRODUCTION_REPORT_TABLE As String = "Production_Report_Table"
    Public Const QUAL_REPORT_BODY As String = "Qual_Report_Body"
    Public Const OUTSIDE_COUNTY_REPORT As String = "Outside_County_Report"
    Public Const US_MAILING_SUMMARY_REPORT_TABLE As String = "US_Mailing_Summary_Report_Table"
    Public Const POSTAGE_STATEMENT_TABLE As String = "Postage_Statement_Table"
    Public Const DROP_SHIPMENT_TABLE As String = "Drop_Shipment_Table"

    ''' <summary>
    ''' Pallet_ID is the primary key of Pallet and also a plain column in Tray, Bundle and
    ''' Qual_Report_Body, which is how those rows point at a pallet.
    ''' </summary>
    Public Const PALLET_TABLE As String = "Pallet"
    Public Const PALLET_ID As String = "Pallet_ID"
    Public Const PALLET_REALLOC_LEVEL As String = "Pallet_Realloc_Level"

    Public Const PALLET_LINE1 As String = "Pallet_line1"
    Public Const PALLET_LINE2 As String = "Pallet_line2"

    Public Const PALLET_LEVEL As String = "Pallet_Level"
    Public Const PALLET_LEVEL_CODE As String = "Pallet_Level_Code"
    Public Const PALLET_DEST As String = "Pallet_Dest"

    ''' <summary>
    ''' Cin_Code, CIN_Verbiage and Tray_process_code are Tray columns, and Group_Pack_Indicator is a
    ''' Bundle column. The two "_Ans" names are not created by CreateUSSortTables.
    ''' </summary>
    Public Const CONT_TRAY_GROUP_ID_ANS As String = "Cont_Tray_Group_ID_Ans"
    Public Const GROUP_PACK_ID_ANS As String = "Group_Pack_ID_Ans"
    Public Const CIN_CODE As String = "Cin_Code"
    Public Const TRAY_PROCESS_CODE As String = "Tray_process_code"
    Public Const CIN_VERBIAGE As String = "CIN_Verbiage"
    Public Const GROUP_PACK_INDICATOR As String = "Group_Pack_Indicator"

    ''' <summary>
    ''' Pricing columns present in both Tray and Bundle. BMC_PRICE exists only in Bundle.
    ''' </summary>
    Public Const RATE_LEVEL As String = "Rate_Level"
    Public Const RATE_CODE As String = "Rate_Code"
    Public Const RATE_CODE_PLUS_ENTRY_POINT As String = "Rate_Code_Entry_Point"
    Public Const ZONE_ANS As String = "Zone_ans"
    Public Const DEST_ENTRY_ANS As String = "Dest_entry_ans"
    Public Const QUAL_PIECE_POST As String = "Qual_piece_postage"
    Public Const FIELD_PRICE As String = "Price"
    Public Const BMC_PRICE As String = "BMC_PRICE"
    ''' <summary>
    ''' One-letter flag values, compared as given.
    ''' </summary>
    Public Const BUNDLE_SORT As String = "P"
    Public Const NO_BUNDLE_SORT As String = "G"
    Public Const ELOT_SEQ As String = "Elot_SequenceNumber"

    Public Const SECONDARY_MAILING As String = "Secondary_Mailing"
    Public Const PRIMARY_MAILING As String = "Primary_Mailing"

    ''' <summary>
    ''' Each table is dropped if present and then created, so a rerun starts from empty tables.
    ''' description is set before every step, so the Catch can name the step that threw. Returns an
    ''' empty string on success and a message on failure. Tables built before a failure remain in
    ''' place. The addlist table must already exist because it is counted and indexed here.
    ''' </summary>
    Public Function CreateUSSortTables(ByRef db As DBOLE, ByRef soptions As USSortOptions) As String
        ' A single builder is reused throughout; every block calls Clear first so no SQL from the
        ' previous table leaks into the next statement.
        Dim sb As New System.Text.StringBuilder
        ' Holds the label of the step in progress. Only the last value assigned before an
        ' exception reaches the caller.
        Dim description = String.Empty
        Try
            'Create Tray table
            description = Lt("Tray Table")
            ' Dropping first makes the call repeatable; without it the CREATE would fail once the
            ' table exists.
            If db.DoesTableExist(TABLE_TRAY) Then db.Execute("Drop table " & TABLE_TRAY)
            sb.Clear()
            sb.Append("CREATE TABLE " & TABLE_TRAY & " (")
            ' id is the AUTOINCREMENT primary key, so inserts into Tray must leave it out of their
            ' column lists.
            sb.Append("[id] AUTOINCREMENT PRIMARY KEY,")

            sb.Append("[ENTRYSORT] integer, ")
            sb.Append("[sortNumber] integer, ")
            sb.Append("[Pallet_ID] integer, ")
            sb.Append("[TRAY_NUM] integer, ")
            sb.Append("[ORDER_REPORT] integer, ")
            sb.Append("[TRAY_ORIGIN] varchar(1), ")
            sb.Append("[TRAY_SIZE] integer, ")
            sb.Append("[CONTAINER_TYPE] varchar(3), ")
            sb.Append("[TRAY_LEVEL] varchar(6), ")
            sb.Append("[TRAY_LEVEL_CODE] integer, ")
            sb.Append("[TRAY_ZIP] varchar(5), ")
            sb.Append("[PKG_DEST] varchar(9), ")
            sb.Append("[PRESORT_PIECES] integer, ")
            sb.Append("[BUNDLES_PER_TRAY] integer, ")
            sb.Append("[TRAY_LINE1] varchar(70), ")
            sb.Append("[Cin_Code] integer, ")
            sb.Append("[CIN_Verbiage] varchar(50), ")
            sb.Append("[Tray_process_code] varchar(5), ")
            sb.Append("[Automation_or_Presort] varchar(25), ")
            sb.Append("[CARRIER_ROUTE] varchar(10), ")
            sb.Append("[Rate_Level] varchar(10), ")
            sb.Append("[MailStreamSplitIndicator] varchar(6), ")
            sb.Append("[Rate_Code] varchar(10), ")
            sb.Append("[Rate_Code_Entry_Point] varchar(17), ")
            sb.Append("[Qual_piece_postage] double, ")
            sb.Append("[Price] double, ")
            sb.Append("[Label_List_Source] varchar(10), ")
            sb.Append("[Dest_entry_ans] varchar(2), ")
            sb.Append("[Barcode] varchar(65), ")
            sb.Append("[convertedBOP] varchar(1), ")
            ' Every earlier column text ends in ", "; the last one must carry the closing
            ' parenthesis instead, or the statement is malformed.
            sb.Append("[DEntryCode] varchar(1))")
            db.Execute(sb.ToString)

            'Create Bundle table
            description = Lt("Bundle Table")
            If db.DoesTableExist(TABLE_BUNDLE) Then db.Execute("Drop table " & TABLE_BUNDLE)
            sb.Clear()
            sb.Append("CREATE TABLE " & TABLE_BUNDLE & "(")
            sb.Append("[ENTRYSORT] integer, ")
            sb.Append("[bundleSortNumber] integer, ")
            sb.Append("[containerSortNumber] integer, ")
            ' Pallet_ID is declared long here, while Tray, Pallet and Qual_Report_Body declare it
            ' integer.
            sb.Append("[Pallet_ID] long, ")
            sb.Append("[ORDER_REPORT] integer, ")
            sb.Append("[TRAY_NUM] integer, ")
            sb.Append("[BundleNum] integer, ")
            sb.Append("[BunSource] varchar(10), ")
            sb.Append("[zip] varchar(5), ")
            sb.Append("[PKG_DEST] varchar(9), ")
            sb.Append("[CARRIER_ROUTE] varchar(10), ")
            sb.Append("[PRESORT_PIECES] integer, ")
            ' BundleNumAuto numbers rows in insertion order. Unlike BundleNum, which is an
            ' ordinary integer column, it cannot be set by inserts, and it is not a key.
            sb.Append("[BundleNumAuto] AUTOINCREMENT, ")
            sb.Append("[Group_Pack_Indicator] varchar(10), ")
            sb.Append("[Automation_or_Presort] varchar(25), ")
            sb.Append("[ReducedOverflow] varchar(5), ")
            sb.Append("[BunType] varchar(50), ")
            sb.Append("[OEL] varchar(75), ")
            sb.Append("[Zone] varchar(2), ")
            sb.Append("[Rate_Level] varchar(10), ")
            sb.Append("[Rate_Code] varchar(10), ")
            sb.Append("[Rate_Code_Entry_Point] varchar(17), ")
            sb.Append("[Qual_piece_postage] double, ")
            sb.Append("[Price] double, ")
            sb.Append("[BMC_PRICE] double, ")
            sb.Append("[MailStreamSplitIndicator] varchar(5), ")
            sb.Append("[Dest_entry_ans] varchar(2), ")
            sb.Append("[Dest_entry_zips] varchar(5), ")
            sb.Append("[ENTRY_RATE] varchar(5), ")
            sb.Append("[Pallet_Realloc_Level] varchar(5), ")
            sb.Append("[Barcode] varchar(65), ")
            sb.Append("[FIRM] varchar(5))")
            db.Execute(sb.ToString)

            '-- Pallet ---
            description = Lt("Pallet Table")
            If db.DoesTableExist(PALLET_TABLE) Then db.Execute("Drop table " & PALLET_TABLE)
            sb.Clear()
            sb.Append("CREATE TABLE " & PALLET_TABLE & "(")
            sb.Append("[ENTRYSORT] integer, ")
            sb.Append("[sortNumber] integer, ")

            ' Because Pallet_ID is the primary key here, inserting the same Pallet_ID twice fails;
            ' in Tray and Bundle duplicates are allowed.
            sb.Append("[Pallet_ID] integer PRIMARY KEY, ")
            sb.Append("[Pallet_line1] varchar(100), ")
            sb.Append("[Pallet_line2] varchar(100), ")
            sb.Append("[MailStreamSplitIndicator] varchar(5), ")
            sb.Append("[Pallet_Level] varchar(100), ")
            sb.Append("[Pallet_Level_Code] integer, ")
            sb.Append("[Pallet_Dest] varchar(100), ")
            sb.Append("[PRESORT_PIECES] integer, ")
            sb.Append("[Price] double, ")
            sb.Append("[ORIGIN] varchar(5), ")
            sb.Append("[Barcode] varchar(65), ")
            sb.Append("[Courtesy] varchar(1), ")
            sb.Append("[DEntryCode] varchar(1))")

            db.Execute(sb.ToString)


            '=============================================================
            '             Report tables
            '=============================================================
            '--Qualification Report----------------------------
            description = Lt("Qualification Report Table")
            ' Each report table stores free text in the longtext Data column plus an orientation
            ' integer. The AUTOINCREMENT id preserves insertion order for reading back.
            If db.DoesTableExist(QUAL_REPORT_TABLE) Then db.Execute("Drop table " & QUAL_REPORT_TABLE)
            sb.Clear()
            sb.Append("CREATE TABLE " & QUAL_REPORT_TABLE & "(")
            sb.Append("[id] AUTOINCREMENT, ")
            sb.Append("[Data] longtext, ")
            sb.Append("[PortraitOrLandscape] integer)")
            db.Execute(sb.ToString)

            '-- Weight Report---
            description = Lt("Weight Report Table")
            If db.DoesTableExist(WEIGHT_REPORT_TABLE) Then db.Execute("Drop table " & WEIGHT_REPORT_TABLE)
            sb.Clear()
            sb.Append("CREATE TABLE " & WEIGHT_REPORT_TABLE & "(")
            sb.Append("[id] AUTOINCREMENT, ")
            sb.Append("[Data] longtext, ")
            sb.Append("[PortraitOrLandscape] integer)")
            db.Execute(sb.ToString)
            '-----------------------------------------------------

            '-- Detail Report
            description = Lt("Manifest Report Table")
            If db.DoesTableExist(MANIFEST_REPORT_TABLE) Then db.Execute("Drop table " & MANIFEST_REPORT_TABLE)
            sb.Clear()
            sb.Append("CREATE TABLE " & MANIFEST_REPORT_TABLE & "(")
            sb.Append("[id] AUTOINCREMENT, ")
            sb.Append("[Data] longtext, ")
            sb.Append("[PortraitOrLandscape] integer)")
            db.Execute(sb.ToString)

            '--Production Report----------------------------
            description = Lt("Production Report Table")
            If db.DoesTableExist(PRODUCTION_REPORT_TABLE) Then db.Execute("Drop table " & PRODUCTION_REPORT_TABLE)
            sb.Clear()
            sb.Append("CREATE TABLE " & PRODUCTION_REPORT_TABLE & "(")
            sb.Append("[id] AUTOINCREMENT, ")
            sb.Append("[Data] longtext, ")
            sb.Append("[PortraitOrLandscape] integer)")
            db.Execute(sb.ToString)
            '-----------------------------------------------------

            ' ----------- US Table --------------------
            'create us mailing summary table

            description = Lt("Statement" & " of " & "Mailing" & " Table")
            If db.DoesTableExist(US_MAILING_SUMMARY_REPORT_TABLE) Then db.Execute("Drop Table " & US_MAILING_SUMMARY_REPORT_TABLE)
            sb.Clear()
            sb.Append("CREATE TABLE " & US_MAILING_SUMMARY_REPORT_TABLE & "(")
            sb.Append("[id] AUTOINCREMENT, ")
            sb.Append("[Data] longtext, ")
            sb.Append("[PortraitOrLandscape] integer)")
            db.Execute(sb.ToString)
            ' ------------------------------------------

            'identify the sort characteristics at sortNumber level
            description = Lt("Sub Sort Details Table")
            ' The name is written as a literal here, so any rename has to touch both the DROP and
            ' the CREATE text.
            If db.DoesTableExist("SubSortDetails") Then db.Execute("Drop table SubSortDetails")
            sb.Clear()
            sb.Append("CREATE TABLE SubSortDetails(")
            sb.Append("[sortNumber] integer, ")
            sb.Append("[mailClass] varchar(20), ")
            sb.Append("[sortType] integer, ")
            sb.Append("[pieceType] varchar(30), ")
            sb.Append("[BundleMin] integer, ")
            sb.Append("[BundleMax] integer, ")
            sb.Append("[EntryLevel] varchar(20), ")
            sb.Append("[EntryZip] varchar(20), ")
            sb.Append("[EntryFacility] varchar(100), ")
            sb.Append("[DEntryDDU] varchar(255), ")
            sb.Append("[DEntrySCF] varchar(255), ")
            sb.Append("[DEntryADC] varchar(255), ")
            sb.Append("[DEntryASF] varchar(255), ")
            sb.Append("[DEntryNDC] varchar(255))")
            db.Execute(sb.ToString)


            'identify impositions for job
            description = Lt("Job Sort Details Table")
            If db.DoesTableExist("Job_Sort_Details") Then db.Execute("Drop table Job_Sort_Details")
            sb.Clear()
            sb.Append("CREATE TABLE Job_Sort_Details(")
            ' MailClass is an integer in this table, while SubSortDetails stores mailClass as
            ' varchar(20).
            sb.Append("[MailClass] integer, ")
            sb.Append("[PieceType] varchar(50), ")
            sb.Append("[PieceWeight] double, ")
            sb.Append("[PieceThick] double, ")
            sb.Append("[PieceLength] double, ")
            sb.Append("[PieceHeight] double, ")
            sb.Append("[OriginZip] varchar(15), ")
            sb.Append("[OriginCity] varchar(50), ")
            sb.Append("[OriginState] varchar(3), ")
            sb.Append("[BMCEntry] varchar(255), ")
            sb.Append("[ID] integer, ")
            sb.Append("[Presort_Automation] varchar(50), ")
            sb.Append("[MailingDate] varchar(10), ")
            sb.Append("[PieceCount] integer, ")
            sb.Append("[TraySize1Max] integer, ")
            sb.Append("[TraySize1Min] integer, ")
            sb.Append("[TraySize2Max] integer, ")
            sb.Append("[TraySize2Min] integer, ")
            sb.Append("[BundleMax] integer, ")
            sb.Append("[BundleMin] integer, ")
            sb.Append("[DBMC] bit, ")                                 'use drop shipping for this BMC entry location
            sb.Append("[DSCF] bit, ")                                 'use drop shipping for this SCF entry location
            sb.Append("[PercentAdvertising] double, ")
            sb.Append("[ScienceAndAgriculture] varchar(4), ")
            sb.Append("[PeriodicalNews] varchar(10), ")
            sb.Append("[ProfitNonProfit] varchar(15))")
            db.Execute(sb.ToString)

            'identify label file to use for this sort
            description = Lt("Label List Table")
            If db.DoesTableExist(LABEL_LIST_TABLE) Then db.Execute("Drop table " & LABEL_LIST_TABLE)
            sb.Clear()
            sb.Append("CREATE TABLE Label_List_Table (")
            sb.Append("[Location] varchar(255), ")
            sb.Append("[Table_Name] varchar(255))")
            db.Execute(sb.ToString)

            'identify statistics for each carrier route
            description = Lt("Delivery Statistcs Table")
            If db.DoesTableExist(DELIVERY_STATISTICS_TABLE) Then db.Execute("Drop table " & DELIVERY_STATISTICS_TABLE)
            sb.Clear()
            sb.Append("CREATE TABLE " & DELIVERY_STATISTICS_TABLE & " (")
            sb.Append("[CarrierRoute] varchar(12), ")
            sb.Append("[RouteResidential] integer, ")
            sb.Append("[RouteTotal] integer, ")
            sb.Append("[SortResidential] integer, ")
            sb.Append("[SortTotal] integer)")
            db.Execute(sb.ToString)

            'initialize job details table
            description = Lt("Add Job Details Records")
            Dim rczip As Integer = 0
            ' The row count of addlist becomes PieceCount. If no row is read, rczip stays 0. A
            ' missing addlist throws, and the failure then reports "Add Job Details Records".
            Dim countCommand As New OleDb.OleDbCommand("SELECT count(*) as cc FROM addlist", db.connection)
            ' The Using blocks dispose the reader and command before the insert runs on the same
            ' connection.
            Using countCommand
                Using reader As OleDb.OleDbDataReader = countCommand.ExecuteReader
                    If reader.Read Then
                        rczip = FVI(reader, "cc")
                    End If
                End Using
            End Using

            sb.Clear()
            ' The column list and the VALUES placeholders below appear in the same order, one for
            ' one, 26 of each.
            sb.Append("INSERT INTO JOB_SORT_DETAILS ([mailClass],[PieceType],[PieceWeight],[PieceThick],")
            sb.Append("[PieceLength],[PieceHeight],[OriginZip],[OriginCity],[OriginState],[MailingDate],[PieceCount],")
            sb.Append("[TraySize1Max],[TraySize1Min],[TraySize2Max],[TraySize2Min],[PercentAdvertising],[ScienceAndAgriculture],")
            sb.Append("[BundleMax],[BundleMin],[PeriodicalNews],[Presort_Automation],[ProfitNonProfit],")
            sb.Append("[BMCEntry],[ID],[DBMC],[DSCF]) VALUES (")
            sb.Append("@fvmailClass,@fvPieceType,@fvPieceWeight,@fvPieceThick,@fvPieceLength,@fvPieceHeight,")
            sb.Append("@fvOriginZip,@fvOriginCity,@fvOriginState,@fvMailingDate,@fvPieceCount,@fvTraySize1Max,")
            sb.Append("@fvTraySize1Min,@fvTraySize2Max,@fvTraySize2Min,@fvPercentAdvertising,@fvScienceAndAgriculture,")
            sb.Append("@fvBundleMax,@fvBundleMin,@fvPeriodicalNews,@fvPresort_Automation,@fvProfitNonProfit,")
            sb.Append("@fvBMCEntry,@fvID,@fvDBMC,@fvDSCF)")

            ' OleDb binds parameters by position, not by name, so each Add must follow placeholder
            ' order. The If branches below each add exactly one parameter to keep that alignment.
            Using sqlInsert As New OleDb.OleDbCommand(sb.ToString, db.connection)
                sqlInsert.Parameters.Clear()
                sqlInsert.Parameters.Add("@fvmailClass", OleDb.OleDbType.Integer).Value = soptions.MailClass
                sqlInsert.Parameters.Add("@fvPieceType", OleDb.OleDbType.VarWChar).Value = soptions.PieceType
                sqlInsert.Parameters.Add("@fvPieceWeight", OleDb.OleDbType.Double).Value = soptions.PieceWeight
                sqlInsert.Parameters.Add("@fvPieceThick", OleDb.OleDbType.Double).Value = soptions.PieceThickness
                sqlInsert.Parameters.Add("@fvPieceLength", OleDb.OleDbType.Double).Value = soptions.PieceLength
                sqlInsert.Parameters.Add("@fvPieceHeight", OleDb.OleDbType.Double).Value = soptions.PieceHeight
                sqlInsert.Parameters.Add("@fvOriginZip", OleDb.OleDbType.VarWChar).Value = soptions.OrigZip
                sqlInsert.Parameters.Add("@fvOriginCity", OleDb.OleDbType.VarWChar).Value = soptions.OrigCity
                sqlInsert.Parameters.Add("@fvOriginState", OleDb.OleDbType.VarWChar).Value = soptions.OrigState
                ' In a .NET custom format "/" becomes the current culture's date separator. The
                ' result is 10 characters when that separator is one character, which fits
                ' varchar(10).
                sqlInsert.Parameters.Add("@fvMailingDate", OleDb.OleDbType.VarWChar).Value = Now.ToString("yyyy/MM/dd")
                sqlInsert.Parameters.Add("@fvPieceCount", OleDb.OleDbType.Integer).Value = rczip
                ' Group.T1, Group.T2 and Group.Bundle index soptions.Groups; each entry supplies
                ' the Max and Min stored for that size.
                sqlInsert.Parameters.Add("@fvTraySize1Max", OleDb.OleDbType.Integer).Value = soptions.Groups(Group.T1).Max
                sqlInsert.Parameters.Add("@fvTraySize1Min", OleDb.OleDbType.Integer).Value = soptions.Groups(Group.T1).Min
                sqlInsert.Parameters.Add("@fvTraySize2Max", OleDb.OleDbType.Integer).Value = soptions.Groups(Group.T2).Max
                sqlInsert.Parameters.Add("@fvTraySize2Min", OleDb.OleDbType.Integer).Value = soptions.Groups(Group.T2).Min
                sqlInsert.Parameters.Add("@fvPercentAdvertising", OleDb.OleDbType.Double).Value = soptions.PercentAdvertising
                sqlInsert.Parameters.Add("@fvScienceAndAgriculture", OleDb.OleDbType.VarWChar).Value = soptions.ScienceOfAgriculture
                sqlInsert.Parameters.Add("@fvBundleMax", OleDb.OleDbType.Integer).Value = soptions.Groups(Group.Bundle).Max
                sqlInsert.Parameters.Add("@fvBundleMin", OleDb.OleDbType.Integer).Value = soptions.Groups(Group.Bundle).Min
                ' News is converted with CStr because the target column is text.
                sqlInsert.Parameters.Add("@fvPeriodicalNews", OleDb.OleDbType.VarWChar).Value = CStr(soptions.News)

                ' CoTraying is tested first, so when CoTraying and Presorted are both true the
                ' value stored is the CO-TRAY text; AUTOMATION is stored only when neither is set.
                If soptions.CoTraying Then
                    sqlInsert.Parameters.Add("@fvPresort_Automation", OleDb.OleDbType.VarWChar).Value = Le("CO-TRAY")
                ElseIf soptions.Presorted Then
                    sqlInsert.Parameters.Add("@fvPresort_Automation", OleDb.OleDbType.VarWChar).Value = Le("PRESORT")
                Else
                    sqlInsert.Parameters.Add("@fvPresort_Automation", OleDb.OleDbType.VarWChar).Value = Le("AUTOMATION")
                End If

                ' PROFIT is stored for every mail class other than 101. For class 101 it is stored
                ' only when Profit_nonProfit equals Lt("PROFIT"); any other value, for example an
                ' empty string, gives NON_PROFIT.
                If (soptions.MailClass = 101 AndAlso soptions.Profit_nonProfit = Lt("PROFIT")) OrElse soptions.MailClass <> 101 Then
                    sqlInsert.Parameters.Add("@fvProfitNonProfit", OleDb.OleDbType.VarWChar).Value = Lt("PROFIT")
                Else
                    sqlInsert.Parameters.Add("@fvProfitNonProfit", OleDb.OleDbType.VarWChar).Value = Lt("NON_PROFIT")
                End If

                ' The last four values are constants: BMCEntry is null, ID is 1, and both
                ' drop-ship flags are false for every job seeded here.
                sqlInsert.Parameters.Add("@fvBMCEntry", OleDb.OleDbType.VarWChar).Value = DBNull.Value
                sqlInsert.Parameters.Add("@fvID", OleDb.OleDbType.Integer).Value = 1
                sqlInsert.Parameters.Add("@fvDBMC", OleDb.OleDbType.Boolean).Value = False
                sqlInsert.Parameters.Add("@fvDSCF", OleDb.OleDbType.Boolean).Value = False
                sqlInsert.ExecuteNonQuery()
            End Using


            description = Lt("Adding zip code index to data list")
            ' Runs inside the Try, so any exception here is reported under the zip index label.
            db.CreateIndex("addlist", "ZIP", "ZIP_INDEX", False)

            'identify carrier route mail
            description = Lt("Zone Info Table")
            ' Integer columns for DDU, DSCF, DADC and Z1 through Z8; the only other column is the
            ' AUTOINCREMENT key.
            If db.DoesTableExist(ZONEINFO_TABLE) Then db.Execute("Drop table " & ZONEINFO_TABLE)
            sb.Clear()
            sb.Append("CREATE TABLE " & ZONEINFO_TABLE & " (")
            sb.Append("[AUTO_ID] AUTOINCREMENT, ")
            sb.Append("[DDU] integer, ")
            sb.Append("[DSCF] integer, ")
            sb.Append("[DADC] integer, ")
            sb.Append("[Z1] integer, ")
            sb.Append("[Z2] integer, ")
            sb.Append("[Z3] integer, ")
            sb.Append("[Z4] integer, ")
            sb.Append("[Z5] integer, ")
            sb.Append("[Z6] integer, ")
            sb.Append("[Z7] integer, ")
            sb.Append("[Z8] integer)")
            db.Execute(sb.ToString)

            'identify qualification report body table
            description = Lt("Qual_Report_Body Table")
            If db.DoesTableExist(QUAL_REPORT_BODY_TABLE) Then db.Execute("Drop table Qual_Report_Body")

            sb.Clear()
            ' The base columns are fixed. Optional integer columns defaulting to 0 are appended
            ' afterwards according to soptions, and PRICE_SUM finally closes the statement.
            sb.Append("CREATE TABLE Qual_Report_Body (")
            sb.Append("[AUTO_ID] AUTOINCREMENT, ")
            sb.Append("[ENTRYSORT] integer, ")
            sb.Append("[bundleSortNumber] integer, ")
            sb.Append("[containerSortNumber] integer, ")
            sb.Append("[PALLET_ID] integer, ")
            sb.Append("[ORDER_REPORT] integer, ")
            sb.Append("[BundleNum] integer, ")
            sb.Append("[BundlePartNum] integer, ")
            sb.Append("[firm] varchar(100), ")

            sb.Append("[TRAY_NUM] integer, ")
            sb.Append("[TRAY_SIZE] integer, ")
            sb.Append("[PIECE_COUNT] integer, ")
            sb.Append("[PIECE_FIRST_ID] integer, ")
            sb.Append("[PIECE_LAST_ID] integer, ")

            sb.Append("[TRAY_LEVEL] varchar(100), ")
            sb.Append("[Tray_DEST] varchar(100), ")

            sb.Append("[Bundle_Dest] varchar(100), ")
            sb.Append("[Piece_Dest] varchar(100), ")
            sb.Append("[Piece_Zip] varchar(100), ")

            sb.Append("[BunType] varchar(100), ")
            sb.Append("[ReducedOverflow] varchar(100), ")
            sb.Append("[Zone] varchar(100), ")

            sb.Append("[CRPiecesBusMailed] integer, ")
            sb.Append("[CRPiecesResMailed] integer, ")
            sb.Append("[CRTotalDelivery] integer, ")
            sb.Append("[CRResidentialDelivery] integer, ")

            sb.Append("[CQTID] varchar(100), ")
            sb.Append("[MailStreamSplitIndicator] varchar(100), ")

            sb.Append("[group_Pack_Indicator] varchar(100), ")

            ' Pipe-joined record of optional column names already appended. A duplicate column
            ' name would make CREATE TABLE fail. Contains is a substring test, so once "|MNDC" is
            ' present, Contains("NDC") is also true.
            Dim addedColumns As String = String.Empty
            '--------------------------------------------------
            'How to handle the minimum requirement of 5-digit on palletized flats!
            '--------------------------------------------------
            If soptions.SimpleCotrayed And soptions.MailClass = 100 And soptions.PieceType = "FLAT" Then
                ' Reached only when SimpleCotrayed is true, MailClass is 100 and PieceType equals
                ' "FLAT" exactly (case-sensitive; And evaluates all three). addedColumns is still
                ' empty at this point, so all four columns are appended.
                If Not addedColumns.Contains("5B") Then sb.Append("[5B] integer DEFAULT 0, ")
                If Not addedColumns.Contains("3B") Then sb.Append("[3B] integer DEFAULT 0, ")
                If Not addedColumns.Contains("AB") Then sb.Append("[AB] integer DEFAULT 0, ")
                If Not addedColumns.Contains("MB") Then sb.Append("[MB] integer DEFAULT 0, ")

                ' Recording the four names makes the loop below skip 5B, 3B, AB and MB instead of
                ' appending them a second time.
                addedColumns &= "|5B|3B|AB|MB"
            End If


            ' Each entry becomes an integer column DEFAULT 0 unless it is already recorded in
            ' addedColumns.
            Dim minimumPallets() As String = {"5B", "3B", "AB",
                "MB", "5D", "3D", "MD",
                "PRESORT", "SP", "CR", "AD",
                "SB", "SD", "NDC", "MNDC"}

            For Each descriptor In minimumPallets
                ' Every entry in the array is non-blank, so this test passes for all of them.
                If Not String.IsNullOrWhiteSpace(descriptor) Then
                    If Not addedColumns.Contains(descriptor) Then
                        sb.Append("[" & descriptor & "] integer DEFAULT 0, ")
                        addedColumns &= "|" & descriptor
                    End If

                    ' For cotrayed or merged sorts, a descriptor whose second character is D also
                    ' gets the column formed from its first character plus B. For example 5D gives
                    ' 5B, which is already recorded, while NDC gives NB, which is new and
                    ' therefore appended.
                    If soptions.SimpleCotrayed OrElse soptions.Merged Then
                        ' Index 1 exists because every entry has at least two characters. MNDC has
                        ' N in that position, so only 5D, 3D, MD, AD, SD and NDC qualify.
                        If descriptor.ToCharArray()(1) = "D"c Then
                            ' Reassigning the loop variable affects only this iteration's B-column
                            ' check; the array itself is unchanged.
                            descriptor = descriptor.Substring(0, 1) & "B"
                            If Not addedColumns.Contains(descriptor) Then
                                sb.Append("[" & descriptor & "] integer DEFAULT 0, ")
                                addedColumns &= "|" & descriptor
                            End If
                        End If
                    End If
                End If
            Next


            '--------------------------------------------------

            If soptions.FirmBundleMin > 0 Then sb.Append("[FB] integer DEFAULT 0, ")

            ' BB, BS and the FB column before them are not recorded in addedColumns; each is
            ' guarded by a single If, so each can be appended at most once.
            If soptions.UsInCounty Then
                'Session_Bundle_Pricing
                If soptions.SimpleAutomation = True OrElse soptions.SimpleCotrayed Then sb.Append("[BB] integer DEFAULT 0, ")
                If soptions.SimpleMachinable OrElse soptions.SimpleNonMachinable OrElse soptions.SimplePresort OrElse soptions.SimpleCotrayed Then sb.Append("[BS] integer DEFAULT 0, ")
            End If

            'Session_Carrier_Route_Sort
            'check CarrierRoute sort for the sort_group
            If soptions.SimpleCarrierRoute OrElse soptions.SimpleCarrierRouteAutomation OrElse soptions.SimpleCarrierRouteMachinable Or soptions.SimpleCarrierRouteNonMachinable Then
                ' CR is already recorded by the loop, so it is skipped here. WS, HDP and HD are
                ' appended when any carrier-route option is set, but they are not recorded in
                ' addedColumns afterwards.
                If Not addedColumns.Contains("CR") Then sb.Append("[CR] integer DEFAULT 0, ")
                If Not addedColumns.Contains("WS") Then sb.Append("[WS] integer DEFAULT 0, ")
                If Not addedColumns.Contains("HDP") Then sb.Append("[HDP] integer DEFAULT 0, ")
                If Not addedColumns.Contains("HD") Then sb.Append("[HD] integer DEFAULT 0, ")
            End If


            ' The only optional columns in the statement are those selected by the options above;
            ' PRICE_SUM always closes it.
            sb.Append("[PRICE_SUM] double)")
            db.Execute(sb.ToString)

        Catch ex As Exception
            ' The result is the fixed prefix plus the label of the failed step; the exception text
            ' itself is not returned.
            Return Lt("Failed generating US Sort tables: ") & description
        End Try
        ' An empty string is the success signal.
        Return String.Empty
    End Function


    ''' <summary>
    ''' Turns a delimited string into a four-column HTML table. For example, "PXSCF|100,North,25*"
    ''' becomes outer fields {"SCF", "100,North,25*"}; the star split gives "100,North,25" and an
    ''' empty string; the first produces one row (SCF, North, 100, 25) and the empty one is skipped.
    ''' </summary>
    Public Function GenerateHTMLReport(raw As String) As String
        Dim html = "<html><body><table style='border-collapse:collapse;border:1px solid black'>" & _
            "<tr><th style='border:1px solid black;padding:5px;'>Entry Level</th>" & _
            "<th style='border:1px solid black;padding:5px;'>Facility</th>" & _
            "<th style='border:1px solid black;padding:5px;'>Zip Area</th>" & _
            "<th style='border:1px solid black;padding:5px;'>Potential Drop Ship Pieces</th></tr>"
        ' Mid is 1-based, so this tests the first character. Only input starting with "P" produces
        ' data rows and the closing tags.
        If Mid(raw, 1, 1) = "P" Then
            ' Starting at position 3 drops the first two characters. The remaining fields
            ' alternate between an entry level and its record group.
            Dim outterData = Split(Mid(raw, 3), "|")
            ' Step 2 pairs each entry level at i with its records at i + 1.
            For i As Integer = 0 To outterData.Length - 1 Step 2
                ' Records inside one group are separated by "*".
                Dim innerData = Split(outterData(i + 1), "*")

                'Entrylevel
                'Facility
                'Zones
                'Piece Types  = Full, Mixed, PriorityAdj, Standard

                For j As Integer = 0 To innerData.Length - 1
                    ' Empty records, such as the one left after a trailing "*", are skipped.
                    If innerData(j) <> "" Then
                        Dim values = Split(innerData(j), ",")
                        ' Exactly three comma-separated values are required; a record like
                        ' "100,North" or one with four parts adds no row.
                        If values.Length - 1 = 2 Then
                            ' Shading follows the pair index: i = 0 is white, i = 2 gray, i = 4
                            ' white, so all rows of one entry level share a shade. IIf returns
                            ' Object, hence ToString. The values are written as zip area, facility
                            ' and piece count in the order values(0), values(1), values(2), but
                            ' placed in the columns Facility, Zip Area, Pieces.
                            html &= "<tr style='background-color:#" & IIf((i \ 2) Mod 2 = 0, "FFFFFF", "DDDDDD").ToString & "'>" & _
                                "<td style='border:1px solid black;padding:5px;'>" & outterData(i) & "</td>" & _
                                "<td style='border:1px solid black;padding:5px;'>" & values(1) & "</td>" & _
                                "<td style='border:1px solid black;padding:5px;'>" & values(0) & "</td>" & _
                                "<td style='border:1px solid black;padding:5px;'>" & values(2) & "</td>" & _
                            "</tr>"
                        End If
                    End If
                Next
            Next

            ' The table and document closing tags are appended only inside the "P" branch.
            html &= "</table></body></html>"
        End If

        Return html
    End Function

End Module
