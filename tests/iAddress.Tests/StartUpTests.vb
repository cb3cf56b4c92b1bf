Imports System.Collections.Generic
Imports Xunit

''' <summary>
''' The first steps of modStartUp.Main: the command line as Main hands it to Settings.ParseCommandLine
''' (the program's own parser), which sets the run modes and keeps what is left as the command.
''' </summary>
Public Class StartUpTests

    Private Shared Function Parse(ParamArray args As String()) As iAddress.Settings
        Dim settings As New iAddress.Settings
        Dim commandLine As New List(Of String) From {"iAddress64.exe"}
        commandLine.AddRange(args)
        Assert.True(settings.ParseCommandLine(commandLine))
        Return settings
    End Function

    <Fact>
    Public Sub SwitchesSetTheRunModesAndTheRestIsTheCommand()
        Dim s = Parse("jobs\monday.cfg", "-quiet", "fast", "-logfile=run.log", "-existingoutput=overwrite", "-J1", "-F2")
        Assert.True(s.quietMode)
        Assert.True(s.fastMode)
        Assert.Equal("run.log", s.logfile)
        Assert.Equal(iAddress.Settings.OutputOption.ooOverwrite, s.existOutputMode)
        Assert.Equal("jobs\monday.cfg -J1 -F2", s.parsedCommandLine)
    End Sub

    <Fact>
    Public Sub WithoutSwitchesTheDefaultsStay()
        Dim s = Parse("jobs\monday.cfg")
        Assert.False(s.quietMode)
        Assert.False(s.fastMode)
        Assert.Equal(iAddress.Settings.OutputOption.ooDatestamp, s.existOutputMode)
        Assert.EndsWith("automate.log", s.logfile)
    End Sub

    <Fact>
    Public Sub AnUnknownExistingOutputModeIsAnErrorAndABadOwnerHandleFailsTheParse()
        Assert.Equal(iAddress.Settings.OutputOption.ooFatalError, Parse("-existingoutput=keep").existOutputMode)
        Dim commandLine As New List(Of String) From {"iAddress64.exe", "-ownerhandle=abc"}
        Assert.False(New iAddress.Settings().ParseCommandLine(commandLine))
    End Sub

    ''' <summary>The settings file as Sub Main upgrades it (Envset.CheckForUpdates): an old file's 2009 sortation template
    ''' is copied whole to 2011, a label template saved under the old form name is kept once under the new one, and the
    ''' file ends at the current version, so the steps do not run again.</summary>
    <Fact>
    Public Sub AnOldSettingsFileIsUpgradedWithItsTemplatesCopiedToTheCurrentVersion()
        Dim file As String = IO.Path.Combine(IO.Path.GetTempPath(), "envset" & Guid.NewGuid.ToString("N") & ".mdb")
        Using env As New iAddress.Envset(file)
            Using db As New iAddress.DBOLE(file, iAddress.DBOLE.DatabaseTypeEnum.Access2000, iAddress.DBOLE.OpenModeEnum.READWRITE)
                db.Execute("INSERT INTO GenericTemplate (TemplateName, FormName, FieldName, theValue, type) VALUES ('Weekly', 'JWiz_frmSortation2009', 'txtFirst', 'A', 0)")
                db.Execute("INSERT INTO GenericTemplate (TemplateName, FormName, FieldName, theValue, type) VALUES ('Weekly', 'JWiz_frmSortation2009', 'txtSecond', 'B', 0)")
                db.Execute("INSERT INTO GenericTemplate (TemplateName, FormName, FieldName, theValue, type) VALUES ('Mine', 'frmLabelOptions', 'chkPathDefault', 'Y', 0)")
            End Using
            env.CheckForUpdates()
        End Using
        Dim copied = iAddress.DBOLE.GetDataTable(file, iAddress.DBOLE.DatabaseTypeEnum.Access2000, iAddress.DBOLE.OpenModeEnum.READ, False, "",
                                                 "SELECT FieldName FROM GenericTemplate WHERE FormName='JWiz_frmSortation2011' ORDER BY FieldName")
        Assert.Equal({"txtFirst", "txtSecond"}, copied.Rows.Cast(Of DataRow).Select(Function(r) r("FieldName").ToString()))
        Dim labels = iAddress.DBOLE.GetDataTable(file, iAddress.DBOLE.DatabaseTypeEnum.Access2000, iAddress.DBOLE.OpenModeEnum.READ, False, "", "SELECT FormName FROM GenericTemplate WHERE TemplateName='Mine'")
        Assert.Equal({"FormLabelOptions"}, labels.Rows.Cast(Of DataRow).Select(Function(r) r("FormName").ToString()))
        Dim version = iAddress.DBOLE.GetDataTable(file, iAddress.DBOLE.DatabaseTypeEnum.Access2000, iAddress.DBOLE.OpenModeEnum.READ, False, "", "SELECT Version FROM Version")
        Assert.Equal(44, Convert.ToInt32(version.Rows(0)("Version")))
    End Sub

    ''' <summary>The settings cache as Main loads it (modSettings.gReg, a WinRegistry): a cache file that another
    ''' instance holds for a moment while this one starts is read once it is free, so the saved settings stay.</summary>
    <Fact>
    Public Sub ASettingsCacheHeldForAMomentByAnotherInstanceIsStillRead()
        Dim saved As New iAddress.WinRegistry()
        saved.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options", "StartUpCheck", "kept")
        Dim starting As Threading.Tasks.Task(Of String)
        Using held As New IO.FileStream(saved.GetRegistryFilePath(), IO.FileMode.Open, IO.FileAccess.ReadWrite, IO.FileShare.None)
            starting = Threading.Tasks.Task.Run(Function() New iAddress.WinRegistry().ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", "StartUpCheck", "", False))
            Threading.Thread.Sleep(1500)
        End Using
        Assert.Equal("kept", starting.Result)
    End Sub

    ''' <summary>A setting saved while another instance holds the cache file for a moment is written once the file is free.</summary>
    <Fact>
    Public Sub ASettingSavedWhileTheCacheIsHeldForAMomentIsKept()
        Dim saving As New iAddress.WinRegistry()
        Dim saved As Threading.Tasks.Task
        Using held As New IO.FileStream(saving.GetRegistryFilePath(), IO.FileMode.Open, IO.FileAccess.ReadWrite, IO.FileShare.None)
            saved = Threading.Tasks.Task.Run(Sub() saving.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options", "StartUpCheck", "saved " & Guid.NewGuid.ToString()))
            Threading.Thread.Sleep(1500)
        End Using
        saved.Wait()
        Assert.Equal(saving.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", "StartUpCheck", "", False),
                     New iAddress.WinRegistry().ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", "StartUpCheck", "", False))
    End Sub

End Class
