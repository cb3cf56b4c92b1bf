' Helpers for the job wizard. They add a column to the working 'addlist' table and fill template
' combo boxes. They also turn label and report templates into the current job's Canadian print
' options, and turn those options back into a template name. Finally, they set up and reset the
' JobFlow slots 0 to 32. Everything works on shared globals: ImpFile.DbTemp and ImpFile.Rstemp for
' the working database, and JobFlow(JobNumber) for the active job. SetJobInitialization must fill
' the slots before any SetDefault routine writes into them, and GetLabelOptions and
' GetReportOptions clear their option block before applying a template.
#Region "Imports"

Imports jobWiz.CASortProperties
Imports jobWiz.JWiz_modGlobals
Imports jobWiz.modStandardUtils
Imports ADODB
Imports System.Drawing.Printing
Imports CanPocadCLI

#End Region

Module modJwizUtility

#Region "Code Shared by Canada and US"


    ''' <summary>
    ''' Creates a new field, if it does not already exist, in the database 'impFile/workName' and refreshes the 'rsTemp'
    ''' recordset based off wherever the user left 'rsTemp' before calling CreateNewField.
    ''' </summary>
    ''' <param name="newField">The new field's name that may or may not exist.</param>
    ''' <param name="newsize">The NVARCHAR's length to set the new field to</param>
    Public Sub CreateNewDatabaseField(ByRef newField As String, ByRef newsize As Short)

        'Exit if the field already exist
        If DoesColumnExistInRecordset(ImpFile.Rstemp, newField) Then Exit Sub

        'Close the recordset before modifying the database 'work'
        JWiz_modGlobals.ImpFile.Rstemp.Close()

        'Close the database 'workName' before modifying table schema
        JWiz_modGlobals.ImpFile.DbTemp.Close()

        ' The localized 'Creating New Field' message is shown here and cleared by the matching
        ' call with empty text once the recordset has been reopened.
        JWiz_modOCX.INDICATORS(True,
                               True,
                               False,
                               Lt("Creating New Field ") & newField & "...",
                               0)

        'Creates new field
        JWiz_modGlobals.ImpFile.DbTemp = DBADO.OpenDatabase(JWiz_modGlobals.ImpFile.WorkName)
        ' The column is added to 'addlist' as adVarWChar, a variable-length Unicode text column,
        ' with newsize as its length and an empty string passed as the last argument.
        Call ImpFile.DbTemp.CreateFieldInTable("addlist", newField, DataTypeEnum.adVarWChar, newsize, String.Empty)

        'Reopens the 'addlist' recordset
        JWiz_modGlobals.ImpFile.Rstemp = JWiz_modGlobals.ImpFile.DbTemp.OpenRecordSet("addlist")

        JWiz_modOCX.INDICATORS(False,
                               False,
                               False,
                               "",
                               0)

    End Sub

    ''' <summary>
    ''' Checks if a RURAL table was created and if so merges it's contents to the 'addlist' table after appending it.
    ''' </summary>
    Private Sub CheckRural()

        ' Scans the working database's table list for a table named exactly "RURAL"; nothing is
        ' merged when it is absent.
        Dim found As Boolean = False
        For Each tableExists As String In JWiz_modGlobals.ImpFile.DbTemp.GetTableList()
            If tableExists = "RURAL" Then found = True
        Next

        If found = True Then
            Dim rsRural As ADODB.Recordset
            'Name of the base rural file for later deletion
            Const Rtable As String = "RURAL"
            'Append the rural recordset

            'Put the cursor at the end of the 'addlist' recordset
            JWiz_modGlobals.ImpFile.Rstemp.MoveLast()

            'Reset pointers to the base rural file to begin reading
            rsRural = JWiz_modGlobals.ImpFile.DbTemp.OpenRecordSet("RURAL")
            rsRural.MoveFirst()

            'Loop until all records have been appended
            Dim x As Integer
            Do While rsRural.EOF <> True

                'Append a new record
                JWiz_modGlobals.ImpFile.Rstemp.AddNew()

                'Write the values into the new record
                For x = 0 To (rsRural.Fields.Count - 1) Step 1
                    ' Values are copied by position: field x of RURAL goes into field x of
                    ' addlist, so RURAL's columns must line up in order with the first columns of
                    ' addlist.
                    JWiz_modGlobals.ImpFile.Rstemp.Fields(x).Value = (rsRural.Fields(x).Value)
                Next

                'Save the updates to the new record
                JWiz_modGlobals.ImpFile.Rstemp.Update()

                'Delete the read record from the rural recordset
                Call rsRural.Delete(AffectEnum.adAffectCurrent)

                rsRural.MoveNext()
            Loop

            'Close the recordset and delete the base rural file
            rsRural.Close()
            ' RURAL is dropped only after every row has been moved and its recordset closed,
            ' because an open recordset would still hold the table.
            JWiz_modGlobals.ImpFile.DbTemp.Execute("DROP TABLE " & Rtable)
        End If

    End Sub

    Public Sub LoadTemplateWithoutNew(ByRef cmb As ComboBox, ByVal formName As String)

        ' The current text is kept so that the user's selection can be restored once the list has
        ' been rebuilt.
        Dim TempText As String = cmb.Text
        Dim jsList As List(Of JSONGenericTemplate) = Template.GetGenericTemplateList(formName)

        cmb.Items.Clear()
        ' The localized "DO NOTHING" entry is always index 0, so any fallback to index 0 selects
        ' it.
        cmb.Items.Add(Lt("DO NOTHING"))

        For Each jsTemplate As JSONGenericTemplate In jsList

            ' Templates whose display strings match are listed only once.
            If Not cmb.Items.Contains(jsTemplate.ToString) Then
                cmb.Items.Add(jsTemplate.ToString)
            End If

        Next

        ' TemplateExists rejects the new-template placeholder, so a combo box that showed it falls
        ' back to index 0.
        If TemplateExists(TempText, cmb) Then
            If cmb.Items.Contains(TempText) = True Then
                'textbox contains something that is still in the list
                cmb.Text = TempText
            ElseIf cmb.Items.Contains(Lt(TempText)) = True Then
                cmb.Text = Lt(TempText)
            Else
                'textbox contains something that is no longer in the list
                cmb.SelectedIndex = If(cmb.Items.Count > 0, 0, -1)
            End If
        Else
            cmb.SelectedIndex = If(cmb.Items.Count > 0, 0, -1)
        End If
        If cmb.Items.Count = 0 Then
            cmb.Text = Lt("No templates exist!")
        End If
    End Sub

#End Region

#Region "Code Merged Between Canada and US"

    ''' <summary>
    ''' Loads the label options of the current job from the label template.
    ''' </summary>
    Public Sub GetLabelOptions(ByRef tpl As LabelTemplate, ByRef prefix As String)
        ' All label options are cleared first, so any output the template does not switch on stays
        ' empty rather than keeping values from an earlier job.
        SetLabelOptionsDefault()
        With (JobFlow(JobNumber).caSortOptions.printLabelsOptionCA)
            ' Every printed label type uses the template's single printer and tray.
            If tpl.BundlePrint Then
                .bundleLabelsPrinter = tpl.LabelPrinter
                .bundleLablesTray = tpl.LabelTray
            End If
            If tpl.ContainerPrint Then
                .containerBagPrinter = tpl.LabelPrinter
                .containerBagTray = tpl.LabelTray
            End If
            ' Pallet output is set only when the job has a monotainer/pallet type; And evaluates
            ' both sides, and both must hold.
            If tpl.PalletPrint And JobFlow(JobNumber).caSortOptions.monoPalType <> "" Then
                .monotainerPalletPrinter = tpl.LabelPrinter
                .monotainerPalletTray = tpl.LabelTray
            End If
            If tpl.BundleSave Then
                ' Each PDF path is the template's LabelPath passed through AddDirSep, then the
                ' prefix, then a fixed name such as 'BundleLabels.pdf'. LoadTemplateFromValues
                ' later strips the file name off again to find the template.
                .bundleLablesPDF = AddDirSep(tpl.LabelPath) & prefix & "BundleLabels.pdf"
            End If
            If tpl.ContainerSave Then
                .containerBagPDF = AddDirSep(tpl.LabelPath) & prefix & "ContainerLabels.pdf"
            End If
            If tpl.PalletSave And JobFlow(JobNumber).caSortOptions.monoPalType <> "" Then
                .monotainerPalletPDF = AddDirSep(tpl.LabelPath) & prefix & "PalletLabels.pdf"
            End If
            ' The stacking and paper flags are copied whether or not printing is on; PalletLegal
            ' picks PaperKind.Legal, and otherwise PaperKind.Letter is used.
            .printBundleLabelsStackable = tpl.BundleStack
            .printContainerBagLabelsStackable = tpl.ContainerStack
            .containerLabelsLegal = tpl.ContainerLegal
            .monotainerPalletPaperSize = If(tpl.PalletLegal, PaperKind.Legal, PaperKind.Letter)
        End With
    End Sub

    ''' <summary>
    ''' Set the label options to default.
    ''' </summary>
    Public Sub SetLabelOptionsDefault()
        With JobFlow(JobNumber).caSortOptions.printLabelsOptionCA
            .containerBagPrinter = ""
            .containerBagTray = ""
            .printContainerBagLabelsStackable = False
            .containerLabelsLegal = False
            .bundleLabelsPrinter = ""
            .bundleLablesTray = ""
            .printBundleLabelsStackable = False
            .monotainerPalletPrinter = ""
            .monotainerPalletTray = ""
            .monotainerPalletPaperSize = PaperKind.Letter
            .containerBagPDF = ""
            .bundleLablesPDF = ""
            .monotainerPalletPDF = ""
            .printLabelsPrinter = ""
            ' The tray is reset to the number 0, while the type-specific trays above are reset to
            ' empty strings.
            .printLabelsTray = 0
            .saveLabelsPath = ""
            .saveLabelsPrefix = ""
        End With
    End Sub

    ''' <summary>
    ''' According to the report template the report options inside the sort options are set.
    ''' </summary>
    Public Sub GetReportOptions(ByRef tpl As ReportTemplate, ByRef prefix As String)
        Dim S As Boolean
        Dim V As Boolean
        Dim thisObject As PrintReportsOptionsCA
        thisObject = JobFlow(JobNumber).caSortOptions.PrintReportsOptionCA

        ' SetReportOptionsDefault clears the save paths, the printer and the prefix but no copy
        ' counts, so a count changes here only when its Print flag and its gate both hold.
        SetReportOptionsDefault()

        ' S gates the sortation reports (statement of mailing, container, delivery). They are
        ' produced only when the job will be sorted.
        S = JobFlow(JobNumber).caSortOptions.doSortation
        ' V gates the validation, corrected and uncorrectable reports. It is true if the job was
        ' already corrected or correction is switched on.
        V = JobFlow(JobNumber).hasBeenCorrected Or JobFlow(JobNumber).caCorrectionOption.DoCorrection

        If tpl.SomPrint And S Then
            thisObject.reportStatmentMailingCopies = tpl.SomCopies
        End If

        If tpl.SomSave And S Then
            ' Saving the statement of mailing sets both a text file and a PDF path, with the same
            ' prefix and folder.
            thisObject.saveReportStatmentMailing = AddDirSep(tpl.ReportPath) & prefix & "S_Mailing.txt"
            thisObject.saveReportStatementMailingPDF = AddDirSep(tpl.ReportPath) & prefix & "S_Mailing.pdf"
        End If

        If tpl.BagbunPrint And S Then
            thisObject.reportContainerCopies = tpl.BagbunCopies
        End If

        If tpl.BagbunSave And S Then
            thisObject.saveReportContainer = AddDirSep(tpl.ReportPath) & prefix & "ContainerReport.txt"
        End If

        If tpl.DelPrint And S Then
            thisObject.reportDeliveryCopies = tpl.DelCopies
        End If

        If tpl.DelSave And S Then
            thisObject.saveReportDelivery = AddDirSep(tpl.ReportPath) & prefix & "V_Summary.txt"
        End If

        If tpl.ValPrint And V Then
            thisObject.reportValidationCopies = tpl.ValCopies
        End If

        If tpl.ValSave And V Then
            thisObject.saveReportValidation = AddDirSep(tpl.ReportPath) & prefix & "ValidationReport.txt"
        End If

        If tpl.CorPrint And V Then
            thisObject.reportCorrectedCopies = tpl.CorCopies
        End If

        If tpl.CorSave And V Then
            thisObject.saveCorrectedReport = AddDirSep(tpl.ReportPath) & prefix & "CorrectedReport.txt"
        End If

        If tpl.UncPrint And V Then
            thisObject.reportUncorrectableCopies = tpl.UncCopies
        End If

        If tpl.UncSave And V Then
            thisObject.saveUncorrectableReport = AddDirSep(tpl.ReportPath) & prefix & "UncorrectableReport.txt"
        End If

        ' The report printer is always taken from the template, even when no report is printed.
        thisObject.printReportsPrinter = tpl.ReportPrinter           'CA22
    End Sub

    ''' <summary>
    '''  Set the report options to default.
    ''' </summary>
    Public Sub SetReportOptionsDefault()
        With JobFlow(JobNumber).caSortOptions.PrintReportsOptionCA
            .saveReportStatmentMailing = ""
            .saveReportStatementMailingPDF = ""
            .saveReportContainer = ""
            .saveReportDelivery = ""
            .saveCorrectedReport = ""
            .saveReportValidation = ""
            .saveUncorrectableReport = ""
            .printReportsPrinter = ""
            .saveReportsPath = ""
            .printReportsPrinter = ""
            .saveReportsPrefix = ""
        End With
    End Sub

    ''' <summary>
    ''' Shows the full path as the label's tooltip and returns the path shortened to fit the label.
    ''' </summary>
    Public Function TruncatePathIntoTooltip(ByRef pathStr As String, ByRef targetLabel As Label, ByRef targetToolTip As ToolTip) As String
        Dim shortPath As String
        Dim truncated As Boolean
        ' The Graphics object is needed to measure text in the label's font, and it is disposed
        ' before returning.
        Dim labelGraphics As Graphics = targetLabel.CreateGraphics()

        If Len(targetToolTip.GetToolTip(targetLabel)) > 0 Then
            targetToolTip.SetToolTip(targetLabel, targetToolTip.GetToolTip(targetLabel) & ". ")
        End If
        ' Whatever tooltip was set above, the label ends up with the full, untruncated path as its
        ' tooltip.
        targetToolTip.SetToolTip(targetLabel, pathStr)

        shortPath = pathStr
        ' Drops the last character until the text plus the width of "..." fits the label. For
        ' example, with a 100 px label and a 12 px ellipsis, characters are removed until the text
        ' is at most 88 px wide.
        Do While labelGraphics.MeasureString(shortPath, targetLabel.Font).Width + labelGraphics.MeasureString("...", targetLabel.Font).Width > targetLabel.Width
            shortPath = Left(shortPath, Len(shortPath) - 1)
            truncated = True
        Loop
        ' The ellipsis is added only if something was cut, so a path that fits is returned
        ' unchanged.
        If truncated Then shortPath &= "..."
        labelGraphics.Dispose()
        Return shortPath
    End Function

    ''' <summary>
    ''' Checks the combo box's own current text against its item list.
    ''' </summary>
    Public Function CurrentTemplateExists(ByRef cmb As ComboBox) As Boolean
        Dim templateName As String = cmb.Text
        Return TemplateExists(templateName, cmb)
    End Function

    Public Function TemplateExists(ByRef templateName As String, ByRef cmb As ComboBox) As Boolean
        ' The new-template placeholder never counts as an existing template, even when it is in
        ' the list.
        If templateName = Template.STR_NEW_TEMPLATE Then
            Return False
        Else
            Dim counter As Integer
            ' Linear scan comparing the name with each item's ToString; an empty list gives False.
            For counter = 0 To cmb.Items.Count - 1
                If templateName = cmb.Items(counter).ToString Then
                    Return True
                End If
            Next
            Return False
        End If
    End Function

    Public Sub SetReportAndLabelDefaultOptions(ByRef job As JobFlowClass)
        ' The label and report file prefixes come straight from the registry under the CA\Sort
        ' key, with an empty string as the default.
        job.caSortOptions.printLabelsOptionCA.saveLabelsPrefix = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\CA\Sort", "LabelFilePrefix", "", True)
        job.caSortOptions.PrintReportsOptionCA.saveReportsPrefix = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\CA\Sort", "ReportFilePrefix", "", True)
        Dim sVal As String = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\CA\Sort", "LabelPrintSaveTemplate", "", True)
        Dim labelTpl As LabelTemplate
        Dim reportTpl As ReportTemplate
        ' The settings database is opened read-only inside Using, so it is released even if
        ' loading a template throws.
        Using db As New DBOLE(GetSettingsFile(), DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ, False, "")
            labelTpl = New LabelTemplate
            ' A template name from the registry is kept only if LoadTemplate returns True for it;
            ' otherwise the job falls back to the localized "DO NOTHING" entry.
            If labelTpl.LoadTemplate(sVal, db) Then
                job.caSortOptions.printLabelsOptionCA.labelTemplate = sVal
            Else
                job.caSortOptions.printLabelsOptionCA.labelTemplate = Le("DO NOTHING")
            End If

            sVal = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\CA\Sort", "ReportPrintSaveTemplate", "", True)
            reportTpl = New ReportTemplate
            If reportTpl.LoadTemplate(sVal, db) Then
                job.caSortOptions.PrintReportsOptionCA.reportTemplate = sVal
            Else
                job.caSortOptions.PrintReportsOptionCA.reportTemplate = Le("DO NOTHING")
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Creates a new job flow for every job slot.
    ''' </summary>
    Public Sub SetJobInitialization()
        ' Slots 0 to 32 (33 in all) each get a fresh JobFlowClass. The SetDefault routines write
        ' members of these objects, so this must run before them.
        Dim index As Short

        'JOBFLOW Initialization
        For index = 0 To 32
            JobFlow(index) = New JobFlowClass
        Next

    End Sub

    ''' <summary>
    ''' Set the default options to job.
    ''' </summary>
    Public Sub SetDefaultExtraOptionsToJob()
        Dim index As Short
        For index = 0 To 32
            With JobFlow(index).dupeOption
                .checkAddress1 = True
                .checkAddress2 = True
                .checkCity = False
                .checkProv = True
                .checkPC = True
                .checkFname = False
                .checkLname = False
                .checkName1 = False
                .checkName2 = False
                .checkName3 = False
                ' Duplicate matching defaults to a 75 percent threshold, with partial names
                ' allowed and rural addresses ignored.
                .percentMatch = 75
                .partialName = True
                .ignoreRural = True
                .performPreCorrection = True
                .exportCommon = False
                .exportDupes = True
                .exportDuplicate = False
                .commonReportFilename = ""
                .dupeReportFilename = ""
                .quickDupe = True
            End With

            JobFlow(index).fieldFormattingOption.ruleCapitalization = True
            With JobFlow(index).automationExportOption
                ' The export list is cleared before one ExportOptions is added, so index 0 exists
                ' and holds the only regular export.
                .RegularExport.Clear()

                .RegularExport.Add(New ExportOptions())
                .RegularExport(0).exportIncludeAllFields = True
                .RegularExport(0).exportValidAddress = True
                .RegularExport(0).exportCorrectedAddress = True
                .RegularExport(0).exportUncorrectable = True
            End With
        Next
    End Sub

    ''' <summary>
    ''' Set the generic sort options to the specific flows of the Job.
    ''' </summary>
    Public Sub SetDefaultSortOptionsToJob()
        ' envDB stays Nothing and is passed to LoadSortOptions by reference.
        Dim envDB As DBADO = Nothing

        Dim jobPointer As JobFlowClass = Nothing

        For index As Short = 0 To 32
            Dim job As JobFlowClass = JobFlow(index)
            ' Only slot 0 loads options from the registry and settings database; each later slot
            ' is replaced with a Clone of slot 0. The whole JobFlowClass is replaced, so anything
            ' set earlier on slots 1 to 32 now matches slot 0 at the time of cloning.
            If jobPointer Is Nothing Then
                LoadSortOptions(job, envDB)
                jobPointer = job
            Else
                JobFlow(index) = CType(jobPointer.Clone, JobFlowClass)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Fills the sort options from fixed values and saved checkbox and string settings, then the
    ''' registry star flags, then the report and label defaults.
    ''' </summary>
    Private Sub LoadSortOptions(ByRef job As JobFlowClass, ByRef envDB As DBADO)
        Dim doStarFirst As Boolean
        Dim doStarLast As Boolean
        With job.caSortOptions
            .taxRate = 0.0F
            .pieceHeight = 0
            .pieceLength = 0
            .pieceThickness = 0
            .maxPerBundle = 0
            .maxPerContainer = 0
            .timeCommitted = False
            .phantomMail = False
            .retiredPC = True               'CA22
            ' The second argument is the default used by GetCASortOptionCheckBoxBoolean when no
            ' saved value exists, e.g. 1 for questionable and 0 for treating uncoded records as
            ' residue.
            .includeQuestionable = GetCASortOptionCheckBoxBoolean("sortQuestionable", 1)
            .includeUncorrectable = GetCASortOptionCheckBoxBoolean("sortUncorrectable", 1)
            .uncodedAsResidue = GetCASortOptionCheckBoxBoolean("sortUncodedAsResidue", 0)
            .assumeUncodedAsCanadian = False
            .splitLargeBundles = True
            ' GetCASortOptionCheckBox returns a number, and the option is on only when that number
            ' is exactly 1.
            .bagBunWithBreak = (1 = GetCASortOptionCheckBox("CABagBunAddBundleBreak", 1))                   'CA22
            .OELFrontAndEnd = (1 = GetCASortOptionCheckBox("CAOELFrontAndEnd", 0))                        'CA22
            .OELNumberOfStars = GetCASortOptionString("CAOELNumberOfStars", "2")                        'CA22
            .bundleBreakString = GetCASortOptionString("CABundleBreakString", "*")
            .containerBreakString = GetCASortOptionString("CAContainerBreakString", "*")
            .palletBreakString = GetCASortOptionString("CAPalletBreakString", "P")
            .doMailingPlan = (1 = GetCASortOptionCheckBox("CADoMailingPlan", 1))                          'CA22

            ' A star flag counts as set only when its registry value is exactly "1"; a missing key
            ' reads as "" and counts as not set.
            doStarFirst = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", "StarsFirst", "", True) = "1"
            doStarLast = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", "StarsLast", "", True) = "1"
            ' First flag only gives 4001, last flag only gives 4002, and both flags or neither
            ' gives 4003.
            If doStarFirst Then
                If doStarLast Then
                    .OELStarsPosition = 4003
                Else
                    .OELStarsPosition = 4001
                End If
            Else
                If doStarLast Then
                    .OELStarsPosition = 4002
                Else
                    .OELStarsPosition = 4003
                End If
            End If
        End With

        ' Runs last, so the template names and file prefixes are set after the sort fields above.
        SetReportAndLabelDefaultOptions(job)

    End Sub

    ''' <summary>
    ''' Set the default correction values to JobFlow.
    ''' </summary>
    Public Sub SetDefaultCorrectionOptionsToJob()
        ' Walks every element of JobFlow. A slot that SetJobInitialization has not filled is
        ' Nothing, and reading its caCorrectionOption fails.
        For Each job As JobFlowClass In JobFlow
            LoadCorrectionOptions(job)
        Next
    End Sub
    Private Sub LoadCorrectionOptions(ByRef job As JobFlowClass)
        With job.caCorrectionOption
            ' Each flag comes from GetCorrectionOptionBoolean under the given key, with False as
            ' the default; some keys differ from the property names (e.g. "OneLine", "SpacePC").
            .UpperLowerCase = GetCorrectionOptionBoolean("UpperLowerCase", False)
            .TwoLine = GetCorrectionOptionBoolean("TwoLine", False)
            .ForceOneLine = GetCorrectionOptionBoolean("OneLine", False)
            .ShortenStreet = GetCorrectionOptionBoolean("ShortenAddress", False)
            .UseAccents = GetCorrectionOptionBoolean("UseAccents", False)
            .Machinable = GetCorrectionOptionBoolean("Machineable", False)
            .WesternStyle = GetCorrectionOptionBoolean("WesternStyle", False)
            .UpdateLVR = GetCorrectionOptionBoolean("UpdateLVR", False)
            .SpacePostalCode = GetCorrectionOptionBoolean("SpacePC", False)
            .MinSERPRural = GetCorrectionOptionBoolean("MinSERPRural", False)
            .UpdateValid = GetCorrectionOptionBoolean("UpdateValid", False)
            .StandardizeCity = GetCorrectionOptionBoolean("StandardizeCity", False)
            .Upper_Lower_Case_Address_Components = GetCorrectionOptionBoolean("MixedCaseStreetComponents", False)
            ' CityLength is stored as a string and converted with GetAnyInteger.
            .CityLength = GetAnyInteger(GetCorrectionOptionString("CityLength"))
        End With
    End Sub


    ''' <summary>
    ''' Set the processing options of every job to false.
    ''' </summary>
    Public Sub SetDefaultProcessingOptionsToJob()
        Dim counter As Short
        ' Switches off correction, sortation, the 95 percent condition, geocoding and NCOA for
        ' slots 0 to 32. With DoCorrection off, GetReportOptions gates the correction reports on
        ' hasBeenCorrected alone.
        For counter = 0 To 32
            With JobFlow(counter)
                .caCorrectionOption.DoCorrection = False
                .caSortOptions.doSortation = False
                .caSortOptions.sortOnlyIf95Percent = False
                .geocodingOption.geoDoGeocode = False
                .moveUpdateOption.NcoaDoNcoa = False
            End With
        Next
    End Sub


#End Region

#Region "Code Shared Completely by CanLook"

    Public Function GetListIndexByText(ByRef cmb As ComboBox, ByVal text As String) As Integer
        Dim counter As Integer
        ' Returns the index of the first item whose ToString equals text, or -1 as
        ' ComboBox.SelectedIndex uses for no selection.
        For counter = 0 To cmb.Items.Count - 1
            If text = cmb.Items(counter).ToString Then
                Return counter
            End If
        Next
        Return -1
    End Function

    Public Function LoadTemplateFromValues(ByRef cmbLabelTemplate As ComboBox, ByRef options As PrintLabelsOptionsCA) As String

        ' One LabelTemplate instance is reused, and each LoadTemplate call overwrites it with the
        ' next template.
        Dim newTemplate As LabelTemplate = New LabelTemplate
        Dim pathToDB As String
        Using db As New DBOLE(GetSettingsFile(), DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ, False, "")
            Dim myPath As String
            For Each templateName As String In cmbLabelTemplate.Items
                ' Combo items that do not load as a template are skipped.
                If (newTemplate.LoadTemplate(templateName, db)) Then

                    myPath = AddDirSep(newTemplate.LabelPath)
                    pathToDB = StripFileName(options.bundleLablesPDF)
                    ' A template matches when a label type's PDF folder equals the template's
                    ' LabelPath and that type's printer equals the template's printer. For
                    ' example, with bundleLablesPDF in folder C:\Out and LabelPath C:\Out, it
                    ' matches if the printers are also equal.
                    Dim typ1 As Boolean = (((myPath = AddDirSep(pathToDB)) And (newTemplate.LabelPrinter = options.bundleLabelsPrinter)))

                    myPath = AddDirSep(newTemplate.LabelPath)
                    pathToDB = StripFileName(options.containerBagPDF)
                    typ1 = typ1 Or (((myPath = AddDirSep(pathToDB)) And (newTemplate.LabelPrinter = options.containerBagPrinter)))

                    myPath = AddDirSep(newTemplate.LabelPath)
                    pathToDB = StripFileName(options.monotainerPalletPDF)
                    ' The bundle, container and pallet checks are OR'd, so one matching label type
                    ' is enough; the first matching template in combo order wins.
                    If typ1 Or (((myPath = AddDirSep(pathToDB)) And (newTemplate.LabelPrinter = options.monotainerPalletPrinter))) Then
                        Return newTemplate.Name
                    End If

                End If
            Next
        End Using

        ' An empty string means no template in the list matches the job's label settings.
        Return String.Empty

    End Function


    Public Function LoadTemplateFromValues(ByRef cmbReportTemplate As ComboBox, ByRef options As PrintReportsOptionsCA) As String
        Dim newTemplate As ReportTemplate
        Dim pathToDB As String

        ' GetReportOptions builds every save path from one ReportPath, so the folder of the first
        ' non-empty path is enough. The order checked is corrected, container, delivery, mailing
        ' PDF, mailing text, validation, then uncorrectable.
        If options.saveCorrectedReport <> "" Then
            pathToDB = AddDirSep(StripFileName(options.saveCorrectedReport))
        ElseIf options.saveReportContainer <> "" Then
            pathToDB = AddDirSep(StripFileName(options.saveReportContainer))
        ElseIf options.saveReportDelivery <> "" Then
            pathToDB = AddDirSep(StripFileName(options.saveReportDelivery))
        ElseIf options.saveReportStatementMailingPDF <> "" Then
            pathToDB = AddDirSep(StripFileName(options.saveReportStatementMailingPDF))
        ElseIf options.saveReportStatmentMailing <> "" Then
            pathToDB = AddDirSep(StripFileName(options.saveReportStatmentMailing))
        ElseIf options.saveReportValidation <> "" Then
            pathToDB = AddDirSep(StripFileName(options.saveReportValidation))
        ElseIf options.saveUncorrectableReport <> "" Then
            pathToDB = AddDirSep(StripFileName(options.saveUncorrectableReport))
        Else
            ' With no save path set, the method returns right away without opening the settings
            ' database.
            Return String.Empty
        End If


        Using db As New DBOLE(GetSettingsFile(), DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ, False, "")
            newTemplate = New ReportTemplate
            Dim typ As Boolean
            For Each templateName As String In cmbReportTemplate.Items
                If newTemplate.LoadTemplate(templateName, db) Then
                    ' Both the printer and the save folder must equal the template's; the first
                    ' template in combo order that matches is returned.
                    typ = (((options.printReportsPrinter = newTemplate.ReportPrinter)) And (pathToDB = AddDirSep(newTemplate.ReportPath)))
                    If typ Then
                        Return newTemplate.Name
                    End If
                End If
            Next
        End Using

        Return String.Empty

    End Function

#End Region

End Module
