' Loads sorted address rows from an Access database, builds a PackageLabel from a LabelInfo, sizes
' the form to that label and shows it as a modal preview. ShowPackageLabels runs the sequence:
' clear label, LoadDataObjects, SetupPage (SetLabelSize then RunRender), ShowDialog, and finally
' CloseDataObjects. The form-level state it sets is dataTable, currentRow, dataRow, label and
' endorsements, and dataRow is what the render pickers test. DoSavePackageLabelsToPDF and
' DoPrintZebraLabels take a ready label and turn the print routine's text result into one message
' or an empty string.
Option Strict Off
Option Explicit On

Imports System.Drawing.Printing
Imports System.Windows.Forms

Partial Friend Class FormPackageLabels
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared WithEvents so that handlers with Handles clauses can attach to these controls.
    ''' </summary>
    Public WithEvents mnuPrintForm5052 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuPrintContinuousPrinter As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuPrintJetPrinter As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuPrint As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuLabels4x6 As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' InitializeComponent hides this item, as it does mnuLabels6x3, so only 4 x 6 shows at
    ''' startup.
    ''' </summary>
    Public WithEvents mnuLabels4x4 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuLabels6x3 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuLabels As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuEditDeliveryaddress As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuEditReturnaddress As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuEdit As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Each endorsement item has CheckOnClick set, so a click toggles its own check without
    ''' touching the others.
    ''' </summary>
    Public WithEvents mnuEndorsementAddressServiceRequested As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuEndorsementForwardingServiceRequested As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuEndorsmentReturnServiceRequested As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuEndorsementChangeServiceRequested As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuEndorsementCarrierLeave As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuEndorsement As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents MainMenu1 As System.Windows.Forms.MenuStrip
    Public WithEvents pBar As System.Windows.Forms.ProgressBar
    Public WithEvents cmdRSBeginning As System.Windows.Forms.Button
    Public WithEvents cmdRSSkipPrevious As System.Windows.Forms.Button
    Public WithEvents cmdRSPrevious As System.Windows.Forms.Button
    Public WithEvents cmdRSEnd As System.Windows.Forms.Button
    Public WithEvents cmdRSSkipNext As System.Windows.Forms.Button
    Public WithEvents cmdRSNext As System.Windows.Forms.Button
    ''' <summary>
    ''' Sits in pnlButtons between the back and forward buttons; MaxLength 0 places no length limit
    ''' on what is typed.
    ''' </summary>
    Public WithEvents txtPosition As System.Windows.Forms.TextBox
    Public WithEvents picPreview As System.Windows.Forms.PictureBox

#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Me.MainMenu1 = New System.Windows.Forms.MenuStrip
		Me.mnuPrint = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuPrintForm5052 = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuPrintContinuousPrinter = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuPrintJetPrinter = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuLabels = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuLabels4x6 = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuLabels4x4 = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuLabels6x3 = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuEdit = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuEditDeliveryaddress = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuEditReturnaddress = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuEndorsement = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuEndorsementAddressServiceRequested = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuEndorsementForwardingServiceRequested = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuEndorsmentReturnServiceRequested = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuEndorsementChangeServiceRequested = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuEndorsementCarrierLeave = New System.Windows.Forms.ToolStripMenuItem
		Me.pBar = New System.Windows.Forms.ProgressBar
		Me.cmdRSBeginning = New System.Windows.Forms.Button
		Me.cmdRSSkipPrevious = New System.Windows.Forms.Button
		Me.cmdRSPrevious = New System.Windows.Forms.Button
		Me.cmdRSEnd = New System.Windows.Forms.Button
		Me.cmdRSSkipNext = New System.Windows.Forms.Button
		Me.cmdRSNext = New System.Windows.Forms.Button
		Me.txtPosition = New System.Windows.Forms.TextBox
		Me.picPreview = New System.Windows.Forms.PictureBox
		Me.pnlButtons = New System.Windows.Forms.Panel
		Me.tmrFirstPreview = New System.Windows.Forms.Timer(Me.components)
		Me.MainMenu1.SuspendLayout()
		CType(Me.picPreview, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.pnlButtons.SuspendLayout()
		Me.SuspendLayout()
		'
		'MainMenu1
		'
		Me.MainMenu1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuPrint, Me.mnuLabels, Me.mnuEdit, Me.mnuEndorsement})
		Me.MainMenu1.Location = New System.Drawing.Point(0, 0)
		Me.MainMenu1.Name = "MainMenu1"
		Me.MainMenu1.Padding = New System.Windows.Forms.Padding(7, 2, 0, 2)
		Me.MainMenu1.Size = New System.Drawing.Size(354, 24)
		Me.MainMenu1.TabIndex = 9
		'
		'mnuPrint
		'
		Me.mnuPrint.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuPrintForm5052, Me.mnuPrintContinuousPrinter, Me.mnuPrintJetPrinter})
		Me.mnuPrint.Name = "mnuPrint"
		Me.mnuPrint.Size = New System.Drawing.Size(44, 20)
		Me.mnuPrint.Text = "&Print"
		'
		'mnuPrintForm5052
		'
		Me.mnuPrintForm5052.Name = "mnuPrintForm5052"
		Me.mnuPrintForm5052.Size = New System.Drawing.Size(187, 22)
		Me.mnuPrintForm5052.Text = "&Form 5052 (Required)"
		'
		'mnuPrintContinuousPrinter
		'
		Me.mnuPrintContinuousPrinter.Name = "mnuPrintContinuousPrinter"
		Me.mnuPrintContinuousPrinter.Size = New System.Drawing.Size(187, 22)
		Me.mnuPrintContinuousPrinter.Text = "&Zebra Print"
		'
		'mnuPrintJetPrinter
		'
		Me.mnuPrintJetPrinter.Name = "mnuPrintJetPrinter"
		Me.mnuPrintJetPrinter.Size = New System.Drawing.Size(187, 22)
		Me.mnuPrintJetPrinter.Text = "&Print PDF"
		'
		'mnuLabels
		'
		Me.mnuLabels.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuLabels4x6, Me.mnuLabels4x4, Me.mnuLabels6x3})
		Me.mnuLabels.Name = "mnuLabels"
		Me.mnuLabels.Size = New System.Drawing.Size(52, 20)
		Me.mnuLabels.Text = "Labels"
		'
		'mnuLabels4x6
		'
		Me.mnuLabels4x6.Name = "mnuLabels4x6"
		Me.mnuLabels4x6.Size = New System.Drawing.Size(97, 22)
		Me.mnuLabels4x6.Text = "4 x 6"
		'
		'mnuLabels4x4
		'
		Me.mnuLabels4x4.Name = "mnuLabels4x4"
		Me.mnuLabels4x4.Size = New System.Drawing.Size(97, 22)
		Me.mnuLabels4x4.Text = "4 x 4"
		Me.mnuLabels4x4.Visible = False
		'
		'mnuLabels6x3
		'
		Me.mnuLabels6x3.Name = "mnuLabels6x3"
		Me.mnuLabels6x3.Size = New System.Drawing.Size(97, 22)
		Me.mnuLabels6x3.Text = "6 x 3"
		Me.mnuLabels6x3.Visible = False
		'
		'mnuEdit
		'
		Me.mnuEdit.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuEditDeliveryaddress, Me.mnuEditReturnaddress})
		Me.mnuEdit.Name = "mnuEdit"
		Me.mnuEdit.Size = New System.Drawing.Size(39, 20)
		Me.mnuEdit.Text = "&Edit"
		'
		'mnuEditDeliveryaddress
		'
		Me.mnuEditDeliveryaddress.Name = "mnuEditDeliveryaddress"
		Me.mnuEditDeliveryaddress.Size = New System.Drawing.Size(161, 22)
		Me.mnuEditDeliveryaddress.Text = "Delivery Address"
		'
		'mnuEditReturnaddress
		'
		Me.mnuEditReturnaddress.Name = "mnuEditReturnaddress"
		Me.mnuEditReturnaddress.Size = New System.Drawing.Size(161, 22)
		Me.mnuEditReturnaddress.Text = "Return Address"
		'
		'mnuEndorsement
		'
		Me.mnuEndorsement.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuEndorsementAddressServiceRequested, Me.mnuEndorsementForwardingServiceRequested, Me.mnuEndorsementChangeServiceRequested, Me.mnuEndorsmentReturnServiceRequested, Me.mnuEndorsementCarrierLeave})
		Me.mnuEndorsement.Name = "mnuEndorsement"
		Me.mnuEndorsement.Size = New System.Drawing.Size(89, 20)
		Me.mnuEndorsement.Text = "Endor&sement"
		'
		'mnuEndorsementAddressServiceRequested
		'
		Me.mnuEndorsementAddressServiceRequested.CheckOnClick = True
		Me.mnuEndorsementAddressServiceRequested.Name = "mnuEndorsementAddressServiceRequested"
		Me.mnuEndorsementAddressServiceRequested.Size = New System.Drawing.Size(257, 22)
		Me.mnuEndorsementAddressServiceRequested.Text = "Address Service Requested"
		'
		'mnuEndorsementForwardingServiceRequested
		'
		Me.mnuEndorsementForwardingServiceRequested.CheckOnClick = True
		Me.mnuEndorsementForwardingServiceRequested.Name = "mnuEndorsementForwardingServiceRequested"
		Me.mnuEndorsementForwardingServiceRequested.Size = New System.Drawing.Size(257, 22)
		Me.mnuEndorsementForwardingServiceRequested.Text = "Forwarding Service Requested"
		'
		'mnuEndorsmentReturnServiceRequested
		'
		Me.mnuEndorsmentReturnServiceRequested.CheckOnClick = True
		Me.mnuEndorsmentReturnServiceRequested.Name = "mnuEndorsmentReturnServiceRequested"
		Me.mnuEndorsmentReturnServiceRequested.Size = New System.Drawing.Size(257, 22)
		Me.mnuEndorsmentReturnServiceRequested.Text = "Return Service Requested"
		'
		'mnuEndorsementChangeServiceRequested
		'
		Me.mnuEndorsementChangeServiceRequested.CheckOnClick = True
		Me.mnuEndorsementChangeServiceRequested.Name = "mnuEndorsementChangeServiceRequested"
		Me.mnuEndorsementChangeServiceRequested.Size = New System.Drawing.Size(257, 22)
		Me.mnuEndorsementChangeServiceRequested.Text = "Change Service Requested"
		'
		'mnuEndorsementCarrierLeave
		'
		Me.mnuEndorsementCarrierLeave.CheckOnClick = True
		Me.mnuEndorsementCarrierLeave.Name = "mnuEndorsementCarrierLeave"
		Me.mnuEndorsementCarrierLeave.Size = New System.Drawing.Size(257, 22)
		Me.mnuEndorsementCarrierLeave.Text = ENDORSE_CARRIERLEAVE
		'
		'pBar
		'
		Me.pBar.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.pBar.Location = New System.Drawing.Point(9, 294)
		Me.pBar.Margin = New System.Windows.Forms.Padding(4)
		Me.pBar.Name = "pBar"
		Me.pBar.Size = New System.Drawing.Size(337, 31)
		Me.pBar.TabIndex = 8
		Me.pBar.Visible = False
		'
		'cmdRSBeginning
		'
		Me.cmdRSBeginning.Anchor = System.Windows.Forms.AnchorStyles.Top
		Me.cmdRSBeginning.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdRSBeginning.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdRSBeginning.ForeColor = System.Drawing.Color.White
		Me.cmdRSBeginning.Location = New System.Drawing.Point(4, 4)
		Me.cmdRSBeginning.Margin = New System.Windows.Forms.Padding(4)
		Me.cmdRSBeginning.Name = "cmdRSBeginning"
		Me.cmdRSBeginning.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdRSBeginning.Size = New System.Drawing.Size(33, 26)
		Me.cmdRSBeginning.TabIndex = 7
		Me.cmdRSBeginning.Text = "|<"
		Me.cmdRSBeginning.UseVisualStyleBackColor = False
		'
		'cmdRSSkipPrevious
		'
		Me.cmdRSSkipPrevious.Anchor = System.Windows.Forms.AnchorStyles.Top
		Me.cmdRSSkipPrevious.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdRSSkipPrevious.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdRSSkipPrevious.ForeColor = System.Drawing.Color.White
		Me.cmdRSSkipPrevious.Location = New System.Drawing.Point(45, 4)
		Me.cmdRSSkipPrevious.Margin = New System.Windows.Forms.Padding(4)
		Me.cmdRSSkipPrevious.Name = "cmdRSSkipPrevious"
		Me.cmdRSSkipPrevious.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdRSSkipPrevious.Size = New System.Drawing.Size(29, 26)
		Me.cmdRSSkipPrevious.TabIndex = 6
		Me.cmdRSSkipPrevious.Text = "<<"
		Me.cmdRSSkipPrevious.UseVisualStyleBackColor = False
		'
		'cmdRSPrevious
		'
		Me.cmdRSPrevious.Anchor = System.Windows.Forms.AnchorStyles.Top
		Me.cmdRSPrevious.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdRSPrevious.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdRSPrevious.ForeColor = System.Drawing.Color.White
		Me.cmdRSPrevious.Location = New System.Drawing.Point(83, 4)
		Me.cmdRSPrevious.Margin = New System.Windows.Forms.Padding(4)
		Me.cmdRSPrevious.Name = "cmdRSPrevious"
		Me.cmdRSPrevious.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdRSPrevious.Size = New System.Drawing.Size(29, 26)
		Me.cmdRSPrevious.TabIndex = 5
		Me.cmdRSPrevious.Text = "<"
		Me.cmdRSPrevious.UseVisualStyleBackColor = False
		'
		'cmdRSEnd
		'
		Me.cmdRSEnd.Anchor = System.Windows.Forms.AnchorStyles.Top
		Me.cmdRSEnd.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdRSEnd.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdRSEnd.ForeColor = System.Drawing.Color.White
		Me.cmdRSEnd.Location = New System.Drawing.Point(269, 4)
		Me.cmdRSEnd.Margin = New System.Windows.Forms.Padding(4)
		Me.cmdRSEnd.Name = "cmdRSEnd"
		Me.cmdRSEnd.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdRSEnd.Size = New System.Drawing.Size(37, 26)
		Me.cmdRSEnd.TabIndex = 4
		Me.cmdRSEnd.Text = ">|"
		Me.cmdRSEnd.UseVisualStyleBackColor = False
		'
		'cmdRSSkipNext
		'
		Me.cmdRSSkipNext.Anchor = System.Windows.Forms.AnchorStyles.Top
		Me.cmdRSSkipNext.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdRSSkipNext.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdRSSkipNext.ForeColor = System.Drawing.Color.White
		Me.cmdRSSkipNext.Location = New System.Drawing.Point(232, 4)
		Me.cmdRSSkipNext.Margin = New System.Windows.Forms.Padding(4)
		Me.cmdRSSkipNext.Name = "cmdRSSkipNext"
		Me.cmdRSSkipNext.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdRSSkipNext.Size = New System.Drawing.Size(29, 26)
		Me.cmdRSSkipNext.TabIndex = 3
		Me.cmdRSSkipNext.Text = ">>"
		Me.cmdRSSkipNext.UseVisualStyleBackColor = False
		'
		'cmdRSNext
		'
		Me.cmdRSNext.Anchor = System.Windows.Forms.AnchorStyles.Top
		Me.cmdRSNext.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdRSNext.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdRSNext.ForeColor = System.Drawing.Color.White
		Me.cmdRSNext.Location = New System.Drawing.Point(195, 4)
		Me.cmdRSNext.Margin = New System.Windows.Forms.Padding(4)
		Me.cmdRSNext.Name = "cmdRSNext"
		Me.cmdRSNext.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdRSNext.Size = New System.Drawing.Size(29, 26)
		Me.cmdRSNext.TabIndex = 2
		Me.cmdRSNext.Text = ">"
		Me.cmdRSNext.UseVisualStyleBackColor = False
		'
		'txtPosition
		'
		Me.txtPosition.AcceptsReturn = True
		Me.txtPosition.Anchor = System.Windows.Forms.AnchorStyles.Top
		Me.txtPosition.BackColor = System.Drawing.SystemColors.Window
		Me.txtPosition.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtPosition.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtPosition.Location = New System.Drawing.Point(120, 4)
		Me.txtPosition.Margin = New System.Windows.Forms.Padding(4)
		Me.txtPosition.MaxLength = 0
		Me.txtPosition.Name = "txtPosition"
		Me.txtPosition.ReadOnly = False
		Me.txtPosition.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtPosition.Size = New System.Drawing.Size(66, 23)
		Me.txtPosition.TabIndex = 1
		'
		'picPreview
		'
		Me.picPreview.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
					Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.picPreview.BackColor = System.Drawing.SystemColors.Window
		Me.picPreview.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.picPreview.Cursor = System.Windows.Forms.Cursors.Default
		Me.picPreview.ForeColor = System.Drawing.SystemColors.WindowText
		Me.picPreview.Location = New System.Drawing.Point(9, 59)
		Me.picPreview.Margin = New System.Windows.Forms.Padding(4)
		Me.picPreview.Name = "picPreview"
		Me.picPreview.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.picPreview.Size = New System.Drawing.Size(337, 228)
		Me.picPreview.TabIndex = 0
		Me.picPreview.TabStop = False
		'
		'pnlButtons
		'
		Me.pnlButtons.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.pnlButtons.Controls.Add(Me.cmdRSBeginning)
		Me.pnlButtons.Controls.Add(Me.txtPosition)
		Me.pnlButtons.Controls.Add(Me.cmdRSNext)
		Me.pnlButtons.Controls.Add(Me.cmdRSSkipPrevious)
		Me.pnlButtons.Controls.Add(Me.cmdRSSkipNext)
		Me.pnlButtons.Controls.Add(Me.cmdRSPrevious)
		Me.pnlButtons.Controls.Add(Me.cmdRSEnd)
		Me.pnlButtons.Location = New System.Drawing.Point(22, 28)
		Me.pnlButtons.Margin = New System.Windows.Forms.Padding(4)
		Me.pnlButtons.Name = "pnlButtons"
		Me.pnlButtons.Size = New System.Drawing.Size(311, 32)
		Me.pnlButtons.TabIndex = 10
		'
		'tmrFirstPreview
		'
		Me.tmrFirstPreview.Enabled = True
		'
		'FormPackageLabels
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.Color.White
		Me.ClientSize = New System.Drawing.Size(354, 335)
		Me.Controls.Add(Me.pnlButtons)
		Me.Controls.Add(Me.pBar)
		Me.Controls.Add(Me.picPreview)
		Me.Controls.Add(Me.MainMenu1)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Icon = My.Resources.Resources.IAFormIcon
		Me.Location = New System.Drawing.Point(3, 45)
		Me.Margin = New System.Windows.Forms.Padding(4)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "FormPackageLabels"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Package Labels"
		Me.MainMenu1.ResumeLayout(False)
		Me.MainMenu1.PerformLayout()
		CType(Me.picPreview, System.ComponentModel.ISupportInitialize).EndInit()
		Me.pnlButtons.ResumeLayout(False)
		Me.pnlButtons.PerformLayout()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
#End Region
	
	''' <summary>
	''' Returns the number of sorted rows loaded, or 0 when none. Only rows with a non-null
	''' listorder are read, in listorder order. On 0 the label and endorsements are left untouched,
	''' so callers must stop before anything reads label.
	''' </summary>
	Function LoadDataObjects(ByVal databasePath As String, ByRef info As LabelInfo) As Integer
        ' Holds the count that Fill reports as added to dataTable.
        Dim recCount As Integer
        ' Releases any table from an earlier call so that reloading never keeps old rows.
        CloseDataObjects()
        dataTable = New DataTable
        ' The connection is disposed when this block ends, so dataTable is a detached copy that
        ' later navigation reads without the database.
        Using db As New DBOLE(databasePath, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READ, False, "")
            Using dataAdapter As New OleDb.OleDbDataAdapter("SELECT * FROM addlist" & _
                " where not listorder is null order by listorder", db.connection)
                recCount = dataAdapter.Fill(dataTable)
                ' The empty table is not released here; ShowPackageLabels releases it in its
                ' Finally block.
                If recCount = 0 Then
                    LoadDataObjects = 0
                    Exit Function
                End If
                ' Navigation starts on the first sorted row; dataRow must be set before any render
                ' reads it.
                currentRow = 0
                dataRow = dataTable.Rows(currentRow)
            End Using
        End Using
        ' Runs only after both Using blocks close, so the database is already closed when the
        ' label is built from info.
        label = LoadPackageFromLabelInfo(info)
        ' Endorsements come from info here, not from the menu check states.
        endorsements = info.LabelEndorsement
        LoadDataObjects = recCount
    End Function
	
	''' <summary>
	''' Can be called repeatedly: after the first call dataTable is Nothing, so later calls do
	''' nothing.
	''' </summary>
	Sub CloseDataObjects()
        If dataTable IsNot Nothing Then
            dataTable.Dispose()
            dataTable = Nothing
        End If
    End Sub

	''' <summary>
	''' Reads info only and builds a new PackageLabel on each call, so nothing carries over from an
	''' earlier label.
	''' </summary>
	Private Function LoadPackageFromLabelInfo(ByRef info As LabelInfo) As PackageLabel
        Dim package As New PackageLabel
        package.Rows = info.PageRows
        package.Columns = info.PageColumns
        package.PageTopMargin = info.PageTopMargin
        package.PageLeftMargin = info.PageLeftMargin
        package.SpaceBetweenRows = info.PageRowSpacing
        package.SpaceBetweenColumns = info.PageColumnSpacing
        package.PrintStart = info.PrintLabelStart
        package.PrintEnd = info.PrintLabelEnd
        ' Reverse printing is always off here, whatever the LabelInfo holds.
        package.PrintReverse = "N"
        ' Page size and orientation pass through PDFSharpW conversions to become PackageLabel
        ' paper settings.
        package.PaperType = PDFSharpW.ConvertPageSize(info.PageSize)
        package.PaperOrientation = PDFSharpW.ConvertPageOrientation(info.PageOrientation)
        package.ReturnAddress = SetDefaultReturnAddress()
        package.DeliveryAddress = LoadDefaultDeliveryAddress()
        Return package
    End Function
	
	Function ShowPackageLabels(ByVal databasePath As String, _
        ByRef info As LabelInfo) As String
		
		' Any exception from loading, sizing or the dialog becomes a returned message instead of
		' leaving this method.
		Try
			
			' Clears any label passed in by an earlier print call, so an empty load cannot preview
			' it.
			label = Nothing
			
            ' Type PICTURE_PRINTER marks the picture-box target; PickRenderLabel uses that type to choose the
            ' preview renderer.
            Using objPic = New OBJPrinter(OBJPrinter.PICTURE_PRINTER, picPreview)
                ' objPic is disposed at End Using, before ShowDialog, so it serves only the first
                ' render done in SetupPage.
                If (LoadDataObjects(databasePath, info) = 0) Then
                    ShowPackageLabels = Lt("No sorted records")
                    Exit Function
                End If
                ' Sizes the form from the loaded label before ShowDialog, so the dialog opens at
                ' label size.
                SetupPage(objPic)
            End Using
			
			'UPGRADE_NOTE: The Windows Form referred to by 'Me' will be activated when ShowDialog is called. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="71DD20DC-B36B-404A-8F7A-2234145ABBD6"'
			Me.ShowDialog()
            ' An empty string means success; any other return is a message for the user.
            ShowPackageLabels = String.Empty

		Catch ex As Exception
            ' The localized prefix and the exception text are joined by one space, e.g.
            ' "Unexpected error creating package labels: <message>".
            ShowPackageLabels = Lt("Unexpected error creating package labels:") & Space(1) & ex.Message
        Finally
            ' Runs on every exit, including the "no sorted records" return, so the table never
            ' outlives the call.
            CloseDataObjects()
        End Try

    End Function
	
	''' <summary>
	''' Stores the caller's label in the shared field before printing, because PrintStandard works
	''' from that field.
	''' </summary>
	Function DoSavePackageLabelsToPDF(ByRef inlabel As PackageLabel, ByRef usp As USPrint) As String
		label = inlabel
        ' Any non-blank text from PrintStandard counts as failure; its detail is replaced by one
        ' generic message.
        If String.IsNullOrWhiteSpace(PrintStandard(usp, PDFFileName)) = False Then
            DoSavePackageLabelsToPDF = Lt("Failed to save package labels to PDF")
            Exit Function
        End If
        DoSavePackageLabelsToPDF = String.Empty
	End Function
	
	Function DoPrintZebraLabels(ByRef inlabel As PackageLabel, ByRef printer As PrinterProperties) As String
		label = inlabel
        ' Follows the same pattern as the PDF save: only the printer name is passed, and any
        ' non-blank result becomes one fixed message.
        If String.IsNullOrWhiteSpace(PrintPrinter(printer.PrinterName)) = False Then
            DoPrintZebraLabels = Lt("Failed to print to Zebra printer")
            Exit Function
        End If
        DoPrintZebraLabels = String.Empty
	End Function
	
	''' <summary>
	''' Sizing comes first so that the first render draws on a form already at label size; with the
	''' preview hidden, only the resize happens.
	''' </summary>
	Private Sub SetupPage(ByRef objPic As OBJPrinter)
		
		SetLabelSize(False)
		
		If picPreview.Visible Then
			RunRender(objPic)
		End If
		
	End Sub
	
	''' <summary>
	''' Converts label inches to pixels at screen DPI. For example, a 4 x 6 label at 96 DPI gives
	''' 4*96+33 = 417 by 6*96+145 = 721. Rotated swaps width and height.
	''' </summary>
	Private Sub SetLabelSize(ByVal rotated As Boolean)
        Dim newSize As Size
        Using gr As System.Drawing.Graphics = Me.CreateGraphics
            If rotated Then
                ' When rotated, the label height is measured across DpiX. For example, a 4 x 6
                ' label at 96 DPI gives 6*96+33 = 609 by 4*96+145 = 529.
                newSize = New Size(CInt(label.LabelHeight * gr.DpiX + 33),
                                   CInt(label.LabelWidth * gr.DpiY + 145))
            Else
                newSize = New Size(CInt(label.LabelWidth * gr.DpiX + 33),
                                   CInt(label.LabelHeight * gr.DpiY + 145))
            End If
        End Using
        ' Resizing only on change avoids extra layout passes and repaints.
        If Size <> newSize Then Size = newSize
		' Invalidate causes the form to redraw. This 
		' ensures that any old controls that may not still
		' be visible get redrawn correctly.
		Invalidate()
        ' Update paints the invalidated area at once rather than waiting for the message loop.
        Update()
    End Sub
    
	''' <summary>
	''' The customs label is used only when both the state check and the customs option are true.
	''' Otherwise the regular Zebra label is used.
	''' </summary>
	Private Function PickRenderZebraLabel(ByRef printerName As String) As String
        ' AndAlso skips reading DoInternationalCustoms when the state check fails, unlike the And
        ' in PickRenderLabel.
        If IsUSInternationalDomestic(FVS(dataRow, "STATE")) = True AndAlso _
            mdo.DoInternationalCustoms = True Then
            PickRenderZebraLabel = RenderZebraLabelCustoms(printerName)
            Exit Function
        End If
        PickRenderZebraLabel = RenderZebraLabelRegular(printerName)
    End Function

    Private Sub PickRenderLabel(ByRef obj As OBJPrinter, ByVal t As Double, ByVal l As Double)

        ' Both operands are always evaluated here.
        If IsUSInternationalDomestic(FVS(dataRow, "STATE")) And _
            mdo.DoInternationalCustoms Then
            ' Customs layouts have one renderer for the picture box and another for any other
            ' target type.
            If obj.GetObjType = OBJPrinter.PICTURE_PRINTER Then
                RenderCustomsPackageLabelPIC(obj, t, l)
            Else
                RenderCustomsPackageLabelPDF(obj, t, l)
            End If

        Else
            ' Non-customs rows use one renderer for every target, with t and l passed through
            ' unchanged.
            RenderPackageLabel(obj, t, l)
        End If

        Exit Sub

    End Sub


End Class
