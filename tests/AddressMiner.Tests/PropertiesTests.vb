Imports System.IO
Imports Xunit

Public Class PropertiesTests

    <Fact>
    Public Sub LoadReadsKeyValueLinesAndSkipsCommentsAndBlankLines()
        Dim p As New Properties
        Using sr As New StreamReader(New MemoryStream(Text.Encoding.ASCII.GetBytes("# comment" & vbCrLf & vbCrLf & "Input=c:\list.csv" & vbCrLf & "NoEquals" & vbCrLf & "Fields=5" & vbCrLf)))
            p.load(sr)
        End Using
        Assert.Equal("c:\list.csv", p.GetProperty("Input"))
        Assert.Equal("5", p.GetProperty("Fields", "0"))
        Assert.Equal("", p.GetProperty("NoEquals"))
        Assert.Equal("dflt", p.GetProperty("Missing", "dflt"))
    End Sub

    <Fact>
    Public Sub LoadKeepsValuesWithAnEqualsSignAndReadsOnPastARepeatedKey()
        Dim p As New Properties
        Using sr As New StreamReader(New MemoryStream(Text.Encoding.ASCII.GetBytes("Url=http://host/a?b=c" & vbCrLf & "Fields=5" & vbCrLf & "Fields=6" & vbCrLf & "After=1" & vbCrLf)))
            p.load(sr)
        End Using
        Assert.Equal("http://host/a?b=c", p.GetProperty("Url"))
        Assert.Equal("6", p.GetProperty("Fields"))
        Assert.Equal("1", p.GetProperty("After"))
    End Sub

End Class
