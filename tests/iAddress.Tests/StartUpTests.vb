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

End Class
