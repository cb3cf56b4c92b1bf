' Hosts a modal dialog where the user picks demographic categories and fields, builds named
' comparison filters from two snapshots of checked fields (the fields summed and the fields
' compared against), and then runs an append whose result is shown as an HTML report. Server calls
' go through webProcess. It waits for a free WebClientEx slot, posts to the demographics URL,
' polls until the requests finish, and returns the first entry of the shared demoDownloadData
' array. ExecuteComplete stores each response in readString by slot index, and PullResult later
' moves it into demoDownloadData according to the page that was called. Cancellation is shared
' through demographicCancel and demographicActive, so closing the form is refused while a server
' exchange is running.
Option Compare Text
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Windows.Forms
Imports System.Runtime.InteropServices
Friend Class FormDemographicData2
	Inherits System.Windows.Forms.Form

    Private Declare Function SendMessageByNum Lib "user32" Alias "SendMessageA" (ByVal HWND As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer
    Private Const LB_SETHORIZONTALEXTENT As Integer = 404
	''' <summary>
	''' Upper bound, not a count: each per-slot array below is declared with this bound, so slots 0
	''' through 3 exist, four in all.
	''' </summary>
	Private Const MAX_INET_CONTROLS As Short = 3
	''' <summary>
	''' Response text for each slot, set by ExecuteComplete and emptied by PullResult; an empty
	''' entry means nothing is waiting to be collected.
	''' </summary>
	Private readString(MAX_INET_CONTROLS) As String
	Private postString(MAX_INET_CONTROLS) As String
    ''' <summary>
    ''' PullResults and RequestsStillExecuting skip a slot whose flag is True, so that slot is
    ''' neither handed out nor drained.
    ''' </summary>
    Private inetLocked(MAX_INET_CONTROLS) As Boolean
    Private webClients(MAX_INET_CONTROLS) As WebClientEx
    Public SSLError As Boolean
	''' <summary>
	''' Written by treeCategories_AfterCheck and consumed, then reset to Nothing, by
	''' treeCategories_Click, which acts only when a check change was recorded first.
	''' </summary>
	Private selectedNode As System.Windows.Forms.TreeNode
    ''' <summary>
    ''' Snapshots of the checked tree nodes taken by the Sums and Against Apply buttons; each starts
    ''' as one blank slot, recognised by an empty key.
    ''' </summary>
    Private sums() As DemoTreeNode
    Private againsts() As DemoTreeNode
	''' <summary>
	''' One entry per saved filter: str1 holds the unique display name and str2 holds its compare
	''' XML fragment.
	''' </summary>
	Private filters() As StringString
	''' <summary>
	''' Filled by GetAppendXml with the code (str1) and text (str2) of each checked node, in the
	''' same order as the append XML.
	''' </summary>
	Private appends() As StringString
	Private Cancel As Boolean
	Private Const DEMO_AGE As String = "Age"
	Private Const DEMO_FAMILYLIFE As String = "Family Life"
	Private Const DEMO_INCOMEEXPENSES As String = "Income & Expenses"
	Private Const DEMO_EDUCATIONWORK As String = "Education & Work"
	Private Const DEMO_HOUSING As String = "Housing"
	
	Public Sub New()
		MyBase.new()
		Me.InitializeComponent()
        ' One client per slot, and every client reports completion to the same ExecuteComplete
        ' handler, which tells slots apart by the user state passed to Execute.
        For i As Integer = 0 To webClients.Length - 1
            webClients(i) = New WebClientEx()
            AddHandler webClients(i).ExecuteComplete, AddressOf Me.ExecuteComplete
        Next
    End Sub
	
	''' <summary>
	''' Resets the tree, the snapshots, the filters and the loading label on every call, then shows
	''' the form modally. The category list is kept between calls, because the form hides rather
	''' than closes.
	''' </summary>
	Public Sub ShowDemographicData(ByRef parent As System.Windows.Forms.Form)
		Cancel = False
		txtLoading.Visible = True
		treeCategories.Nodes.Clear()
        ReDim againsts(0)
        ReDim sums(0)
		ReDim filters(0)
		lstFilters.Items.Clear()
		Me.ShowDialog(parent)
	End Sub
	
	''' <summary>
	''' Shows a wait cursor while fillCategories fills the list, and enables the pickers only when
	''' it succeeds. The result is True whenever the list holds any items, whatever fillCategories
	''' returned.
	''' </summary>
	Private Function LoadDemographics() As Boolean
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
		If fillCategories(lstCategories) Then
			txtLoading.Visible = False
			lstCategories.Enabled = True
			trvItems.Enabled = True
		End If
		LoadDemographics = lstCategories.Items.Count <> 0
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
	End Function
	
	''' <summary>
	''' Calls the Lookup page and reads its reply as lines that alternate: a line split on a
	''' separator into exactly two fields that name a category, then a line of that category's
	''' children passed to LoadAllChildren. A line that does not split into two fields, or children
	''' that fail to load, shows the fatal message and returns False.
	''' </summary>
	Private Function LoadDemographicDataObjects() As Boolean
		Dim postData, pairs() As String
		Dim demoPairs() As String
		Dim i As Short
		Dim newInfo As DemographicInfo
		Dim newObjects() As Object
		postData = webProcess("Lookup", "")
		If postData = "" Then
            modIAddressMessage.IAddressMessage(Nothing, modIAddressMessage.MessageType.mtFatal, modInternationalization.Lt("Demographic category data from server is in an unexpected format, please contact GarroVio."), modInternationalization.Lt("Invalid Server Data"))
            LoadDemographicDataObjects = False
        Else
			pairs = Split(postData, vbLf)
			ReDim newObjects(0)
			i = 0
			Do While i <= UBound(pairs)
				demoPairs = Split(pairs(i), Chr(126))
				' UBound of 1 means exactly two fields; zero or more than one separator fails.
				If 1 <> UBound(demoPairs) Then 'Must be exactly one pair for this code to work
                    modIAddressMessage.IAddressMessage(Nothing, modIAddressMessage.MessageType.mtFatal, modInternationalization.Lt("Demographic category data from server is in an unexpected format, please contact GarroVio."), modInternationalization.Lt("Invalid Server Data"))
                    LoadDemographicDataObjects = False
					Exit Function
				End If
				newInfo = New DemographicInfo
                newInfo.initialize(demoPairs(0), demoPairs(1), Nothing, System.Drawing.ColorTranslator.ToOle(System.Drawing.Color.Black))
                If Not newInfo.LoadAllChildren(pairs(i + 1)) Then 'Next pair is the children
                    modIAddressMessage.IAddressMessage(Nothing, modIAddressMessage.MessageType.mtFatal, modInternationalization.Lt("Demographic category data from server is in an unexpected format, please contact GarroVio."), modInternationalization.Lt("Invalid Server Data"))
                    LoadDemographicDataObjects = False
					Exit Function
				End If
				' The first DemographicInfo fills the initial empty slot; later ones grow the
				' array by one.
				If newObjects(0) Is Nothing Then
					newObjects(0) = newInfo
				Else
					ReDim Preserve newObjects(UBound(newObjects) + 1)
					newObjects(UBound(newObjects)) = newInfo
				End If
				' Steps by two because each category line is consumed together with the children
				' line after it.
				i = i + 2
			Loop 
			LoadDemographicDataObjects = True
		End If
		
	End Function
	
	''' <summary>
	''' Disables the inputs, clears the shared cancel flag, and runs appendDemographics. An empty
	''' result means success, so the report is built and shown and the dialog hides. Any other
	''' result is the warning text. The controls are enabled again in both cases.
	''' </summary>
	Private Sub CmdProcess_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdProcess.Click
        Dim result As String = ""
        Dim reportDoc As String
        enableControls(False)
        demographicCancel = False
        result = appendDemographics(Nothing, pbarDemo, lblNoPbarInfo, True)
        If result = "" Then
            reportDoc = GetAppendReport()
            ' Both forms are disposed when RequestReportShow returns, so the report is fully
            ' handled inside that call.
            Using databaseReportForm As New FormViewDatabase2
                Using htmlForm As New FormHTMLReport2
                    htmlForm.RequestReportShow(reportDoc, modInternationalization.Lt("Demographics Append Report"), databaseReportForm, True)
                End Using
            End Using
            Me.Hide()
        Else
            modIAddressMessage.IAddressMessage(Nothing, modIAddressMessage.MessageType.mtWarningOKOnly, result, modInternationalization.Lt("Append Failed"))
        End If
        enableControls(True)
    End Sub
	
	Private Sub lstCategories_ItemCheck(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ItemCheckEventArgs) Handles lstCategories.ItemCheck
		Dim listItem As System.Windows.Forms.ListViewItem = lstCategories.Items.Item(eventArgs.Index)
        ' When SelectCategory refuses the change, the item's check is flipped back. Either way the
        ' item takes its category colour, and trvItems is rebuilt from the current selection.
        If Not SelectCategory(listItem.Text, (eventArgs.NewValue = System.Windows.Forms.CheckState.Checked)) Then
            listItem.Checked = Not listItem.Checked
        End If
        listItem.ForeColor = System.Drawing.ColorTranslator.FromOle(GetDemographicCategory(listItem.Text).nodeColor)
        SetupCategoriesTree(trvItems)
        lstCategories.FocusedItem = Nothing
    End Sub
	
	Private Sub lstCategories_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles lstCategories.MouseMove
		Dim Button As Short = eventArgs.Button \ &H100000
		Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Font = lstCategories.Font
        ' The tooltip shows the full text of the item under the pointer and is cleared when the
        ' pointer is over empty space.
        Dim ItemX As System.Windows.Forms.ListViewItem = lstCategories.GetItemAt(eventArgs.X, eventArgs.Y)
		If Not ItemX Is Nothing Then
			ToolTip1.SetToolTip(lstCategories, ItemX.Text)
		Else
			ToolTip1.SetToolTip(lstCategories, vbNullString)
		End If
	End Sub
	
	''' <summary>
	''' Checks run in order and stop at the first failure: both summaries must be non-empty, the
	''' method text must be one of the three names, and the percent with "%" removed must be above 0
	''' and at most 1000. For example, "150%" passes and "0%" fails. Only when addElementsToFilter
	''' succeeds are the list refreshed and the tree and inputs reset.
	''' </summary>
	Private Sub CmdAddFilter_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAddFilter.Click
        If lstSums.Items.Count = 0 Then
            modIAddressMessage.IAddressMessage(Nothing, modIAddressMessage.MessageType.mtWarningOKOnly, modInternationalization.Lt("You must have at least 1 field for comparing."), modInternationalization.Lt("Invalid Parameters"))
        ElseIf lstAgainst.Items.Count = 0 Then
            modIAddressMessage.IAddressMessage(Nothing, modIAddressMessage.MessageType.mtWarningOKOnly, modInternationalization.Lt("You must have at least 1 field for comparing against."), modInternationalization.Lt("Invalid Parameters"))
        ElseIf InStr("|Equals|Is Over|Is Under|", "|" & cmbMethod.Text & "|") = 0 Then
            modIAddressMessage.IAddressMessage(Nothing, modIAddressMessage.MessageType.mtWarningOKOnly, modInternationalization.Lt("You must choose a valid comparison method."), modInternationalization.Lt("Invalid Parameters"))
        ElseIf modStandardUtils.GetAnyNumber(Replace(txtPercent.Text, "%", "")) <= 0 Then
            modIAddressMessage.IAddressMessage(Nothing, modIAddressMessage.MessageType.mtWarningOKOnly, modInternationalization.Lt("A percent of zero or less is invalid, please rework your filter."), modInternationalization.Lt("Invalid Parameters"))
        ElseIf modStandardUtils.GetAnyNumber(Replace(txtPercent.Text, "%", "")) > 1000 Then
            modIAddressMessage.IAddressMessage(Nothing, modIAddressMessage.MessageType.mtWarningOKOnly, modInternationalization.Lt("A percent greater than one thousand is unreasonable, please rework your filter."), modInternationalization.Lt("Invalid Parameters"))
        ElseIf addElementsToFilter() Then
            displayFilters()
            ClearTree()
            ResetFilterControls()
        End If
    End Sub
	
	''' <summary>
	''' Prompts for a name, offering the next free default, and prompts again until the name is
	''' unique; a blank entry or Cancel returns False. It then builds a compare fragment from the
	''' non-disabled sums and againsts. For example, sums A,B, against C, 150 and Is Over give
	''' &lt;compare&gt;&lt;sum&gt;&lt;code&gt;A&lt;/code&gt;&lt;code&gt;B&lt;/code&gt;&lt;/sum&gt;&lt;against&gt;&lt;code&gt;C&lt;/code&gt;&lt;/against&gt;&lt;value&gt;150&lt;/value&gt;&lt;type&gt;OVER&lt;/type&gt;&lt;/compare&gt;.
	''' Any runtime error returns False.
	''' </summary>
	Private Function addElementsToFilter() As Boolean
        On Error GoTo ErrHand
		Dim i As Short
		Dim compareXml, name As String
		name = GetUniqueFilterName()
		Do 
			name = InputBox(modInternationalization.Lt("Describe this filter."), modInternationalization.Lt("Filter Name"), name)
            If name = "" Then
                Return False
            End If
		Loop While IsUniqueFilterName(name) = False
		
		
		compareXml = "<compare><sum>"
		For i = 0 To UBound(sums)
			If Not sums(i).disabled Then
                compareXml = compareXml & "<code>" & sums(i).key & "</code>"
			End If
		Next 
		compareXml = compareXml & "</sum>"
		compareXml = compareXml & "<against>"
		For i = 0 To UBound(againsts)
			If Not againsts(i).disabled Then
                compareXml = compareXml & "<code>" & againsts(i).key & "</code>"
			End If
		Next 
		compareXml = compareXml & "</against>"
        compareXml = compareXml & "<value>" & Replace(txtPercent.Text, "%", "") & "</value>"
        ' The type comes from the selected index (0 Equals, 1 Over, 2 Under), not from the text
        ' that CmdAddFilter validated.
        Select Case cmbMethod.SelectedIndex
            Case 0
                compareXml = compareXml & "<type>EQUAL</type>"
            Case 1
                compareXml = compareXml & "<type>OVER</type>"
            Case 2
                compareXml = compareXml & "<type>UNDER</type>"
        End Select
        compareXml = compareXml & "</compare>"
        ' A single slot with an empty name is the initial placeholder and is filled in place;
        ' otherwise the array grows by one.
        If UBound(filters) = 0 And filters(0).str1 = "" Then
            filters(0).str1 = name
            filters(0).str2 = compareXml
        Else
            ReDim Preserve filters(UBound(filters) + 1)
            filters(UBound(filters)).str1 = name
            filters(UBound(filters)).str2 = compareXml
        End If
        Return True
ErrHand:
        Return False
    End Function
	
	''' <summary>
	''' Rebuilds lstFilters from filters in array order. Name uniqueness is checked against this
	''' list, so it must run after each filter is added.
	''' </summary>
	Private Sub displayFilters()
		
		Dim i As Short
		
		lstFilters.Items.Clear()
		For i = 0 To UBound(filters)
            lstFilters.Items.Add(filters(i).str1)
		Next 
	End Sub
	
	''' <summary>
	''' Tries "Filter 1", "Filter 2" and so on, returning the first name not already shown in
	''' lstFilters.
	''' </summary>
	Private Function GetUniqueFilterName() As String
		
		Dim i As Short
		Dim nameTrial As String
		i = 0
		Do 
			i = i + 1
			nameTrial = "Filter " & CStr(i)
		Loop While IsUniqueFilterName(nameTrial) = False
		GetUniqueFilterName = nameTrial
	End Function
	
	Private Function IsUniqueFilterName(ByRef filterName As String) As Boolean
		
		Dim i As Short
		For i = 0 To lstFilters.Items.Count - 1
			' The comparison runs under Option Compare Text, so names that differ only in case
			' count as duplicates.
			If lstFilters.Items(i) = filterName Then
				IsUniqueFilterName = False
				Exit Function
			End If
		Next 
		IsUniqueFilterName = True
	End Function
	
	''' <summary>
	''' Copies every checked node of treeCategories.Nodes into againsts and counts checked,
	''' non-disabled fields per top-level category. Each category with a non-zero count becomes one
	''' line. For example, two fields under Age and one under Housing give "(2 fields) Age" and "(1
	''' fields) Housing". The widest line sets the list's horizontal scroll extent.
	''' </summary>
	Private Sub CmdAgainstApply_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAgainstApply.Click
        Dim count() As Short
        Dim names() As String
		Dim top As String
        Dim i As Short 'counter
        Dim newNode As System.Windows.Forms.TreeNode
        Dim added As Boolean
		Dim itemWidth As Integer
		Dim textSize As Size
		Dim mainFont As Font
        ReDim names(0)
        ReDim count(0)
		lstAgainst.Items.Clear()
		ReDim againsts(0)
        For Each newNode In treeCategories.Nodes
            If newNode.Checked Then
                added = False
                ' An empty key in slot 0 marks the array as still unused.
                If againsts(0).key = "" Then
                    againsts(0) = CopyNode(newNode)
                Else
                    ReDim Preserve againsts(UBound(againsts) + 1)
                    againsts(UBound(againsts)) = CopyNode(newNode)
                End If
                top = GetTopParent(newNode).Text
                For i = 0 To UBound(names)
                    If names(i) = top Then
                        added = True
                        If newNode.Tag <> "disabled" Then
                            count(i) = count(i) + 1
                        End If
                    End If
                Next
                If Not added Then
                    ' A zero in count(0) means no category has been recorded yet, so slot 0 is
                    ' reused before the arrays grow.
                    If count(0) = 0 Then
                        names(0) = top
                        count(0) = 1
                    Else
                        ReDim Preserve names(UBound(names) + 1)
                        ReDim Preserve count(UBound(count) + 1)
                        names(UBound(names)) = top
                        count(UBound(count)) = If(newNode.Tag <> "disabled", 1, 0)
                    End If
                End If
            End If
        Next
        itemWidth = 0

        For i = 0 To UBound(count)
            If count(i) <> 0 Then
                top = "(" + CStr(count(i)) + modInternationalization.Le(" fields) ") + names(i)
                ' A temporary font matching the button is created for measuring and disposed right
                ' after each measurement.
                mainFont = New Font(cmdAgainstApply.Font.Name, cmdAgainstApply.Font.SizeInPoints)
                textSize = TextRenderer.MeasureText(top, mainFont)
                mainFont.Dispose()

                If textSize.Width > itemWidth Then itemWidth = textSize.Width
                lstAgainst.Items.Add(top)
            End If
        Next

        ' The widest measured width is divided by 15 and padded by 5. For example, 300 gives 25,
        ' which is sent to the list box as its horizontal extent.
        SendMessageByNum(lstAgainst.Handle.ToInt32, LB_SETHORIZONTALEXTENT, itemWidth / 15 + 5, 0)
    End Sub
	
	''' <summary>
	''' Puts the saved Against selection back into the tree: it clears all checks, re-checks each
	''' stored node found by key, expands its ancestors, and then empties the snapshot and its list
	''' so it can be edited and applied again. The final pass greys the children of checked nodes.
	''' </summary>
	Private Sub CmdAgainstRestore_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAgainstRestore.Click
        Dim i As Short
		Dim treeNode As System.Windows.Forms.TreeNode
        ClearTree()
        For i = 0 To UBound(againsts)
            If againsts(i).key <> "" Then
                treeNode = GetTreeNode(againsts(i).key)
                If Not treeNode Is Nothing Then
                    treeNode.Checked = againsts(i).checked
                    expandParents(treeNode)
                End If
            End If
        Next
        lstAgainst.Items.Clear()
        ReDim againsts(0)
        expandAndDisableTree()
    End Sub
	
	''' <summary>
	''' Matches on the node Name, which CopyNode saved as the key; returns Nothing when no node in
	''' treeCategories.Nodes has that name.
	''' </summary>
	Private Function GetTreeNode(ByVal key As String) As System.Windows.Forms.TreeNode
		
		Dim newNode As System.Windows.Forms.TreeNode
		For	Each newNode In treeCategories.Nodes
            If newNode.Name = key Then
				GetTreeNode = newNode
				Exit Function
			End If
		Next 
		GetTreeNode = Nothing
	End Function
	
	Private Sub CmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
		DoCancel()
	End Sub
	
	''' <summary>
	''' Always raises the shared cancel flag, which finishResults polls. When no demographic process
	''' is active, the form hides and the call returns True. Otherwise the user is told to wait and
	''' the call returns False, which FormClosing uses to block the close.
	''' </summary>
	Private Function DoCancel() As Boolean
		demographicCancel = True
		If Not demographicActive Then
			Cancel = True
			DoCancel = True
			Me.Hide()
		Else
            IAddressMessage(Nothing, MessageType.mtWarningOKOnly, modInternationalization.Lt("Demographic data process is cancelling, please wait for server communication to stop."), modInternationalization.Lt("Cancelling"))
            DoCancel = False
		End If
	End Function
	
	Private Sub CmdListClear_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdListClear.Click
		ClearTree()
	End Sub
	
	''' <summary>
	''' Unchecks every node in treeCategories.Nodes and clears the grey colour and the "disabled"
	''' tag set by the expand-and-disable routines.
	''' </summary>
	Private Sub ClearTree()
		
		Dim treeNode As System.Windows.Forms.TreeNode
		For	Each treeNode In treeCategories.Nodes
			treeNode.Checked = False
			treeNode.ForeColor = System.Drawing.ColorTranslator.FromOle(RGB(0, 0, 0))
			treeNode.Tag = ""
		Next 
	End Sub
	
	''' <summary>
	''' Top-level nodes are only expanded and every other node is checked; the disable pass then
	''' greys the children of checked nodes.
	''' </summary>
	Private Sub CmdSelectAll_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSelectAll.Click
        Dim treeNode As System.Windows.Forms.TreeNode
        For Each treeNode In treeCategories.Nodes
            If treeNode.Parent Is Nothing Then
                treeNode.Expand()
            Else
                treeNode.Checked = True
            End If
        Next
        expandAndDisableTree()
    End Sub
	
	''' <summary>
	''' Returns the filter inputs to their defaults after a filter is saved: empty summaries, the
	''' first method, and 100.00%.
	''' </summary>
	Private Sub ResetFilterControls()
		
		lstSums.Items.Clear()
		lstAgainst.Items.Clear()
		cmbMethod.SelectedIndex = 0
		txtPercent.Text = "100.00%"
		updPercent.Text = CStr(100)
	End Sub
	
	''' <summary>
	''' Takes a detached snapshot of a tree node so the selection survives ClearTree. A Nothing node
	''' yields a blank record whose empty key is treated as an empty slot. The "disabled" tag
	''' becomes the disabled flag.
	''' </summary>
	Private Function CopyNode(ByRef n As System.Windows.Forms.TreeNode) As DemoTreeNode
		Dim empty As New DemoTreeNode
		If n Is Nothing Then
			CopyNode = empty
			Exit Function
		End If

        empty.key = n.Name
        empty.index = n.Index
		empty.text = n.Text
        empty.checked = n.Checked
        If n.Tag = "disabled" Then
            empty.disabled = True
        Else
            empty.disabled = False
        End If
        CopyNode = empty
    End Function
	
	''' <summary>
	''' Posts the credentials, the job id and the charged units to CloseJob. An empty reply returns
	''' 0. Any other reply returns the id, converted to Short, and shows a fatal message that quotes
	''' the id.
	''' </summary>
	Public Function CloseDemographics(ByRef id As String, ByRef charges As Integer) As Short
		Dim result As String
		Dim postData As String
		postData = getUserPasswordScode() & "&id=" & id & "&chargedUnits=" & CStr(charges)
		result = webProcess("CloseJob", postData)
		If "" = result Then
			CloseDemographics = 0
		Else
            CloseDemographics = id
            IAddressMessage(Nothing, MessageType.mtFatal, modInternationalization.Lt("An error occurred on the server while completing accounting.") & Environment.NewLine & modInternationalization.Lt("Please contact GarroVio, your demographics log id is ") & id, modInternationalization.Lt("Server Error"))
        End If
	End Function
	
	''' <summary>
	''' Concatenates the compare fragments of all saved filters, in order, inside one
	''' &lt;compares&gt; element.
	''' </summary>
	Private Function GetFilterXml() As String
		Dim i As Short
		Dim result As String
		result = "<compares>"
		For i = 0 To UBound(filters)
			result = result & filters(i).str2
		Next 
		GetFilterXml = result & "</compares>"
	End Function
	
	''' <summary>
	''' Builds the append request from the checked nodes and, as a side effect, rebuilds appends
	''' with the same codes and their display text, in the same order.
	''' </summary>
	Private Function GetAppendXml() As String
		
		Dim newNode As System.Windows.Forms.TreeNode
		Dim result As String
		result = "<append>"
		ReDim appends(0)
		For	Each newNode In treeCategories.Nodes
            If newNode.Checked Then
                result = result & "<code>" & newNode.Name & "</code>"
                ' A non-empty name in slot 0 means the array is in use, so it grows; otherwise the
                ' first code goes into slot 0.
                If appends(0).str1 <> "" Then
                    ReDim Preserve appends(UBound(appends) + 1)
                End If
                appends(UBound(appends)).str1 = newNode.Name
                appends(UBound(appends)).str2 = newNode.Text
            End If
		Next 
		GetAppendXml = result & "</append>"
	End Function
	
	''' <summary>
	''' Counts checked nodes whose tag is not "disabled", so fields covered by a checked parent are
	''' not counted twice.
	''' </summary>
	Private Function CheckCount() As Short
		
		Dim newNode As System.Windows.Forms.TreeNode
		Dim result As Short
		result = 0
		For	Each newNode In treeCategories.Nodes
            If newNode.Checked And newNode.Tag <> "disabled" Then
                result = result + 1
            End If
		Next 
		CheckCount = result
	End Function
	
	''' <summary>
	''' Same procedure as the Against Apply handler, but it fills sums and lstSums; it also measures
	''' with the Against button's font.
	''' </summary>
	Private Sub CmdSumsApply_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSumsApply.Click
        Dim count() As Short
        Dim names() As String
		Dim top As String
        Dim i As Short 'counter
        Dim newNode As System.Windows.Forms.TreeNode
        Dim added As Boolean
		Dim itemWidth As Integer
		Dim textSize As Size
		Dim mainFont As Font
        ReDim names(0)
        ReDim count(0)
		lstSums.Items.Clear()
		ReDim sums(0)
        For Each newNode In treeCategories.Nodes
            If newNode.Checked Then
                added = False
                If sums(0).key = "" Then
                    sums(0) = CopyNode(newNode)
                Else
                    ReDim Preserve sums(UBound(sums) + 1)
                    sums(UBound(sums)) = CopyNode(newNode)
                End If
                top = GetTopParent(newNode).Text
                For i = 0 To UBound(names)
                    If names(i) = top Then
                        added = True
                        If newNode.Tag <> "disabled" Then
                            count(i) = count(i) + 1
                        End If
                    End If
                Next
                If Not added Then
                    If count(0) = 0 Then
                        names(0) = top
                        count(0) = 1
                    Else
                        ReDim Preserve names(UBound(names) + 1)
                        ReDim Preserve count(UBound(count) + 1)
                        names(UBound(names)) = top
                        count(UBound(count)) = If(newNode.Tag <> "disabled", 1, 0)
                    End If
                End If
            End If
        Next
        itemWidth = 0

        For i = 0 To UBound(count)
            If count(i) <> 0 Then
                top = "(" + CStr(count(i)) + modInternationalization.Le(" fields) ") + names(i)
                mainFont = New Font(cmdAgainstApply.Font.Name, cmdAgainstApply.Font.SizeInPoints)
                textSize = TextRenderer.MeasureText(top, mainFont)
                mainFont.Dispose()

                If textSize.Width > itemWidth Then itemWidth = textSize.Width
                lstSums.Items.Add(top)
            End If
        Next

        SendMessageByNum(lstSums.Handle.ToInt32, LB_SETHORIZONTALEXTENT, itemWidth / 15 + 5, 0)
    End Sub
	
	''' <summary>
	''' Climbs the Parent links until reaching a root node. Callers use its text as the category
	''' name for grouping.
	''' </summary>
	Private Function GetTopParent(ByRef n As System.Windows.Forms.TreeNode) As System.Windows.Forms.TreeNode
		Dim result As System.Windows.Forms.TreeNode
		result = n
		Do While Not result.Parent Is Nothing
			result = result.Parent
		Loop 
		GetTopParent = result
	End Function
	
	''' <summary>
	''' Mirror of the Against Restore handler for the sums snapshot and lstSums.
	''' </summary>
	Private Sub CmdSumsRestore_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSumsRestore.Click
        Dim i As Short
		Dim treeNode As System.Windows.Forms.TreeNode
        ClearTree()
        For i = 0 To UBound(sums)
            If sums(i).key <> "" Then
                treeNode = GetTreeNode(sums(i).key)
                If Not treeNode Is Nothing Then
                    treeNode.Checked = sums(i).checked
                    expandParents(treeNode)
                End If
            End If
        Next
        lstSums.Items.Clear()
        ReDim sums(0)
        expandAndDisableTree()
    End Sub
	
	''' <summary>
	''' Expands every ancestor of the node, but not the node itself.
	''' </summary>
	Private Sub expandParents(ByRef n As System.Windows.Forms.TreeNode)
		Dim Parent As System.Windows.Forms.TreeNode
        Parent = n
        Do While Not Parent.Parent Is Nothing
            Parent = Parent.Parent
            Parent.Expand()
        Loop
    End Sub
	
	''' <summary>
	''' The category list is loaded from the server only when it is empty; later showings reuse it
	''' and just hide the loading label.
	''' </summary>
	Private Sub FormDemographicData2_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        If lstCategories.Items.Count = 0 Then
            If LoadDemographics() Then
                SetupCategoriesTree(trvItems)
            End If
        Else
            txtLoading.Visible = False
        End If
    End Sub
	
	''' <summary>
	''' Only a user-initiated close goes through DoCancel, and the close is cancelled when DoCancel
	''' returns False. Other close reasons keep whatever Cancel value they arrived with.
	''' </summary>
	Private Sub FormDemographicData2_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Dim Cancel As Boolean = eventArgs.Cancel
        If eventArgs.CloseReason = System.Windows.Forms.CloseReason.UserClosing Then
            Cancel = Not DoCancel()
        End If
        eventArgs.Cancel = Cancel
	End Sub
	
	''' <summary>
	''' Locks or unlocks every input while an append runs. Only the Cancel button stays active, and
	''' its caption switches between Cancel and Close.
	''' </summary>
	Private Sub enableControls(ByRef enable As Boolean)
		treeCategories.Enabled = enable
		trvItems.Enabled = enable
		lstCategories.Enabled = enable
		cmdListClear.Enabled = enable
		cmdSelectAll.Enabled = enable
		cmdSumsRestore.Enabled = enable
		cmdSumsApply.Enabled = enable
		cmdAgainstRestore.Enabled = enable
		cmdAgainstApply.Enabled = enable
		lstSums.Enabled = enable
		cmbMethod.Enabled = enable
		txtPercent.Enabled = enable
		updPercent.Enabled = enable
		lstAgainst.Enabled = enable
		cmdAddFilter.Enabled = enable
		lstFilters.Enabled = enable
		lblTheSumOf.Enabled = enable
		lblOfTheSumOf.Enabled = enable
        cmdProcess.Enabled = enable
        If enable Then
            cmdCancel.Text = modInternationalization.Lt("Close")
        Else
            cmdCancel.Text = modInternationalization.Lt("Cancel")
        End If
	End Sub
	
	''' <summary>
	''' Acts on the node recorded by AfterCheck. A top-level node is unchecked and expanded.
	''' Re-checking a disabled node is undone. Any other node is expanded, and its descendants are
	''' greyed and tagged "disabled" when it is checked, or restored when it is unchecked.
	''' </summary>
	Private Sub treeCategories_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles treeCategories.Click
		If Not selectedNode Is Nothing Then
			If selectedNode.Parent Is Nothing Then
				selectedNode.Checked = False
				selectedNode.Expand()
                treeCategories.SelectedNode = selectedNode
                selectedNode = Nothing
			Else
                If selectedNode.Tag = "disabled" Then
                    selectedNode.Checked = Not selectedNode.Checked
                Else
                    selectedNode.Expand()
                    expandAndDisableChildren(selectedNode, selectedNode.Checked)
                End If
                selectedNode = Nothing
            End If
        End If
    End Sub
	
	Private Sub treeCategories_AfterCheck(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.TreeViewEventArgs) Handles treeCategories.AfterCheck
		Dim n As System.Windows.Forms.TreeNode
		n = eventArgs.Node
        selectedNode = n
    End Sub
	
	''' <summary>
	''' Recursively walks every descendant through FirstNode and NextNode, expanding each one and
	''' setting or clearing the grey colour and the "disabled" tag to match the parent's check.
	''' </summary>
	Private Sub expandAndDisableChildren(ByRef node As System.Windows.Forms.TreeNode, ByVal checked As Boolean)
		
		Dim child As System.Windows.Forms.TreeNode = node.FirstNode
		Do While Not child Is Nothing
			child.Expand()
            If checked Then
                child.ForeColor = System.Drawing.ColorTranslator.FromOle(RGB(180, 180, 180))
                child.Tag = "disabled"
            Else
                child.ForeColor = System.Drawing.ColorTranslator.FromOle(RGB(0, 0, 0))
                child.Tag = ""
            End If
            expandAndDisableChildren(child, checked)
            child = child.NextNode
        Loop
    End Sub
	
	''' <summary>
	''' Works one level deep for each node in treeCategories.Nodes: checked nodes are expanded, and
	''' a node is greyed and tagged "disabled" only when its direct parent is checked.
	''' </summary>
	Private Sub expandAndDisableTree()
		Dim n As System.Windows.Forms.TreeNode
		For	Each n In treeCategories.Nodes
            If n.Checked Then n.Expand()
            If Not n.Parent Is Nothing Then
                If n.Parent.Checked Then
                    n.ForeColor = System.Drawing.ColorTranslator.FromOle(RGB(180, 180, 180))
                    n.Tag = "disabled"
                Else
                    n.ForeColor = System.Drawing.ColorTranslator.FromOle(RGB(0, 0, 0))
                    n.Tag = ""
                End If
            End If
        Next
    End Sub
	
	''' <summary>
	''' Passes the node and its new check state to SelectAllNodes.
	''' </summary>
	Private Sub trvItems_AfterCheck(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.TreeViewEventArgs) Handles trvItems.AfterCheck
		Dim n As System.Windows.Forms.TreeNode = eventArgs.Node
		Dim checkedState As Boolean = n.Checked
        SelectAllNodes(n, checkedState)
	End Sub
	
	''' <summary>
	''' Removes the "%" on entry and selects the whole number so typing replaces it.
	''' </summary>
	Private Sub txtPercent_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtPercent.Enter
		txtPercent.Text = Replace(txtPercent.Text, "%", "")
		txtPercent.SelectionStart = 0
		txtPercent.SelectionLength = Len(txtPercent.Text)
	End Sub
	
	Private Sub txtPercent_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtPercent.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		' Enter moves focus away, which raises Leave and normalises the value; any other key goes
		' through TrapInvalidKeyDecimal, and a returned 0 discards the key.
		If KeyAscii = 13 Then
			Me.cancelfocus.Focus()
		Else
            KeyAscii = TrapInvalidKeyDecimal(txtPercent.Text, KeyAscii)
        End If
		eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
	End Sub
	
	''' <summary>
	''' Clamps the value to the range 0.01 to 1000, sets the up-down control to its ceiling, and
	''' shows two decimals. For example, 12.5 gives 13 and "12.50%", and 1500 gives 1000. The "#.00"
	''' format drops a leading zero, so 0.01 shows as ".01%".
	''' </summary>
	Private Sub txtPercent_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtPercent.Leave
		Dim result As Double
		result = GetAnyNumber(txtPercent.Text)
        If result > 1000 Then
            result = 1000
        ElseIf result <= 0 Then
            result = 0.01
        End If
        updPercent.Text = CStr(Ceiling(result))
        txtPercent.Text = result.ToString("#.00") & "%"
    End Sub
	
	''' <summary>
	''' A zero in the up-down control maps to the 0.01% minimum; any other value is shown with two
	''' decimals and a "%".
	''' </summary>
	Private Sub updPercent_Change()
		
		If updPercent.Text = 0 Then
			txtPercent.Text = "0.01%"
			Exit Sub
		End If
		txtPercent.Text = CDbl(updPercent.Text).ToString("#.00") & "%"
	End Sub
	
    ''' <summary>
    ''' UserState carries the slot index given to Execute. The reply is decoded as UTF-8 only when
    ''' the request neither failed nor was cancelled; otherwise the slot stays empty, which
    ''' PullResult treats as nothing to collect.
    ''' </summary>
    Public Sub ExecuteComplete(ByVal sender As Object, ByVal e As System.Net.UploadValuesCompletedEventArgs)
        Dim connection As Short
        connection = CShort(e.UserState)
        readString(connection) = ""
        If e.Cancelled = False AndAlso e.Error Is Nothing Then
            readString(connection) = New System.Text.UTF8Encoding().GetString(e.Result)
        End If
    End Sub

	''' <summary>
	''' Runs one server call from start to finish: it clears the shared results, queues the post on
	''' a free slot, waits for all slots to settle, and returns the second field of
	''' demoDownloadData(0). That field is where single-value pages store their reply.
	''' </summary>
	Public Function webProcess(ByRef pageName As String, ByRef postData As String) As String
		ClearWebData()
		waitResult(pageName, postData)
		finishResults()
		webProcess = demoDownloadData(0).str2
	End Function
	
	''' <summary>
	''' Polls every three seconds, pumping messages in between, until no request is running or
	''' cancel is raised. The idle counter resets only when the running count drops. For example, 61
	''' polls in a row without a drop, about three minutes, end the wait even if a request is still
	''' running.
	''' </summary>
	Public Sub finishResults()
		
		Dim execCount As Short
		Dim lastCount As Short
		Dim timesNoChange As Short
		lastCount = CShort(execCount = -1)
		timesNoChange = 0
		Do 
			execCount = RequestsStillExecuting
			If execCount = 0 Or demographicCancel Then Exit Do
			If execCount < lastCount Then
				timesNoChange = 0
			End If
			lastCount = execCount
			System.Windows.Forms.Application.DoEvents()
			System.Threading.Thread.Sleep(3000)
			timesNoChange = timesNoChange + 1
		Loop While timesNoChange <= 60
	End Sub
	
	''' <summary>
	''' Checks for a free slot every 100 ms, pumping messages, with no time limit. When a slot is
	''' found, it stores the post data for that slot and starts the request.
	''' </summary>
	Public Sub waitResult(ByRef pageName As String, ByRef postData As String)
		Dim connection As Short
		Do 
			System.Windows.Forms.Application.DoEvents()
			connection = PullResults
			If connection >= 0 Then
				postString(connection) = postData
                Call executeURL(connection, C.DEMOGRAPHICS_URL & pageName, postString(connection))
				System.Windows.Forms.Application.DoEvents()
				Exit Do
			End If
			System.Threading.Thread.Sleep(100)
		Loop 
	End Sub
	
	''' <summary>
	''' Each request gets a 30-second timeout and a form-encoded content type; the slot index is
	''' passed as the user state so ExecuteComplete can find the slot.
	''' </summary>
	Private Sub executeURL(ByRef connection As Short, ByRef URL As String, ByRef strPostData As String)
        webClients(connection).Timeout = 30000
        webClients(connection).AddHeader("Content-Type", "application/x-www-form-urlencoded")
        webClients(connection).Execute(URL, strPostData, connection)
    End Sub

    ''' <summary>
    ''' Returns the first slot that is neither running nor locked, or -1 when every slot is busy.
    ''' PullResult always returns that index, and it first drains any reply still waiting in the
    ''' slot.
    ''' </summary>
    Private Function PullResults() As Integer
		Dim Index As Short
		
		For Index = 0 To MAX_INET_CONTROLS
			If Not webClients(Index).StillExecuting() And Not inetLocked(Index) Then
				PullResults = PullResult(Index)
				Exit Function
			End If
		Next 
		PullResults = -1
	End Function
	
	''' <summary>
	''' Files a waiting reply by the page name taken from the client URL. Single-value pages
	''' overwrite demoDownloadData(0).str2. Multi-part pages must reply "domain|data", which is
	''' split at the first "|" and appended; for example, "abc|xyz" stores "abc" and "xyz". A reply
	''' without "|" is shown as a server error and triggers DoCancel.
	''' </summary>
	Private Function PullResult(ByRef Index As Short) As Integer
		Dim pageName, strState, domain As String
		PullResult = -1
		If readString(Index) = "" Then
			PullResult = Index
			Exit Function
		End If
		
		strState = readString(Index)
		readString(Index) = ""
    	pageName = GetUrlPage(webClients(Index).URL)
        If "Lookup" = pageName Or "OpenJob" = pageName Or "AccountInfo" = pageName Or "ReserveAccounting" = pageName Or "CloseJob" = pageName Then
            'We are expecting a single value only, it must be zero or success
            demoDownloadData(0).str2 = strState
        ElseIf "Filter" = pageName Or "Append" = pageName Or "SimpleFilter" = pageName Or "SimpleAppend" = pageName Then
            If InStr(strState, "|") Then
                'We have the expected data
                domain = Mid(strState, 1, InStr(strState, "|") - 1)
                strState = Mid(strState, InStr(strState, "|") + 1)
                ' Grows the array unless it is still the single blank placeholder, so the first
                ' part fills slot 0.
                If 0 <> UBound(demoDownloadData) Or demoDownloadData(0).str1 <> "" Then ReDim Preserve demoDownloadData(UBound(demoDownloadData) + 1)
                demoDownloadData(UBound(demoDownloadData)).str1 = domain
                demoDownloadData(UBound(demoDownloadData)).str2 = strState
                SetPbarDemo(demoSendSize, True, modInternationalization.Lt("Processing data"))
            Else 'the site return something other then OK, this is an error
                IAddressMessage(Nothing, MessageType.mtFatal, strState, modInternationalization.Lt("Error From Server"))
                DoCancel()
            End If
        Else
            IAddressMessage(Nothing, MessageType.mtFatal, modInternationalization.Lt("Invalid page: ") & pageName, modInternationalization.Lt("Unhandled Return"))
        End If
        PullResult = Index
	End Function

    ''' <summary>
    ''' Returns the text after the last "/", for example "Lookup" from a URL ending in "/Lookup", or
    ''' an empty string when there is no slash.
    ''' </summary>
    Private Function GetUrlPage(ByRef URL As String) As String
        Dim slash As Short
        slash = InStrRev(URL, "/")
        If slash = 0 Then
            GetUrlPage = ""
        Else
            GetUrlPage = Mid(URL, slash + 1)
        End If
    End Function
	
	''' <summary>
	''' Counts the slots still running and, on the same pass, collects the finished replies of idle,
	''' unlocked slots, so polling through finishResults also fills demoDownloadData.
	''' </summary>
	Public Function RequestsStillExecuting() As Short
		
		Dim Index As Short
		Dim Result As Short
		
		Result = 0
		For Index = 0 To MAX_INET_CONTROLS
			If webClients(Index).StillExecuting() = True Then
				Result = Result + 1
            ElseIf Not webClients(Index).StillExecuting() And Not inetLocked(Index) Then
                Call PullResult(Index)
            End If
        Next
        RequestsStillExecuting = Result
    End Function

    Private Sub FormDemographicData2_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        UpdateCaptions(Me)
    End Sub
End Class
