' Runs demographic filtering and appending of postal-code address lists against a remote
' demographic service, from loading the category list to writing results into the temporary job
' database. fillCategories loads the server's category tree into the module-level categories
' array. The selection helpers then track up to three chosen categories and their checked
' sub-items. DoWebFilter and DoWebAppend open a server job, reserve charges, send the distinct
' postal codes in batches through GatherDemographicData, write the returned values into the
' address table and close the job with the final charge. The report builders and the progress-bar
' routines read the same shared state, so an entry point must store its progress controls before
' any progress routine runs. Option Compare Text makes every plain string comparison in the module
' case-insensitive.
Option Compare Text

Imports System.Xml
Imports ADODB

Module modDemographicData
#Region "Variables"

    ''' <summary>
    ''' Tree item record holding an index, key, display text and checked/disabled flags.
    ''' </summary>
    Public Structure DemoTreeNode
        Public Index As Integer
        Public key As String
        Public text As String
        Public checked As Boolean
        Public disabled As Boolean
    End Structure

    ''' <summary>
    ''' Generic pair of strings. In demoSendData and demoDownloadData, str1 holds the numeric
    ''' request ID as text and str2 the pipe-separated payload; in the report inputs it holds a
    ''' label and its value or XML.
    ''' </summary>
    Public Structure StringString
        Public str1 As String
        Public str2 As String
    End Structure

    ''' <summary>
    ''' Parsed form of one filter definition: the codes summed, the codes compared against, the
    ''' comparison word (EQUAL, OVER or UNDER) and the threshold value. ParseFilterOptions fills it
    ''' and ListOptions renders it.
    ''' </summary>
    Public Structure FilterOptions
        Public sums() As String
        Public againsts() As String
        Public method As String
        Public value As String
    End Structure

    ''' <summary>
    ''' Only server categories whose description appears here are offered to the user. Each entry is
    ''' wrapped in pipes, including the leading and trailing ones, so a lookup for "|name|" matches
    ''' whole entries only. Matching ignores case but not spacing, so the double space in the last
    ''' entry must match the server text exactly.
    ''' </summary>
    Private Const VALID_CATEGORIES =
                "|Total Household Population by Age" &
                "|Male Household Population by Age" &
                "|Female Household Population by Age" &
                "|Households by Size of Household" &
                "|Population 15 Years or Over by Marital Status" &
                "|Census Families by Family Structure" &
                "|Total Children At Home by Age" &
                "|Occupied Private Dwellings by Tenure" &
                "|Occupied Private Dwellings by Period of Construction" &
                "|Occupied Private Dwellings by Structure Type" &
                "|Households by Income (Current Year)" &
                "|Household Population 15 Years or Over by Educational Attainment" &
                "|Household Population 15 Years or Over by Occupation" &
                "|Household Population by Recent Immigrants and  Place of Birth|"

    ''' <summary>
    ''' Three pipe-separated OLE colour values handed out to selected categories. GetColourChoice
    ''' uses them only when the split yields exactly three entries.
    ''' </summary>
    Private Const COLORS = "11817497|12852039|1334540"

    Public Const SERVERURLDEMOG As String = "https://pct.vendor.example/Demographics/"
    ''' <summary>
    ''' Operation names passed to webProcess and waitResult to pick the server action: the category
    ''' lookup, the four filter/append modes, opening and closing a job, reserving charges and
    ''' account information.
    ''' </summary>
    Public Const DEMOGRAPHICLOOKUP As String = "Lookup"
    Public Const DEMOGRAPHICFILTER As String = "Filter"
    Public Const DEMOGRAPHICSIMPLEFILTER As String = "SimpleFilter"
    Public Const DEMOGRAPHICSIMPLEAPPEND As String = "SimpleAppend"
    Public Const DEMOGRAPHICAPPEND As String = "Append"
    Public Const DEMOGRAPHICOPEN As String = "OpenJob"
    Public Const DEMOGRAPHICCLOSE As String = "CloseJob"
    Public Const DEMOGRAPHICRESERVE As String = "ReserveAccounting"
    Public Const DEMOGRAPHICACCOUNTINFO As String = "AccountInfo"

    ''' <summary>
    ''' Batch size assigned to demoSendSize. GatherDemographicData sends a batch once its
    ''' pipe-joined text reaches demoSendSize * 7 characters, since each postal code takes six
    ''' characters plus one separator.
    ''' </summary>
    Public Const DEMOPCLISTMAXSIZE As Short = 1000
    Public Const ITEM_VERTICAL_MARGIN As Short = 25
    ''' <summary>
    ''' filterRecords keys on these values: regular jobs use iAddressID and exclude unkept rows,
    ''' while PCT jobs use POCI and delete them.
    ''' </summary>
    Public Const DEMOGRAPHIC_TYPE_REGULAR As Short = 1
    Public Const DEMOGRAPHIC_TYPE_PCT As Short = 2


    ''' <summary>
    ''' True while a web gather or append runs. GatherDemographicData and DoWebAppend clear it in
    ''' their Finally blocks, so it is reset even after an exception.
    ''' </summary>
    Public demographicActive As Boolean
    ''' <summary>
    ''' Cancellation request. GatherDemographicData checks it on every record and every retry pass,
    ''' and the progress routines show "Cancelling..." while it is set. Application.DoEvents in
    ''' those routines lets UI events change it mid-loop.
    ''' </summary>
    Public demographicCancel As Boolean


    ''' <summary>
    ''' One entry per batch sent, with 1-based request IDs. An array with a single entry whose str1
    ''' is empty counts as empty; ClearWebData establishes that state, and the append code relies on
    ''' slot 0 existing.
    ''' </summary>
    Public demoSendData() As StringString
    ''' <summary>
    ''' Replies keyed by request ID in str1. SortDemoDownload orders them so the retry loop can find
    ''' gaps, and the assign/filter/report routines read str2 as pipe-separated postal-code entries.
    ''' </summary>
    Public demoDownloadData() As StringString
    ''' <summary>
    ''' Category tree loaded by fillCategories. Every selection, report and XML routine loops over
    ''' it, so fillCategories must succeed before any of them runs.
    ''' </summary>
    Private categories() As DemographicInfo
    ''' <summary>
    ''' Batch-size multiplier read by GatherDemographicData. DoWebFilter and DoWebAppend set it to
    ''' DEMOPCLISTMAXSIZE before gathering.
    ''' </summary>
    Public demoSendSize As Short

    ''' <summary>
    ''' Progress controls stored by each public entry point and used by OpenPbarDemo, SetPbarDemo
    ''' and ClosePbarDemo. pBar and pbarlbl are dereferenced without checks, while pFrame may be
    ''' Nothing.
    ''' </summary>
    Private pFrame As GroupBox
    Private pBar As ProgressBar
    Private pbarlbl As Label
    Private pUseMainMenu As Boolean
    ''' <summary>
    ''' Total and running count for SetPbarDemo's additive mode. They are reset only when
    ''' OpenPbarDemo receives a non-zero record count.
    ''' </summary>
    Private pbarTotal As Integer
    Private pbarCurrent As Integer

#End Region

#Region "UI Side"

    ''' <summary>
    ''' Requests the category lookup, rebuilds the categories array and lists the allowed category
    ''' descriptions in lstCategories. It returns False, after showing a fatal message, on an empty
    ''' reply, a malformed header line or children that fail to load.
    ''' </summary>
    Public Function fillCategories(ByRef lstCategories As ListView) As Boolean
        Dim demoComm As FormDemographicData2 = GetFormDemographicData()
        Dim data As String = demoComm.webProcess(DEMOGRAPHICLOOKUP, "data=limit")

        If data = "" Then
            IAddressMessage(Nothing, MessageType.mtFatal, Lt("Demographic category data from server is in an unexpected format, please contact Northwind Labs."), Lt("Invalid Server Data"))
            Return False
        End If

        ' The reply comes in line pairs: an even-indexed line "first~second" describing a
        ' category, followed by a line holding that category's children for LoadAllChildren.
        Dim allLines() As String = Split(data, vbLf)
        Dim values() As String

        ' Leaves one empty slot. The first category fills it and later ones grow the array by one,
        ' so categories never holds a leading Nothing after a successful load.
        ReDim categories(0)
        Dim counter As Short

        Dim level As DemographicInfo

        For counter = 0 To allLines.Length - 1 Step 2
            values = Split(allLines(counter), "~")
            ' A header must split into exactly two fields. "a~b" passes, while "a" or "a~b~c"
            ' aborts the whole load.
            If values.Length - 1 <> 1 Then
                IAddressMessage(Nothing, MessageType.mtFatal, Lt("Demographic category data from server is in an unexpected format, please contact Northwind Labs."), Lt("Invalid Server Data"))
                Return False
            Else
                level = New DemographicInfo
                level.initialize(values(0), values(1), Nothing, System.Drawing.ColorTranslator.ToOle(System.Drawing.Color.Black))
                If Not level.LoadAllChildren(allLines(counter + 1)) Then
                    IAddressMessage(Nothing, MessageType.mtFatal, Lt("Demographic category data from server is in an unexpected format, please contact Northwind Labs."), Lt("Invalid Server Data"))
                    Return False
                End If
            End If

            If categories(0) Is Nothing Then
                categories(0) = level
            Else
                ReDim Preserve categories(categories.Length - 1 + 1)
                categories(categories.Length - 1) = level
            End If
        Next

        ' The search is wrapped in pipes so that partial names cannot match. Without them, "Male
        ' Household Population by Age" would also be found inside the female entry.
        For counter = 0 To categories.Length - 1
            If InStr(VALID_CATEGORIES, "|" & categories(counter).description & "|", CompareMethod.Text) Then lstCategories.Items.Add(categories(counter).description)
        Next

        Return True
    End Function

    ''' <summary>
    ''' Rebuilds the tree from selected categories only, in array order. It stops at the first
    ''' category whose buildTree reports failure, so later selected categories are not shown.
    ''' </summary>
    Public Sub SetupCategoriesTree(ByRef trvItems As TreeView)
        Dim counter As Integer
        trvItems.Nodes.Clear()

        For counter = 0 To categories.Length - 1
            If categories(counter).selected Then
                If Not categories(counter).buildTree(trvItems, Nothing) Then Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Marks or unmarks the category with the given description and gives it a colour when checked
    ''' or black when unchecked. Checking is refused once three categories are selected, even if
    ''' this one is already among them. It returns False when refused or when no description
    ''' matches.
    ''' </summary>
    Public Function SelectCategory(ByRef categoryName As String, ByRef check As Boolean) As Boolean
        If TotalSelectedCategories() >= 3 And check Then Return False
        Dim counter As Short

        For counter = 0 To categories.Length - 1
            If categories(counter).description = categoryName Then
                If check Then
                    categories(counter).nodeColor = GetColourChoice()
                Else
                    categories(counter).nodeColor = System.Drawing.ColorTranslator.ToOle(System.Drawing.Color.Black)
                End If

                categories(counter).selected = check
                Return True
            End If
        Next

        Return False
    End Function

    Public Function GetDemographicCategory(text As String) As DemographicInfo
        Dim counter As Short

        For counter = 0 To categories.Length - 1
            If categories(counter).description = text Then
                Return categories(counter)
            End If
        Next

        Return Nothing
    End Function

    ''' <summary>
    ''' Returns the first palette colour not already held by any category's nodeColor. It falls back
    ''' to black when all three are taken or the palette does not split into three.
    ''' </summary>
    Private Function GetColourChoice() As Integer
        Dim colrs() As String = Split(COLORS, "|")
        Dim counter, elements As Short
        Dim colorInUse As Boolean

        If colrs.Length - 1 = 2 Then
            For elements = 0 To colrs.Length - 1
                colorInUse = False
                For counter = 0 To categories.Length - 1
                    If categories(counter).nodeColor = colrs(elements) Then colorInUse = True
                Next

                If Not colorInUse Then Return GetAnyNumber(colrs(elements))
            Next
        End If

        Return System.Drawing.ColorTranslator.ToOle(System.Drawing.Color.Black)
    End Function

    ''' <summary>
    ''' Counts categories whose selected flag is set; SelectCategory uses the count to enforce the
    ''' limit of three.
    ''' </summary>
    Private Function TotalSelectedCategories() As Short
        Dim slctdCateg As Short = 0
        Dim counter As Short
        For counter = 0 To categories.Length - 1
            If categories(counter).selected Then slctdCateg += 1
        Next

        Return slctdCateg
    End Function

    ''' <summary>
    ''' Applies a check or uncheck to a node's own item and then recursively to all of its
    ''' descendants, expanding the node when checking. It then lets CheckToSelectParents update the
    ''' ancestors.
    ''' </summary>
    Public Sub SelectAllNodes(ByRef node As TreeNode, ByRef selection As Boolean)
        If selection Then node.Expand()

        SelectCategoryItem(node.Name, selection)

        If node.GetNodeCount(False) > 0 Then
            Dim counter As Short
            Dim crawlNode As TreeNode

            crawlNode = node.FirstNode

            For counter = 0 To node.GetNodeCount(False) - 1
                SelectAllNodes(crawlNode, selection)
                crawlNode = crawlNode.NextNode
            Next
        End If

        CheckToSelectParents(node.Parent, selection)
    End Sub

    ''' <summary>
    ''' Moves a check change up the tree. An uncheck always clears the parent and every ancestor. A
    ''' check marks the parent only when all of its child TreeNodes report Checked, then repeats one
    ''' level up; for example, with two of three children checked the parent stays unmarked.
    ''' </summary>
    Private Sub CheckToSelectParents(ByRef node As TreeNode, ByRef selected As Boolean)
        Dim crawlNode As TreeNode
        Dim trues As Short

        If node Is Nothing Then
            Exit Sub
        ElseIf selected Then
            ' This counts the TreeView's own Checked flags, not the selected state held in
            ' categories, so the tree must already show the new check state.
            crawlNode = node.FirstNode
            Do While Not crawlNode Is Nothing
                If crawlNode.Checked Then trues += 1
                crawlNode = crawlNode.NextNode
            Loop

            If trues = node.GetNodeCount(False) Or Not selected Then
                SelectCategoryItem(node.Name, selected)
                CheckToSelectParents(node.Parent, selected)
            End If
        Else
            SelectCategoryItem(node.Name, selected)
            CheckToSelectParents(node.Parent, selected)
        End If
    End Sub

    ''' <summary>
    ''' Sets the selected flag on the item whose key matches, searching only inside categories that
    ''' are themselves selected. A key found in more than one selected category is updated in each.
    ''' </summary>
    Private Sub SelectCategoryItem(ByRef key As String, ByRef selection As Boolean)
        Dim counter As Short
        Dim tempInfo As DemographicInfo

        For counter = 0 To categories.Length - 1
            If categories(counter).selected Then
                tempInfo = categories(counter).RecursiveKeySearch(categories(counter), key)

                If Not tempInfo Is Nothing Then tempInfo.selected = selection
            End If
        Next
    End Sub

    ''' <summary>
    ''' Entry point for a regular filter. It stores the progress controls, validates the keep count,
    ''' checks the category selection and asks the user to confirm the charge, then runs DoWebFilter
    ''' on addlist. It returns "" on success or a message otherwise.
    ''' </summary>
    Public Function filterDemographics(ByRef numberToKeep As String, ByRef framePbar As GroupBox, ByRef usePBar As ProgressBar, ByRef useLabel As Label, ByRef showOnMainMenu As Boolean) As String
        Dim results As String = ""
        pFrame = framePbar
        pBar = usePBar
        pbarlbl = useLabel
        pUseMainMenu = showOnMainMenu

        If Not IsNumeric(numberToKeep) Then
            Return Lt("A valid number of records to keep must be entered.")
        Else
            ' Fractions are truncated, so "99.7" keeps 99 records, and "0.5" becomes 0 and is
            ' rejected below.
            Dim intNumToKeep As Integer = Floor(GetAnyNumber(numberToKeep))

            If intNumToKeep <= 0 Then
                Return Lt("The number of records to keep is set to 0 or less.")
            Else
                Dim vRet As String
                Dim errMessage As String

                vRet = CheckValidDemographicCategories()
                If vRet <> "" Then Return vRet

                ' 7 is the No result of MsgBox, so anything other than an explicit No proceeds
                ' with the charge.
                If 7 = MsgBox(Lt("Your account will be charged for ") & intNumToKeep & Lt(" records, proceed?"), MsgBoxStyle.YesNo Or MsgBoxStyle.Question, Lt("Charge Account?")) Then
                    Return Lt("Filter has been cancelled.")
                Else
                    errMessage = DoWebFilter(intNumToKeep, "addlist", 1)

                    If errMessage <> "" Then results = errMessage
                End If
            End If
        End If

        Return results
    End Function

    ''' <summary>
    ''' PCT variant that filters the PCT_TEMP table by POCI and deletes unkept rows. It skips the
    ''' keep-count validation, the category check and the confirmation that filterDemographics
    ''' performs.
    ''' </summary>
    Public Function PctDemographics(ByRef keepNum As Integer, ByRef framePbar As GroupBox, ByRef usePBar As ProgressBar, ByRef useLabel As Label, ByRef showOnMainMenu As Boolean) As String
        pFrame = framePbar
        pBar = usePBar
        pbarlbl = useLabel
        pUseMainMenu = showOnMainMenu

        Return DoWebFilter(keepNum, "PCT_TEMP", DEMOGRAPHIC_TYPE_PCT)
    End Function

    ''' <summary>
    ''' Entry point for an append. It checks the selection, estimates the worst-case cost at two
    ''' units per record in the current import recordset, asks the user to confirm and runs
    ''' DoWebAppend. The progress bar is closed on every path.
    ''' </summary>
    Public Function appendDemographics(ByRef framePbar As GroupBox, ByRef usePBar As ProgressBar, ByRef useLabel As Label, ByRef showOnMainMenu As Boolean) As String
        Dim err As String
        Dim potentialCost As Integer

        err = CheckValidDemographicCategories()
        If err <> "" Then Return err

        pFrame = framePbar
        pBar = usePBar
        pbarlbl = useLabel
        pUseMainMenu = showOnMainMenu

        ' Moves to the last record and back so the count covers the whole recordset rather than
        ' only the rows fetched so far.
        ImpFile.Rstemp.MoveLast()
        ImpFile.Rstemp.MoveFirst()
        ' The worst case is two units per record, so 500 records give an estimate of 1000.
        potentialCost = DBADO.RecordCount(ImpFile.Rstemp, ImpFile.DbTemp) * 2

        If 6 = MsgBox(Lt("The total cost of this append could be up to ") & potentialCost & Lt(" records, proceed?"), MsgBoxStyle.YesNo Or MsgBoxStyle.Question, Lt("Append?")) Then
            OpenPbarDemo(0, Lt("Establishing Connection"))
            err = DoWebAppend(potentialCost, "addlist", DEMOGRAPHIC_TYPE_REGULAR)
        Else
            err = Lt("User cancelled")
        End If

        ClosePbarDemo()

        Return err
    End Function

    ''' <summary>
    ''' Fills the Append report with data specific to what the user is going to be charged
    ''' </summary>
    ''' <returns>Full HTML based report to be viewable</returns>
    Public Function GetAppendReport() As String
        Dim report As String = Le("<html><body>") & Lt("An error occurred generating the report.") & Le("</body></html>")
        Dim html As String
        Dim rep As Recordset = Nothing
        Dim sqlStr As String

        Dim sentIDs As Integer
        Dim validIDs As Integer
        Dim validPCs As Integer
        Dim cost As Integer

        Try
            sqlStr = "SELECT count(*) as cnt FROM addlist"

            rep = ImpFile.DbTemp.OpenRecordSet(sqlStr)
            If Not rep.EOF Then
                sentIDs = Floor(GetAnyNumber(FVADODB(rep.Fields("cnt"))))
            Else
                sentIDs = 0
            End If
        Catch ex As Exception
            Return report
        Finally
            If Not rep Is Nothing Then
                rep.Close()
                rep = Nothing
            End If
        End Try

        Try
            sqlStr = "SELECT count(*) as cnt FROM addlist WHERE NOT DemographicsMatchAverage IS NULL"
            rep = ImpFile.DbTemp.OpenRecordSet(sqlStr)
            If Not rep.EOF Then
                validIDs = Floor(GetAnyNumber(FVADODB(rep.Fields("cnt"))))
                ' Cost is two units per record that received an append value; a non-null
                ' DemographicsMatchAverage marks such a record. Each count runs in its own Try so
                ' its recordset is closed even when a later query fails, and any failure returns
                ' the generic error page.
                cost = validIDs * 2
            Else
                validIDs = 0
                cost = 0
            End If

        Catch ex As Exception
            Return report
        Finally
            If Not rep Is Nothing Then
                rep.Close()
                rep = Nothing
            End If
        End Try

        Try
            ' Counts the distinct postal codes among records that received data, by grouping on PC
            ' inside a subquery.
            sqlStr = "SELECT count(*) as cnt FROM (SELECT PC FROM addlist WHERE NOT DemographicsMatchAverage IS NULL group by PC)"

            rep = ImpFile.DbTemp.OpenRecordSet(sqlStr)
            If Not rep.EOF Then
                validPCs = Floor(GetAnyNumber(FVADODB(rep.Fields("cnt"))))
            Else
                validPCs = 0
            End If

            html = Le("<html><body>")
            html &= Le("<h1>") & Lt("Demographics Append Report") & Le("</h1>")
            html &= Le("<span style='font-weight:bold'>") & Lt("Job Name:") & Le("</span><span style='position:absolute;left:120px'>") & ImpFile.JOBNAME & Le("</span><br />")
            html &= Le("<span style='font-weight:bold'>") & Lt("Date & Time: ") & Le("</span><span style='position:absolute;left:120px'>") & GetStandardDateTimeTextFromDate(Now()) & Le("</span><br /><br />")
            html &= Le("<table style='border:none'>") &
                    Le("<tr><td>") & Lt("Records Processed:") & Le("</td><td style='color:blue'>") & sentIDs &
                    Le("</td></tr><tr><td>") & Lt("Records With Data:") & Le("</td><td style='color:blue'>") & validIDs &
                    Le("</td></tr><tr><td>") & Lt("Unique Postal Codes:") & Le("</td><td style='color:blue'>") & validPCs &
                    Le("</td></tr><tr><td>") & Lt("Total Cost in Records:") & Le("</td><td style='color:red'>") & cost &
                    Le("</td></tr>") &
                    Le("</table>")
            html &= Le("<h2>") & Lt("Demographic Categories and Options") & Le("</h2>")
            html &= GetHtmlOptions()
            html &= "</body></html>"
            Return html
        Catch ex As Exception
            Return report
        Finally
            If Not rep Is Nothing Then
                rep.Close()
                rep = Nothing
            End If
        End Try
    End Function

    ''' <summary>
    ''' Builds the post-filter HTML report. initialRecords is the count before filtering, the
    ''' records left in addlist count as kept, and each kept record costs one unit, unlike the
    ''' append report's two.
    ''' </summary>
    Public Function GetFilterReport(ByRef initialRecords As Integer)
        Dim report As String = Le("<html><body>") & Lt("An error occurred generating the report.") & Le("</body></html>")
        Dim rep As Recordset = Nothing
        Dim sqlStr As String
        Dim validIDs As Integer
        Dim validPCs As Integer

        Try
            sqlStr = "SELECT count(*) as cnt FROM addlist"

            rep = ImpFile.DbTemp.OpenRecordSet(sqlStr)
            If Not rep.EOF Then
                validIDs = Floor(GetAnyNumber(FVADODB(rep.Fields("cnt"))))
            Else
                validIDs = 0
            End If
        Catch ex As Exception
            Return report
        Finally
            If Not rep Is Nothing Then
                rep.Close()
                rep = Nothing
            End If
        End Try

        Try
            sqlStr = "SELECT count(*) as cnt FROM (SELECT PC FROM addlist WHERE NOT DemographicsMatchAverage IS NULL group by PC)"

            rep = ImpFile.DbTemp.OpenRecordSet(sqlStr)
            If Not rep.EOF Then
                validPCs = Floor(GetAnyNumber(FVADODB(rep.Fields("cnt"))))
            Else
                validPCs = 0
            End If
        Catch ex As Exception
            Return report
        Finally
            If Not rep Is Nothing Then
                rep.Close()
                rep = Nothing
            End If
        End Try

        report = Le("<html><body>")
        report &= Le("<h1>") & Lt("Demographics Filter Report") & Le("</h1>")
        report &= Le("<span style='font-weight:bold'>") & Lt("Job Name:") & Le("</span><span style='position:absolute;left:120px'>") & ImpFile.JOBNAME & Le("</span><br />")
        report &= Le("<span style='font-weight:bold'>") & Lt("Date & Time: ") & Le("</span><span style='position:absolute;left:120px'>") & GetStandardDateTimeTextFromDate(Now()) & Le("</span><br /><br />")
        report &= Le("<table style='border:none'>") &
                  Le("<tr><td>") & Lt("Records Processed:") & Le("</td><td style='color:blue'>") & initialRecords &
                  Le("</td></tr><tr><td>") & Lt("Records After Filter:") & Le("</td><td style='color:blue'>") & validIDs &
                  Le("</td></tr><tr><td>") & Lt("Unique Postal Codes:") & Le("</td><td style='color:blue'>") & validPCs &
                  Le("</td></tr><tr><td>") & Lt("Total Transaction Cost:") & Le("</td><td style='color:red'>") & validIDs &
                  Le("</td></tr>") &
                  Le("</table>")
        report &= Le("<h2>") & Lt("Demographic Categories and Options") & Le("</h2>")
        report &= GetHtmlOptions()
        report &= "</body></html>"

        Return report
    End Function

    ''' <summary>
    ''' Renders the selected categories as a numbered list (1), 2), ...) with each category's
    ''' selected children as HTML. The numbering follows array order and skips unselected
    ''' categories.
    ''' </summary>
    Public Function GetHtmlOptions() As String
        Dim options As String = ""
        Dim counter As Short
        Dim index As Short

        For counter = 0 To categories.Length - 1
            If categories(counter).selected Then
                index += 1
                options &= Le("<span style='font-weight:bold'>" & index & ") ") &
                           categories(counter).description &
                           Le("</span><br />")
                options &= categories(counter).SelectedChildHtml() &
                           Le("<br />")
            End If
        Next

        Return options
    End Function

    ''' <summary>
    ''' Writes the same numbered category list as GetHtmlOptions onto a fresh Letter portrait page
    ''' of the given PDF writer, with bold category headings and indented child lines.
    ''' </summary>
    Public Sub writeDemographicOptions(ByRef pdfPrint As PDFSharpW)
        Dim counter As Short
        Dim index As Short

        With pdfPrint
            .SetFont("Courier New", 8, False, False)
            .StartPage(PdfSharp.PageSize.Letter, PdfSharp.PageOrientation.Portrait)
            .SetFont("Courier New", 10, True, False)
            .PrintText(Lt("Demographic Categories and Options"), 0.3, 0.5)
            .SetFont("Courier New", 8, False, False)

            .PrintText("", 0.5, -1)
            For counter = 0 To categories.Length - 1
                If categories(counter).selected Then
                    index += 1
                    .SetFont("Courier New", 8, True, False)
                    .PrintText(index & Le(") ") & categories(counter).description, 0.5, -1)
                    writeChildOptions(pdfPrint, categories(counter))
                    .PrintText("", 0.5, -1)
                End If
            Next
        End With
    End Sub

    ''' <summary>
    ''' Prints selected children at indent 1 and descends into every non-leaf child whether or not
    ''' it is selected, so a selected grandchild under an unselected child is still printed.
    ''' </summary>
    Private Sub writeChildOptions(ByRef pdfPrint As PDFSharpW, ByRef di As DemographicInfo)
        Dim counter As Short

        With pdfPrint
            .SetFont("Courier New", 8, False, False)

            For counter = 0 To di.ChildCount() - 1
                If di.Child(counter).selected Then .PrintText(di.Child(counter).description, 1, -1)
                If Not di.Child(counter).IsLeaf Then writeChildOptions(pdfPrint, di.Child(counter))
            Next
        End With

    End Sub

    ''' <summary>
    ''' This function is meant to generate the preview report for demographic
    ''' appends. It will only utilize data found within the module,
    ''' it is up to the function calling this to appropriately populate the module.
    ''' </summary>
    ''' <param name="appends">Filters to Mark up.</param>
    ''' <param name="categories">Reference to the data represented by the IDs in Filters</param>
    ''' <returns>Cost to be incurred (Zero on error)</returns>
    Public Function GenerateDemographicAppendReport(ByRef appends() As StringString, ByRef categories() As DemographicInfo) As Integer
        On Error GoTo err

        Dim report As String = ""
        Dim values(0) As String
        Dim returns() As String
        Dim counter As Short
        Dim fCounter As Short

        Dim validCount As Integer
        Dim cost As Integer
        Dim failedPCs(0) As String

        Dim failPC As String

        Dim rep As Recordset = Nothing
        Dim sqlStr As String

        validCount = 0
        ' Each reply entry is checked with GetInvalidPC. Entries with at least one real value
        ' count toward validCount, and the rest add their postal code to failedPCs, which starts
        ' as one empty slot that the first failure fills.
        For counter = 0 To demoDownloadData.Length - 1
            If demoDownloadData(counter).str2 <> "" Then
                returns = Split(demoDownloadData(counter).str2, "|")
                For fCounter = 0 To returns.Length - 1
                    'Add to the values to print

                    If values.Length - 1 = 0 And values(0) = "" Then
                        'Values is empty
                        values(0) = returns(fCounter)
                    Else
                        ReDim Preserve values(values.Length - 1 + 1)
                        values(values.Length - 1) = returns(fCounter)
                    End If

                    failPC = GetInvalidPC(returns(fCounter))

                    If "" = failPC Then
                        validCount += 1
                    Else
                        If "" <> failedPCs(0) Then ReDim Preserve failedPCs(failedPCs.Length - 1 + 1)
                        failedPCs(failedPCs.Length - 1) = failPC
                    End If
                Next
            End If
        Next

        ' Despite its name, cost here holds the number of records in addlist. It is shown as the
        ' records requesting the append, and the difference with validCount gives the records with
        ' no data.
        sqlStr = "SELECT count(*) as cnt FROM addlist"

        rep = ImpFile.DbTemp.OpenRecordSet(sqlStr)
        If Not rep.EOF Then
            cost = GetAnyNumber(rep.Fields("cnt").Value)
        End If
        rep.Close()
        rep = Nothing

        report &= "<html><style>td{padding-left:20px;}</style><body>"
        report &= "<h2>Demographics Append Preview Report</h2>"

        report &= "<table style='border:none;'>" &
                  "<tr><td style='font-weight:bold'>Records Requesting Append:</td>" &
                  "<td><b style='color:#41B5DF'>" & cost & "</b></td></tr>" &
                  "<tr><td style='font-weight:bold'>Records With Data Returned:</td>" &
                  "<td><b style='color:#3AB935'>" & validCount & "</b></td></tr>" &
                  "<tr><td style='font-weight:bold'>Records With No Data:</td>" &
                  "<td><b style='color:#F07322'>" & cost - validCount & "</b></td></tr>" &
                  "<tr><td style='font-weight:bold'>Cost:</td>" &
                  "<td><b style='color:red'>" & validCount * 2 & "</b></td></tr>" &
                  "</table>"
        report &= "<div style='margin-left:20px;margin-top:20px'>"
        report &= "<h2>Requested Fields</h2>"
        report &= "<table style='border:none'>"

        For counter = 0 To appends.Length - 1
            report &= "<tr><td>" & appends(counter).str1 & "</td><td>" & appends(counter).str2 & "</tr>"
        Next

        report &= "</table></div>"
        report &= "<div style='margin-left:20px;margin-top:20px'>"
        report &= "<h2>Zero Data Postal Codes</h2>"
        report &= "<table style='border:none;'>"

        ' Lays out the failed postal codes six per table row, starting at indexes 0, 6, 12 and so
        ' on.
        For counter = 0 To failedPCs.Length - 1 Step 6
            report &= ColumnizePCS(failedPCs, counter, 6)
        Next
        report &= "</table></div>"

        report &= "</body></html>"

        ' Returns the displayed cost, validCount * 2, only when the user accepts the report; a
        ' declined report and any runtime error both return 0.
        Using reportSt As New FormHTMLReport2(), dbView As New FormViewDatabase2()
            If reportSt.RequestReportShow(report, Lt("Demographics Append Report"), dbView, True) Then
                GenerateDemographicAppendReport = validCount * 2
            Else
                GenerateDemographicAppendReport = 0
            End If
        End Using

cleanup:
        If Not rep Is Nothing Then
            rep.Close()
            rep = Nothing
        End If
        Exit Function
err:
        GenerateDemographicAppendReport = 0
        Resume cleanup
    End Function

    ''' <summary>
    ''' Simple format method to wrap columns into a table row.
    ''' </summary>
    ''' <param name="PCs">An array of PCs to put into the row</param>
    ''' <param name="start">Starting element in the array</param>
    ''' <param name="columns">The number of items to place in the row</param>
    ''' <returns>HTML for a table row (ie. <tr><td>one</td><td>two</td>...</tr>)</returns>
    Private Function ColumnizePCS(ByRef PCs() As String, ByRef start As Short, ByRef columns As Short) As String
        ' Concatenates up to `columns` cells starting at `start`; for example, start 6 with
        ' columns 6 emits elements 6 through 11 in one row.
        Dim row As String = "<tr>"
        Dim counter As Short

        For counter = 0 To columns - 1
            If start + counter > PCs.Length - 1 Then
                row = ""
            Else
                row &= "<td>" & PCs(start + counter) & "</td>"
            End If
        Next

        Return row & "</tr>"
    End Function

    ''' <summary>
    ''' Determines if the demographicReturn contains searches returns without data
    ''' </summary>
    ''' <param name="demoReturn">A single search return (eg. T1A1B1+1+2+3+4+5)</param>
    ''' <returns>The failed PC or "" if it is fine</returns>
    Private Function GetInvalidPC(ByRef demoReturn As String) As String
        ' A reply entry is the postal code followed by "~"-separated values, and "-1" marks a
        ' value with no data. "T1A1B1~-1~-1" returns "T1A1B1", while "T1A1B1~-1~42" returns "" as
        ' soon as 42 is seen.
        Dim resValues() As String = Split(demoReturn, "~")
        Dim qCount As Short

        For qCount = 1 To resValues.Length - 1
            If resValues(qCount) <> "-1" Then Return ""
        Next

        Return resValues(0)
    End Function

    ''' <summary>
    ''' This function is meant to generate the preview report for demographic
    ''' filters. It will only utilize data found within the module,
    ''' it is up to the function calling this to appropriately populate the module.
    ''' </summary>
    ''' <param name="filters">Filters to Mark up.</param>
    ''' <param name="categories">Reference to the data represented by the IDs in Filters</param>
    ''' <returns>The number of remaining records (Zero on error)</returns>
    Public Function GenerateDemographicFilterReport(ByRef filters() As StringString, ByRef categories() As DemographicInfo) As Integer
        On Error GoTo err
        Dim report As String = ""
        Dim filtersCount As Integer
        Dim filterCounter As Short
        Dim filterTotal As Integer
        Dim initialRecords As Integer

        Dim values() As String
        Dim filter As FilterOptions
        Dim rep As Recordset = Nothing
        Dim sqlStr As String

        filtersCount = 0
        filterTotal = 0

        ' For each answered batch, counts the addlist records whose postal code appears in the
        ' reply, then subtracts that total from the full count to get the remaining records and
        ' their one-unit-per-record cost.
        For filterCounter = 0 To demoDownloadData.Length - 1
            If demoDownloadData(filterCounter).str2 <> "" Then
                values = Split(demoDownloadData(filterCounter).str2, "|")

                filtersCount += values.Length - 1 + 1
                ' Normalises stored codes first: a seven-character "A1A 1A1" becomes "A1A1A1" by
                ' joining characters 1 to 3 and 5 to 7. The pipe list becomes an IN list by
                ' turning each pipe into "','", so "A|B" yields ('A','B').
                sqlStr = "SELECT count(*) as CC from addlist WHERE iif(len(PC)=7, mid(PC, 1, 3) & mid(PC, 5,3), PC) in ('" &
                         Replace(EscapeSql(demoDownloadData(filterCounter).str2), "|", "','") & "')"

                rep = ImpFile.DbTemp.OpenRecordSet(sqlStr)
                If Not rep.EOF Then filterTotal += GetAnyNumber(rep.Fields("CC").Value)
                rep.Close()
                rep = Nothing
            End If
        Next

        sqlStr = "SELECT count(*) as CC from addlist"

        rep = ImpFile.DbTemp.OpenRecordSet(sqlStr)
        If Not rep.EOF Then
            initialRecords = GetAnyNumber(rep.Fields("CC").Value)
        End If
        rep.Close()
        rep = Nothing

        report &= "<html><style>td{padding-left:15px;font-weight:bold;}</style><body>"
        report &= "<h2>Demographics Filter Preview Report</h2>"
        report &= "<table style='border:none;'>" &
                  "<tr><td>Records Before Filter:</td>" &
                  "<td><b style='color:#41B5DF'>" & initialRecords & "</b></td></tr>" &
                  "<tr><td>Records Filtered:</td>" &
                  "<td><b style='color:#3AB935'>" & filterTotal & "</b></td></tr>" &
                  "<tr><td>Records Remaining:</td>" &
                  "<td><b style='color:#41B5DF'>" & initialRecords - filterTotal & "</b></td></tr>" &
                  "<tr><td>Cost:</td>" &
                  "<td><b style='color:red'>" & initialRecords - filterTotal & "</b></td></tr>" &
                  "</table>"
        report &= "<div style='margin-left:20px;margin-top:20px'>"

        For filterCounter = 0 To filters.Length - 1
            If filterCounter <> 0 Then report &= "<br />"

            ' Each filter's str2 is XML parsed into FilterOptions and rendered as indented text
            ' under its str1 label.
            filter = ParseFilterOptions(filters(filterCounter).str2)
            report &= "<b>" & filters(filterCounter).str1 & "</b>" &
                      "<div style='margin-left:20px;margin-top:5px;'>" &
                      ListOptions(filter, categories) &
                      "</div>"
        Next

        report &= "</div>"
        report &= "</body></html>"


        Using reportSt As New FormHTMLReport2(), dbView As New FormViewDatabase2()
            ' Returns the remaining record count only when the user accepts the preview, and 0
            ' when it is declined or an error occurs.
            If reportSt.RequestReportShow(report, Lt("Demographics Filter Report"), dbView, False) Then
                GenerateDemographicFilterReport = initialRecords - filterTotal
            Else
                GenerateDemographicFilterReport = 0
            End If
        End Using

cleanup:
        If Not rep Is Nothing Then
            rep.Close()
            rep = Nothing
        End If
        Exit Function
err:
        GenerateDemographicFilterReport = 0
        Resume cleanup
    End Function

    ''' <summary>
    ''' Wrangles the filter optiosn into something useful.
    ''' </summary>
    ''' <param name="fo">Filter options structure (rechnically should be class as it has specific values associated.)</param>
    ''' <param name="categories">Used in a list that will be updated.</param>
    ''' <returns>HTML String</returns>
    Private Function ListOptions(ByRef fo As FilterOptions, ByRef categories() As DemographicInfo) As String
        ' Renders one filter as lines. For example, sums A and B, method OVER, value 20 and
        ' against C give "A +", "B", "is over 20% of", "C". When sums(0) is empty, only the value
        ' and the against lines appear.
        Dim toLine As String = ""

        Dim counter As Short

        If fo.sums(0) <> "" Then
            For counter = 0 To fo.sums.Length - 1
                toLine &= findElementText(fo.sums(counter),
                                           categories) & IIf(counter = fo.sums.Length - 1, "", " +") & "<br />"
            Next
        End If

        Select Case fo.method
            Case "EQUAL" : toLine &= "is equal to "
            Case "OVER" : toLine &= "is over "
            Case "UNDER" : toLine &= "is under "
        End Select

        If fo.sums(0) = "" Then
            toLine &= fo.value & "<br />"
        Else
            toLine &= fo.value & "% of<br />"
        End If

        For counter = 0 To fo.againsts.Length - 1
            toLine &= findElementText(fo.againsts(counter),
                                      categories) & IIf(counter = fo.againsts.Length - 1, "", " +") & "<br />"
        Next

        Return toLine
    End Function

    ''' <summary>
    ''' Asks each category in turn for the text of the code and uses the first non-empty answer. An
    ''' unmatched code shows as "Unknown element (code)".
    ''' </summary>
    Private Function findElementText(ByRef element As String, ByRef categories() As DemographicInfo) As String
        Dim line As String = ""
        Dim counter As Short

        For counter = 0 To categories.Length - 1
            line = categories(counter).SearchNodeText(element)
            If line <> "" Then Exit For
        Next

        If line = "" Then line = "Unknown element (" & element & ")"

        Return line
    End Function

#End Region

#Region "Filter Side"


    ''' <summary>
    ''' Moves every addlist record whose postal code appears in a reply into excludelist. It returns
    ''' False if the table copy fails or any statement raises an error; statements already run are
    ''' not undone.
    ''' </summary>
    Public Function applyFilter() As Boolean
        On Error GoTo FilterErrorTrap
        Dim results As Boolean
        Dim counter As Short

        results = ImpFile.DbTemp.CopyDatabaseTable("addlist", "excludelist", True)
        If Not results Then Return results

        'This appropriately groups based on what was sent back.
        For counter = 0 To demoDownloadData.Length - 1
            If demoDownloadData(counter).str2 <> "" Then
                Dim subQuery As String = "WHERE iif(len(PC)=7, mid(PC, 1, 3) & mid(PC, 5,3), PC) in ('" &
                                            Replace(EscapeSql(demoDownloadData(counter).str2), "|", "','") & "')"

                ' The insert must run before the delete; in the other order the matching rows
                ' would be gone before they were copied to excludelist.
                ImpFile.DbTemp.Execute("insert into excludelist select * from addlist " & subQuery)
                ImpFile.DbTemp.Execute("Delete from addlist " & subQuery)
            End If
        Next

        Return True
FilterErrorTrap:
        Return False
    End Function


#End Region

#Region "Web Side"

    ''' <summary>
    ''' Sends the distinct postal codes of tableName to the server in numbered batches for the
    ''' chosen mode, then re-requests any batch whose reply is missing. It returns True only when
    ''' the loop completes without cancellation or exception. demoSendData must hold at least one
    ''' slot beforehand, which ClearWebData provides.
    ''' </summary>
    Public Function GatherDemographicData(ByRef xml As String,
                                          ByRef tableName As String,
                                          ByRef logID As String,
                                          ByRef doFilter As Boolean,
                                          ByRef doAppend As Boolean,
                                          ByRef doSimpleFilter As Boolean,
                                          ByRef doSimpleAppend As Boolean
                                          ) As Boolean


        Dim rstSend As Recordset = Nothing
        Dim pc As String, data As String, cmd As String
        Dim count As Integer
        Dim counter As Integer
        Dim max As Integer
        Dim demoType As String

        ' When several flags are set, the first one wins, in the order filter, simple filter,
        ' append, simple append; with none set it returns False before doing any work.
        If doFilter Then
            demoType = DEMOGRAPHICFILTER
        ElseIf doSimpleFilter Then
            demoType = DEMOGRAPHICSIMPLEFILTER
        ElseIf doAppend Then
            demoType = DEMOGRAPHICAPPEND
        ElseIf doSimpleAppend Then
            demoType = DEMOGRAPHICSIMPLEAPPEND
        Else
            Return False
        End If

        demographicActive = True
        demographicCancel = False

        count = 0
        ' Only non-null codes of six or seven characters are sent, once each, thanks to the GROUP
        ' BY.
        cmd = "SELECT PC FROM " & tableName & " WHERE not PC IS NULL AND (LEN(PC)=6 OR LEN(PC)=7) GROUP BY PC"
        rstSend = ImpFile.DbTemp.OpenRecordSet(cmd)
        rstSend.MoveLast()
        rstSend.MoveFirst()

        OpenPbarDemo(DBADO.RecordCount(rstSend, ImpFile.DbTemp), Lt("Processing data"))

        Cursor.Current = Cursors.WaitCursor
        data = ""

        Try
            Do While Not rstSend.EOF And Not demographicCancel
                pc = FVADODB(rstSend.Fields("PC"))
                ' Joins codes with "|", dropping the fourth character of seven-character codes, so
                ' "T1A 1B1" is sent as "T1A1B1".
                data &= IIf(Len(data) = 0, "", "|") & IIf(6 = Len(pc), pc,
                                                           Mid(pc, 1, 3) & Mid(pc, 5, 3))

                ' With demoSendSize 1000, n codes take 7n - 1 characters, so the threshold of 7000
                ' is first reached at 1001 codes and each full batch carries 1001.
                If Len(data) >= demoSendSize * 7 Then
                    count += 1
                    ' The first batch fills the initial empty slot, and later batches grow the
                    ' array. str1 stores the batch's 1-based request ID.
                    If demoSendData.Length - 1 = 0 And demoSendData(0).str1 = "" Then
                        demoSendData(0).str1 = count
                        demoSendData(0).str2 = data
                    Else
                        ReDim Preserve demoSendData(demoSendData.Length - 1 + 1)
                        demoSendData(demoSendData.Length - 1).str1 = count
                        demoSendData(demoSendData.Length - 1).str2 = data
                    End If

                    GetFormDemographicData.waitResult(demoType, GetUserPasswordScode & "&id=" & logID &
                                                      "&requestID=" & count & "&data=" & data &
                                                      "&options=" & URLEncode(xml))

                    data = ""
                End If
                rstSend.MoveNext()
            Loop

            ' Sends the remaining partial batch, if any, under the next request ID.
            If Len(data) Then
                count += 1
                If demoSendData.Length - 1 = 0 And demoSendData(0).str1 = "" Then
                    demoSendData(0).str1 = count
                    demoSendData(0).str2 = data
                Else
                    ReDim Preserve demoSendData(demoSendData.Length - 1 + 1)
                    demoSendData(demoSendData.Length - 1).str1 = count
                    demoSendData(demoSendData.Length - 1).str2 = data
                End If

                GetFormDemographicData.waitResult(demoType, GetUserPasswordScode() & "&id=" & logID &
                                                                  "&requestID=" & count & "&data=" & data &
                                                                  "&options=" & URLEncode(xml))
            End If

            GetFormDemographicData.finishResults()
            SortDemoDownload()

            ' Keeps going until demoDownloadData has as many entries as batches were sent, or
            ' until cancellation. Each pass walks the sorted replies and re-requests any request
            ' ID missing from the sequence.
            While demoDownloadData.Length - 1 <> demoSendData.Length - 1 And Not demographicCancel
                counter = 0
                For max = 0 To demoDownloadData.Length - 1
                    counter += 1

                    ' counter is the expected ID at this position. For example, with batches 1 to
                    ' 4 sent and replies 1, 2 and 4 sorted, the entry holding 4 sits where 3 is
                    ' expected, so batch 3 is re-requested and counter moves on to 4.
                    Do While Val(demoDownloadData(max).str1) <> counter
                        GetFormDemographicData.waitResult(demoType, "id=" & logID &
                                                            "&requestID=" & counter & "&data=" & demoSendData(counter - 1).str2 &
                                                            "&options=" & URLEncode(xml))

                        GetFormDemographicData.finishResults()
                        counter += 1
                    Loop
                Next

                ' If the walk ended before reaching the last sent ID, the final batch is
                ' re-requested; any gaps left are found on the next pass of the outer loop.
                If counter <> demoSendData.Length - 1 + 1 Then
                    counter = demoSendData.Length - 1 + 1
                    GetFormDemographicData.waitResult(demoType, "id=" & logID &
                                                                      "&requestID=" & counter & "&data=" & demoSendData(counter - 1).str2 &
                                                                      "&options=" & URLEncode(xml))

                    GetFormDemographicData.finishResults()
                End If

                SortDemoDownload()
            End While

            SetPbarDemo(1, False, Lt("Demographics Complete"))

            Return Not demographicCancel
        Catch ex As Exception
            Return False
        Finally
            ' Runs on every exit path, restoring the cursor, clearing the active flag and closing
            ' the postal-code recordset.
            Cursor.Current = Cursors.Default
            demographicActive = False
            If Not rstSend Is Nothing Then
                rstSend.Close()
                rstSend = Nothing
            End If
        End Try
    End Function

    ''' <summary>
    ''' Resets both batch arrays to a single empty slot, which is the empty state the batching code
    ''' expects, and clears any pending cancellation.
    ''' </summary>
    Public Sub ClearWebData()
        ReDim demoDownloadData(0)
        ReDim demoSendData(0)

        demographicCancel = False
    End Sub

    ''' <summary>
    ''' Insertion sort of demoDownloadData by the numeric value of str1. Val makes "10" sort after
    ''' "9", so IDs 3, 1, 2 become 1, 2, 3.
    ''' </summary>
    Private Sub SortDemoDownload()
        Dim counter As Short
        Dim holdElem As StringString

        If demoDownloadData.Length - 1 <> 0 Then
            For counter = 1 To demoDownloadData.Length - 1
                holdElem.str1 = demoDownloadData(counter).str1
                holdElem.str2 = demoDownloadData(counter).str2
                arrInsert(counter, holdElem)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Shifts every earlier entry with a larger ID one slot to the right, then drops elem into the
    ''' gap. Index 0 is the lower bound.
    ''' </summary>
    Private Sub arrInsert(ByRef pos As Short, ByRef elem As StringString)
        Dim counter As Short

        counter = pos - 1
        Do While Val(demoDownloadData(counter).str1) > Val(elem.str1)
            demoDownloadData(counter + 1).str1 = demoDownloadData(counter).str1
            demoDownloadData(counter + 1).str2 = demoDownloadData(counter).str2
            counter -= 1
            If counter < 0 Then Exit Do
        Loop

        demoDownloadData(counter + 1).str1 = elem.str1
        demoDownloadData(counter + 1).str2 = elem.str2
    End Sub

    ''' <summary>
    ''' Turns a filter XML string into FilterOptions. Both code arrays start as one empty slot, so
    ''' the first code fills slot 0. Malformed XML is swallowed, leaving whatever was filled before
    ''' the error.
    ''' </summary>
    Public Function ParseFilterOptions(ByRef xmlString As String) As FilterOptions
        Dim values As Object = New FilterOptions

        values.sums = New Object(0) {}
        values.againsts = New Object(0) {}

        Try
            Dim xmlDoc As XmlDocument = New XmlDocument()

            xmlDoc.LoadXml(xmlString)

            Dim root As XmlElement = xmlDoc.DocumentElement()
            examine_Node(root, values)

        Catch e As XmlException

        End Try
        If Not values Is Nothing Then
            Return values
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Descends through elements that have several children or an element child, and passes
    ''' single-text leaves to load_Node. Leaf handling is therefore by element name alone, at any
    ''' depth.
    ''' </summary>
    Private Sub examine_Node(ByRef parentNode As XmlElement, ByRef fo As FilterOptions)
        Dim elem As XmlElement

        For Each elem In parentNode.ChildNodes
            If elem.ChildNodes.Count > 1 Or elem.ChildNodes(0).NodeType = XmlNodeType.Element Then
                examine_Node(elem, fo)
            Else
                load_Node(elem, fo)
            End If
        Next
    End Sub

    ''' <summary>
    ''' CODE elements whose parent is SUM go to sums, and CODE elements under any other parent go to
    ''' againsts. VALUE and TYPE overwrite the scalar fields, so with duplicates the last one read
    ''' wins. Names are compared in upper case.
    ''' </summary>
    Private Sub load_Node(ByRef node As XmlElement, ByRef fo As FilterOptions)
        Select Case UCase(node.Name)
            Case "CODE" 'Handle
                If UCase(node.ParentNode.Name) = "SUM" Then
                    If fo.sums.Length - 1 = 0 And fo.sums(0) = "" Then
                        fo.sums(0) = node.InnerText
                    Else
                        ReDim Preserve fo.sums(fo.sums.Length - 1 + 1)
                        fo.sums(fo.sums.Length - 1) = node.InnerText
                    End If
                Else
                    If fo.againsts.Length - 1 = 0 And fo.againsts(0) = "" Then
                        fo.againsts(0) = node.InnerText
                    Else
                        ReDim Preserve fo.againsts(fo.againsts.Length - 1 + 1)
                        fo.againsts(fo.againsts.Length - 1) = node.InnerText
                    End If
                End If
            Case "VALUE" : fo.value = node.InnerText
            Case "TYPE" : fo.method = node.InnerText
        End Select
    End Sub

#End Region

#Region "General"

    ''' <summary>
    ''' Validates the selection before any web job. It returns the first selected category whose
    ''' exclusiveSelectionCheck is true, with a message, or an error when no category or more than
    ''' three are selected, and "" when the selection is acceptable.
    ''' </summary>
    Public Function CheckValidDemographicCategories() As String
        Dim imascounter As Short
        Dim slctdCateg As Short = 0

        For imascounter = 0 To categories.Length - 1
            If categories(imascounter).selected Then
                slctdCateg += 1
                If categories(imascounter).exclusiveSelectionCheck Then Return categories(imascounter).description & Environment.NewLine &
                                                                               Lt("Either all or no subcategories are selected, please refine your selection.")
            End If
        Next

        If slctdCateg = 0 Then
            Return Lt("At least one category must be selected to perform a demographic filter.")
        ElseIf slctdCateg > 3 Then
            Return Lt("Only up to three categories may be selected to perform a demographic filter.")
        Else
            Return ""
        End If
    End Function

    ''' <summary>
    ''' Runs a full append job. It opens a server job, reserves potentialCost, gathers replies for
    ''' pcTable and writes them into the table, then closes the job with the number of records that
    ''' received data as the charge. On any error it closes the job with a charge of 0.
    ''' </summary>
    Private Function DoWebAppend(
        ByRef potentialCost As Integer,
        ByRef pcTable As String,
        ByRef filterType As Short) As String

        Dim errStr As String = ""
        Dim logID As String
        Dim xmlScript As String
        Dim result As String
        Dim charges As Integer

        Try
            demographicActive = True
            ClearWebData()
            demoSendSize = DEMOPCLISTMAXSIZE

            xmlScript = GetSimpleFilterXml()

            ' A non-numeric reply is treated as the server's error text and returned as is; a
            ' numeric reply of zero counts as failing to get a job ID.
            logID = GetFormDemographicData.webProcess(DEMOGRAPHICOPEN, GetUserPasswordScode() & "&processType=SMPLAPPEND")

            If Not IsNumeric(logID) Then
                Return logID
            ElseIf GetAnyNumber(logID) Then
                If ReserveAccounting(logID, potentialCost) Then
                    If GatherDemographicData(xmlScript, pcTable, logID, False, False, False, True) Then
                        SetPbarDemo(0, False, Lt("Assigning Appends"))
                        result = assignAppendValues(pcTable)
                        If result <> "" Then errStr = result
                    End If


                    ' Charges are counted from the table even when gathering or assigning did not
                    ' complete. If that count fails, the error is recorded, and with errStr set
                    ' the job closes with a charge of 0.
                    charges = GetFinalDemoCost(pcTable)
                    If charges = -1 Then
                        errStr = Lt("Failed to properly charge accounts, please contact your service provider.")
                        charges = potentialCost
                    End If
                Else
                    errStr = "Not a suitable number of transactions available."
                End If


                logID = GetFormDemographicData.CloseDemographics(logID, IIf(errStr = "", charges, 0))
            Else
                Return "Failed to acquire an ID from the server."
            End If

        Finally
            ' Runs on every exit, including the early returns above, so the progress bar is always
            ' hidden and the active flag cleared.
            ClosePbarDemo()
            demographicActive = False
        End Try

        Return errStr
    End Function

    ''' <summary>
    ''' Counts records that received an append value. It returns -1 if the query raises an error,
    ''' and 0 when the recordset is empty.
    ''' </summary>
    Private Function GetFinalDemoCost(ByRef tableName As String) As Integer
        On Error GoTo err

        Dim rst As Recordset = Nothing
        Dim sql As String
        Dim costFinal As Integer

        sql = "SELECT count(*) as cnt FROM " & tableName & " WHERE not DemographicsMatchAverage is null"

        rst = ImpFile.DbTemp.OpenRecordSet(sql)
        If Not rst.EOF Then costFinal = Floor(GetAnyNumber(FVADODB(rst.Fields("cnt"))))
        If Not rst Is Nothing Then
            rst.Close()
            rst = Nothing
        End If

        Return costFinal
err:
        Return -1
    End Function

    ''' <summary>
    ''' Runs a full filter job. It opens a server job, reserves keepNum, gathers replies, ranks
    ''' postal codes in DEMOGRAPHIC_DATA, keeps the best keepNum records and drops the table, then
    ''' closes the job charging keepNum only if every step succeeded.
    ''' </summary>
    Private Function DoWebFilter(ByRef keepNum As Integer,
                                 ByRef pcTable As String,
                                 ByRef filterType As Short) As String
        Dim errStr As String = ""
        Dim logID As String
        Dim xmlScript As String
        Dim result As String
        Dim charges As Integer

        ClearWebData()
        demoSendSize = DEMOPCLISTMAXSIZE

        xmlScript = GetSimpleFilterXml()

        OpenPbarDemo(0, Lt("Establishing connection with server"))
        logID = GetFormDemographicData.webProcess(DEMOGRAPHICOPEN, GetUserPasswordScode() & "&processType=SMPLFILTER")

        If Not IsNumeric(logID) Then
            errStr = logID
            ClosePbarDemo()
            Return errStr
        ElseIf GetAnyNumber(logID) Then
            If ReserveAccounting(logID, keepNum) Then
                If GatherDemographicData(xmlScript, pcTable, logID, False, False, True, False) Then

                    SetPbarDemo(0, False, Lt("Assigning Filters"))
                    result = assignFilterValues(pcTable, logID)

                    If result <> "" Then
                        errStr = result
                    ElseIf filterRecords(keepNum, pcTable, filterType) Then
                        errStr = ""
                    Else
                        errStr = "Filter Failed"
                    End If

                    ' Drops DEMOGRAPHIC_DATA after every completed gather. Without this, the next
                    ' run's CREATE TABLE would fail and assignFilterValues would report an error.
                    ClearFilterValues()
                End If
            Else
                errStr = "Not a suitable number of transactions available."
            End If

            charges = IIf(errStr = "", keepNum, 0)
            logID = GetFormDemographicData.CloseDemographics(logID, charges)

        Else
            errStr = "Failed to acquire an ID from the server."
        End If

        ClosePbarDemo()

        Return errStr
    End Function

    ''' <summary>
    ''' Asks the server to reserve `charges` units for the job; an empty reply means the reservation
    ''' succeeded.
    ''' </summary>
    Public Function ReserveAccounting(ByRef id As String,
                                      ByRef charges As Integer) As Boolean
        Return "" = GetFormDemographicData.webProcess(DEMOGRAPHICRESERVE, GetUserPasswordScode() &
                                                      "&id=" & id &
                                                      "&chargedUnits=" & charges)
    End Function

    ''' <summary>
    ''' Writes each reply's average and per-category values into tableName, adding the
    ''' DemographicsMatchAverage and DemographicsCategory1 to 3 fields when missing. It returns
    ''' nothing on success, which callers compare as "", and a message on failure.
    ''' </summary>
    Private Function assignAppendValues(ByRef tableName As String) As String
        On Error GoTo err

        Dim demoPCs() As String
        Dim allPCs As String
        Dim counter As Short
        Dim elmCounter As Short
        Dim colCounter As Short
        Dim select_statement As String
        Dim sums() As String
        Dim collapsedFilter() As String
        Dim updates As String

        Dim column As String

        Dim order As Double
        Dim maxColumns As Integer
        Dim totalElements As Integer

        Dim pcctrlUpdate As String

        ' Keeps the import recordset's SQL, closes it before the field additions and reopens it
        ' from the same SQL afterwards, so no open recordset holds the table while its schema
        ' changes.
        allPCs = ImpFile.Rstemp.Source
        ImpFile.Rstemp.Close()

        If Not ImpFile.DbTemp.DoesFieldExist(tableName, "DemographicsMatchAverage") Then
            If Not ImpFile.DbTemp.AddDatabaseFieldOpenDouble(ImpFile.DbTemp, tableName, "DemographicsMatchAverage") Then Return Lt("Failed to generate required field ") & "DemographicsMatchAverage"
        End If
        If Not ImpFile.DbTemp.DoesFieldExist(tableName, "DemographicsCategory" & Le("1")) Then
            If Not ImpFile.DbTemp.AddDatabaseFieldOpenDouble(ImpFile.DbTemp, tableName, "DemographicsCategory" & Le("1")) Then Return Lt("Failed to generate required field ") & "DemographicsCategory" & Le("1")
        End If
        If Not ImpFile.DbTemp.DoesFieldExist(tableName, "DemographicsCategory" & Le("2")) Then
            If Not ImpFile.DbTemp.AddDatabaseFieldOpenDouble(ImpFile.DbTemp, tableName, "DemographicsCategory" & Le("2")) Then Return Lt("Failed to generate required field ") & "DemographicsCategory" & Le("2")
        End If
        If Not ImpFile.DbTemp.DoesFieldExist(tableName, "DemographicsCategory" & Le("3")) Then
            If Not ImpFile.DbTemp.AddDatabaseFieldOpenDouble(ImpFile.DbTemp, tableName, "DemographicsCategory" & Le("3")) Then Return Lt("Failed to generate required field ") & "DemographicsCategory" & Le("3")
        End If

        ImpFile.Rstemp = ImpFile.DbTemp.OpenRecordSet(allPCs)
        ' Estimates the total entries as the number of batches times the number of pipes in the
        ' first batch: three batches of 1001 entries give 3 * 1000 = 3000. A first batch with a
        ' single entry has no pipe, so the estimate is 0 and the method stops.
        maxColumns = (demoDownloadData.Length - 1 + 1) * InstrCount(demoDownloadData(0).str2, "|")

        If maxColumns = 0 Then Return Lt("No return values to append.")

        OpenPbarDemo(maxColumns, Lt("Assigning Appends"))

        For counter = 0 To demoDownloadData.Length - 1
            collapsedFilter = Split(demoDownloadData(counter).str2, "|")
            If collapsedFilter.Length - 1 > totalElements Then totalElements = collapsedFilter.Length - 1
            For elmCounter = 0 To collapsedFilter.Length - 1
                ' An entry is "PC+v1+v2+...", and one with no values after the code aborts with
                ' "Missing append data."
                demoPCs = Split(collapsedFilter(elmCounter), "+")

                order = 0
                If demoPCs.Length - 1 < 1 Then Return Lt("Missing append data.")
                updates = ""
                ' Each value is stored divided by 100, and the average is floored before the same
                ' division. For "T1A1B1+120+85+40" the sum is 245, 245 / 3 is about 81.67, floored
                ' to 81, so the average is 0.81 and the categories are 1.2, 0.85 and 0.4.
                For colCounter = 1 To demoPCs.Length - 1
                    order += GetAnyNumber(demoPCs(colCounter))
                    updates &= ", DemographicsCategory" & colCounter & "=" & GetAnyNumber(demoPCs(colCounter)) / 100
                Next

                order = Floor(order / (demoPCs.Length - 1)) / 100

                ' Updates stored codes in both the compact and the spaced form, so "T1A1B1" also
                ' matches "T1A 1B1".
                select_statement = "UPDATE " & tableName &
                                    " SET DemographicsMatchAverage=" & order &
                                    updates &
                                    " WHERE PC IN ('" & EscapeSql(Left(demoPCs(0), 6)) & "','" & EscapeSql(Mid(demoPCs(0), 1, 3) & " " & Mid(demoPCs(0), 4, 3)) & "')"

                ImpFile.DbTemp.Execute(select_statement)
                ' Progress is refreshed every tenth entry as a fraction of the estimated total.
                If elmCounter Mod 10 = 0 Then SetPbarDemo((counter * totalElements + (elmCounter + 1)) / maxColumns, False, Lt("Assigning Appends"))
            Next
        Next

        SetPbarDemo(100, False, Lt("Assigning Appends"))

        Exit Function
err:
        Return Lt("Failed to assign demographic order")
    End Function

    ''' <summary>
    ''' Creates DEMOGRAPHIC_DATA with one row per distinct non-empty postal code and its record
    ''' count, then sets listOrder from each reply's values. Codes with no reply keep a null
    ''' listOrder. It returns nothing on success, and a message on failure or when the table already
    ''' exists.
    ''' </summary>
    Private Function assignFilterValues(ByRef tableName As String, ByRef logID As String) As String
        On Error GoTo err

        Dim demoPCs() As String
        Dim allPCs As String
        Dim counter As Short
        Dim elmCounter As Short
        Dim colCounter As Short
        Dim valCounter As Short
        Dim result As String
        Dim column As String
        Dim value As Double
        Dim max As Integer
        Dim totalElements As Integer
        Dim collapsedFilter() As String
        ' Every listOrder in one run is multiplied by this same factor, which comes from the job
        ' ID.
        Dim orderScale As Double = GetAnyNumber(logID) * 8191 Mod 100

        allPCs = ImpFile.Rstemp.Source
        ImpFile.Rstemp.Close()

        If Not ImpFile.DbTemp.DoesFieldExist(tableName, "DemographicsMatchAverage") Then
            If Not ImpFile.DbTemp.AddDatabaseFieldOpenDouble(ImpFile.DbTemp, tableName, "DemographicsMatchAverage") Then Return Lt("Failed to generate required field ") & "DemographicsMatchAverage"
        End If
        If ImpFile.DbTemp.DoesTableExist("excludelist") Then
            If Not ImpFile.DbTemp.DoesFieldExist("excludelist", "DemographicsMatchAverage") Then
                If Not ImpFile.DbTemp.AddDatabaseFieldOpenDouble(ImpFile.DbTemp, "excludelist", "DemographicsMatchAverage") Then Return Lt("Failed to generate required exclude field ") & "DemographicsMatchAverage"
            End If
        End If

        ImpFile.Rstemp = ImpFile.DbTemp.OpenRecordSet(allPCs)

        ' Assumes DEMOGRAPHIC_DATA does not exist yet; ClearFilterValues removes it after each
        ' filter run.
        result = "CREATE TABLE DEMOGRAPHIC_DATA (PC varchar(7), RecordCount long, listOrder long)"
        ImpFile.DbTemp.Execute(result)

        result = "INSERT INTO DEMOGRAPHIC_DATA (PC, RecordCount) " &
                 "SELECT PC, count(*) FROM " & tableName & " WHERE NOT PC IS NULL AND PC<>'' " &
                 "GROUP BY PC"
        ImpFile.DbTemp.Execute(result)

        ' The unique index backs the per-code updates below and rejects duplicate codes.
        result = "CREATE UNIQUE INDEX pcIndex ON DEMOGRAPHIC_DATA (PC)"
        ImpFile.DbTemp.Execute(result)

        max = (demoDownloadData.Length - 1 + 1) * InstrCount(demoDownloadData(0).str2, "|")

        totalElements = 0
        For elmCounter = 0 To demoDownloadData.Length - 1
            collapsedFilter = Split(demoDownloadData(elmCounter).str2, "|")
            If collapsedFilter.Length - 1 > totalElements Then totalElements = collapsedFilter.Length - 1
            For colCounter = 0 To collapsedFilter.Length - 1
                value = 0
                demoPCs = Split(collapsedFilter(colCounter), "+")
                If demoPCs.Length - 1 < 1 Then Return Lt("Missing append data.")
                For valCounter = 1 To demoPCs.Length - 1
                    value += GetAnyNumber(demoPCs(valCounter))
                Next

                value = Floor(value / demoPCs.Length - 1) * orderScale

                result = "UPDATE DEMOGRAPHIC_DATA" &
                         " SET listOrder=" & value &
                         " WHERE PC IN ('" & EscapeSql(Left(collapsedFilter(colCounter), 6)) & "','" & EscapeSql(Mid(collapsedFilter(colCounter), 1, 3) & " " & Mid(collapsedFilter(colCounter), 4, 3)) & "')"


                ImpFile.DbTemp.Execute(result)
                If colCounter Mod 10 = 0 Then SetPbarDemo((elmCounter * totalElements + (colCounter + 1)) / max, False, Lt("Assigning Filters"))
            Next
        Next

        Exit Function
err:
        Return Lt("Failed to assign demographic order")
    End Function

    ''' <summary>
    ''' Ranks records by their postal code's listOrder and keeps the best keepNum of them. Kept
    ''' records get a rank in DemographicsMatchAverage, and the rest are nulled and then excluded
    ''' (regular) or deleted (PCT). It returns False for an unknown filterType or on any error.
    ''' </summary>
    Private Function filterRecords(ByRef keepNum As Integer, ByRef tableName As String, ByRef filterType As Short) As Boolean
        On Error GoTo err

        Dim rst As Recordset = Nothing
        Dim sqlStr As String
        Dim idField As String, postSub As String
        Dim used As Integer, listOrder As Integer
        Dim pc As String = ""
        Dim idVal As String

        ' The ID column differs by job type: iAddressID is compared unquoted, while POCI needs
        ' quotes, which postSub supplies.
        If filterType = 1 Then
            idField = "iAddressID"
            postSub = ""
        ElseIf filterType = 2 Then
            idField = "POCI"
            postSub = "'"
        Else
            Return False
        End If

        ' Clears every rank first, so only records reached in the loop below end up ranked.
        sqlStr = "UPDATE " & tableName & " SET DemographicsMatchAverage=null"
        ImpFile.DbTemp.Execute(sqlStr)

        sqlStr = "SELECT PC, RecordCount, listOrder FROM DEMOGRAPHIC_DATA ORDER BY listOrder DESC, PC ASC"

        rst = ImpFile.DbTemp.OpenRecordSet(sqlStr)
        rst.MoveLast()
        rst.MoveFirst()

        OpenPbarDemo(DBADO.RecordCount(rst, ImpFile.DbTemp), Lt("Filtering"))

        used = 0
        listOrder = 0
        idVal = ""

        Do While Not rst.EOF
            If (rst.AbsolutePosition - 1) Mod 10 = 0 Then SetPbarDemo(used / keepNum, False, Lt("Filtering"))

            used = used + GetAnyNumber(FVADODB(rst.Fields("RecordCount")))
            pc = FVADODB(rst.Fields("PC"))

            ' Postal codes with equal listOrder share a rank, and the rank goes up by one each
            ' time listOrder changes. Orders 9, 9 and 7 give ranks 1, 1 and 2.
            If Not idVal = FVADODB(rst.Fields("listOrder")) Then
                listOrder += 1
                idVal = FVADODB(rst.Fields("listOrder"))
            End If

            'RecordCount list order in increasing order.
            sqlStr = "UPDATE " & tableName &
                     " SET DemographicsMatchAverage=" & listOrder &
                     " WHERE PC='" & EscapeSql(pc) & "'"
            ImpFile.DbTemp.Execute(sqlStr)

            ' Stops once the tally reaches keepNum. With keepNum 100 and code counts 60, 30 and
            ' 25, the tally goes 60, 90, 115 and stops on the third code, 15 over.
            If used >= keepNum Then Exit Do
            rst.MoveNext()
        Loop

        rst.Close()
        rst = Nothing

        ' Removes the surplus from the last code reached, in ascending ID order. With a surplus of
        ' 15, used is decremented before each test, so the first 15 IDs are nulled (used runs 14
        ' down to 0), the 16th exits the loop and 10 of the 25 records remain, for exactly 100
        ' kept.
        If used > keepNum Then
            'Here we know we need to sort within the order and trim. Notice this will remove any addresses after at the same order.
            used = used - keepNum
            sqlStr = "SELECT " & idField & ", PC, DemographicsMatchAverage FROM " & tableName &
                     " WHERE PC='" & EscapeSql(pc) & "'" &
                     " ORDER BY " & idField

            rst = ImpFile.DbTemp.OpenRecordSet(sqlStr)

            Do While Not rst.EOF()
                idVal = FVADODB(rst.Fields(idField))

                used -= 1
                If used < 0 Then Exit Do

                sqlStr = "UPDATE " & tableName &
                         " SET DemographicsMatchAverage = null" &
                         " WHERE PC='" & EscapeSql(pc) & "' AND " & idField & " = " & postSub & EscapeSql(idVal) & postSub
                ImpFile.DbTemp.Execute(sqlStr)

                rst.MoveNext()
            Loop

            rst.Close()
            rst = Nothing
        End If

        SetPbarDemo(0.95, False, Lt("Filtering"))

        ' Regular jobs move the unranked records out through the mailing filter form's exclusion
        ' query; PCT jobs delete them from the table.
        If DEMOGRAPHIC_TYPE_REGULAR = filterType Then
            Using filterJob As New FormFilterMailing2
                filterJob.ExcludeByQuery("DemographicsMatchAverage is null")
            End Using
        ElseIf DEMOGRAPHIC_TYPE_PCT = filterType Then
            sqlStr = "DELETE FROM " & tableName & " WHERE DemographicsMatchAverage is null"
            ImpFile.DbTemp.Execute(sqlStr)
        End If

        SetPbarDemo(1, False, Lt("Filtering Complete"))

        Return True
err:
        Return False
    End Function

    ''' <summary>
    ''' Drops the scratch ranking table if it exists, so a later filter run can create it again.
    ''' </summary>
    Private Sub ClearFilterValues()
        If ImpFile.DbTemp.DoesTableExist("DEMOGRAPHIC_DATA") Then ImpFile.DbTemp.Execute("DROP TABLE DEMOGRAPHIC_DATA")
    End Sub

    ''' <summary>
    ''' Builds the request options as &lt;simplefilter&gt;&lt;category
    ''' key='K'&gt;&lt;item&gt;k1&lt;/item&gt;...&lt;/category&gt;&lt;/simplefilter&gt;, with one
    ''' category element for each selected category, in array order.
    ''' </summary>
    Private Function GetSimpleFilterXml() As String
        Dim sOut As String
        Dim counter As Short

        sOut = "<simplefilter>"

        For counter = 0 To categories.Length - 1
            If categories(counter).selected Then
                sOut &= "<category key='" & categories(counter).key & "'>"
                sOut &= GetSelectedItemsXml(categories(counter))
                sOut &= "</category>"
            End If
        Next

        sOut &= "</simplefilter>"

        Return sOut
    End Function

    ''' <summary>
    ''' Concatenates every child's allSelectedKeys output and splits it on spaces, skipping empty
    ''' pieces. Keys from neighbouring children stay apart only if that output carries its own
    ''' spaces.
    ''' </summary>
    Private Function GetSelectedItemsXml(ByRef cat As DemographicInfo) As String
        Dim sOut As String
        Dim counter As Short
        Dim keys() As String
        Dim keyLine As String

        keyLine = ""
        sOut = ""

        For counter = 0 To cat.ChildCount - 1
            keyLine &= cat.Child(counter).allSelectedKeys
        Next

        keys = Split(keyLine, " ")
        For counter = 0 To keys.Length - 1
            If keys(counter) <> "" Then sOut &= "<item>" & keys(counter) & "</item>"
        Next

        Return sOut
    End Function

    ''' <summary>
    ''' Doubles single quotes for use inside a quoted SQL literal, so O'Brien becomes O''Brien.
    ''' </summary>
    Private Function EscapeSql(ByVal value As String) As String
        Return Replace(value, "'", "''")
    End Function

#End Region

#Region "Progress Bar Update"
    'If these functions aren't used within the email hell, this should be seperated into a new module. This logically doesn't belong here.

    ''' <summary>
    ''' Enables (and disables) the progress bar necessary to show the current status of the workload to be done, whether it is loading, printing, or mailing
    ''' </summary>
    ''' <param name="expectedRecords">The expected number of records to be iterated through.</param>
    ''' <param name="text">Text to be displayed near or in the progress bar</param>
    Public Sub OpenPbarDemo(ByRef expectedRecords As Integer, Optional ByVal text As String = "")
        ' pFrame is optional, but pBar and pbarlbl must already be stored by an entry point.
        If Not pFrame Is Nothing Then
            pFrame.Visible = True
            pFrame.Enabled = True
        End If

        ' While a cancel is pending, the label shows "Cancelling..." instead of the caller's text.
        If demographicCancel Then text = Lt("Cancelling...")

        pBar.Maximum = 100
        pBar.Minimum = 0
        pBar.Value = 0

        pbarlbl.Text = text
        pbarlbl.Visible = True
        pbarlbl.Enabled = True

        ' A count of 0 shows only the label, for stages with no measurable length. A non-zero
        ' count also resets the totals used by SetPbarDemo's additive mode.
        If 0 = expectedRecords Then
            pBar.Visible = False
        Else
            pBar.Visible = True
            pBar.Enabled = True

            pbarTotal = expectedRecords
            pbarCurrent = 0
        End If

        ' When requested, the main menu's bar and label are reset and shown in step with the local
        ' ones.
        If pUseMainMenu Then
            With GetFormMainMenu()
                .ProgressBar.Maximum = 100
                .ProgressBar.Minimum = 0
                .ProgressBar.Value = 0
                .ProgressBar.Visible = True
                .lblautoview.Text = text
                .lblautoview.Visible = True
            End With
        End If

        ' Lets the form repaint and process clicks, including a cancel, during long synchronous
        ' work.
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Sets the progress bar as well as the text appearing in the pbarLbl
    ''' </summary>
    ''' <param name="value">Value from 0 to 1, stipulating the progression of the bar</param>
    ''' <param name="addToCurrent">Determines weather or not value is to be added to the current progress (True; even if value is 0) or set to this value status (False)</param>
    ''' <param name="text">Text to display in the progress bar's label</param>
    Public Sub SetPbarDemo(ByVal value As Double,
                           ByRef addToCurrent As Boolean,
                           ByRef text As String)

        ' Value is a fraction from 0 to 1, or in additive mode a count added to pbarCurrent and
        ' divided by pbarTotal.
        If demographicCancel Then text = Lt("Cancelling...")

        If addToCurrent Then
            pbarCurrent += Floor(value)
            value = pbarCurrent / pbarTotal
        End If

        ' Converts the fraction to a percentage truncated to two decimals and capped at 100. For
        ' example, 0.123456 becomes 12.34, the bar shows 12 and the label reads "text - 12.34%";
        ' passing 100 is capped to 100.
        value = Floor(value * 10 ^ 4) / 10 ^ 2
        If value > 100 Then value = 100

        pBar.Value = Floor(value)

        ' An empty text clears the label instead of showing a bare percentage.
        If Not text = "" Then pbarlbl.Text = text & Le(" - ") & value & Le("%") Else pbarlbl.Text = ""

        If pUseMainMenu Then
            With GetFormMainMenu()
                .ProgressBar.Value = pBar.Value
                .lblautoview.Text = pbarlbl.Text
            End With
        End If

        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Closes and disables the progress bar used to let users know how much work is required to be/has been done. It also resets the value of the progress bar
    ''' </summary>
    Public Sub ClosePbarDemo()
        ' Hides and zeroes both the local and the main-menu progress displays. The stored control
        ' references are kept for the next OpenPbarDemo call.
        pBar.Visible = False
        pBar.Value = 0
        pbarlbl.Visible = False
        pbarlbl.Text = ""

        If Not pFrame Is Nothing Then pFrame.Visible = False

        If pUseMainMenu Then
            With GetFormMainMenu()
                .ProgressBar.Visible = False
                .ProgressBar.Value = 0
                .lblautoview.Visible = False
                .lblautoview.Text = ""
            End With
        End If
    End Sub

#End Region


End Module
