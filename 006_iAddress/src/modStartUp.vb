' Startup module for the desktop application. Main runs at launch, after the command line is
' parsed and an authentication key is read. It then goes through a fixed chain of gates:
' automation or interactive login, cloud storage and update settings, subscription and licence
' checks, a database-driver probe and data-path validation. After the gates it either runs
' automation from a job file or command, or shows the first-user flow and the main menu. OnStartup
' reconciles the current and future data folders by their date ranges, offers data downloads and
' starts a background cleanup thread. The module-level fields ImpFile, iAddSettings, lclCommand,
' updating and FilesToBeDeleted carry state between these steps, and the Finally block of Main
' deletes the queued files.
Option Compare Text
Imports Microsoft.Win32
Imports System.IO
Imports System.Threading
Imports FLGDownloadUpdateCommon.modDownloadUpdateCommon
Imports System.Reflection

Module modStartUp
    ''' <summary>
    ''' Main replaces this with a fresh JobInformationDB before automation runs. Load_Job then fills
    ''' it, and JOBNAME is read back from it for the main menu label.
    ''' </summary>
    Public ImpFile As New JobInformationDB ' holds info for each Job When Created or Edited
    ''' <summary>
    ''' ParseCommandLine runs on these settings up to twice. The first pass covers the full argument
    ''' list, so flags such as quiet and OMR mode are known early. The second pass runs only for
    ''' valid automation, after the job file argument has been removed.
    ''' </summary>
    Public iAddSettings As New Settings
    ''' <summary>
    ''' Set from the parsed command line, either for valid automation or lazily in the automation
    ''' section. The value "u" only writes the version keys to the registry and then ends the
    ''' process.
    ''' </summary>
    Public lclCommand As String
    ''' <summary>
    ''' Passed as nCmdShow to ShowWindow to hide the window that FindWindow located.
    ''' </summary>
    Private Const SW_HIDE As Short = 0
    ''' <summary>
    ''' FindWindowA returns the handle of the top-level window whose class and title both match, or
    ''' 0 when none does. It is used here only to find the console window near the end of Main.
    ''' </summary>
    Private Declare Function FindWindow Lib "user32" Alias "FindWindowA" (ByVal lpClassName As String, ByVal lpWindowName As String) As Integer
    Public Declare Function ShowWindow Lib "user32" (ByVal hwnd As Integer, ByVal nCmdShow As Integer) As Integer

    ''' <summary>
    ''' Set True by ProcessAction when the user chooses to download at once. That stops the row loop
    ''' in DownloadData and suppresses the four-hour update check in OnStartup. OnStartup resets it
    ''' to False at entry.
    ''' </summary>
    Private updating As Boolean = False
    Public CurrentTheme As Theme
    Public SAVED As Boolean
    ''' <summary>
    ''' Starts empty. The Finally block of Main tries to delete every path added here and ignores
    ''' the failure of any single delete.
    ''' </summary>
    Public FilesToBeDeleted() As String = {}

    ''' <summary>
    ''' ProcId is reassigned before each step, so when an exception reaches the Catch block,
    ''' GenericException receives the marker of the last step that started.
    ''' </summary>
    Public Sub Main()
        Dim appAutomation = False
        ' WinForms dialogs and the message boxes shown later expect a single-threaded apartment,
        ' so the thread is switched when it is not already STA.
        If Threading.Thread.CurrentThread.GetApartmentState() <> ApartmentState.STA Then Threading.Thread.CurrentThread.SetApartmentState(ApartmentState.STA)
        Dim ProcId As String = "IADD:6001.0"
        Dim commandLineArgs As New List(Of String)
        Dim autoMode As FLGSecurity.AutomationMode
        Dim impFileName As String = String.Empty
        Dim engineState As Integer

        ' The theme index is read from the registry and converted by GetAnyInteger. This runs
        ' before the Try, so the crash handler below does not cover a failure here.
        CurrentTheme = New Theme(GetAnyInteger(gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Templates", "LastTheme", String.Empty, False)))
        Try
            ProcId = "IADD:6001.23"

            InitInternationalization()

            ProcId = "IADD:6001.230"
            ' GetCommandLineArgs puts the executable path at index 0, so a Count of 2 means
            ' exactly one user argument.
            commandLineArgs.AddRange(Environment.GetCommandLineArgs())

            ProcId = "IADD:6001.231"
            ' Help is shown only when it is the sole argument. After the help box, Main returns at
            ' once, and the Finally block still runs.
            If 2 = commandLineArgs.Count AndAlso DoShowHelp(commandLineArgs(1).Trim.ToUpper) Then
                Return
            End If

            ProcId = "IADD:6001.232"
            iAddSettings.ParseCommandLine(commandLineArgs)

            ProcId = "IADD:6001.234"
            ' The line is logged through MaskedCommandLine so that an authentication key on the
            ' command line never reaches the log in plain text.
            LogIt(Lt("Command Line:") & Space(1) & MaskedCommandLine(), 0, False)
            GC.Collect()

            ProcId = "IADD:6001.235"
            ' A lone argument naming an existing PJF or PJF64 job file becomes impFileName and is
            ' removed from the list. For example, {exe, "C:\JOBS\A.PJF"} leaves Count at 1 and
            ' impFileName as the upper-cased path, so the argument is not parsed as an automation
            ' command.
            If 2 = commandLineArgs.Count Then
                ProcId = "IADD:6001.2350"
                Dim firstArg As String = commandLineArgs(1).ToUpper()
                ProcId = "IADD:6001.2351"
                If firstArg.EndsWith("PJF") OrElse firstArg.EndsWith("PJF64") Then
                    ProcId = "IADD:6001.2352"
                    If File.Exists(firstArg) Then
                        ProcId = "IADD:6001.2353"
                        impFileName = firstArg
                        ProcId = "IADD:6001.2354"
                        commandLineArgs.RemoveAt(1)
                        ProcId = "IADD:6001.2355"
                    End If
                End If
            End If

            ProcId = "IADD:6001.236"
            ' The key returned here, or the key file read below, decides which automation mode the
            ' rest of Main follows.
            Dim authenticationKey As String = FLGSecurity.PullAuthenticationKeyFromCommandLineArgs(commandLineArgs)
            ProcId = "IADD:6001.237"

            ' With no key on the command line but other arguments present, the key file is
            ' validated instead. appAutomation is set only in the Else branch, so a valid mode
            ' from the key file does not turn it on.
            If String.IsNullOrWhiteSpace(authenticationKey) And commandLineArgs.Count > 1 Then
                ProcId = "IADD:6001.238"
                authenticationKey = FLGSecurity.ReadAuthenticationKeyFile()
                ProcId = "IADD:6001.239"
                autoMode = FLGSecurity.ValidAuthenticationKey(authenticationKey, False)

            Else
                autoMode = FLGSecurity.ValidAuthenticationKey(authenticationKey, True)
                ProcId = "IADD:6001.240"

                If autoMode = FLGSecurity.AutomationMode.Valid Then
                    appAutomation = True

                End If

                ProcId = "IADD:6001.241"

            End If

            ' A key was supplied but did not validate. Clearing the arguments stops the automation
            ' sections below from running, and the logged-in user key is removed.
            If Not String.IsNullOrWhiteSpace(authenticationKey) AndAlso autoMode = FLGSecurity.AutomationMode.None Then
                MsgBox(Lt("There is either no automation user set for this machine or the automation user is no longer valid.") & vbNewLine & Lt("An automation user is required to run cfg files from the command line."), vbOKOnly, "iAddress™")
                commandLineArgs.Clear()
                RemoveLoggedInUserKey()
            End If

            ProcId = "IADD:6001.242"
            ' A rejected key is dropped so that the login form below is not handed it.
            If autoMode = FLGSecurity.AutomationMode.None Then
                authenticationKey = String.Empty
            End If

            ProcId = "IADD:6001.243"
            ' Any mode other than Valid goes through the interactive login, which returns the new
            ' mode. None ends Main here, before any subscription, licence or data check.
            If FLGSecurity.AutomationMode.Valid <> autoMode Then
                ProcId = "IADD:6001.244"
                If Not String.IsNullOrWhiteSpace(authenticationKey) Then
                    LogIt(Lt("Invalid automation login, validating as active user."), 0, False)
                End If
                ProcId = "IADD:6001.244_1"
                Using frmLogin As New FormLogin(C)
                    autoMode = frmLogin.DoLogin(authenticationKey)
                    ProcId = "IADD:6001.244_2"
                End Using

                ProcId = "IADD:6001.244_3"
                If autoMode = FLGSecurity.AutomationMode.None Then
                    LogIt(Lt("Credentials invalid"), 0, False)
                    ProcId = "IADD:6001.244_4"
                    Exit Sub
                End If
            End If

            ProcId = "IADD:6001.247"
            ' Local copies of both storage values go to LoadCloudStorageValues, and the results
            ' are written back into the settings.
            Dim storageUsed = iAddSettings.CloudStorageUsed
            Dim storageTotal = iAddSettings.CloudStorageTotal
            LoadCloudStorageValues(storageUsed, storageTotal)
            iAddSettings.CloudStorageTotal = storageTotal
            iAddSettings.CloudStorageUsed = storageUsed

            ProcId = "IADD:6001.248"
            Dim settingsFile As String = GetSettingsFile()
            ProcId = "IADD:6001.249"
            ' Disposing the Envset at the end of the Using block releases the settings file once
            ' the update check is done.
            Using env As New Envset(settingsFile)
                ProcId = "IADD:6001.250"
                env.CheckForUpdates()
                ProcId = "IADD:6001.251"
            End Using


            ProcId = "IADD:6001.252"
            ' Records the startup folder under Path64, which GetAppPath reads back later.
            gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress", "Path64", Application.StartupPath)
            ProcId = "IADD:6001.253"

            ' Automation refreshes the local subscription without prompting. Interactive use needs
            ' a claimed subscription or a logged-in manager. Because And does not short-circuit,
            ' both checks run, and only failure of both removes the user key and ends the process.
            If appAutomation Then
                ProcId = "IADD:6001.254"
                UpdateLocalSubscription()
                ProcId = "IADD:6001.255"
            Else
                ProcId = "IADD:6001.256"
                If Not CheckAndClaimSubscriptions() And Not GetLoggedInManager() Then
                    ProcId = "IADD:6001.257"
                    RemoveLoggedInUserKey()
                    ProcId = "IADD:6001.258"
                    End
                End If
                ProcId = "IADD:6001.259"
                UpdateLocalSubscriptionsClaimed()
            End If

            ProcId = "IADD:6001.260"
            ProcId = "IADD:6001.1"
            ' Without any licensed product, the user gets one chance to claim subscriptions.
            ' Declining removes the user key and ends the process.
            If Not VerifyAnyiAddressProduct() Then
                MsgBox(Lt("Product not licensed"), vbOKOnly, "iAddress™")
                Using frm As New FormClaimManager()
                    If Not frm.ClaimSubscriptions(Nothing) Then
                        RemoveLoggedInUserKey()
                        End
                    End If
                End Using
            End If

            ProcId = "IADD:6001.2"
            'Check license agreement here to keep it current
            If Not CheckLicenseAgreementDates(autoMode) Then
                End
            End If

            ProcId = "IADD:6001.21"
            ' CheckEngineState returns 64 only when both the XLSX and the ACCDB probes opened. Any
            ' other result offers to run the bundled driver installer with /quiet, and Main waits
            ' for it to exit before continuing.
            engineState = CheckEngineState()
            If 64 = engineState Then
                ' We're OK - 64-bit data access only
            Else
                If vbYes = MsgBox(Lt("64-bit database driver is missing, launch driver installer?"), vbYesNo Or vbQuestion, "iAddress™") Then
                    If File.Exists(AddDirSep(GetApplicationPath()) & Le("AccessDatabaseEngine.exe")) Then
                        Process.Start(AddDirSep(GetApplicationPath()) & Le("AccessDatabaseEngine.exe"), "/quiet").WaitForExit()
                    Else
                        MsgBox(Lt("Database driver installer is missing.") & vbNewLine & Lt("This may cause certain data files from being unable to be opened."), vbExclamation, "iAddress™")
                    End If
                End If
            End If

            ProcId = "IADD:6001.25"
            ' The job starts with new sort options and file options objects, so later code can
            ' write into them directly.
            ImpFile = New JobInformationDB With {
                .soptions = New USSortOptions,
                .mdo = New EFileOptions
            }

            ProcId = "IADD:6001.26"
            InitAutomation()
            ProcId = "IADD:6001.3"
            ' Loops until the data path exists. The style adds up to 0 + 0 Or 4, which is the
            ' Yes/No box. Yes blanks the stored data path and tests again, and No ends the
            ' process.
            While Not Directory.Exists(GetDataPath())

                If MsgBoxResult.Yes = MsgBox(Lt("iAddress cannot access the data path:") & vbNewLine & GetDataPath() & vbNewLine & Lt("Do you want to try the default data path?"),
                                   MsgBoxStyle.OkOnly + MsgBoxStyle.DefaultButton1 Or MsgBoxStyle.YesNo, Lt("Invalid Data Path")) Then
                    gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Data", "Path", "")
                Else
                    End
                End If
            End While
            ' Each JobFlow entry gets three new Customer objects, so none of these sort-option
            ' roles is Nothing when a job is configured.
            For i As Integer = 0 To UBound(JobFlow)
                JobFlow(i).USSortOptions.PermitHolder = New Customer
                JobFlow(i).USSortOptions.MailingAgent = New Customer
                JobFlow(i).USSortOptions.PreparedFor = New Customer
            Next
            ' Seeds the VB random generator with the managed thread id of the startup thread.
            Randomize(Threading.Thread.CurrentThread.ManagedThreadId)
            ' Any non-empty SETUP_DEBUG environment variable turns on debugState.
            If Environ("SETUP_DEBUG") <> "" Then
                debugState = True
            Else
                debugState = False
            End If
            useNewVBSort = False
            Automation_ON = False

            ' Automation is switched on only when the mode is Valid and there are extra arguments
            ' or a job file. The second parse runs on the reduced argument list and supplies
            ' lclCommand and the sort option.
            If commandLineArgs.Count > 1 OrElse Not String.IsNullOrWhiteSpace(impFileName) Then
                If autoMode = FLGSecurity.AutomationMode.Valid Then
                    ProcId = "IADD:6001.4"
                    Automation_ON = True
                    iAddSettings.ParseCommandLine(commandLineArgs)

                    useNewVBSort = iAddSettings.useNewVBSort

                    lclCommand = iAddSettings.parsedCommandLine
                End If
            End If

            ProcId = "IADD:6001.5"
            ' In Invalid mode, OMR, quiet or automation runs show the main menu without blocking.
            ' Otherwise, when no job file was given, the splash screen and first-user setup come
            ' first.
            If autoMode = FLGSecurity.AutomationMode.Invalid Then
                If iAddSettings.omrMode Or iAddSettings.quietMode Or Automation_ON Then
                    GetFormMainMenu.Show()
                Else
                    If String.IsNullOrWhiteSpace(impFileName) Then
                        Using frmSplash As New FormSimpleSplash()
                            frmSplash.Show()
                            Application.DoEvents()
                            Threading.Thread.Sleep(1000)
                            Envset.SynchronizeEnvset()

                            ProcId = "IADD:6001.6.1"
                            Dim c As New Customer("0")
                            ' Repeats until customer "0" has a customer id of 1 or more. Yes opens
                            ' the customer editor and then reloads, OK just reloads, and any other
                            ' result removes the user key and exits with code 0.
                            While (c.jsonCustomer.wlcustomerid < 1)
                                Using frmFirst As New FormFirstUserLogin()

                                    Dim dr As DialogResult = frmFirst.ShowDialog()
                                    If dr = DialogResult.Yes Then
                                        Using EditCustomerData2 As New FormCustomerData2
                                            EditCustomerData2.ShowDialog()
                                        End Using
                                        c = New Customer("0")
                                    ElseIf dr = DialogResult.OK Then
                                        c = New Customer("0")
                                    Else
                                        RemoveLoggedInUserKey()
                                        Environment.Exit(0)
                                    End If
                                End Using
                            End While
                            ProcId = "IADD:6001.7"
                        End Using
                        ' Clearing the arguments makes the automation section below take the Else
                        ' path. ShowDialog blocks until the main menu closes.
                        commandLineArgs.Clear()
                        Application.EnableVisualStyles()
                        GetFormMainMenu.ShowDialog()
                    End If
                End If
            End If

            ProcId = "IADD:6001.8"
            'Hide Console window. 
            Dim WindowClass As String = "ConsoleWindowClass"
            ' The console window is looked up by its class and by a title made of the application
            ' folder plus the assembly name.
            Dim appPath As String = AddDirSep(My.Application.Info.DirectoryPath) & My.Application.Info.AssemblyName
            ShowWindow(FindWindow(WindowClass, appPath), SW_HIDE)

            AddressMinerLoad = False

            ProcId = "IADD:6001.9"
            If commandLineArgs.Count > 1 OrElse Not String.IsNullOrWhiteSpace(impFileName) Then
                LogIt(Le("Command Line:") & MaskedCommandLine(), 0, False)

                ' lclCommand is still Nothing when the automation mode was not Valid at the
                ' earlier parse, so it falls back to the parsed command line here.
                If lclCommand Is Nothing Then
                    lclCommand = iAddSettings.parsedCommandLine
                End If

                Automation_ON = True

                ProcId = "IADD:6001.10"

                ShowBeforeWindows7Warning()

                If lclCommand = "u" Then
                    SetIAddressVersion()
                    End
                End If

                Dim ranRoutine As Boolean = False
                ' Without a job file from the first argument, the command itself, with quotes
                ' stripped, is tried as a job file path.
                If String.IsNullOrWhiteSpace(impFileName) Then
                    impFileName = Replace(lclCommand, """", "")
                End If

                ProcId = "IADD:6001.11"
                If Not String.IsNullOrWhiteSpace(impFileName) Then
                    If impFileName.ToLower.EndsWith(".pjf64") OrElse impFileName.ToLower.EndsWith(".pjf") Then
                        ' Command Line is a File
                        If File.Exists(impFileName) OrElse InStr(lclCommand, " -", CompareMethod.Text) = 0 Then
                            ProcId = "IADD:6001.12"
                            KeepIAddressOpen = True
                            Load_Job(impFileName, True)
                            ProcId = "IADD:6001.13"
                            GetFormMainMenu.lblJobName.Text = ImpFile.JOBNAME
                            Automation_ON = False
                            ranRoutine = True
                        End If
                    End If
                End If

                ProcId = "IADD:6001.14"
                ' All remaining automation actions need registration; an unregistered copy gets a
                ' fatal message instead.
                If Not IsRegistered() Then
                    ProcId = "IADD:6001.15"
                    IAddressMessage(Nothing, MessageType.mtFatal, Lt("iAddress is not registered. Automation requires that iAddress is registered."), Lt("iAddress is Not Registered"))
                Else
                    ProcId = "IADD:6001.15a"
                    ' Update and UpdateData share the silent data switches, and Update adds /du.
                    ' The three date and NCOA flags each write their own tab file.
                    If (iAddSettings.Update) Then
                        DoDownload("/s /du /dca /dus")
                    End If

                    If (iAddSettings.UpdateData) Then
                        DoDownload("/s /dca /dus")
                    End If
                    If (iAddSettings.CADate) Then
                        Call CreateCADatesFile()
                    End If
                    If (iAddSettings.USDate) Then
                        Call CreateUSDatesFile()
                    End If
                    If (iAddSettings.NCOASub) Then
                        Call CreateNCOASubscriptionFile()
                    End If

                    ProcId = "IADD:6001.15b"
                    ' In OMR mode with a non-zero owner handle, the progress bar is attached to
                    ' the host window and retitled.
                    If iAddSettings.omrMode And iAddSettings.ownerHandle <> 0 Then
                        GetFormProgressBar().SetPBarOwner(iAddSettings.ownerHandle, GetFormMainMenu().ProgressBar, GetFormMainMenu().lblautoview)
                        GetFormProgressBar.Text = Lt("CASS/PAVE Progress")
                    End If

                    ProcId = "IADD:6001.15c"
                    ' The automation command runs only when no job file was loaded and the command
                    ' is not blank.
                    If Not ranRoutine AndAlso lclCommand.Trim.Length > 0 Then
                        Run_automation(lclCommand, iAddSettings.fastMode, True)
                    End If

                    ProcId = "IADD:6001.15d"

                End If

                ProcId = "IADD:6001.16"
                ' Unless something asked to keep the application open, Main closes
                ' internationalization and returns without showing the menu.
                If Not KeepIAddressOpen Then
                    ProcId = "IADD:6001.17"

                    CloseInternationalization()
                    Return
                End If

                ProcId = "IADD:6001.18"
                If IsFormOpen(GetFormMainMenu()) Then
                    GetFormMainMenu.Hide()
                End If
                ' The menu is shown modally when autoMode is not 2 or when a job file was loaded.
                If 2 <> autoMode OrElse ranRoutine Then
                    GetFormMainMenu.ShowDialog()
                End If

                ProcId = "IADD:6001.19"
            Else
                ShowBeforeWindows7Warning()
            End If

            ProcId = "IADD:6001.20"
            'END Automation section
            If iAddSettings.omrMode Then
                End
            Else
                ProcId = "IADD:6001.21"

                CloseInternationalization()
                Return
            End If
        Catch ex As Exception
            ' The exception is reported with the last ProcId and written in full to crashlog.txt
            ' in the current directory. The cursor is then reset, and an OMR run ends the process.
            GenericException(ex, ProcId)

            File.WriteAllText("crashlog.txt", ex.ToString)

            System.Windows.Forms.Cursor.Current = Cursors.Default
            If iAddSettings.omrMode Then
                End
            End If
        Finally
            ' Each queued file is deleted in its own Try, so one locked or missing file does not
            ' stop the rest.
            For Each f In FilesToBeDeleted
                Try
                    System.IO.File.Delete(f)
                Catch ex As Exception
                End Try
            Next
        End Try

    End Sub

    ''' <summary>
    ''' Returns True only after showing help for -H, -HELP, /H, /HELP, \H or \HELP. Main passes a
    ''' trimmed, upper-cased argument, and Option Compare Text makes the Select Case comparison
    ''' ignore case in any event.
    ''' </summary>
    Public Function DoShowHelp(ByVal commandLine As String) As Boolean

        Select Case commandLine
            Case "-H", "-HELP", "/H", "/HELP", "\H", "\HELP"
                MsgBox(
                Lt(" There is a limit of 8192 characters on the command line.") & Environment.NewLine & Environment.NewLine &
                Lt("Format:") & Environment.NewLine & Lt("filepath\filename.cfg [-logfile=_filename] [-outputexists={datestamp (default), error, overwrite}] [-KEEP_IADDRESS_OPEN={Y (default),N}] [-J#][_FIELDNAME=_FIELDDATA][-F#][_FIELDNAME=_FIELDDATA]") & Environment.NewLine & Environment.NewLine &
                Lt("-J# must be specified for all _FIELDNAME=_FIELDDATA that is relevant to a Job") & Environment.NewLine &
                Lt("-J# and -F# must be specified for _FIELDNAME=_FIELDDATA that is relevant to both a merge file and a job") & Environment.NewLine &
                Lt("until -J# or -F# is respecified the same value for J# and F# are assumed for all _FIELDNAME=_FIELDDATA that follow.") & Environment.NewLine &
                Lt("if J# is respecified then F# is cleared.") & Environment.NewLine & Environment.NewLine &
                Lt("IMPORTANT:") & Environment.NewLine &
                Lt("Jobs start at value 1 and increase.") & Environment.NewLine &
                Lt("Merged files start at value 0 and increase.") & Environment.NewLine &
                Lt("The jobs and files are ordered the same way they were first selected.") & Environment.NewLine &
                Lt("Format:") & Environment.NewLine & IO.Path.GetFileName(Application.ExecutablePath).ToUpper & " " &
                Le("[quiet|update|updateData|CAData|USData|NCOASUB]") & Environment.NewLine & Environment.NewLine &
                 Le("quiet") & " - " & Lt("Runs in non interactive mode.") & Environment.NewLine &
                 Le("update") & " - " & Lt("Downloads and updates software and control data update.") & Environment.NewLine &
                 Le("updateData") & " - " & Lt("Downloads and update control data.") & Environment.NewLine &
                 Le("CAData") & " - " & Lt("Writes the date ranges of the currently available Canada data to the file CADATE.tab.") & Environment.NewLine &
                 Le("USData") & " - " & Lt("Writes the date ranges of the currently available USA data to the file USDATE.tab.") & Environment.NewLine &
                 Le("NCOASUB") & " - " & Lt("Writes your NCOA subscription information to the file NCOASUB.tab.") & Environment.NewLine,
                MsgBoxStyle.Information, Lt("IAddress Command Line Help"))
                Return True
            Case Else
                Return False
        End Select
    End Function

    Public Sub OnStartup()

        ' Clears any earlier download choice, so the four-hour update check below can run again.
        updating = False

        ' A blank work path offers the settings form, with the splash timer paused while it is
        ' open. Declining ends the process.
        If String.IsNullOrWhiteSpace(GetWorkPath(String.Empty)) Then
            If vbYes = IAddressMessage(Nothing, MessageType.mtQuestionYesNo, Lt("The work path is invalid.") & vbNewLine & Lt("Would you like to review your work path?"), Lt("Invalid Work Path")) Then
                Using splash As New FormSplash2()
                    splash.ToggleTimer(False)
                    Using frmSettings As New FormSettings2()
                        frmSettings.ShowDialog()
                    End Using

                    splash.ToggleTimer(True)
                End Using
            Else
                End
            End If
        End If

        ' The return values of these path lookups are discarded.
        GetApplicationPath()
        GetDataPath()
        GetDataCurrentPath()
        GetDataFuturePath()

        SetIAddressVersion()

        ' A pending downloaded update is offered once. The flag is cleared before the updater
        ' starts, so an accepted update is not offered again on the next start.
        If gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress", "UpdateOnStartup", "", True) = "True" Then
            If MsgBoxResult.Yes = MsgBox("You have downloaded data to install, would you like to install?", vbYesNo, "iAddress™") Then
                gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress", "UpdateOnStartup", "False")
                RunUpdater(Le(" /s/p/r"))
            End If
        End If


        ' SaveDwordIfValueLessThan_NON_IADDRESS is called to set the send and receive timeouts
        ' under Internet Settings for the current user to 9000000.
        SaveDwordIfValueLessThan_NON_IADDRESS("HKEY_CURRENT_USER\", "SOFTWARE\Microsoft\Windows\CurrentVersion\Internet Settings\", "SendTimeout", "9000000")
        SaveDwordIfValueLessThan_NON_IADDRESS("HKEY_CURRENT_USER\", "SOFTWARE\Microsoft\Windows\CurrentVersion\Internet Settings\", "ReceiveTimeout", "9000000")

        ' StarsFirst is seeded only when it is unset. A FastSort of "1" gives "0", and a FastSort
        ' of "0" or any other value gives "1".
        If "" = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", "StarsFirst", "", True) Then
            If "1" = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", "FastSort", "", True) Then
                gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options", "StarsFirst", "0")
            ElseIf "0" = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", "FastSort", "", True) Then
                gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options", "StarsFirst", "1")
            Else
                gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options", "StarsFirst", "1")
            End If
        End If

        ' StarsOnOEL defaults to "2" when it is unset.
        If "" = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", "StarsOnOEL", "", True) Then
            gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options", "StarsOnOEL", "2")
        End If


        Dim dataStartDate1 As String = DMDStartDate1()
        Dim dataEndDate1 As String = DMDEndDate1()
        Dim dataStartDate2 As String = DMDStartDate2()
        Dim dataEndDate2 As String = DMDEndDate2()
        Dim dataStartDate1asDate As Date = DMDStartDate1asDate()
        Dim dataEndDate1asDate As Date = DMDEndDate1asDate()
        Dim dataStartDate2asDate As Date = DMDStartDate2asDate()
        Dim dataEndDate2asDate As Date = DMDEndDate2asDate()

        ' When both strings of a range are empty, the COR dates are used instead. The Date copies
        ' above keep the values read from DMD.
        If "" = dataStartDate1 And "" = dataEndDate1 Then
            dataStartDate1 = CORStartDate1()
            dataEndDate1 = COREndDate1()
        End If

        If "" = dataStartDate2 And "" = dataEndDate2 Then
            dataStartDate2 = CORStartDate2()
            dataEndDate2 = COREndDate2()
        End If

        ' Interactive runs only. If only the future range exists and its start has passed, the
        ' data fix is downloaded and all four dates are reloaded. If the two ranges are identical,
        ' the future folder's files are deleted unless a debugger is attached.
        If Not Automation_ON Then
            If Not (dataStartDate1 = "" And dataStartDate2 = "") Then
                If String.IsNullOrWhiteSpace(dataStartDate1) And Not String.IsNullOrWhiteSpace(dataStartDate2) Then
                    If Now.Date > dataStartDate2asDate.Date Then
                        DoDownload("/FixDataOnly")
                        GetFormMainMenu.ForceReLoadDates()
                        dataStartDate1asDate = DMDStartDate1asDate()
                        dataEndDate1asDate = DMDEndDate1asDate()
                        dataStartDate2asDate = DMDStartDate2asDate()
                        dataEndDate2asDate = DMDEndDate2asDate()

                    End If
                ElseIf dataStartDate1.Equals(dataStartDate2) AndAlso dataEndDate1.Equals(dataEndDate2) Then
                    If Not Debugger.IsAttached Then
                        'remove future data if duplicates
                        For Each f In Directory.GetFiles(GetDataFuturePath(), "*.*", SearchOption.TopDirectoryOnly)
                            File.Delete(f)
                        Next
                        GetDataCurrentPath()
                    End If
                End If
            End If
        End If


        ' The menu dates are reloaded once more, so that they reflect any folder changes made
        ' above.
        GetFormMainMenu.ForceReLoadDates()
        If Not Automation_ON Then
            ' Checks run when no check is recorded, or when more than four hour boundaries have
            ' passed and no download is under way. For example, 08:00 to 12:30 counts 4 and skips
            ' the check, while 08:00 to 13:00 counts 5 and runs it.
            If String.IsNullOrWhiteSpace(GetLastUpdateCheck()) OrElse (Not updating AndAlso DateDiff(DateInterval.Hour, GetAnyDate(GetLastUpdateCheck()), Date.Now) > 4) Then
                Using fcu As New FormCheckUpdates()
                    fcu.ShowDialog()
                End Using

                SaveLastUpdateCheck(Today() & " " & TimeOfDay())
            End If
        End If
        ' CheckWhichDBsLoaded returns one of four fixed phrases. The US lookup menu is shown and
        ' enabled only when US data is present, and any other text leaves the menu unchanged.
        Dim blnDataLoaded As String = CheckWhichDBsLoaded()

        If blnDataLoaded = "Canadian and US Databases present" Then
            GetFormMainMenu.mnuAddressLookUpUS.Visible = True
            GetFormMainMenu.mnuAddressLookUpUS.Enabled = True
        ElseIf blnDataLoaded = "US DB's only" Then
            GetFormMainMenu.mnuAddressLookUpUS.Visible = True
            GetFormMainMenu.mnuAddressLookUpUS.Enabled = True
        ElseIf blnDataLoaded = "Canadian DB's only" Then
            GetFormMainMenu.mnuAddressLookUpUS.Visible = False
            GetFormMainMenu.mnuAddressLookUpUS.Enabled = False
        ElseIf blnDataLoaded = "No Database's present" Then
            GetFormMainMenu.mnuAddressLookUpUS.Visible = False
            GetFormMainMenu.mnuAddressLookUpUS.Enabled = False
        End If

        ' When Canadian data is missing and the Canadian product is licensed, that download is
        ' offered first. The US offer is reached only when this first condition fails. Accepting
        ' either offer starts GetUpdates and exits the application.
        If (blnDataLoaded = "US DB's only" Or
            blnDataLoaded = "No Database's present") And VerifyAnyCADataProduct() Then

            If vbYes = IAddressMessage(Nothing, MessageType.mtQuestionYesNo, Lt("No Canadian data available.") & vbNewLine & Lt("Would you like to download Canadian data now?"), Lt("No data")) Then
                Dim blnREturnValue As Integer = 9
                GetUpdates(blnREturnValue)
                Application.Exit()
            End If
        ElseIf (blnDataLoaded = "Canadian DB's only" Or
                blnDataLoaded = "No Database's present") And VerifyAnyUSDataProduct() Then
            If vbYes = IAddressMessage(Nothing, MessageType.mtQuestionYesNo, Lt("No US data available.") & vbNewLine & Lt("Would you like to download US data now?"), Lt("No data")) Then
                Dim blnREturnValue As Integer = -4
                GetUpdates(blnREturnValue)
                Application.Exit()
            End If

        ElseIf (blnDataLoaded = "Canadian DB's only" OrElse
                blnDataLoaded = "Canadian and US Databases present") Then


            Dim currDir As String = GetCADataCurrentPath()
            Dim futureDir As String = GetCADataFuturePath()

            If dataStartDate1asDate.Date <= Now.Date AndAlso Now.Date <= dataEndDate1asDate.Date Then
                'do nothing this is OK
            ElseIf Now.Date < dataStartDate1asDate.Date Then ' current database is for the future
                If dataStartDate1asDate.Date > dataStartDate2asDate.Date Then
                    '"Copy Future to Present"
                    Dim s As String = My.Computer.FileSystem.CombinePath(My.Computer.FileSystem.SpecialDirectories.Temp, "iAddressDataMove")

                    ' The temporary folder is cleared first so that leftovers from an earlier swap
                    ' do not end up in the current folder.
                    DeleteDirectory(s)
                    If Not Directory.Exists(s) Then
                        Directory.CreateDirectory(s)
                    End If

                    For Each fName As String In Directory.GetFiles(futureDir, "*.*", SearchOption.TopDirectoryOnly)
                        sFile = fName
                        Dim sFileName As String = Path.Combine(s, Path.GetFileName(sFile))
                        File.Move(sFile, sFileName)
                    Next
                    DeleteFilesFromFolder(futureDir, False)
                    'Copy current to future
                    For Each fName As String In Directory.GetFiles(currDir, "*.*", SearchOption.TopDirectoryOnly)
                        sFile = fName
                        Dim sFileName As String = Path.Combine(futureDir, Path.GetFileName(sFile))
                        File.Move(sFile, sFileName)
                    Next
                    DeleteFilesFromFolder(currDir, False)
                    'Move from temp to current
                    For Each fName As String In Directory.GetFiles(s, "*.*", SearchOption.TopDirectoryOnly)
                        sFile = fName
                        Dim sFileName As String = Path.Combine(currDir, Path.GetFileName(sFile))
                        File.Move(sFile, sFileName)
                    Next
                Else
                    ' Without a swap, the user is only told that the current data is for a future
                    ' date.
                    MsgBox(Lt("The Current Database is valid for a future date.") & vbNewLine & Lt("Information presented will be based on the future date."), MsgBoxStyle.OkOnly, "iAddress™")
                End If

            ElseIf dataStartDate2asDate.Date <= Now.Date AndAlso Now.Date <= dataEndDate2asDate.Date Then

                Dim strWarning(4) As String
                strWarning(0) = Lt("The Current Database is no longer valid.")
                strWarning(1) = vbNewLine
                strWarning(2) = Lt("The Future Database is valid for todays date")
                strWarning(3) = vbNewLine
                strWarning(4) = Lt("Would you like to move the Future database to the Current Database")

                If vbYes = MsgBox(String.Concat(strWarning),
                                   MsgBoxStyle.YesNo, Lt("Data Warning")) Then

                    DeleteFilesFromFolder(currDir, False)
                    For Each fName As String In Directory.GetFiles(futureDir, "*.*", SearchOption.TopDirectoryOnly)
                        sFile = fName
                        Dim sFileName As String = Path.Combine(currDir, Path.GetFileName(sFile))
                        File.Move(sFile, sFileName)
                    Next
                    GetFormMainMenu.ForceReLoadDates()
                End If
            ElseIf dataStartDate1 = "Invalid Data Files" Then
                'regular database process
                'Open Dialogue To ask user if they want to download the newest database-note for both current and future
                If vbYes = IAddressMessage(Nothing, MessageType.mtQuestionYesNo, Lt("The current database is corrupt.") & vbNewLine & Lt("Would you like to download a new database now?"), Lt("Corrupt data")) Then

                    GetUpdates(-1)
                    GetFormMainMenu.DoExitRoutine(True)
                    Application.Exit()
                End If
            ElseIf dataStartDate1 = "Invalid Data Path" Or dataStartDate2 = "Invalid Data Path" Then
                'regular database process
                'Open Dialogue To ask user if they want to update the path
                If vbYes = IAddressMessage(Nothing, MessageType.mtQuestionYesNo, Lt("The current and/or future path is invalid.") & vbNewLine & Lt("Would you like to review your data paths?"), Lt("Invalid Data Path")) Then
                    Using frmSettings As New FormSettings2()
                        frmSettings.ShowDialog()
                    End Using
                End If
            Else
                'regular database process
                'Open Dialogue To ask user if they want to download the newest database
                If vbYes = MsgBox(Lt("The Current database is no longer valid.") & vbNewLine & Lt("Would you like to download a new database now?"),
                                  vbYesNo, "iAddress™") Then
                    GetUpdates(-1)
                    GetFormMainMenu.DoExitRoutine(True)
                    Application.Exit()
                End If
            End If

        End If

        GetFormMainMenu.DisplayCloudStorage()

        ' The cleanup runs on a background thread, so it does not keep the process alive after the
        ' UI exits.
        Dim cleanUpThread As New Thread(AddressOf WorkFolderCleanup)
        cleanUpThread.IsBackground = True
        cleanUpThread.Start()
    End Sub

    Public Sub SetIAddressVersion()
        ' Major, minor and revision are written, and the build number is not.
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Version", "Major", My.Application.Info.Version.Major)
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Version", "Minor", My.Application.Info.Version.Minor)
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Version", "Revision", My.Application.Info.Version.Revision)

    End Sub

    Public Sub IsIEnvelopeInstalled()
        On Error GoTo errprHandler

        ' Dir returns an empty string when the executable is absent. The error handler label sits
        ' at the end, so any error leaves the menu item as it was.
        If Dir(GetIEnvelopePath() & "\iEnvelope.exe", FileAttribute.Normal) <> "" Then
            GetFormMainMenu.mnuiEnvelope.Enabled = True
            GetFormMainMenu.mnuiEnvelope.Visible = True
        Else
            GetFormMainMenu.mnuiEnvelope.Enabled = False
            GetFormMainMenu.mnuiEnvelope.Visible = False
        End If
errprHandler:

    End Sub

    Public Function GetAppPath() As String
        ' Returns the Path64 value that Main writes at each start, or an empty string when it has
        ' never been written.
        Return gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress", "Path64", "", True)
    End Function

    Private Function MaskedCommandLine() As String
        ' The key is extracted again from a fresh copy of the arguments, so no list held by a
        ' caller is changed. An empty key returns the raw line, because String.Replace throws on
        ' an empty search value. Otherwise every occurrence of the key becomes ****.
        Dim key As String = FLGSecurity.PullAuthenticationKeyFromCommandLineArgs(New List(Of String)(Environment.GetCommandLineArgs()))
        If String.IsNullOrEmpty(key) Then
            Return Environment.CommandLine
        End If
        Return Environment.CommandLine.Replace(key, "****")
    End Function

    Private Function NeedUpdate() As Boolean
        ' True when all three end dates are empty, when the US end date lies before today, or when
        ' current Canadian data exists without future data. For example, a US date of yesterday
        ' gives a DateDiff of 1, which is above 0.
        NeedUpdate = False
        Dim dataEndDate1 As String = DMDEndDate1()
        Dim dataEndDate2 As String = DMDEndDate2()
        Dim usDataEndDate As String = usCorValidToDate

        If "" = dataEndDate1 And "" = dataEndDate2 And "" = usDataEndDate Then
            NeedUpdate = True
        End If

        If "" <> usDataEndDate AndAlso DateDiff(DateInterval.Day, CDate(usDataEndDate), Today) > 0 Then
            NeedUpdate = True
        End If

        If "" <> dataEndDate1 And "" = dataEndDate2 Then
            NeedUpdate = True
        End If
    End Function

    Private Function DownloadFileTest(ByVal ssl As Boolean) As Boolean
        ' A known file is downloaded into the work path and checked against fixed expected text,
        ' so a proxy or firewall that alters downloads is detected.
        Dim sTest As String = "iconlogo.exe"

        Dim expected As String = Le("F1") & vbTab & Le("F2") & vbTab & Le("F3") & vbCrLf &
                            Le("Tiamat") & vbTab & Le("Demogorgon") & vbTab & Le("Vecna")
        Try
            ' If the old copy survives deletion, the work folder is not writable and the test
            ' stops before downloading.
            If File.Exists(GetWorkPath(sTest)) Then
                File.Delete(GetWorkPath(sTest))
                If File.Exists(GetWorkPath(sTest)) Then
                    MsgBox(Lt("Permission is denied on temporary work folder.") & vbNewLine & Lt("Please contact your I.T. department and resolve the permissions issue."), MsgBoxStyle.Exclamation, "iAddress™")
                    Return False
                End If
            End If
            Using wc As New WebClientEx()
                wc.DownloadFile(
                C.SERVER_DOWNLOAD_URL,
                C.DOWNLOAD_SERVLET,
                CreateDownloadUpdatePostData(sTest, String.Empty),
                GetWorkPath(sTest))
            End Using
            If Not File.Exists(GetWorkPath(sTest)) Then
                MsgBox(Lt("Unable to download files, there may be an issue with your firewall settings.") & vbNewLine & Lt("Please contact your I.T. department and resolve the issue with your firewall."), MsgBoxStyle.Exclamation, "iAddress™")
                Return False
            Else
                ' now do a comparison of contents to make sure files are not being "replaced"
                If My.Computer.FileSystem.ReadAllText(GetWorkPath(sTest), System.Text.Encoding.UTF8) <> expected Then
                    MsgBox(Lt("Downloaded files are corrupt, there may be an issue with your firewall settings.") & vbNewLine & Lt("Please contact your I.T. department and resolve the issue with your firewall."), MsgBoxStyle.Exclamation, "iAddress™")
                    Return False
                End If
            End If
        Catch ex As Exception
            MsgBox(Lt("Unable to download from server, there may be an issue with your firewall settings.") & vbNewLine & Lt("Please contact your I.T. department and resolve the issue with your firewall."), MsgBoxStyle.Exclamation, "iAddress™")
            Return False
        End Try

        Return True
    End Function

    Private Function DownloadData(ByRef dataList As String, ByVal backupServer As Boolean, ByVal ssl As Boolean) As Boolean
        ' Returns True without downloading when NeedUpdate finds nothing stale. Otherwise the
        ' download test must pass before the list is fetched.
        If Not NeedUpdate() Then
            Return True
        End If

        Dim f, updateMaybeLater As String

        Dim dataFile As String = GetWorkPath(dataList)
        Try

            If Not DownloadFileTest(ssl) Then
                Return False
            End If


            DeleteFile(dataFile)

            ' download the requested file
            Using wc As New WebClientEx()
                wc.DownloadFile(
                    C.SERVER_DOWNLOAD_URL,
                    C.DOWNLOAD_SERVLET,
                    CreateDownloadUpdatePostData(dataList, String.Empty),
                   dataFile)
            End Using

            ' A missing or empty list file returns False.
            If (Not File.Exists(dataFile) OrElse File.ReadAllText(dataFile).Length = 0) Then
                Return False
            End If

            Dim currDataBaseStartDate As String = DMDStartDate1()
            Dim futureDataBaseStartDate As String = DMDStartDate2()

            ' Each reminder date defaults to today when the key is absent. A stored empty value is
            ' treated as tomorrow, which holds that reminder back until then.
            Dim presentCanDataCheck As String = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress", "NextPresentCanDataCheck", Date.Today.ToString("yyyy-MM-dd"), False)
            If presentCanDataCheck = "" Then
                presentCanDataCheck = Date.Today.AddDays(1).ToString("yyyy-MM-dd")
            End If
            Dim futureCanDataCheck As String = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress", "NextFutureCanDataCheck", Date.Today.ToString("yyyy-MM-dd"), False)
            If futureCanDataCheck = "" Then
                futureCanDataCheck = Date.Today.AddDays(1).ToString("yyyy-MM-dd")
            End If
            Dim usDataCheck As String = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress", "NextUsDataCheck", Date.Today.ToString("yyyy-MM-dd"), False)
            If usDataCheck = "" Then
                usDataCheck = Date.Today.AddDays(1).ToString("yyyy-MM-dd")
            End If

            ' The list is tab-delimited, and its first row must start with "ListFile", or the
            ' function returns False. Every later row needs at least six fields.
            Using parser As New FileIO.TextFieldParser(dataFile)
                parser.TextFieldType = FileIO.FieldType.Delimited
                parser.SetDelimiters(vbTab)
                Dim currents() As DateTime
                Dim futures() As Date
                Dim IndexBase As Integer = 0

                Dim ds = parser.ReadFields()

                If ds(0).Equals("ListFile") Then
                    While Not parser.EndOfData
                        Dim s = parser.ReadFields()
                        Dim dataType As String = s(0)
                        Dim conDatesStart As String = s(1)
                        Dim conDatesEnd As String = s(2)
                        Dim temp As String = s(3)
                        Dim showDate As String = s(4)
                        Dim dateFile As String = s(5)

                        ' Rows with a blank start date are skipped. IndexBase grows by one per
                        ' kept row, each array is resized to IndexBase, and the row's dates sit at
                        ' IndexBase - 1.
                        If Not String.IsNullOrWhiteSpace(conDatesStart) Then
                            IndexBase += 1
                            ReDim Preserve currents(IndexBase)
                            ReDim Preserve futures(IndexBase)

                            f = conDatesStart
                            ' Dates are cut from fixed positions of a yyyy-MM-dd value: characters
                            ' 1 to 4 give the year, 6 to 7 the month and 9 to 10 the day.
                            currents(IndexBase - 1) = DateSerial(CShort(Mid(f, 1, 4)), CShort(Mid(f, 6, 2)), CShort(Mid(f, 9, 2)))

                            f = conDatesEnd
                            futures(IndexBase - 1) = DateSerial(CShort(Mid(f, 1, 4)), CShort(Mid(f, 6, 2)), CShort(Mid(f, 9, 2)))

                            ' The fourth field picks the row type. For Canadian full data, the
                            ' offer depends on which local range is missing.
                            Select Case temp.ToUpper.Equals(Le("CA FULL DATA"))


                                Case Is = True
                                    ' With no current start date, present data is offered when the
                                    ' reminder date has passed and today lies inside the row's
                                    ' range.
                                    If String.IsNullOrWhiteSpace(currDataBaseStartDate) Then
                                        If Date.Today >= CDate(presentCanDataCheck) AndAlso
                                            Date.Today >= currents(IndexBase - 1) _
                                AndAlso Date.Today <= futures(IndexBase - 1) Then
                                            Using NewCADataUpdateFound As New FormYesNoRemindLater
                                                With NewCADataUpdateFound
                                                    updateMaybeLater = .ChooseReminder(Lt("Present Data for") & Space(1) & currents(IndexBase - 1) & Space(1) & Lt("to") & Space(1) & futures(IndexBase - 1) & Space(1) & Lt("is available.") & Space(1) & Lt("What would you like to do?"))
                                                End With
                                            End Using
                                            ProcessAction(updateMaybeLater, IndexBase - 1, Le("CANP"))
                                        End If
                                    ElseIf String.IsNullOrWhiteSpace(futureDataBaseStartDate) AndAlso Date.Today >= CDate(futureCanDataCheck) AndAlso
                            Date.Today < currents(IndexBase - 1) Then
                                        Using NewCADataUpdateFound As New FormYesNoRemindLater
                                            With NewCADataUpdateFound
                                                updateMaybeLater = .ChooseReminder(Lt("Future Data for") & Space(1) & currents(IndexBase - 1) & Space(1) & Lt("to") & Space(1) & futures(IndexBase - 1) & Space(1) & Lt("is available.") & Space(1) & Lt("What would you like to do?"))
                                            End With
                                        End Using
                                        ProcessAction(updateMaybeLater, IndexBase - 1, Le("CANF"))
                                    End If

                                Case Else

                                    Select Case temp.ToUpper.Equals(Le("US LOOKUP"))
                                        Case Is = True
                                            ' Once the US reminder date has passed, the local US
                                            ' end date is compared with the row's end date. A
                                            ' blank local date counts as yesterday. An older local
                                            ' date leads to an offer, after which the function
                                            ' returns True at once.
                                            If Date.Today >= CDate(usDataCheck) Then
                                                Dim usDBdate As String = GetUSDatabaseEndDate()
                                                If String.IsNullOrWhiteSpace(usDBdate) Then
                                                    usDBdate = Date.Today.AddDays(-1).ToString("yyyy-MM-dd")

                                                End If
                                                If CDate(usDBdate) < futures(IndexBase - 1) Then
                                                    Using NewUSDataUpdateFound As New FormYesNoRemindLater
                                                        With NewUSDataUpdateFound
                                                            updateMaybeLater = .ChooseReminder(Lt("New US Data for") & Space(1) & currents(IndexBase - 1) & Space(1) & Lt("to") & Space(1) & futures(IndexBase - 1) & Space(1) & Lt("is available.") & Space(1) & Lt("What would you like to do?"))
                                                        End With
                                                    End Using
                                                    ProcessAction(updateMaybeLater, IndexBase - 1, Le("US"))
                                                    Return True
                                                End If
                                            End If
                                        Case Else

                                    End Select


                            End Select

                        End If


                        ' After the user chooses to download now, no further rows are examined.
                        If updating Then
                            Return True
                        End If

                    End While
                Else
                    Return False
                End If
            End Using

        Catch ex As Exception
            ' Any parse or download error is shown with the file name, and the function returns
            ' False.
            MsgBox("Error reading the file:" & dataFile & vbNewLine & ex.Message, MsgBoxStyle.OkOnly, "iAddress™")
            Return False
        End Try
        Return True
    End Function


    Private Sub ProcessAction(ByRef action As String, ByRef index As Integer, ByRef conType As String)

        ' "0" marks a download under way and fetches the row at the given index. "1" to "4"
        ' postpone the matching reminder by 1, 3, 7 or 30 days, and any other action does nothing.
        If "0" = action Then
            updating = True
            GetUpdates(index)
        ElseIf "1" = action Then
            ' conType picks the registry key: CANP is present Canadian data, CANF is future
            ' Canadian data, and the value from Le("US") is US data.
            If conType = "CANP" Then
                gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress", "NextPresentCanDataCheck", Date.Today.AddDays(1).ToString("yyyy-MM-dd"))
            ElseIf conType = "CANF" Then
                gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress", "NextFutureCanDataCheck", Date.Today.AddDays(1).ToString("yyyy-MM-dd"))
            ElseIf conType = Le("US") Then
                gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress", "NextUsDataCheck", Date.Today.AddDays(1).ToString("yyyy-MM-dd"))
            End If


        ElseIf "2" = action Then
            If conType = "CANP" Then
                gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress", "NextPresentCanDataCheck", Date.Today.AddDays(3).ToString("yyyy-MM-dd"))
            ElseIf conType = "CANF" Then
                gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress", "NextFutureCanDataCheck", Date.Today.AddDays(3).ToString("yyyy-MM-dd"))
            ElseIf conType = Le("US") Then
                gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress", "NextUsDataCheck", Date.Today.AddDays(3).ToString("yyyy-MM-dd"))
            End If

        ElseIf "3" = action Then
            If conType = "CANP" Then
                gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress", "NextPresentCanDataCheck", Date.Today.AddDays(7).ToString("yyyy-MM-dd"))
            ElseIf conType = "CANF" Then
                gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress", "NextFutureCanDataCheck", Date.Today.AddDays(7).ToString("yyyy-MM-dd"))
            ElseIf conType = Le("US") Then
                gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress", "NextUsDataCheck", Date.Today.AddDays(7).ToString("yyyy-MM-dd"))
            End If
        ElseIf "4" = action Then
            If conType = "CANP" Then
                gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress", "NextPresentCanDataCheck", Date.Today.AddDays(30).ToString("yyyy-MM-dd"))
            ElseIf conType = "CANF" Then
                gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress", "NextFutureCanDataCheck", Date.Today.AddDays(30).ToString("yyyy-MM-dd"))
            ElseIf conType = Le("US") Then
                gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress", "NextUsDataCheck", Date.Today.AddDays(30).ToString("yyyy-MM-dd"))
            End If
        End If

    End Sub

    Private Sub ShowBeforeWindows7Warning()
        ' Warns when the major version is below 6, or when it is 6 with a minor version below 1.
        ' For example, 6.0 warns, while 6.1 and 10.0 do not.
        If 6 > Environment.OSVersion.Version.Major OrElse (6 = Environment.OSVersion.Version.Major AndAlso 1 > Environment.OSVersion.Version.Minor) Then

            IAddressMessage(Nothing, MessageType.mtInformation, Lt("iAddress has detected your Operating System is") & ": " & My.Computer.Info.OSFullName & "." & Environment.NewLine &
                       Lt("Due to evolving technology and the limitations of older operating systems, iAddress will no longer be supporting Windows versions prior to Windows 7 as of May 31st, 2022.") & Environment.NewLine &
                       Lt("This will allow us to take advantage of newer technology and provide new features such as support for Excel 2007/2010 files (.xlsx).") & Environment.NewLine, Lt("Operating System Out of Date"))

        End If
    End Sub

    Public Function CheckLicenseAgreementDates(ByVal loginType As Integer) As Boolean

        Try

            Dim lReturnValue As String
            ' The first reply is fetched with the user's credentials and the second without them.
            ' Each must be exactly 10 characters long, or the function returns False.
            Using wc As New WebClientEx()
                wc.AddParameters({"action=LICENSEDATE"}, GetUserPasswordScodeArray())
                lReturnValue = wc.Post(C.SERVER_SASWL_URL, "AccountWL", wc.GetParameters, False)
                If 10 <> Len(lReturnValue) Then
                    Return False
                End If
                wc.ClearParameters()
                wc.AddParameters({"action=LICENSEDATE"})
                Dim lReturnDate As String = wc.Post(C.SERVER_SASWL_URL, "AccountWL", wc.GetParameters, False)
                If 10 <> Len(lReturnDate) Then
                    Return False
                End If
                ' When the second date is still after today and the first reply is not all zeros,
                ' the function returns True without prompting.
                If DateDiff("d", Now.Date, CDate(lReturnDate)) > 0 And lReturnValue <> "0000-00-00" Then
                    Return True
                End If

                ' An all-zero first reply is replaced by a fixed early date, so the later
                ' comparison treats the agreement as not yet accepted.
                If lReturnValue = "0000-00-00" Then lReturnValue = "1985-10-26"
                ' When the second date is later than the first, non-automation users must accept
                ' the agreement form. Today's date is then posted, and any reply other than
                ' SUCCESS returns False.
                If DateDiff("d", CDate(lReturnValue), CDate(lReturnDate)) > 0 Then
                    Using frm As New FormLicenseAgreement2

                        If loginType <> FLGSecurity.AutomationMode.Valid AndAlso Not frm.ReadLicenseAgreement() Then
                            Return False
                        End If
                        wc.ClearParameters()
                        wc.AddParameters({"action=LICENSEDATE", "license=" & Format(Now(), "yyyy-MM-dd")}, GetUserPasswordScodeArray())
                        Dim ret1 As String = wc.Post(C.SERVER_SASWL_URL, "AccountWL", wc.GetParameters, False)
                        If ret1 <> "SUCCESS" Then
                            Return False
                        End If
                    End Using 'frm

                End If


            End Using 'wc
        Catch ex As Exception
            ' Exceptions are only logged, and the function then falls through to True.
            D.FileLog("Subscription.log", ex)
        End Try

        Return True
    End Function


    Private Function CheckEngineState() As Integer
        Dim workPath As String = GetWorkPath(String.Empty)
        ' Each probe writes an empty resource file under a unique name in the work path, opens it,
        ' and deletes it in Finally.
        Dim databaseFile As String = GenerateUniqueFileName(workPath, Le(".xlsx"))

        Dim isOK As Boolean = False
        Dim is32Bit As Boolean = False
        Dim db As DBADO = Nothing


        ' try XLSX
        Try
            If File.Exists(databaseFile) Then
                File.Delete(databaseFile)
            End If
            File.WriteAllBytes(databaseFile, My.Resources.EmptyXLSX)


            ' The XLSX file must open through DBOLE and then through DBADO. An exception in either
            ' open clears isOK, even after DBOLE succeeded.
            Using d = New DBOLE(databaseFile, DBOLE.DatabaseTypeEnum.ExcelXLSX, DBOLE.OpenModeEnum.READ, False, String.Empty) ' share = false
                If d.IsOpen() Then
                    isOK = True
                End If
            End Using
            db = DBADO.OpenDatabase(databaseFile, DBADO.DatabaseTypeEnum.ExcelXLSX, False, String.Empty)
        Catch ex As Exception
            isOK = False
        Finally
            If db IsNot Nothing Then
                db.Close()
                db = Nothing
            End If
            If File.Exists(databaseFile) Then
                File.Delete(databaseFile)
            End If
        End Try
        ' The ACCDB probe runs only after XLSX passed, and its result decides isOK.
        If isOK Then
            ' try ACCDB
            databaseFile = GenerateUniqueFileName(GetWorkPath(String.Empty), Le(".accdb"))

            Try
                If File.Exists(databaseFile) Then
                    File.Delete(databaseFile)
                End If
                File.WriteAllBytes(databaseFile, My.Resources.EmptyACCDB)

                Using d As New DBOLE(databaseFile, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READ, False, String.Empty) ' share = false
                    If d.IsOpen() Then
                        isOK = True
                    Else
                        isOK = False
                    End If
                End Using
            Catch ex As Exception
                isOK = False
            Finally
                If File.Exists(databaseFile) Then
                    File.Delete(databaseFile)
                End If
            End Try
        End If

        ' When the 64-bit probes fail, the XLS probe is tried, and the MDB probe runs only if XLS
        ' opened. An exception in either clears is32Bit.
        If Not isOK Then
            ' try XLS
            databaseFile = GenerateUniqueFileName(GetWorkPath(String.Empty), Le(".xls"))

            Try
                If File.Exists(databaseFile) Then
                    File.Delete(databaseFile)
                End If
                File.WriteAllBytes(databaseFile, My.Resources.EmptyXLS)

                Using d = New DBOLE(databaseFile, DBOLE.DatabaseTypeEnum.ExcelOld, DBOLE.OpenModeEnum.READ, False, String.Empty) ' share = false
                    If d.IsOpen() Then
                        is32Bit = True
                    End If
                End Using
            Catch ex As Exception
                is32Bit = False
            Finally
                If File.Exists(databaseFile) Then
                    File.Delete(databaseFile)
                End If
            End Try
            If is32Bit Then
                ' try MDB
                databaseFile = GenerateUniqueFileName(GetWorkPath(String.Empty), Le(".mdb"))

                Try
                    If File.Exists(databaseFile) Then
                        File.Delete(databaseFile)
                    End If
                    File.WriteAllBytes(databaseFile, My.Resources.EmptyMDB)

                    Using d = New DBOLE(databaseFile, DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ, False, String.Empty) ' share = false
                        If d.IsOpen() Then
                            is32Bit = True
                        End If
                    End Using
                Catch ex As Exception
                    is32Bit = False
                Finally
                    If File.Exists(databaseFile) Then
                        File.Delete(databaseFile)
                    End If
                End Try
            End If
        End If

        ' Returns 64 when XLSX and ACCDB both opened, 32 when only the older formats did, and 0
        ' otherwise.
        If isOK Then
            Return 64
        ElseIf is32Bit Then
            Return 32
        End If
        Return 0
    End Function


    Private Function CheckAndClaimSubscriptions() As Boolean

        Dim result As String = String.Empty

        Try
            Using wc As New WebClientEx()
                ' The VALID action is posted with the user's credentials.
                wc.AddParameters({"action=VALID"}, GetUserPasswordScodeArray())

                result = wc.Post(C.SERVER_SASWL_URL, "ClaimSubscription", wc.GetParameters, False)
            End Using

            ' An empty reply opens the claim form. The function returns True if one subscription
            ' could be claimed, and otherwise returns the result of the full claim dialog.
            If String.IsNullOrWhiteSpace(result) Then
                Using frm As New FormClaimManager()

                    If frm.ClaimOneSubscription() Then
                        Return True
                    End If

                    Return frm.ClaimSubscriptions(Nothing)
                End Using
            ElseIf result.Contains("|") OrElse
                IsNumericDigitsOnly(result) Then

                Return True
            Else
                MsgBox(Lt("Failed to check for valid subscriptions:") & vbCrLf & result, MsgBoxStyle.OkOnly, "iAddress™")
                Return False
            End If
        Catch ex As Exception
            ' Exceptions are logged to Startup.log, and the function returns False.
            D.FileLog("Startup.log", ex)
        End Try

        Return False
    End Function

End Module
