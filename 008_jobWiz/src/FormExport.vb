' A wizard dialog that collects export settings for the current job flow entry and stores them in
' one of three export lists, chosen by exportType. A caller sets the type with SetExportType and
' then calls DoPart, which shows the form modally and returns whether the user moved forward. On
' Load, the file-type list is filled and any saved options for the chosen list are copied into the
' controls by SetJobToForm. On Next, GrabInfo reads the controls back into a new ExportOptions,
' checks the delimiter and writes the result into slot 0 of the matching list. The checkbox
' handlers stop mutually exclusive record filters from being combined.
Option Strict On
Option Explicit On

Imports System.Runtime.CompilerServices
Imports System.Windows.Forms

Friend Class FormExport
    Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' 0 selects the regular job export, 1 the duplicate export and 2 the common export.
	''' SetJobToForm reads this value from the Load handler, so it has to be set before the form is
	''' first shown.
	''' </summary>
	Private exportType As Short
    ''' <summary>
    ''' DoPart returns this value. Only CmdNext_Click sets it True, and only for type 0. Back and a
    ''' confirmed Cancel set it False, and for types 1 and 2 it is never changed here.
    ''' </summary>
    Private wizProceed As Boolean

    ''' <summary>
    ''' ShowDialog blocks until one of the handlers closes the form, so the value read afterwards is
    ''' the one the closing handler left.
    ''' </summary>
    Function DoPart() As Boolean 'job performed or cancelled

        Me.ShowDialog()

        Return wizProceed

    End Function
	
	
	''' <summary>
	''' A new ExportOptions is built on every call, so the object already stored in slot 0 is
	''' replaced rather than edited. It returns False, storing nothing, only when the delimiter box
	''' is visible and holds nothing but whitespace.
	''' </summary>
	Private Function GrabInfo() As Boolean
		
        Dim exportOption As New ExportOptions


        With exportOption
            .exportFile = txtFilename.Text
            .exportFileType = Dbtype.Text
            .exportLeadingZeros = chkAddLeadingZeros.Checked
            .exportAddOriginal = chkAddOriginalAddr.Checked
            .exportAddAddressComponents = chkAddAddressComponents.Checked
            .exportAddStatus = chkAddStatus.Checked
            .exportAddCorrectionFields = chkAddCorrectionFields.Checked
            ' Headers are stored only while the box is visible, which happens for the three
            ' delimited types. For every other type this is False, even though the type-change
            ' handler forces the hidden box to Checked.
            .exportColumnHeader = (chkExportColumnHeaders.Visible AndAlso chkExportColumnHeaders.Checked)
            .exportCanadian = chkCanadian.Checked
            .exportCorrectedAddress = chkCorrected.Checked
            .exportExtraControlFields = chkExtraControl.Checked
            .exportForeign = chkForeign.Checked
            .exportIncludeAllFields = chkIncludeOrigDB.Checked
            .exportOnlySortedRecords = chkOnlySorted.Checked
            .exportOriginalOrder = chkOrigOrder.Checked
            .exportReverseSortOrder = chkReverseSortOrder.Checked
            .exportUncodedAddress = chkUncoded.Checked
            .exportValidAddress = chkValid.Checked
            .exportUncorrectable = chkUncorrectable.Checked
            .exportUnsortedAtEnd = chkUnSortAtEnd.Checked
            ' The template is cleared first and filled only while the template box is visible,
            ' which means only for Fixed Length.
            .exportTemplate = vbNullString

            If txtTemplate.Visible Then .exportTemplate = txtTemplate.Text

            If txtDelimeter.Visible Then
                ' Because of Trim, a delimiter of "   " counts as empty: the message is shown and
                ' the form stays open.
                Dim delim As String = Trim(txtDelimeter.Text)
                If delim = "" Then
                    modGenericError.MsgBox(modInternationalization.Lt("Invalid Delimiter"), MsgBoxStyle.OkOnly, "iAddress™")
                    Return False
                Else
                    .exportSpecifyDelimiter = delim
                End If

            Else
                ' Every type except Specify Delimiter stores ";", whatever the hidden text box
                ' holds.
                .exportSpecifyDelimiter = ";"
            End If

            ' Quoting follows the same visibility rule as headers, so it can be True only for
            ' delimited types.
            .exportSurroundWithQuotes = (chkSurroundQuotes.Visible AndAlso chkSurroundQuotes.Checked)

        End With

		' Each list holds at most one entry. An empty list gets the new options added, otherwise
		' index 0 is overwritten, so pressing Next again does not grow the list.
		Select Case exportType
			Case 0 'job wizard export

                If typeAutomate.JobFlow(JWiz_modGlobals.JobNumber).automationExportOption.RegularExport.Count = 0 Then
                    'no export option
                    typeAutomate.JobFlow(JWiz_modGlobals.JobNumber).automationExportOption.RegularExport.Add(exportOption)
                Else
                    'edit export option
                    typeAutomate.JobFlow(JWiz_modGlobals.JobNumber).automationExportOption.RegularExport(0) = exportOption
                End If

            Case 1 'regular insert special export

                If typeAutomate.JobFlow(JWiz_modGlobals.JobNumber).automationExportOption.DupeExport.Count = 0 Then
                    typeAutomate.JobFlow(JWiz_modGlobals.JobNumber).automationExportOption.DupeExport.Add(exportOption)
                Else
                    typeAutomate.JobFlow(JWiz_modGlobals.JobNumber).automationExportOption.DupeExport(0) = exportOption
                End If

            Case 2 'common insert special export

                If typeAutomate.JobFlow(JWiz_modGlobals.JobNumber).automationExportOption.CommonExport.Count = 0 Then
                    typeAutomate.JobFlow(JWiz_modGlobals.JobNumber).automationExportOption.CommonExport.Add(exportOption)
                Else
                    typeAutomate.JobFlow(JWiz_modGlobals.JobNumber).automationExportOption.CommonExport(0) = exportOption
                End If

        End Select

        ' This is set after every successful grab, whichever of the three lists received the
        ' options.
        typeAutomate.JobFlow(JWiz_modGlobals.JobNumber).automationExportOption.DoExport = True

        Return True

    End Function
	
	
	''' <summary>
	''' Nothing is stored, and DoPart returns False.
	''' </summary>
	Private Sub CmdBack_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdBack.Click
        wizProceed = False

        Me.Close()

    End Sub
	
	Private Sub CmdBrowse_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdBrowse.Click
		
		' The filter follows the selected file type. Case Else covers "Access 2000" and an empty
		' selection, both of which get the .mdb filter.
		Using dlgo As New SaveFileDialog
		
		Select Case Dbtype.Text

			Case "DBase III", "DBase IV", "DBase V"
				dlgo.Filter = "dBase/Foxpro (*.dbf)|*.dbf"

			Case "Excel 2007 (XLSX)"
				dlgo.Filter = "Excel (*.xlsx)|*.xlsx"

			Case "Excel 97"
				dlgo.Filter = "Excel (*.xls)|*.xls"

			Case "Tab Delimited"
				dlgo.Filter = "Text Files (*.tab)|*.tab"

			Case "Comma Delimited"
				dlgo.Filter = "CSV Files (*.csv)|*.csv"

			Case "Fixed Length", "Specify Delimiter"
				dlgo.Filter = "Text Files (*.txt)|*.txt"

			Case "MS Access ACCDB"
				dlgo.Filter = "Office Access Database (*.accdb)|*.accdb"

			Case Else
				dlgo.Filter = "Microsoft Access Database (*.mdb)|*.mdb"

		End Select

		' Any result other than Cancel copies the chosen path. The TextChanged handler then
		' enables Next.
		If dlgo.ShowDialog() <> System.Windows.Forms.DialogResult.Cancel Then
			txtFilename.Text = dlgo.FileName
			
		End If
		End Using
		
		' This only ever enables Next. Disabling it when the name is empty is left to
		' TxtFilename_TextChanged.
		If txtFilename.Text <> "" Then
			cmdNext.Enabled = True
		End If
		
	End Sub
	
	
	Private Sub CmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click

        ' The special exports close without asking for confirmation and without touching the job
        ' flow, and then notify the duplicates form through SetExportCancelled.
        If exportType = 1 Or exportType = 2 Then
            'special insert export

            Me.Close()

            modFormControlJWiz.GetFormDuplicates().SetExportCancelled()

        Else

            ' For the regular export, Yes clears the whole job flow and sets the global cancel
            ' flag. No leaves the form open and resets the flag to False.
            If modGenericError.MsgBox(modInternationalization.Lt("Are you sure you want to cancel the job wizard?"), MsgBoxStyle.YesNo Or MsgBoxStyle.Question, modInternationalization.Lt("Cancel")) = MsgBoxResult.Yes Then

                wizProceed = False
                typeAutomate.clearJobFlow()
                Me.Close()
                globalJwizCancel = True

            Else

                globalJwizCancel = False

            End If
            
        End If

    End Sub
	
	
	Private Sub CmdFindTemplate_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdFindTemplate.Click
		
        ' The dialog opens in the configured template folder and shows only .tpl files.
        Dim ofd As New OpenFileDialog With {.FileName = "", .Filter = "Templates(*.tpl)|*.tpl", .InitialDirectory = modSettings.GetTemplatePath()}
        If ofd.ShowDialog() <> System.Windows.Forms.DialogResult.Cancel Then
            txtTemplate.Text = ofd.FileName
        End If
		
	End Sub
	
	Private Sub CmdNext_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdNext.Click
		
		' If validation fails, the form stays open and the stored options keep their earlier
		' values.
		If GrabInfo = False Then
			Exit Sub
		End If

		' Special exports close without setting wizProceed. Their result lives only in the list
		' that GrabInfo wrote.
		If exportType = 1 Or exportType = 2 Then
			'insert specials
			Me.Close()
		Else

			wizProceed = True

			Me.Close()
		End If
		
	End Sub
	
	
	''' <summary>
	''' Each selection shows only the controls that apply to that type. Leaving Fixed Length also
	''' clears the template path, so a template is never kept for another type.
	''' </summary>
	Private Sub DBType_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Dbtype.SelectedIndexChanged
		
		If Dbtype.Text = "Fixed Length" Then
			txtTemplate.Visible = True
			cmdFindTemplate.Visible = True
		Else
			txtTemplate.Visible = False
			cmdFindTemplate.Visible = False
			txtTemplate.Text = ""
		End If
		
        If Dbtype.Text = "Comma Delimited" Or Dbtype.Text = "Tab Delimited" Or Dbtype.Text = "Specify Delimiter" Then
            chkSurroundQuotes.Visible = True
        Else
            chkSurroundQuotes.Visible = False
            chkSurroundQuotes.Checked = False
        End If

        If Dbtype.Text = "Specify Delimiter" Then
            txtDelimeter.Visible = True
            lblDelimeter.Visible = True
        Else
            txtDelimeter.Visible = False
            lblDelimeter.Visible = False
        End If

        If Dbtype.Text = "Comma Delimited" Or Dbtype.Text = "Tab Delimited" Or Dbtype.Text = "Specify Delimiter" Then
            chkExportColumnHeaders.Visible = True
        Else
            chkExportColumnHeaders.Visible = False
            ' The hidden box is re-checked, so switching back to a delimited type shows headers
            ' turned on.
            chkExportColumnHeaders.Checked = True
        End If

        ' When no name has been entered, a default name is built from the job's last input file.
        ' Because jfi is indexed at numFiles - 1, the job must already have at least one input
        ' file entry.
        If String.IsNullOrWhiteSpace(txtFilename.Text) Then
            If Not String.IsNullOrWhiteSpace(typeAutomate.JobFlow(JWiz_modGlobals.JobNumber).jfi(typeAutomate.JobFlow(JWiz_modGlobals.JobNumber).numFiles - 1).originalInputFile) Then
                txtFilename.Text = StripPathAndExtension(typeAutomate.JobFlow(JWiz_modGlobals.JobNumber).jfi(typeAutomate.JobFlow(JWiz_modGlobals.JobNumber).numFiles - 1).originalInputFile) & Le("_")
            End If
            With txtFilename
                .Text = .Text & Lt("Export")
            End With
        End If

        ' Each case passes the current name through StripExtension and appends the extension for
        ' the new type, so switching types swaps the extension instead of stacking extensions.
        ' Matching is exact, and any text not listed leaves the name unchanged.
        Select Case Dbtype.Text
            Case "MS Access ACCDB"
                With txtFilename
                    .Text = StripExtension(.Text) & Le(".accdb")
                End With

            Case "Access 2000"
                With txtFilename
                    .Text = StripExtension(.Text) & Le(".mdb")
                End With

            Case "DBase III", "DBase IV", "DBase V"
                With txtFilename
                    .Text = StripExtension(.Text) & Le(".dbf")
                End With

            Case "Excel 2007 (XLSX)"
                With txtFilename
                    .Text = StripExtension(.Text) & Le(".xlsx")
                End With

            Case "Excel 97"
                With txtFilename
                    .Text = StripExtension(.Text) & Le(".xls")
                End With

            Case "Comma Delimited"
                With txtFilename
                    .Text = StripExtension(.Text) & Le(".csv")
                End With

            Case "Tab Delimited"
                With txtFilename
                    .Text = StripExtension(.Text) & Le(".tab")
                End With

            Case "Fixed Length", "Specify Delimiter"
                With txtFilename
                    .Text = StripExtension(.Text) & Le(".txt")
                End With

        End Select

    End Sub


	''' <summary>
	''' The list order matters: index 0 ("MS Access ACCDB") is the fallback SetJobToForm uses when a
	''' saved type is not found.
	''' </summary>
	Private Sub FormExport_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

		Dbtype.Items.Clear()
		Dbtype.Items.Add("MS Access ACCDB")
		Dbtype.Items.Add("Access 2000")
		Dbtype.Items.Add("DBase III")
		Dbtype.Items.Add("DBase IV")
		Dbtype.Items.Add("DBase V")
		Dbtype.Items.Add("Excel 2007 (XLSX)")
		Dbtype.Items.Add("Excel 97")
		Dbtype.Items.Add("Comma Delimited")
		Dbtype.Items.Add("Tab Delimited")
		Dbtype.Items.Add("Fixed Length")
		Dbtype.Items.Add("Specify Delimiter")

        ' The checks below use whatever SetJobToForm selected. With no selection, Text is empty
        ' and all the delimiter controls stay hidden.
        SetJobToForm()

        If Dbtype.Text = "Comma Delimited" Or Dbtype.Text = "Tab Delimited" Or Dbtype.Text = "Specify Delimiter" Then
            chkSurroundQuotes.Visible = True
            chkExportColumnHeaders.Visible = True
        Else
            chkSurroundQuotes.Visible = False
            chkExportColumnHeaders.Visible = False
        End If

        If Dbtype.Text = "Specify Delimiter" Then
            txtDelimeter.Visible = True
            lblDelimeter.Visible = True
        Else
            txtDelimeter.Visible = False
            lblDelimeter.Visible = False
        End If

    End Sub


	''' <summary>
	''' The controls start from a new ExportOptions, so when the chosen list is empty they receive
	''' that object's default field values. The title names the export kind.
	''' </summary>
	Private Sub SetJobToForm()
		
		Dim exportOPT As New ExportOptions
		
		If exportType = 2 Then

			'common export
            If typeAutomate.JobFlow(JWiz_modGlobals.JobNumber).automationExportOption.CommonExport.Count > 0 Then
                exportOPT = typeAutomate.JobFlow(JWiz_modGlobals.JobNumber).automationExportOption.CommonExport(0)
            End If

            Me.Text = Lt("Job Wizard - Common Export")
        ElseIf exportType = 1 Then

            'dupe export
            If typeAutomate.JobFlow(JWiz_modGlobals.JobNumber).automationExportOption.DupeExport.Count > 0 Then
                exportOPT = typeAutomate.JobFlow(JWiz_modGlobals.JobNumber).automationExportOption.DupeExport(0)
            End If

            Me.Text = Lt("Job Wizard - Duplicate Export")

        Else

            If typeAutomate.JobFlow(JWiz_modGlobals.JobNumber).automationExportOption.RegularExport.Count > 0 Then
                'regular export
                exportOPT = typeAutomate.JobFlow(JWiz_modGlobals.JobNumber).automationExportOption.RegularExport(0)

            End If

            Me.Text = Lt("Job Wizard - Export Database")

        End If

        With exportOPT
            txtFilename.Text = .exportFile
            ' Changing the selection can fire DBType_SelectedIndexChanged, which runs after the
            ' filename above is set. It may replace an empty name with the default name and swap
            ' the extension to match the type.
            Dbtype.SelectedIndex = GetListIndexByText(Dbtype, .exportFileType)
            chkAddLeadingZeros.Checked = .exportLeadingZeros
            chkAddOriginalAddr.Checked = .exportAddOriginal
            chkAddAddressComponents.Checked = .exportAddAddressComponents
            chkAddStatus.Checked = .exportAddStatus
            chkAddCorrectionFields.Checked = .exportAddCorrectionFields
            ' This and the lines after it run after the type is selected, so the saved checkbox
            ' and template values override whatever the type-change handler just set.
            chkExportColumnHeaders.Checked = .exportColumnHeader
            chkCanadian.Checked = .exportCanadian
            chkCorrected.Checked = .exportCorrectedAddress
            chkExtraControl.Checked = .exportExtraControlFields
            chkForeign.Checked = .exportForeign
            chkIncludeOrigDB.Checked = .exportIncludeAllFields
            chkOnlySorted.Checked = .exportOnlySortedRecords
            chkOrigOrder.Checked = .exportOriginalOrder
            chkReverseSortOrder.Checked = .exportReverseSortOrder
            chkUncoded.Checked = .exportUncodedAddress
            chkValid.Checked = .exportValidAddress
            chkUncorrectable.Checked = .exportUncorrectable
            txtTemplate.Text = .exportTemplate
            txtDelimeter.Text = .exportSpecifyDelimiter
            chkSurroundQuotes.Checked = .exportSurroundWithQuotes
            chkUnSortAtEnd.Checked = .exportUnsortedAtEnd

            ' Items.IndexOf needs an exact match. A saved type that is not in the list falls back
            ' to index 0, and the new selection may run the type-change handler again.
            If .exportFileType <> "" Then
                Dbtype.SelectedIndex = Dbtype.Items.IndexOf(.exportFileType)

                If Dbtype.SelectedIndex = -1 Then Dbtype.SelectedIndex = 0

                ' Text is synced with the selected item so that the string checks in Load and
                ' GrabInfo see the list entry itself.
                Dbtype.Text = Dbtype.SelectedItem.ToString
            End If
        End With
		
	End Sub
	
	''' <summary>
	''' Call this before DoPart, because Load reads exportType to pick the list and the title.
	''' </summary>
	Sub SetExportType(ByVal expType As Short)
		exportType = expType
	End Sub
	
	
	''' <summary>
	''' Next stays disabled while the name is empty, so GrabInfo is never reached with an empty
	''' filename. A name made only of spaces still enables it.
	''' </summary>
	Private Sub TxtFilename_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtFilename.TextChanged
		If txtFilename.Text <> "" Then
			cmdNext.Enabled = True
		Else
			cmdNext.Enabled = False
		End If
	End Sub


    ''' <summary>
    ''' Captions are updated after the form is shown. Back is hidden for the special exports, which
    ''' close without affecting wizProceed.
    ''' </summary>
    Private Sub FormExport_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Call UpdateCaptions(Me)

        If exportType = 2 Or exportType = 1 Then
            cmdBack.Visible = False
        Else
            cmdBack.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Checking Uncoded clears and disables Valid, Corrected, Uncorrectable, Foreign, UnSortAtEnd
    ''' and ReverseSortOrder, and enables Canadian. Unchecking it re-enables those boxes without
    ''' re-checking them and disables Canadian.
    ''' </summary>
    Private Sub ChkUncoded_CheckedChanged(sender As Object, e As EventArgs) Handles chkUncoded.CheckedChanged


        If chkUncoded.Checked Then

            chkValid.Checked = False
            chkValid.Enabled = False

            chkCorrected.Checked = False
            chkCorrected.Enabled = False

            chkUncorrectable.Checked = False
            chkUncorrectable.Enabled = False

            ' If Foreign was checked, clearing it here runs ChkForeign_CheckedChanged. Its else
            ' branch re-enables Valid, Corrected and Uncorrectable, which were disabled just
            ' above.
            chkForeign.Checked = False
            chkForeign.Enabled = False

            chkCanadian.Enabled = True

            chkUnSortAtEnd.Checked = False
            chkUnSortAtEnd.Enabled = False

            chkReverseSortOrder.Checked = False
            chkReverseSortOrder.Enabled = False

        Else

            chkValid.Enabled = True
            chkCorrected.Enabled = True
            chkUncorrectable.Enabled = True
            chkForeign.Enabled = True
            chkCanadian.Enabled = False
            chkUnSortAtEnd.Enabled = True
            chkReverseSortOrder.Enabled = True

        End If

    End Sub

    ''' <summary>
    ''' Foreign and Uncoded disable each other, so a user cannot check both directly. Unchecking
    ''' Foreign restores the enabled state of its four boxes but leaves them unchecked.
    ''' </summary>
    Private Sub ChkForeign_CheckedChanged(sender As Object, e As EventArgs) Handles chkForeign.CheckedChanged
        If chkForeign.Checked Then

            chkValid.Checked = False
            chkValid.Enabled = False

            chkCorrected.Checked = False
            chkCorrected.Enabled = False

            chkUncorrectable.Checked = False
            chkUncorrectable.Enabled = False

            chkUncoded.Checked = False
            chkUncoded.Enabled = False

        Else

            chkValid.Enabled = True
            chkCorrected.Enabled = True
            chkUncorrectable.Enabled = True
            chkUncoded.Enabled = True

        End If
    End Sub
End Class
