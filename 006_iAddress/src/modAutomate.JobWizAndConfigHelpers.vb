Option Compare Text

Imports System.IO
Imports ADODB
Imports iAddress.frmMain
Imports iAddress.modGeneralModule
Imports iAddress.modIAddressMessage
Imports iAddress.modInternationalization
Imports iAddress.modiAddressSave
Imports iAddress.modiAddressSetup
Imports iAddress.modSetProgramState
Imports iAddress.modSTDRecordSetUtilsADODB
Imports iAddress.modStandardData
Imports iAddress.modStandardFileUtils
Imports iAddress.modStandardUtils
Imports iAddress.modStartUp
Imports iAddress.modUSCoding

Partial Module modAutomate

  ''' <summary>
  ''' Returns the first output path whose folder is still missing after the attempt to create it, or
  ''' the path being handled when an exception occurs. Returns "" when every path was handled.
  ''' </summary>
  Private Function HandleExistingOutput(ByVal index As Integer) As String
    Dim msg As String = "Checking for existing output..."
    IAddressMessage(Nothing, MessageType.mtloginfo, Lt(msg), "")

    Dim allPotentialOutputFiles = GetExportedFilenames(index)
    ' Declared outside the Try so the Catch can name the file that was being processed.
    Dim i As Integer = 0

    Try
      For i = 0 To allPotentialOutputFiles.Length - 1
        If Not String.IsNullOrWhiteSpace(allPotentialOutputFiles(i)) Then
          MakeDirectory(StripFileName(allPotentialOutputFiles(i)))
          ' The folder is checked again after MakeDirectory, so a folder that could not be created
          ' stops the whole check.
          If Not IO.Directory.Exists(StripFileName(allPotentialOutputFiles(i))) Then
            Return allPotentialOutputFiles(i)
          Else
            HandleExistingOutputAction(allPotentialOutputFiles(i))
          End If
        End If
      Next
    Catch ex As Exception
      ' An exception from deleting or renaming an existing file is reported as a lock, and that
      ' path is returned.
      GenericException(ex, Le("IADD:0000"), allPotentialOutputFiles(i) & Lt(" is locked.  Please check that it is not opened in another program."), Lt("Output Locked"))
      Return allPotentialOutputFiles(i)
    End Try

    Return ""

  End Function

  Public Sub HandleExistingOutputAction(ByVal fileName As String)
    If String.IsNullOrWhiteSpace(fileName) Then
      Return
    End If

    If Not File.Exists(fileName) Then
      Return
    End If

    IAddressMessage(Nothing, MessageType.mtloginfo, Lt("Found existing file:") & Space(1) & fileName, "")

    ' A mode that matches none of these cases leaves the existing file untouched.
    Select Case iAddSettings.existOutputMode
      Case Settings.OutputOption.ooFatalError
        IAddressMessage(Nothing, MessageType.mtFatal, Lt("The file:") & Space(1) & fileName & Space(1) & Lt("already exists") & ".", "")
        Exit Sub
      Case Settings.OutputOption.ooOverwrite
        IAddressMessage(Nothing, MessageType.mtloginfo, Lt("Deleted existing file:") & Space(1) & fileName, "")
        File.Delete(fileName)
      Case Settings.OutputOption.ooDatestamp
        Dim newFilename As String
        IAddressMessage(Nothing, MessageType.mtloginfo, Lt("Datestamped existing file:") & Space(1) & fileName, "")
        ' The loop exits after the first move attempt, even if it failed. It only repeats while
        ' the datestamped name is already taken.
        Do
          newFilename = DatestampFile(fileName)
          If Not File.Exists(newFilename) Then
            Try
              File.Move(fileName, newFilename)
              IAddressMessage(Nothing, MessageType.mtloginfo, fileName & Space(1) & Lt("renamed to") & Space(1) & newFilename, "")
            Catch ex As IO.IOException
              ' A failed rename is reported here and then passed on to HandleExistingOutput.
              GenericException(ex, Le("IADD:2365"))
              Throw
            End Try
            Exit Do
          End If
          'Loop should not actually be needed as function always returns unique filename.
          'But do it again just in case.
        Loop While File.Exists(fileName)
    End Select
  End Sub

  Public Function RunJobWizJob() As Boolean
    Try
      Setup_Disable()

      Dim setupFile As String

      Using fd As New OpenFileDialog()
        fd.Title = Lt("Run Job")
        fd.Filter = Lt("iAddress Config File") & " (*.cfg)|*.cfg"
        fd.CheckFileExists = True
        fd.CheckPathExists = True
        fd.InitialDirectory = GetUserInputPath()
        fd.FileName = Nothing

        Dim drResult = fd.ShowDialog()
        If drResult = DialogResult.Cancel Then
          Return False
        End If

        setupFile = fd.FileName
        ' Remembers the chosen folder so the next dialog opens there.
        SaveUserInputPath(StripFileName(fd.FileName))
      End Using

      Call Run_automation(setupFile, False, False)

      Return True

    Catch ex As Exception
      IAddressMessage(Err, MessageType.mtFatal, "IADD:2029", "Error Running Job")
      Return False

    Finally
      ' Runs on cancel, success and error alike, undoing Setup_Disable.
      Setup_RestoreState()
    End Try

  End Function

  Private Function DetermineAutoJobCountry(ByRef inFile As String) As String
    ' Any error jumps to the return and gives back whatever JobCountryIs holds at that point.
    On Error GoTo ProcessExit

    Dim JobCountryIs As String = ""
    Dim FreeFileNum As Integer
    Dim tempLine As String
    Dim tempVar As String
    Dim tempData As String
    Dim Loc As Integer

    Dim ZipPlus4String As String = ""
    Dim DelPoint10String As String = ""
    Dim UseUSZip4OnNoMatchString As String = ""
    Dim UseUSZip4OnNoMatchStringUSMode As String = ""
    Dim CAFirmString As String = ""
    Dim UseUSSortBoolean As Boolean

    Dim CfgFileName As String

    'Legacy behavior was to direct people to hand write CFG files, and to not worry about Firm-Name, Zip+4, and dpc
    'So, if those three fields are absent, then we need to look at the DBs loaded.

    'Correct file extension
    'This scheme may break with "CA_DB" as target
    Loc = InStr(inFile, ".cfg", CompareMethod.Text)
    ' Cuts anything after ".cfg". For example, "job.cfg.bak" gives Loc = 4 and keeps the first 7
    ' characters, "job.cfg".
    If Loc Then
      CfgFileName = Mid(inFile, 1, Loc + 3)
    Else
      CfgFileName = inFile
    End If

    'If the file does not exist, return NONE as country
    If Dir$(CfgFileName, FileAttribute.Directory) = "" Then
      Return "NONE"
    End If

    'Open the file
    FreeFileNum = FreeFile()
    FileOpen(FreeFileNum, CfgFileName, OpenMode.Input, OpenAccess.Read, OpenShare.LockRead)

    'Read each line in the file, and look for JOB_COUNTRY_IS
    Do While Not EOF(FreeFileNum)
      tempLine = LineInput(FreeFileNum)      'Trims any leading spaces
      tempLine = Trim(tempLine)
      Loc = InStr(tempLine, "=")

      'Non blank lines with = in it and not comment lines and not section header lines
      If Loc > 0 And Not tempLine.StartsWith("#") And Not tempLine.StartsWith("'") And Not tempLine.StartsWith(";") Then
        tempVar = Trim(Left(tempLine, Loc - 1))
        tempData = Trim(Mid(tempLine, Loc + 1))

        'Founf country decleration line.  Save out the country and exit the loop
        If tempVar = "JOB_COUNTRY_IS" Then
          ' Upper-cased so that "us_db" is accepted as well.
          JobCountryIs = tempData.Trim.ToUpper

          ' Any other value is ignored and reading goes on. The value stays in JobCountryIs until
          ' the fallback below replaces it.
          If JobCountryIs <> "US_DB" And JobCountryIs <> "CA_DB" Then
            Continue Do
          End If

          ' Stops at the first valid declaration, so US_ keys after it are never read.
          Exit Do

        ElseIf tempVar = "US_ZIP_PLUS_4" Then
          ZipPlus4String = tempData
        ElseIf tempVar = "US_DELIVERY_POINT" Then
          DelPoint10String = tempData
        ElseIf tempVar = "US_FIRM_NAME" Then                           'Handle older vecrions of config file
          CAFirmString = tempData
        ElseIf tempVar = "US_SORT" Then
          UseUSSortBoolean = YesToBoolean(tempData)
        End If
      End If

    Loop

    'Close the file
    FileClose(FreeFileNum)

    'If we don't have a declared DB, try to assign one
    If JobCountryIs <> "CA_DB" And JobCountryIs <> "US_DB" Then
      ' Any other result leaves JobCountryIs as it is, which may be "" or an unrecognised declared
      ' value.
      Select Case CheckWhichDBsLoaded()
        Case "Canadian DB's only"
          JobCountryIs = "CA_DB"
        Case "US DB's only"
          JobCountryIs = "US_DB"
        Case "Canadian and US Databases present"

          'Withoutg other evidence, topick simplest interpretation
          If ZipPlus4String <> "" Or DelPoint10String <> "" Or CAFirmString <> "" Or UseUSSortBoolean Then
            JobCountryIs = "US_DB"
          Else
            JobCountryIs = "CA_DB"
          End If
      End Select
    End If

ProcessExit:
    Return JobCountryIs

  End Function

  ''' <summary>
  ''' Puts every export option back to its default. The export type defaults to "MS Access ACCDB".
  ''' </summary>
  Public Sub ClearExtendedExportOptions(ByRef ExtendedExportOptions As ExtendedExportOptions)
    With ExtendedExportOptions
      .selectedFields.Clear()
      .doExport = False
      .fileName = ""
      .selectValid = False
      .selectQRcodes = False
      .selectQRcodeHit = False
      .selectQRcodeMiss = False
      .selectCorrected = False
      .selectUncorrectable = False
      .selectForeign = False
      .selectQuestionable = False
      .selectNCOAMatches = False
      .selectNCOAMatchesIndividual = False
      .selectNCOAMatchesFamily = False
      .selectNCOAMatchesBusiness = False
      .selectNCOANonmatches = False
      .selectNCOAUnmatcheables = False
      .selectNCOANixies = False
      .selectCMA = False
      .selectCDL = False
      .selectSorted = False
      .selectUncoded = False
      .selectUncodedCAOnly = False
      .order = 0
      .orderReverseInBundles = False
      .orderByField_FieldName = ""
      .orderByField_Ascending = False
      .uncodedAtEnd = False
      .includeAuditLog = False
      .exportType = "MS Access ACCDB"
      .accessAppendTable = False
      .accessAppendTablename = ""
      .fixedLengthTemplate = ""
      .txtFieldQuotes = False
      .txtHeaders = False
      .txtSpecifyDelimiter = ""
      .accentModeDOS = False
      .listorderLeadingZeros = False
      .characterSet = ""

    End With

  End Sub

  'Moved from frmSetupJobWiz so that it can be accessed for automation
  Public Sub SetAndCheckAutomationColumn(ByRef problemOccurred As Boolean, ByRef rs As Recordset, ByRef Column As String, ByRef lstOption As ComboBox)

    Dim msg As String

    ' A column made only of tabs and spaces counts as empty. In that case nothing is set and
    ' problemOccurred is not touched.
    If Trim(Replace(Column, vbTab, "")) = "" Then
      Exit Sub
    End If

    If DoesColumnExistInRecordset(rs, Column) = False Then
      msg = Lt("The column") & " " & Column & " " & Lt("does not exist in the input file.")
      IAddressMessage(Nothing, MessageType.mtFatal, msg, Lt("Column doesn't exist"))
      problemOccurred = True
      Exit Sub
    End If

    ' The control is only filled when the column exists in the recordset.
    lstOption.Text = Column

  End Sub

  Public Function GetDupeOption() As Short
    Return dupeOptionAutomation
  End Function

  'Moved from frmSetupJobWiz so that it can be accessed for automation
  Public Sub SetAndCheckAutomationColumnTextBox(ByRef problemOccurred As Boolean, ByRef rs As Recordset, ByRef Column As String, ByRef lstOption As TextBox)

    Dim msg As String

    ' Unlike the ComboBox version, tabs are not removed before this check.
    If Trim(Column) = "" Then
      Exit Sub
    End If

    If DoesColumnExistInRecordset(rs, Column) = False Then
      msg = Lt("The column") & " " & Column & " " & Lt("does not exist in the input file.")
      IAddressMessage(Nothing, MessageType.mtFatal, msg, Lt("Column doesn't exist"))
      problemOccurred = True
      Exit Sub
    End If

    lstOption.Text = Column

  End Sub

  Public Function OpenConfigFile(ByRef inFile As String) As Boolean

    Dim result As String = ""
    ' Read as code page 1252, with every line, including the last, ending in a newline.
    For Each line In File.ReadAllLines(inFile, System.Text.Encoding.GetEncoding(1252))
      result += line + Environment.NewLine
    Next

    If ModConfigFile.ReadInConfigFile(iAddSettings, result, KeepIAddressOpen) Then
      ' NUMFILES counts a job's input files (the wizard writes 1 for one file); the runners read
      ' numFiles as the last file's index (-1 or 0: one file).
      For Each job As JobFlowClass In JobFlow
        If job IsNot Nothing AndAlso job.Active AndAlso job.numFiles > 0 Then job.numFiles -= 1
      Next
      ' The local subscription is only updated when the loaded settings set forceRootData.
      If "" <> modSettings.forceRootData Then
        Subscription.UpdateLocalSubscription()
      End If
      Return True
    End If

    Return False

  End Function

End Module
