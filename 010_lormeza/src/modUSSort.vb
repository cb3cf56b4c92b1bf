' Builds the working tables for a US mail sort and renders a drop-ship summary string as HTML. The
' string constants hold the table and column names, plus a few code values, that the module and
' the rest of the program refer to. CreateUSSortTables runs one fixed sequence. It drops and
' recreates each work table, then counts the rows of addlist and stores that count with the sort
' options as one Job_Sort_Details row. Next it indexes addlist on ZIP and builds Qual_Report_Body,
' whose counter columns depend on those options. Before each step it sets a status label, so any
' failure returns text naming that step, and it returns an empty string on success.
' GenerateHTMLReport stands apart: it parses a pipe, star and comma delimited string into table
' rows.
Imports FLGPDFPrinter
Imports System.Data.OleDb
Imports System.Text

Module modUSSort
    Public Const POSTAGE_BPM As String = "BoundPrintedMatted_K"
    Public Const POSTAGE_FCM As String = "FirstClass_K"
    Public Const POSTAGE_STD As String = "Standard_K"
    Public Const POSTAGE_PER As String = "Periodical_K"
    Public Const POSTAGE_PER_BUNDLE As String = "PERIODICALS_BUNDLE_PRICING_K"
    Public Const POSTAGE_PER_TRAY As String = "PERIODICALS_TRAY_PRICING_K"
    Public Const POSTAGE_PER_PALLET As String = "PERIODICALS_PALLET_PRICING_K"
    ''' <summary>
    ''' These constants hold table and column names as CREATE TABLE spells them below, such as
    ''' ENTRYSORT, TRAY_NUM and Pallet_ID. The SQL text writes the names out literally, so renaming
    ''' a column means changing both the constant and the DDL string.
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
    ''' TRAY_RATE_LEVEL and RATE_LEVEL both hold "Rate_Level", a column created in both the TRAY and
    ''' BUNDLE tables.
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
    Public Const QUAL_REPORT_BODY_TABLE As String = "Qual_Report_Body"
    Public Const VENDOR_SATURATION As String = "A"
    Public Const VENDOR_HIGH_DENSITY As String = "B"
    Public Const VENDOR_BASIC As String = "C"
    Public Const QUAL_REPORT_TABLE As String = "Qualification_Report_Table"
    Public Const MANIFEST_REPORT_TABLE As String = "Manifest_Report_Table"
    Public Const WEIGHT_REPORT_TABLE As String = "Weight_Report_Table"
    Public Const PRODUCTION_REPORT_TABLE As String = "Production_Report_Table"
    ''' <summary>
    ''' Holds the same text as QUAL_REPORT_BODY_TABLE: the name of the last table CreateUSSortTables
    ''' builds.
    ''' </summary>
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
    ''' Returns String.Empty on success, or a message ending with the label of the step that threw.
    ''' Neither argument is reassigned, though both are passed ByRef. Every table is dropped and
    ''' recreated, so any rows from an earlier run are lost. The addlist table must already exist,
    ''' because its row count and ZIP index are taken here.
    ''' </summary>
    Public Function CreateUSSortTables(ByRef db As DBOLE, ByRef soptions As USSortOptions) As String
        Dim sQuery As New StringBuilder
        ' Updated before each step so the Catch block can report how far the build got. For
        ' example, a missing addlist table fails during the count and returns the "Add Job Details
        ' Records" label.
        Dim sStatus As String = String.Empty
        Try

            sStatus = Lt("Tray Table")
            'tray table
            If db.DoesTableExist(TABLE_TRAY) Then
                ' Dropping first lets the CREATE below succeed on a rerun, since creating a table
                ' that already exists would throw and abort the whole build.
                db.Execute("Drop table TRAY")
            End If

            sQuery.Clear()
            sQuery.Append("CREATE TABLE TRAY (")
            ' The id column numbers trays automatically and is the only key on TRAY. Tray
            ' numbering used elsewhere lives in TRAY_NUM, which has no uniqueness rule.
            sQuery.Append("[id] AUTOINCREMENT PRIMARY KEY,")
            sQuery.Append("[ENTRYSORT] integer, ")
            sQuery.Append("[sortNumber] integer, ")
            sQuery.Append("[Pallet_ID] integer, ")
            sQuery.Append("[TRAY_NUM] integer, ")
            sQuery.Append("[ORDER_REPORT] integer, ")
            sQuery.Append("[TRAY_ORIGIN] varchar(1), ")
            sQuery.Append("[TRAY_SIZE] integer, ")
            sQuery.Append("[CONTAINER_TYPE] varchar(3), ")
            sQuery.Append("[TRAY_LEVEL] varchar(6), ")
            sQuery.Append("[TRAY_LEVEL_CODE] integer, ")
            sQuery.Append("[TRAY_ZIP] varchar(5), ")
            sQuery.Append("[PKG_DEST] varchar(9), ")
            sQuery.Append("[PRESORT_PIECES] integer, ")
            sQuery.Append("[BUNDLES_PER_TRAY] integer, ")
            sQuery.Append("[TRAY_LINE1] varchar(70), ")
            sQuery.Append("[Cin_Code] integer, ")
            sQuery.Append("[CIN_Verbiage] varchar(50), ")
            sQuery.Append("[Tray_process_code] varchar(5), ")
            sQuery.Append("[Automation_or_Presort] varchar(25), ")
            sQuery.Append("[CARRIER_ROUTE] varchar(10), ")
            sQuery.Append("[Rate_Level] varchar(10), ")
            sQuery.Append("[MailStreamSplitIndicator] varchar(6), ")
            sQuery.Append("[Rate_Code] varchar(10), ")
            sQuery.Append("[Rate_Code_Entry_Point] varchar(17), ")
            sQuery.Append("[Qual_piece_postage] double, ")
            sQuery.Append("[Price] double, ")
            sQuery.Append("[Label_List_Source] varchar(10), ")
            sQuery.Append("[Dest_entry_ans] varchar(2), ")
            sQuery.Append("[Barcode] varchar(65), ")
            sQuery.Append("[convertedBOP] varchar(1), ")
            ' The last column closes the parenthesis with no trailing comma. New columns must go
            ' before this line, or the closing must move with them.
            sQuery.Append("[DEntryCode] varchar(1))")
            db.Execute(sQuery.ToString())

            sStatus = Lt("Bundle Table")
            'bundle table
            If db.DoesTableExist(TABLE_BUNDLE) Then
                db.Execute("Drop table BUNDLE")
            End If
            sQuery.Clear()
            sQuery.Append("CREATE TABLE BUNDLE(")
            sQuery.Append("[ENTRYSORT] integer, ")
            sQuery.Append("[bundleSortNumber] integer, ")
            sQuery.Append("[containerSortNumber] integer, ")
            sQuery.Append("[Pallet_ID] long, ")
            sQuery.Append("[ORDER_REPORT] integer, ")
            sQuery.Append("[TRAY_NUM] integer, ")
            sQuery.Append("[BundleNum] integer, ")
            sQuery.Append("[BunSource] varchar(10), ")
            sQuery.Append("[zip] varchar(5), ")
            sQuery.Append("[PKG_DEST] varchar(9), ")
            sQuery.Append("[CARRIER_ROUTE] varchar(10), ")
            sQuery.Append("[PRESORT_PIECES] integer, ")
            ' BUNDLE has no primary key. BundleNumAuto gives each inserted row an increasing
            ' number, separate from the BundleNum value that callers write.
            sQuery.Append("[BundleNumAuto] AUTOINCREMENT, ")
            sQuery.Append("[Group_Pack_Indicator] varchar(10), ")
            sQuery.Append("[Automation_or_Presort] varchar(25), ")
            sQuery.Append("[ReducedOverflow] varchar(5), ")
            sQuery.Append("[BunType] varchar(50), ")
            sQuery.Append("[OEL] varchar(75), ")
            sQuery.Append("[Zone] varchar(2), ")
            sQuery.Append("[Rate_Level] varchar(10), ")
            sQuery.Append("[Rate_Code] varchar(10), ")
            sQuery.Append("[Rate_Code_Entry_Point] varchar(17), ")
            sQuery.Append("[Qual_piece_postage] double, ")
            sQuery.Append("[Price] double, ")
            sQuery.Append("[BMC_PRICE] double, ")
            sQuery.Append("[MailStreamSplitIndicator] varchar(5), ")
            sQuery.Append("[Dest_entry_ans] varchar(2), ")
            sQuery.Append("[Dest_entry_zips] varchar(5), ")
            sQuery.Append("[ENTRY_RATE] varchar(5), ")
            sQuery.Append("[Pallet_Realloc_Level] varchar(5), ")
            sQuery.Append("[Barcode] varchar(65), ")
            sQuery.Append("[FIRM] varchar(5))")
            db.Execute(sQuery.ToString)

            sStatus = Lt("Pallet Table")
            'pallet table
            If db.DoesTableExist(PALLET_TABLE) Then
                db.Execute("Drop table Pallet")
            End If

            sQuery.Clear()
            sQuery.Append("CREATE TABLE Pallet(")
            sQuery.Append("[ENTRYSORT] integer, ")
            sQuery.Append("[sortNumber] integer, ")
            ' Pallet_ID is the key here, so inserting two pallets with the same ID fails. TRAY and
            ' BUNDLE carry Pallet_ID only as a plain column pointing back to this table.
            sQuery.Append("[Pallet_ID] integer PRIMARY KEY, ")
            sQuery.Append("[Pallet_line1] varchar(100), ")
            sQuery.Append("[Pallet_line2] varchar(100), ")
            sQuery.Append("[MailStreamSplitIndicator] varchar(5), ")
            sQuery.Append("[Pallet_Level] varchar(100), ")
            sQuery.Append("[Pallet_Level_Code] integer, ")
            sQuery.Append("[Pallet_Dest] varchar(100), ")
            sQuery.Append("[PRESORT_PIECES] integer, ")
            sQuery.Append("[Price] double, ")
            sQuery.Append("[ORIGIN] varchar(5), ")
            sQuery.Append("[Barcode] varchar(65), ")
            sQuery.Append("[Courtesy] varchar(1), ")
            sQuery.Append("[DEntryCode] varchar(1))")
            db.Execute(sQuery.ToString)

            sStatus = Lt("Qualification Report Table")
            If db.DoesTableExist(QUAL_REPORT_TABLE) Then
                db.Execute("Drop table Qualification_Report_Table")
            End If

            sQuery.Clear()
            ' The five report tables (qualification, weight, manifest, production and statement of
            ' mailing) share one layout. Each has an auto id, a longtext Data column and an
            ' integer PortraitOrLandscape column.
            sQuery.Append("CREATE TABLE Qualification_Report_Table(")
            sQuery.Append("[id] AUTOINCREMENT, ")
            sQuery.Append("[Data] longtext, ")
            sQuery.Append("[PortraitOrLandscape] integer)")
            db.Execute(sQuery.ToString)


            sStatus = Lt("Weight Report Table")
            If db.DoesTableExist(WEIGHT_REPORT_TABLE) Then
                db.Execute("Drop table Weight_Report_Table")
            End If

            sQuery.Clear()
            sQuery.Append("CREATE TABLE Weight_Report_Table(")
            sQuery.Append("[id] AUTOINCREMENT, ")
            sQuery.Append("[Data] longtext, ")
            sQuery.Append("[PortraitOrLandscape] integer)")
            db.Execute(sQuery.ToString)

            sStatus = Lt("Manifest Report Table")
            If db.DoesTableExist(MANIFEST_REPORT_TABLE) Then
                db.Execute("Drop table Manifest_Report_Table")
            End If

            sQuery.Clear()
            sQuery.Append("CREATE TABLE Manifest_Report_Table(")
            sQuery.Append("[id] AUTOINCREMENT, ")
            sQuery.Append("[Data] longtext, ")
            sQuery.Append("[PortraitOrLandscape] integer)")
            db.Execute(sQuery.ToString)

            sStatus = Lt("Production Report Table")
            If db.DoesTableExist(PRODUCTION_REPORT_TABLE) Then
                db.Execute("Drop table Production_Report_Table")
            End If

            sQuery.Clear()
            sQuery.Append("CREATE TABLE Production_Report_Table(")
            sQuery.Append("[id] AUTOINCREMENT, ")
            sQuery.Append("[Data] longtext, ")
            sQuery.Append("[PortraitOrLandscape] integer)")
            db.Execute(sQuery.ToString)

            sStatus = Lt("Statement of Mailing Table")
            If db.DoesTableExist(US_MAILING_SUMMARY_REPORT_TABLE) Then
                db.Execute("Drop Table US_Mailing_Summary_Report_Table")
            End If

            sQuery.Clear()
            sQuery.Append("CREATE TABLE US_Mailing_Summary_Report_Table(")
            sQuery.Append("[id] AUTOINCREMENT, ")
            sQuery.Append("[Data] longtext, ")
            sQuery.Append("[PortraitOrLandscape] integer)")
            db.Execute(sQuery.ToString)

            sStatus = Lt("Sub Sort Details Table")
            If db.DoesTableExist("SubSortDetails") Then
                db.Execute("Drop table SubSortDetails")
            End If

            sQuery.Clear()
            ' SubSortDetails, Label_List_Table and DeliveryStatistics are only created empty here;
            ' this function inserts no rows into them.
            sQuery.Append("CREATE TABLE SubSortDetails(")
            sQuery.Append("[sortNumber] integer, ")
            sQuery.Append("[mailClass] varchar(20), ")
            sQuery.Append("[sortType] integer, ")
            sQuery.Append("[pieceType] varchar(30), ")
            sQuery.Append("[BundleMin] integer, ")
            sQuery.Append("[BundleMax] integer, ")
            sQuery.Append("[EntryLevel] varchar(20), ")
            sQuery.Append("[EntryZip] varchar(20), ")
            sQuery.Append("[EntryFacility] varchar(100), ")
            sQuery.Append("[DEntryDDU] varchar(255), ")
            sQuery.Append("[DEntrySCF] varchar(255), ")
            sQuery.Append("[DEntryADC] varchar(255), ")
            sQuery.Append("[DEntryASF] varchar(255), ")
            sQuery.Append("[DEntryNDC] varchar(255))")
            db.Execute(sQuery.ToString)

            sStatus = Lt("Job Sort Details Table")
            If db.DoesTableExist("Job_Sort_Details") Then
                db.Execute("Drop table Job_Sort_Details")
            End If

            sQuery.Clear()
            ' This table must be created before the INSERT further down, which writes its single
            ' row.
            sQuery.Append("CREATE TABLE Job_Sort_Details(")
            sQuery.Append("[MailClass] integer, ")
            sQuery.Append("[PieceType] varchar(50), ")
            sQuery.Append("[PieceWeight] double, ")
            sQuery.Append("[PieceThick] double, ")
            sQuery.Append("[PieceLength] double, ")
            sQuery.Append("[PieceHeight] double, ")
            sQuery.Append("[OriginZip] varchar(15), ")
            sQuery.Append("[OriginCity] varchar(50), ")
            sQuery.Append("[OriginState] varchar(3), ")
            sQuery.Append("[BMCEntry] varchar(255), ")
            sQuery.Append("[ID] integer, ")
            sQuery.Append("[Presort_Automation] varchar(50), ")
            sQuery.Append("[MailingDate] varchar(10), ")
            sQuery.Append("[PieceCount] integer, ")
            sQuery.Append("[TraySize1Max] integer, ")
            sQuery.Append("[TraySize1Min] integer, ")
            sQuery.Append("[TraySize2Max] integer, ")
            sQuery.Append("[TraySize2Min] integer, ")
            sQuery.Append("[BundleMax] integer, ")
            sQuery.Append("[BundleMin] integer, ")
            sQuery.Append("[DBMC] bit, ")
            sQuery.Append("[DSCF] bit, ")
            sQuery.Append("[PercentAdvertising] double, ")
            sQuery.Append("[ScienceAndAgriculture] varchar(4), ")
            sQuery.Append("[PeriodicalNews] varchar(10), ")
            sQuery.Append("[ProfitNonProfit] varchar(15))")
            db.Execute(sQuery.ToString)

            sStatus = Lt("Label List Table")
            If db.DoesTableExist(LABEL_LIST_TABLE) Then
                db.Execute("Drop table Label_List_Table")
            End If
            sQuery.Clear()
            sQuery.Append("CREATE TABLE Label_List_Table (")
            sQuery.Append("[Location] varchar(255), ")
            sQuery.Append("[Table_Name] varchar(255))")
            db.Execute(sQuery.ToString)

            sStatus = Lt("Delivery Statistcs Table")
            If db.DoesTableExist(DELIVERY_STATISTICS_TABLE) Then
                db.Execute("Drop table DeliveryStatistics")
            End If
            sQuery.Clear()
            sQuery.Append("CREATE TABLE DeliveryStatistics (")
            sQuery.Append("[CarrierRoute] varchar(12), ")
            sQuery.Append("[RouteResidential] integer, ")
            sQuery.Append("[RouteTotal] integer, ")
            sQuery.Append("[SortResidential] integer, ")
            sQuery.Append("[SortTotal] integer)")
            db.Execute(sQuery.ToString)

            ' Stays 0 if the count query returns no row, and 0 is then stored as PieceCount.
            Dim iCount As Integer = 0

            sStatus = Lt("Add Job Details Records")
            ' Counts every row in addlist. That total becomes the PieceCount of the job details
            ' row.
            Using oCmd As New OleDbCommand("SELECT count(*) as cc FROM addlist", db.connection)
                Using rdr As OleDbDataReader = oCmd.ExecuteReader
                    If rdr.Read Then
                        iCount = (FVI(rdr, "cc"))
                    End If
                End Using
            End Using

            sQuery.Clear()
            ' Writes exactly one job details row per build. The table was just recreated, so it
            ' never holds more than this row.
            sQuery.Append("INSERT INTO JOB_SORT_DETAILS ([mailClass],[PieceType],[PieceWeight],[PieceThick],")
            sQuery.Append("[PieceLength],[PieceHeight],[OriginZip],[OriginCity],[OriginState],[MailingDate],[PieceCount],")
            sQuery.Append("[TraySize1Max],[TraySize1Min],[TraySize2Max],[TraySize2Min],[PercentAdvertising],[ScienceAndAgriculture],")
            sQuery.Append("[BundleMax],[BundleMin],[PeriodicalNews],[Presort_Automation],[ProfitNonProfit],")
            sQuery.Append("[BMCEntry],[ID],[DBMC],[DSCF]) VALUES (")
            sQuery.Append("@fvmailClass,@fvPieceType,@fvPieceWeight,@fvPieceThick,@fvPieceLength,@fvPieceHeight,")
            sQuery.Append("@fvOriginZip,@fvOriginCity,@fvOriginState,@fvMailingDate,@fvPieceCount,@fvTraySize1Max,")
            sQuery.Append("@fvTraySize1Min,@fvTraySize2Max,@fvTraySize2Min,@fvPercentAdvertising,@fvScienceAndAgriculture,")
            sQuery.Append("@fvBundleMax,@fvBundleMin,@fvPeriodicalNews,@fvPresort_Automation,@fvProfitNonProfit,")
            sQuery.Append("@fvBMCEntry,@fvID,@fvDBMC,@fvDSCF)")

            ' This Using block spans the rest of the build, including the index, ZoneInfo and
            ' Qual_Report_Body steps. Failures there are still reported through sStatus.
            Using oCmd As New OleDbCommand(sQuery.ToString, db.connection)
                oCmd.Parameters.Clear()
                ' OLE DB binds these parameters by position, not by name. The Add calls must
                ' therefore follow the same order as the VALUES list above, and reordering either
                ' one shifts values into the wrong columns.
                oCmd.Parameters.Add("@fvmailClass", OleDbType.Integer).Value = soptions.MailClass
                oCmd.Parameters.Add("@fvPieceType", OleDbType.VarWChar).Value = soptions.PieceType
                oCmd.Parameters.Add("@fvPieceWeight", OleDbType.Double).Value = soptions.PieceWeight
                oCmd.Parameters.Add("@fvPieceThick", OleDbType.Double).Value = soptions.PieceThickness
                oCmd.Parameters.Add("@fvPieceLength", OleDbType.Double).Value = soptions.PieceLength
                oCmd.Parameters.Add("@fvPieceHeight", OleDbType.Double).Value = soptions.PieceHeight
                oCmd.Parameters.Add("@fvOriginZip", OleDbType.VarWChar).Value = soptions.OrigZip
                oCmd.Parameters.Add("@fvOriginCity", OleDbType.VarWChar).Value = soptions.OrigCity
                oCmd.Parameters.Add("@fvOriginState", OleDbType.VarWChar).Value = soptions.OrigState
                ' Stores the current date, not a date from the options. The "yyyy/MM/dd" pattern
                ' gives ten characters, matching the varchar(10) column.
                oCmd.Parameters.Add("@fvMailingDate", OleDbType.VarWChar).Value = Now.ToString("yyyy/MM/dd")
                ' PieceCount comes from the addlist count taken above, not from any option value.
                oCmd.Parameters.Add("@fvPieceCount", OleDbType.Integer).Value = iCount
                ' Groups(1) and Groups(2) feed the two tray size ranges. Groups(0) feeds the
                ' bundle range further down.
                oCmd.Parameters.Add("@fvTraySize1Max", OleDbType.Integer).Value = soptions.Groups(1).Max
                oCmd.Parameters.Add("@fvTraySize1Min", OleDbType.Integer).Value = soptions.Groups(1).Min
                oCmd.Parameters.Add("@fvTraySize2Max", OleDbType.Integer).Value = soptions.Groups(2).Max
                oCmd.Parameters.Add("@fvTraySize2Min", OleDbType.Integer).Value = soptions.Groups(2).Min
                oCmd.Parameters.Add("@fvPercentAdvertising", OleDbType.Double).Value = soptions.PercentAdvertising
                oCmd.Parameters.Add("@fvScienceAndAgriculture", OleDbType.VarWChar).Value = soptions.ScienceOfAgriculture
                oCmd.Parameters.Add("@fvBundleMax", OleDbType.Integer).Value = soptions.Groups(0).Max
                oCmd.Parameters.Add("@fvBundleMin", OleDbType.Integer).Value = soptions.Groups(0).Min
                ' News is converted with CStr because PeriodicalNews is a text column,
                ' varchar(10).
                oCmd.Parameters.Add("@fvPeriodicalNews", OleDbType.VarWChar).Value = CStr(soptions.News)
                ' CoTraying takes precedence over Presorted. If neither is set, the automation
                ' label is stored.
                If soptions.CoTraying = True Then
                    oCmd.Parameters.Add("@fvPresort_Automation", OleDbType.VarWChar).Value = Le("CO-TRAY")
                ElseIf soptions.Presorted = True Then
                    oCmd.Parameters.Add("@fvPresort_Automation", OleDbType.VarWChar).Value = Le("PRESORT")
                Else
                    oCmd.Parameters.Add("@fvPresort_Automation", OleDbType.VarWChar).Value = Le("AUTOMATION")
                End If
                ' AndAlso binds tighter than OrElse, so this reads as (Standard AND profit) OR not
                ' Standard. Any class other than Standard_Mail is stored as profit. Standard_Mail
                ' is stored as non-profit unless Profit_nonProfit equals the profit label.
                If soptions.MailClass = MailClassES.Standard_Mail AndAlso soptions.Profit_nonProfit = Lt("PROFIT") OrElse soptions.MailClass <> MailClassES.Standard_Mail Then
                    oCmd.Parameters.Add("@fvProfitNonProfit", OleDbType.VarWChar).Value = Lt("PROFIT")
                Else
                    oCmd.Parameters.Add("@fvProfitNonProfit", OleDbType.VarWChar).Value = Lt("NON_PROFIT")
                End If
                ' BMCEntry starts as NULL, ID is fixed at 1, and both DBMC and DSCF are False.
                ' None of these come from the options.
                oCmd.Parameters.Add("@fvBMCEntry", OleDbType.VarWChar).Value = DBNull.Value
                oCmd.Parameters.Add("@fvID", OleDbType.Integer).Value = 1
                oCmd.Parameters.Add("@fvDBMC", OleDbType.Boolean).Value = False
                oCmd.Parameters.Add("@fvDSCF", OleDbType.Boolean).Value = False
                oCmd.ExecuteNonQuery()

                sStatus = Lt("Adding zip code index to data list")
                ' Adds the ZIP_INDEX index on addlist's ZIP column. The Catch reports a failure
                ' here under the zip code index label.
                db.CreateIndex("addlist", "ZIP", "ZIP_INDEX", False)

                sStatus = Lt("Zone Info Table")
                If db.DoesTableExist(ZONEINFO_TABLE) Then
                    db.Execute("Drop table ZoneInfo")
                End If

                sQuery.Clear()
                ' ZoneInfo holds one integer per entry level (DDU, DSCF, DADC) and per zone Z1 to
                ' Z8, with an auto-numbered row id.
                sQuery.Append("CREATE TABLE ZoneInfo (")
                sQuery.Append("[AUTO_ID] AUTOINCREMENT, ")
                sQuery.Append("[DDU] integer, ")
                sQuery.Append("[DSCF] integer, ")
                sQuery.Append("[DADC] integer, ")
                sQuery.Append("[Z1] integer, ")
                sQuery.Append("[Z2] integer, ")
                sQuery.Append("[Z3] integer, ")
                sQuery.Append("[Z4] integer, ")
                sQuery.Append("[Z5] integer, ")
                sQuery.Append("[Z6] integer, ")
                sQuery.Append("[Z7] integer, ")
                sQuery.Append("[Z8] integer)")
                db.Execute(sQuery.ToString)

                sStatus = Lt("Qual_Report_Body Table")
                If db.DoesTableExist("Qual_Report_Body") Then
                    db.Execute("Drop table Qual_Report_Body")
                End If

                sQuery.Clear()
                ' The statement is left open here. Option-dependent counter columns are appended
                ' below, and PRICE_SUM closes it.
                sQuery.Append("CREATE TABLE Qual_Report_Body (")
                sQuery.Append("[AUTO_ID] AUTOINCREMENT, ")
                sQuery.Append("[ENTRYSORT] integer, ")
                sQuery.Append("[bundleSortNumber] integer, ")
                sQuery.Append("[containerSortNumber] integer, ")
                sQuery.Append("[PALLET_ID] integer, ")
                sQuery.Append("[ORDER_REPORT] integer, ")
                sQuery.Append("[BundleNum] integer, ")
                sQuery.Append("[BundlePartNum] integer, ")
                sQuery.Append("[firm] varchar(100), ")
                sQuery.Append("[TRAY_NUM] integer, ")
                sQuery.Append("[TRAY_SIZE] integer, ")
                sQuery.Append("[PIECE_COUNT] integer, ")
                sQuery.Append("[PIECE_FIRST_ID] integer, ")
                sQuery.Append("[PIECE_LAST_ID] integer, ")
                sQuery.Append("[TRAY_LEVEL] varchar(100), ")
                sQuery.Append("[Tray_DEST] varchar(100), ")
                sQuery.Append("[Bundle_Dest] varchar(100), ")
                sQuery.Append("[Piece_Dest] varchar(100), ")
                sQuery.Append("[Piece_Zip] varchar(100), ")
                sQuery.Append("[BunType] varchar(100), ")
                sQuery.Append("[ReducedOverflow] varchar(100), ")
                sQuery.Append("[Zone] varchar(100), ")
                sQuery.Append("[CRPiecesBusMailed] integer, ")
                sQuery.Append("[CRPiecesResMailed] integer, ")
                sQuery.Append("[CRTotalDelivery] integer, ")
                sQuery.Append("[CRResidentialDelivery] integer, ")
                sQuery.Append("[CQTID] varchar(100), ")
                sQuery.Append("[MailStreamSplitIndicator] varchar(100), ")
                sQuery.Append("[group_Pack_Indicator] varchar(100), ")

                'add firm bundles to table
                Dim previousColsQualReportBody As String = String.Empty
                'if simplecotray and us in county options we need to add 5B,3B,AB,MB for periodicals
                If soptions.SimpleCotrayed And soptions.MailClass = 100 And soptions.PieceType = "FLAT" Then
                    ' The record is still empty at this point, so all four columns are appended.
                    ' The record then causes the loop below to skip them.
                    If Not previousColsQualReportBody.Contains("5B") Then
                        sQuery.Append("[5B] integer DEFAULT 0, ")
                    End If
                    If Not previousColsQualReportBody.Contains("3B") Then
                        sQuery.Append("[3B] integer DEFAULT 0, ")
                    End If
                    If Not previousColsQualReportBody.Contains("AB") Then
                        sQuery.Append("[AB] integer DEFAULT 0, ")
                    End If
                    If Not previousColsQualReportBody.Contains("MB") Then
                        sQuery.Append("[MB] integer DEFAULT 0, ")
                    End If
                    previousColsQualReportBody = previousColsQualReportBody & "|5B|3B|AB|MB"
                End If

                ' Appends each fixed counter column at most once. Whether or not the block above
                ' ran, 5B, 3B, AB and MB each end up declared exactly once.
                For Each s In {"5B", "3B", "AB", "MB", "5D", "3D", "MD", "PRESORT", "SP", "CR", "AD", "SB", "SD", "NDC", "MNDC"}
                    If Not String.IsNullOrWhiteSpace(s) Then
                        If Not previousColsQualReportBody.Contains(s) Then
                            sQuery.Append("[" & s & "] integer DEFAULT 0, ")
                            previousColsQualReportBody = previousColsQualReportBody & "|" & s
                        End If
                        'add an extra col for simplecotray or merged
                        If soptions.SimpleCotrayed OrElse soptions.Merged Then
                            ' Maps a name whose second character is D to its first character plus
                            ' B. For example, 5D becomes 5B and SD becomes SB, both already
                            ' declared, so nothing new is added. NDC becomes NB, which is new and
                            ' is appended. MNDC has N as its second character, so it is left
                            ' alone.
                            If s.ToCharArray()(1) = "D"c Then
                                ' VB allows the For Each variable to be reassigned. The new name
                                ' is used only for the duplicate check and the append that follow.
                                s = s.Substring(0, 1) & "B"
                                If Not previousColsQualReportBody.Contains(s) Then
                                    sQuery.Append("[" & s & "] integer DEFAULT 0, ")
                                    previousColsQualReportBody = previousColsQualReportBody & "|" & s
                                End If
                            End If
                        End If
                    End If
                Next

                'add firms
                If soptions.FirmBundleMin > 0 Then
                    ' The FB column exists only when the options set a firm bundle minimum above
                    ' zero.
                    sQuery.Append("[FB] integer DEFAULT 0, ")
                End If

                'add us in county
                If soptions.UsInCounty Then
                    ' The In-County columns depend on UsInCounty. BB needs automation or co-tray,
                    ' and BS needs any of the machinable, non-machinable, presort or co-tray
                    ' choices. Co-tray alone adds both.
                    If soptions.SimpleAutomation OrElse soptions.SimpleCotrayed Then
                        sQuery.Append("[BB] integer DEFAULT 0, ")
                    End If

                    If soptions.SimpleMachinable OrElse soptions.SimpleNonMachinable OrElse soptions.SimplePresort OrElse soptions.SimpleCotrayed Then
                        sQuery.Append("[BS] integer DEFAULT 0, ")
                    End If
                End If

                'add carrier route groups
                If soptions.SimpleCarrierRoute OrElse soptions.SimpleCarrierRouteAutomation OrElse soptions.SimpleCarrierRouteMachinable _
                    Or soptions.SimpleCarrierRouteNonMachinable Then

                    ' CR was already recorded by the fixed loop above, so it is never appended a
                    ' second time. WS, HDP and HD are checked against the record but not added to
                    ' it.
                    If Not previousColsQualReportBody.Contains("CR") Then
                        sQuery.Append("[CR] integer DEFAULT 0, ")
                    End If
                    If Not previousColsQualReportBody.Contains("WS") Then
                        sQuery.Append("[WS] integer DEFAULT 0, ")
                    End If
                    If Not previousColsQualReportBody.Contains("HDP") Then
                        sQuery.Append("[HDP] integer DEFAULT 0, ")
                    End If
                    If Not previousColsQualReportBody.Contains("HD") Then
                        sQuery.Append("[HD] integer DEFAULT 0, ")
                    End If
                End If

                ' PRICE_SUM is always last and closes the statement. Every column appended before
                ' it ends in ", ", so this line must stay last.
                sQuery.Append("[PRICE_SUM] double)")
                db.Execute(sQuery.ToString)
            End Using

        Catch ex As Exception
            ' Returns a message naming the step in progress. Tables created before the failure
            ' stay in place with their new, empty layout.
            CreateUSSortTables = Lt("Failed generating US Sort tables: ") & sStatus
            Exit Function
        End Try

        ' An empty string means every step finished without an exception.
        CreateUSSortTables = String.Empty

    End Function

    ''' <summary>
    ''' Returns a complete HTML page holding one bordered table. There is always a header row. Data
    ''' rows are added only when raw starts with "P" and contains well-formed entries.
    ''' </summary>
    Public Function GenerateHTMLReport(raw As String) As String
        Dim sHTML As String = "<html><body><table style='border-collapse:collapse;border:1px solid black'>" &
            "<tr><th style='border:1px solid black;padding:5px;'>Entry Level</th>" &
            "<th style='border:1px solid black;padding:5px;'>Facility</th>" &
            "<th style='border:1px solid black;padding:5px;'>Zip Area</th>" &
            "<th style='border:1px solid black;padding:5px;'>Potential Drop Ship Pieces</th></tr>"
        ' Any string that does not start with "P", including an empty one, gives a header-only
        ' table.
        If Mid(raw, 1, 1) = "P" Then
            'valid string
            Dim arrayRoot() As String = Split(Mid(raw, 3), "|")
            Dim arrayDscfDest() As String
            Dim arrayDDU() As String
            ' Items come in pairs, an entry level at i and its destinations at i + 1. An unpaired
            ' last item, such as one left by a trailing "|", is skipped.
            For i = 0 To arrayRoot.Length - 2 Step 2
                ' Destinations for one entry level are separated by "*". In the example above this
                ' gives "a,X,40" and "b,Y,12".
                arrayDscfDest = Split(arrayRoot(i + 1), "*")
                For n = 0 To arrayDscfDest.Length - 1
                    ' Empty pieces, such as those left by a doubled or trailing "*", are skipped.
                    If arrayDscfDest(n) <> "" Then
                        arrayDDU = Split(arrayDscfDest(n), ",")
                        ' Only entries with exactly three comma-separated fields produce a row.
                        ' Field 0 fills the Zip Area cell, field 1 the Facility cell and field 2
                        ' the Potential Drop Ship Pieces cell. Entries with two fields or four
                        ' fields are dropped without any message.
                        If arrayDDU.Length - 1 = 2 Then
                            ' The background alternates by entry level, not by row. Pair 0 (i = 0)
                            ' is white and pair 1 (i = 2) is grey, and every destination under the
                            ' same level shares that level's color. IIf returns Object, hence the
                            ' ToString.
                            sHTML += "<tr style='background-color:#" + IIf((i \ 2) Mod 2 = 0, "FFFFFF", "DDDDDD").ToString +
                                "'><td style='border:1px solid black;padding:5px;'>" & arrayRoot(i) & "</td>" +
                                "<td style='border:1px solid black;padding:5px;'>" & arrayDDU(1) & "</td>" +
                                "<td style='border:1px solid black;padding:5px;'>" & arrayDDU(0) & "</td>" +
                                "<td style='border:1px solid black;padding:5px;'>" & arrayDDU(2) & "</td>" +
                                "</tr>"
                        End If
                    End If

                Next

            Next
        End If
        ' Closes the table and page the same way whether or not any data rows were added.
        sHTML += "</table></body></html>"
        Return sHTML
    End Function

End Module
