' Reads and writes iAddress option values in the registry through gReg, and drives the settings
' import. Each getter reads its value and, when the stored value is empty, writes a default back
' so later reads find it. The report print options keep printer, tray and copies under a key path
' the caller gives. importSettings confirms with the user, picks a file and backs up the current
' settings file. It then runs the template and customer imports and resynchronises the Envset.
Option Compare Text
Option Explicit On
Module modIAddSettings

    Public Function GetBundleLabelSheetType() As String
        Dim sheetName As String

        ' Reading with an empty default, then testing for empty, makes a missing value and a
        ' stored empty string both fall back to the Blank Laser Sheet text from Lt. That text is
        ' then saved as the stored value.
        sheetName = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", "Bundle Label Sheet type", "", True)
        If sheetName = "" Then
            sheetName = Lt("Blank Laser Sheet")
            SetBundleLabelSheetType(sheetName)
        End If
        Return sheetName

    End Function

    Public Sub SetBundleLabelSheetType(ByRef sheetType As String)

        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options", "Bundle Label Sheet type", sheetType)

    End Sub

    Public Function GetBundleLabelPrinterCode() As String

        Dim printerCode As String

        printerCode = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", "Bundle Label Printer Code", "", True)
        ' Same fallback as the sheet type: a missing or empty code becomes the generic printer
        ' text and is stored at once.
        If printerCode = "" Then
            printerCode = Lt("Generic (No Printer Codes)")
            SetBundleLabelPrinterCode(printerCode)
        End If

        Return printerCode

    End Function

    Public Sub SetBundleLabelPrinterCode(ByRef printerCode As String)
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options", "Bundle Label Printer Code", printerCode)
    End Sub


    ''save default printer information so it can be used when it is not the prime printer such as reporting, etc.
    Public Sub SetReportFormPrintOptions(ByRef Form As String, ByRef pfi As PrintFileType)


        gReg.WriteRegistryKey(Form, "PrinterName", pfi.PrinterName)
        gReg.WriteRegistryKey(Form, "OutputTray", pfi.Tray)
        gReg.WriteRegistryKey(Form, "Copies", CStr(pfi.NumCopies))

    End Sub


    ''get default printer information so it can be used when it is not the prime printer such as reporting, etc.
    Public Sub GetReportFormPrintOptions(ByRef Form As String, ByRef pfi As PrintFileType)

        ' Form is used directly as the registry key path, so each form keeps its own printer, tray
        ' and copy count. Copies default to 1 when the value is missing.
        With pfi

            .PrinterName = gReg.ReadRegistryKey(Form, "PrinterName", "", True)
            .Tray = gReg.ReadRegistryKey(Form, "OutputTray", "", True)
            .NumCopies = gReg.ReadRegistryKeyDouble(Form, "Copies", 1)

        End With
        ' An empty printer name writes the values just read back to the registry. This creates the
        ' keys with an empty name, an empty tray and a copy count of 1.
        If (pfi.PrinterName = "") Then
            SetReportFormPrintOptions(Form, pfi)
        End If

    End Sub

    Public Function GetPreloadCACorrectionData() As Boolean

        Dim s As String

        s = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", "PreloadCaCorrectionData", "", True)

        ' A missing value is saved as False and reported as False. A stored value is parsed by
        ' GetAnyBoolean.
        If (s = "") Then
            Dim o As Boolean = False
            SavePreloadCACorrectionData(o)
            GetPreloadCACorrectionData = False
        Else
            GetPreloadCACorrectionData = GetAnyBoolean(s)
        End If

    End Function

    Public Sub SavePreloadCACorrectionData(ByRef onoff As Boolean)

        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options", "PreloadCaCorrectionData", onoff)

    End Sub

    Public Sub importSettings(ByRef parent As Form, ByVal fromTheFirstLoginScreen As Boolean)

        Dim oldSettingsPath As String
        Dim Path As String
        ' The overwrite warning is skipped on the first login screen. Elsewhere, Cancel ends the
        ' import before anything changes.
        If Not fromTheFirstLoginScreen Then
            Dim answer As MsgBoxResult = MsgBox(Lt("Importing a settings file will permanently remove:") & Environment.NewLine & _
                                                Lt(" - Templates") & Environment.NewLine & _
                                                Lt(" - Publication Information") & Environment.NewLine & _
                                                Lt(" - Seed Records / Groups"), _
                                                MsgBoxStyle.OkCancel + MsgBoxStyle.Information, Lt("Overwrite?"))
            If answer = MsgBoxResult.Cancel Then Exit Sub
        End If

        Try
            ' Repeats until a path that exists is chosen. Closing the dialog gives an empty file
            ' name and ends the import. For a missing file, Yes clears Path so the dialog shows
            ' again, while No or Cancel ends the import.
            Do
                Using file = New OpenFileDialog()
                    file.Title = Lt("Import Settings")
                    file.Filter = "Settings Export|envset.mdb;settings.prop"
                    file.InitialDirectory = GetUserInputPath(False)
                    file.ShowDialog()
                    Path = file.FileName
                    If String.IsNullOrWhiteSpace(Path) Then Exit Sub
                End Using
                If Not IO.File.Exists(Path) Then
                    Dim answer As MsgBoxResult = MsgBox(Lt("Settings file cannot be located, select another file?"), vbYesNoCancel + vbExclamation, Lt("OVERWRITE?"))
                    If answer = MsgBoxResult.Yes Then
                        Path = String.Empty
                    ElseIf answer = MsgBoxResult.Cancel Or answer = MsgBoxResult.No Then
                        Exit Sub
                    End If
                End If
            Loop While (String.IsNullOrWhiteSpace(Path))


            ' save original settings to Backup file.

            oldSettingsPath = GetSettingsFile()
            ' The current settings file is copied to its backup through CompactMDB before any
            ' import step writes over it.
            Dim backupSettings = GetSettingsBackup(StripFileName(oldSettingsPath))

            Call CompactMDB(oldSettingsPath, backupSettings)

            ' import new envset settings
            Dim firstImportSettings = New Envset(Path)
            Dim wasCancelled As Boolean = False
            ' Only a file whose name contains ENVSET, in any letter case, goes through the
            ' template import. A settings.prop file goes straight to the customer import.
            If IO.Path.GetFileName(Path).ToUpper.Contains("ENVSET") Then
                Using importTemplatesForm = New FormImportTemplate
                    importTemplatesForm.ImportTemplate(parent, Path)
                    wasCancelled = importTemplatesForm.wasTheImportCancelled
                End Using

            End If

            ' A cancelled template import still resynchronises the Envset, then returns before the
            ' customer list is touched.
            If (wasCancelled) Then
                Call Envset.SynchronizeEnvset(True)
                MsgBox(Lt("Template import was cancelled."), vbInformation, Lt("Cancelled"))
                Exit Sub
            End If
            Using customerForm = New FormImportCustomerList
                ' The main company is imported only from the first login screen, ahead of the
                ' customer list.
                If fromTheFirstLoginScreen Then
                    Call customerForm.ImportMainCompany(parent, Path)
                End If
                customerForm.ImportCustomerList(parent, Path)
                wasCancelled = customerForm.wasTheImportCancelled

            End Using

            ' Runs whether or not the customer import was cancelled; only the completion message
            ' depends on that.
            Call Envset.SynchronizeEnvset(True)

            If (Not wasCancelled) Then
                MsgBox(Lt("Import Complete"), vbInformation, Lt("Complete"))
            End If

        Catch ex As Exception
            ' Any exception from the file dialog, the backup or the imports is reported as a fatal
            ' message through GenericException.
            GenericException(ex, Lt("import failure"))
        End Try

    End Sub

End Module
