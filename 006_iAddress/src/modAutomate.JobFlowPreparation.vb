Option Compare Text
Option Strict Off
Option Explicit On
Imports System.Data.OleDb
Imports System.IO
Imports System.IO.Compression
Imports System.Text
Imports System.Threading

Partial Module modAutomate

    ''' <summary>
    ''' This function makes the necessary changes to prepare the job flow.
    ''' </summary>
    ''' <param name="myfile">cfg file that contains the job flow setup.</param>
    ''' <returns>cfg file with the necessary options to run a automated job flow or -1 if error.</returns>
    Private Function MakeChanges(ByRef myfile As String) As String

        Dim Scratch As String = myfile
        Dim parts As New List(Of String) ' To keep strings that are pieces of the command line
        Dim multipleSpaceSeparator As String
        Dim cfgFile As String = ""
        Dim i As Integer
        Dim FileNumber As Short
        Dim JobNumber As Short
        Dim autoFix As String
        Dim fieldName, fieldData As String
        Dim normalExport As Short

        multipleSpaceSeparator = "-"

        i = InStr(UCase(myfile), ".CFG", CompareMethod.Text)
        ' This branch is only taken when the whole command line ends in .zip, so no options follow
        ' the zip path here.
        If i = 0 AndAlso myfile.ToUpper.EndsWith(".ZIP") Then
            Dim unzipPath = GetWorkPath(Path.GetFileNameWithoutExtension(myfile))
            ' ExtractToDirectory throws if a target file already exists, so a folder left by an
            ' earlier run of the same zip is removed first.
            If Directory.Exists(unzipPath) Then
                Directory.Delete(unzipPath, True)
            End If
            ZipFile.ExtractToDirectory(myfile, unzipPath)
            Dim unzipDir = New DirectoryInfo(unzipPath)
            Dim cfgFiles = unzipDir.GetFiles("*.cfg").OrderByDescending(Function(x) x.CreationTime).Select(Function(x) x.FullName).ToArray
            If cfgFiles.Length = 0 Then
                MsgBox(Lt("Invalid zip file, contains no cfg file."), MsgBoxStyle.Exclamation, Lt("IAddress Command Line Help"))
                Return "-1"
            ElseIf cfgFiles.Length > 1 Then
                MsgBox(Lt("Invalid zip file, contains multiple cfg files."), MsgBoxStyle.Exclamation, Lt("IAddress Command Line Help"))
                Return "-1"
            End If
            i = InStr(UCase(myfile), ".ZIP", CompareMethod.Text)
            cfgFile = cfgFiles(0)
            ' Export paths point to the parent of the zip's folder: a zip in C:\jobs\in\ sends its
            ' exports to C:\jobs\.
            cfgFile = UpdateForZip(Directory.GetParent(Path.GetDirectoryName(myfile)).FullName, unzipPath, cfgFile)
            Scratch = cfgFile + " " + Trim(Mid(Scratch, i + 4))
            i = InStr(UCase(Scratch), ".CFG", CompareMethod.Text)
        End If
        If i >= 1 Then
            ' The cfg path is everything up to and including the first ".cfg": "C:\a\job.cfg -J1"
            ' gives "C:\a\job.cfg".
            cfgFile = Mid(Scratch, 1, i + 3)

            Scratch = Trim(Mid(Scratch, i + 4))
            i = InStr(Scratch, multipleSpaceSeparator, CompareMethod.Text)
            ' When no "-" follows the cfg path, character 150 is tried as the separator instead.
            If i = 0 Then
                multipleSpaceSeparator = Chr(150)
                i = InStr(Scratch, multipleSpaceSeparator, CompareMethod.Text)
            End If
        End If

        ' With no options the cfg is used as it is, with no temporary copy.
        If String.IsNullOrWhiteSpace(Scratch) Then
            Return cfgFile
        ElseIf DoShowHelp(Scratch.Trim.ToUpper) Then
            Return "-1"
        End If

        ' This skips past the first separator, and any text before it is dropped.
        Scratch = Trim(Mid(Scratch, i + 1))
        Do While i > 0
            ' The split is on a space followed by the separator, so a separator inside a value, as
            ' in NAME=A-B, stays in the value. Example: "-J2 -F1 ZIP=12345" gives J2, F1 and
            ' ZIP=12345.
            i = InStr(Scratch, " " & multipleSpaceSeparator, CompareMethod.Text)
            If i > 0 Then
                parts.Add(Trim(Mid(Scratch, 1, i - 1)))
            Else
                parts.Add(Trim(Scratch))
            End If
            Scratch = Trim(Mid(Scratch, i + 2))
        Loop

        Scratch = ""
        i = 0

        JobNumber = -1
        FileNumber = -1
        normalExport = 1 'default value

        If String.IsNullOrWhiteSpace(cfgFile) AndAlso Not KeepIAddressOpen Then
            MsgBox(Lt("Command line input incorrect.  To display help type ""iAddress -H""") & Environment.NewLine & Lt("Input: ") & myfile, MsgBoxStyle.Information, Lt("iAddress"))
            Return "-1"
        End If
        configText = My.Computer.FileSystem.ReadAllText(cfgFile)
        For Each part As String In parts
            'This makes the necessary changes in software options
            If UCase(Mid(part, 1, 1)) = "J" And IsNumeric(Mid(part, 2)) Then
                JobNumber = CShort(Trim(Mid(part, 2)))
                FileNumber = -1
            ElseIf UCase(Mid(part, 1, 1)) = "F" And IsNumeric(Mid(part, 2)) Then
                FileNumber = CShort(Trim(Mid(part, 2)))
            ElseIf UCase(Mid(part, 1, 14)) = "NORMAL_EXPORT=" And IsNumeric(Mid(part, 15)) Then
                normalExport = CShort(Trim(Mid(part, 15)))
            ElseIf UCase(Mid(part, 1)) = "S" Then
                Thread.CurrentThread.Priority = ThreadPriority.Lowest
            Else
                i = InStr(part, "=", CompareMethod.Text)
                If i = 0 Then
                    MsgBox(Lt("All field names must be followed by (=) and the data to be updated.") + Environment.NewLine + part + Environment.NewLine + Lt("Batch job halting."), MsgBoxStyle.Critical, Lt("Input Error"))
                    ' Input errors return an empty string, while the zip and help paths return
                    ' "-1".
                    Return ""
                Else
                    fieldName = Trim(Mid(part, 1, i - 1))
                    fieldData = Trim(Mid(part, i + 1))
                    i = MakeChange(fieldName, fieldData, JobNumber, FileNumber, normalExport)
                    If i = -1 Then
                        MsgBox(Lt("Invalid argument passed to iAddress.") + Environment.NewLine + fieldName + "=" + fieldData + Environment.NewLine + Lt("Batch job halting."), MsgBoxStyle.Critical, Lt("Command Line Error"))
                        Return ""
                    ElseIf i = -2 Then
                        MsgBox(Lt("All field names must be preceded by the job number and file number") + Environment.NewLine + Lt("with the exception of KEEP_IADDRESS_OPEN") + Environment.NewLine + fieldName + Environment.NewLine + Lt("Batch job halting."), MsgBoxStyle.Critical, Lt("Input Error"))
                        Return ""
                    ElseIf i = -3 Then
                        MsgBox(Lt("The file ") + cfgFile + Lt(" does not exist or is corrupt.") + Environment.NewLine + Lt("Batch job halting."), MsgBoxStyle.Critical, Lt("File Access Error"))
                        Return ""
                    End If
                End If
            End If
        Next

        ' The edits go to a new temporary file registered for deletion, and the cfg that was read
        ' is left untouched.
        autoFix = GenerateUniqueFileInTempFolder("autoFix", ".cfg")
        My.Computer.FileSystem.WriteAllText(autoFix, configText, False)
        FilesToBeDeleted.Add(autoFix)
        Return autoFix
    End Function

    ''' <summary>
    ''' Update the file and directory paths to match where files are actually located on disk.
    ''' </summary>
    ''' <param name="originalPath">The directory where the original cfg was located before being run as part of a zip job.</param>
    ''' <param name="extractPath">The path that files from the zip were extracted to and what /import= paths were changed to.</param>
    ''' <param name="cfgFile">The name of the .cfg file that we are going to write to with changes.</param>
    ''' <returns>The name of the new settings file.</returns>
    Private Function UpdateForZip(ByVal originalPath As String, ByVal extractPath As String, ByVal cfgFile As String) As String
        Dim output As New StringBuilder()
        Dim parameter = String.Empty
        Dim value = String.Empty
        ' The file is read with the system ANSI code page. Blank and # lines are copied unchanged,
        ' and key=value lines are rewritten with the key and value trimmed.
        Using reader As New StreamReader(cfgFile, System.Text.Encoding.Default)
            While (Not reader.EndOfStream)
                Dim line = reader.ReadLine()
                If String.IsNullOrWhiteSpace(line) OrElse line.TrimStart.StartsWith("#") Then
                    output.AppendLine(line)
                ElseIf SplitParameter(line, parameter, value) Then
                    If ModConfigFile.IsImportParameter(parameter) Then
                        ' Only the file name is kept, so an imported file is expected at the top
                        ' level of the extract folder.
                        value = AddDirSep(extractPath) + Path.GetFileName(value)
                    ElseIf ModConfigFile.IsExportParameter(parameter) Then
                        value = AddDirSep(originalPath) + Path.GetFileName(value)
                    End If
                    output.AppendLine(parameter + "=" + value)
                Else
                    output.AppendLine(line)
                End If
            End While
        End Using
        Dim newSettingsFile = GenerateUniqueFileName(GetWorkPath(String.Empty), "pjf64", ".cfg")
        My.Computer.FileSystem.WriteAllText(newSettingsFile, output.ToString(), False)
        Return newSettingsFile
    End Function

    Private Function SplitParameter(ByVal cfgLine As String, ByRef parameter As String, ByRef value As String) As Boolean
        ' The split is at the first "=", so the value may itself hold "=": "IMPORT = C:\a=b.txt"
        ' gives IMPORT and C:\a=b.txt. InStr is 1-based, hence i - 1 for the key length.
        Dim i = InStr(cfgLine, "=", CompareMethod.Text)
        If i = 0 Then
            Return False
        End If
        parameter = cfgLine.Substring(0, i - 1).Trim()
        value = cfgLine.Substring(i).Trim()
        Return True
    End Function

    Private Function MakeChange(ByVal fieldname As String, ByVal fieldData As String, ByVal jnum As Short, ByVal fnum As Short, ByVal normalExportNum As Short) As Short
        Dim inputString As String
        Dim newString As String
        Dim rstring As String
        Dim x As Integer
        Dim ON_File As Short
        Dim ON_START As Short
        Dim normalExportMatch As Short
        Dim i As Integer

        'set up initial values
        ON_File = -1 : ON_START = -1 : normalExportMatch = -1
        inputString = configText

        Try
            ' configText is rebuilt from empty. If a conversion throws, it holds only the lines
            ' done so far and -1 is returned, so the caller must stop rather than reuse it.
            configText = ""

            Do While inputString <> ""
                i = InStr(inputString, vbLf, CompareMethod.Text)
                If i = 0 Then  'go till the End of string
                    rstring = Trim(inputString)
                    newString = Clean(rstring)
                    inputString = ""
                Else 'go till the end of a line
                    rstring = Trim(Mid(inputString, 1, i - 1))
                    newString = Clean(rstring)
                    rstring = Trim(Mid(inputString, i + 1))
                    inputString = Clean(rstring)
                End If
                '****Add Corrections here
                x = InStr(1, newString, "START=", 1)
                If x = 1 Then
                    ON_START = CShort(Trim(Mid(newString, x + 6)))
                    normalExportMatch = -1
                End If
                x = InStr(1, newString, "FILE=", 1)
                If x = 1 Then
                    ON_File = CShort(Trim(Mid(newString, x + 5)))
                End If
                x = InStr(1, newString, "NORMAL_EXPORT=", 1)
                ' NORMAL_EXPORT= starts an export section and clears the file number, as "#
                ' Correction Options" does.
                If x = 1 AndAlso IsNumeric(Mid(newString, x + Len("NORMAL_EXPORT="))) Then
                    normalExportMatch = CShort(Trim(Mid(newString, x + Len("NORMAL_EXPORT="))))
                    ON_File = -1
                End If
                x = InStr(1, newString, "# Correction Options", 1)
                If x = 1 Then ON_File = -1
                x = InStr(1, newString, "END=1", 1)
                If x = 1 Then
                    ON_START = -1
                    ON_File = -1
                End If
                x = 0
                fieldname = UCase(fieldname)

                ' Inside or outside a START section the field name must begin the line and be
                ' followed at once by "=". Every matching line is replaced, and a field not already
                ' in the cfg is never added.
                If ON_START = -1 And ON_File = -1 Then
                    'search the current line for the string
                    x = InStr(newString, fieldname, CompareMethod.Text)
                    If x = 1 AndAlso Mid(newString, Len(fieldname) + 1, 1) <> "=" Then x = 0
                ElseIf ON_START > -1 And ON_File = -1 And normalExportMatch = -1 Then
                    'match field name and start number
                    If ON_START = jnum Then
                        ' Only the first Len(fieldname) characters are compared and "=" must
                        ' follow, so ZIP does not match a ZIP4= line.
                        x = InStr(Mid(newString, 1, Len(fieldname)), fieldname, CompareMethod.Text)
                        If x = 1 Then
                            If Mid(newString, Len(fieldname) + 1, 1) <> "=" Then x = 0
                        End If
                    End If
                ElseIf ON_START > -1 And ON_File > -1 Then
                    'match all of the above and file number
                    If ON_START = jnum And ON_File = fnum Then
                        x = InStr(Mid(newString, 1, Len(fieldname)), fieldname, CompareMethod.Text)
                        If x = 1 Then
                            If Mid(newString, Len(fieldname) + 1, 1) <> "=" Then x = 0
                        End If
                    End If
                ElseIf ON_START > -1 And normalExportMatch > -1 Then
                    'match all of the above and normal export num
                    If ON_START = jnum And normalExportMatch = normalExportNum Then
                        x = InStr(Mid(newString, 1, Len(fieldname)), fieldname, CompareMethod.Text)
                        If x = 1 Then
                            If Mid(newString, Len(fieldname) + 1, 1) <> "=" Then x = 0
                        End If
                    End If
                End If
                If x = 1 Then
                    configText += fieldname + "=" + fieldData + Environment.NewLine
                Else
                    configText += newString + Environment.NewLine
                End If
            Loop
            Return 0
        Catch ex As Exception
            Return -1
        End Try
    End Function

    Public Function SetUSSortOptions(ByRef jfc As JobFlowClass) As Boolean
        ' This value is kept aside because the clone below replaces soptions as a whole, and it is
        ' restored after the clone.
        Dim originalFileName As String = ImpFile.soptions.OriginalFileName
        Try
            useMDSort = jfc.mdo.DoMailDat
            ImpFile.soptions = DirectCast(jfc.USSortOptions.Clone, USSortOptions)
            ' A non-blank certification cycle sets IsPaveSort.
            ImpFile.soptions.IsPaveSort = Not String.IsNullOrWhiteSpace(ImpFile.soptions.UseCertificationCycle)
            ImpFile.soptions.OriginalFileName = originalFileName
            ImpFile.mdo = DirectCast(jfc.mdo.Clone, EFileOptions)
            ImpFile.soptions.SetCubicType()
            ' The lookup result is ignored, so an unknown title leaves the cloned publication
            ' fields as they were.
            If Not String.IsNullOrWhiteSpace(jfc.USSortOptions.PubTitle) Then GetPubInfo(ImpFile.soptions, jfc.USSortOptions.PubTitle)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Loads the xml parameters from the saved job flow. This information is also saved in the database to make the
    ''' job flow more dynamic in the sense that is somewhat customizable by anyone who has access to the database
    ''' </summary>
    ''' <param name="JOBNAME">JOBNAME will take the form D1F1 Return</param>
    ''' <param name="PDFFileName">This is the name of a temp file. It is a secondary file used only to put the PDF</param>
    ''' <returns>xml parameters that will be eventually saved in the presort file</returns>
    Public Function LoadXML(ByRef JOBNAME As String, ByRef PDFFileName As String) As String
        Dim xmlToSave As String

        xmlToSave = "<?xml version=""1.0""?>" + Environment.NewLine + "<main>" + Environment.NewLine
        xmlToSave += "<DATABASE>" + Environment.NewLine
        xmlToSave += "<DATABASE1>" + ImpFile.DbTemp.Name + "</DATABASE1>" + Environment.NewLine
        xmlToSave += "<JOBNAME>" + JOBNAME + "</JOBNAME>" + Environment.NewLine
        xmlToSave += "<INPUT_FILE>" + ImpFile.GetAllInputFilesSeperatedByASpace() + "</INPUT_FILE>" + Environment.NewLine
        xmlToSave += "<PDFFILENAME>" + PDFFileName + "</PDFFILENAME>" + Environment.NewLine
        xmlToSave += "</DATABASE>" + Environment.NewLine
        xmlToSave += ImpFile.soptions.ToXml(False)
        xmlToSave += ImpFile.mdo.ToXml()
        xmlToSave += "</main>"
        Return xmlToSave
    End Function

    ''' <summary>
    ''' retieves the publication information that goes with the selected publication title.
    ''' </summary>
    ''' <param name="soptions">soptions to populate</param>
    ''' <param name="pubTitle">pubTitle byref</param>
    ''' <returns>True if the publication title is found, false if not.</returns>
    Private Function GetPubInfo(ByRef soptions As USSortOptions, ByRef pubTitle As String) As Boolean
        Try
            Using xConn As New DBOLE(GetSettingsFile, DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ, False, "")
                ' A settings database without this table gives False with no message.
                If Not xConn.DoesTableExist("PublicationList") Then
                    Return False
                End If
                ' OleDb binds "?" markers by position and ignores the parameter name. Only the
                ' first matching row is read.
                Using xCmd As OleDbCommand = New OleDbCommand("SELECT * FROM PublicationList WHERE PublicationTitle = ?", xConn.connection)
                    ' A null title is sent as an empty string.
                    xCmd.Parameters.AddWithValue("@PublicationTitle", If(pubTitle, ""))
                    Using pubListrs As OleDbDataReader = xCmd.ExecuteReader
                        If pubListrs.Read Then
                            soptions.PubTitle = pubTitle
                            soptions.PubOwner = FVS(pubListrs, "PublicationOwner")
                            soptions.PubNumber = FVS(pubListrs, "PublicationNumber")
                            soptions.PubIssueFrequency = FVS(pubListrs, "IssueFrequency")
                            Return True
                        End If
                    End Using
                End Using
            End Using
        Catch ex As Exception
            GenericException(ex, Le("IADD:2208"), Lt("Failed reading publication information"))
        End Try
        Return False
    End Function

    Private Sub AlterSettings(ByRef index As Integer)

        ' Option Compare Text makes these comparisons case-insensitive. Any other value leaves the
        ' bundle and tray positions unchanged.
        If JobFlow(index).settings.OELlineSetting = "FIRST" Or JobFlow(index).settings.OELlineSetting = "LAST" Or JobFlow(index).settings.OELlineSetting = "FIRSTLAST" Or JobFlow(index).settings.OELlineSetting = "ALL" Then
            SetOELPosition(JobFlow(index).settings.OELlineSetting, "BUNDLE")
            SetOELPosition(JobFlow(index).settings.OELlineSetting, "TRAY")
        End If

        ' The registry value is written on every call, and only "ON" gives YES.
        If JobFlow(index).settings.AUTOprefixAdded = "ON" Then
            gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options", "Use_AUTO_on_automation_oel_lines", "YES")
        Else
            gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options", "Use_AUTO_on_automation_oel_lines", "NO")
        End If

    End Sub


    ''' <summary>
    ''' Auto_part_geoProcess is the geocode processing portion of the automated job flow. This is where all of the geocoding is done.
    ''' </summary>
    ''' <param name="index">Index is the current instance of the job stack flow</param>
    ''' <param name="Automation_ON">Automation_ON lets the system know that we are working in automation mode</param>
    ''' <returns>This routine returns true if the geocoding process ran with no problem</returns>
    Public Function Auto_part_geoProcess(ByRef index As Integer, ByRef Automation_ON As Boolean) As Boolean
        Dim result As Boolean
        Dim numbersOnly As Boolean
        Dim classCodes As String
        If Not VerifyGeocodeSub() Then ' make sure there is a database attached first
            IAddressMessage(Nothing, MessageType.mtWarningOKOnly, Lt("Could not find license information for Geocoding"), Lt("Geocoding License Error"))
            Return False
        ElseIf JobFlow(index).geocodingOption.geoAlphaDegrees Xor Not JobFlow(index).geocodingOption.geoNumericDegrees Then
            Return False
        Else
            numbersOnly = JobFlow(index).geocodingOption.geoNumericDegrees
            classCodes = JobFlow(index).geocodingOption.geoPCCompareList
            ' + binds tighter than &, so index 0 is logged as Job 1.
            modAutomationDisplay.LogIt(Lt("Job") & " " & index + 1 & " - " & Lt("Geocoding started at") & " :" & Today & " " & TimeOfDay, 2, False)
            If Not autoSetupGeocodeProcessing(numbersOnly, classCodes) Then
                Return False
            Else
                ' Filtering runs only in automation mode; otherwise a successful setup alone
                ' counts as success.
                If Automation_ON Then
                    With JobFlow(index).geocodingOption
                        result = autoDoGeocodeFiltering(.geoFarthestClosest, .geoCloserThan, .geoFartherThan, .geoNumberOfPieces, .geoExcludeUncoded)

                        If Not result Then
                            Return False
                        End If
                    End With
                End If
                modAutomationDisplay.LogIt(Lt("Job") & " " & index + 1 & " - " & Lt("Geocoding ended at") & " :" & Today & " " & TimeOfDay, 2, False)
                Return True
            End If
        End If

    End Function

End Module
