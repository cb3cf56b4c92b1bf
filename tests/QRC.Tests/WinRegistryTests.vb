' Checks that a password saved through SaveBCGPassword is not written in clear to the registry
' cache file, yet reads back, and that a value stored earlier in clear still reads back too.
Imports System.IO
Imports Xunit

Public Class WinRegistryTests

    <Fact>
    Public Sub TheBCGPasswordIsKeptOutOfTheCacheFileAndStillReadsBack()
        Dim reg As New WinRegistry()
        Directory.CreateDirectory(Path.GetDirectoryName(reg.GetRegistryFilePath()))
        ' As saved before: in clear, which still reads.
        reg.WriteRegistryKey(WinRegistry.HKEY_CURRENT_USER_STR & WinRegistry.SECTION_USERPATH, WinRegistry.BCG_PASSWORD, "Old12345")
        Assert.Equal("Old12345", New WinRegistry().GetBCGPassword())
        reg.SaveBCGPassword("Pass1234")
        ' The whole cache file is read as text, so the new password must not appear anywhere in
        ' it.
        Assert.DoesNotContain("Pass1234", File.ReadAllText(reg.GetRegistryFilePath()))
        Assert.Equal("Pass1234", New WinRegistry().GetBCGPassword())
    End Sub

End Class
