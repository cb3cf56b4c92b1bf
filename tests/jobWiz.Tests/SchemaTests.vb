' Writes a tab-separated list that has one 300-character value. It runs the wizard's schema writer
' on that list under WizardDriver, then reads the column types the writer put in schema.ini.
Imports Xunit

''' <summary>The schema.ini that the wizard writes for a delimited list before the text driver reads the list.</summary>
Public Class SchemaTests
    <Fact>
    Public Sub TabSeparatedListKeepsALongValueWhole()
        Dim folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "schema-tab")
        IO.Directory.CreateDirectory(folder)
        ' The 300-character note is longer than 255, the width written for the short name column,
        ' so its column is expected as Memo.
        IO.File.WriteAllText(IO.Path.Combine(folder, "list.txt"), "NAME" & vbTab & "NOTE" & vbCrLf & "Anne Roy" & vbTab & New String("x"c, 300) & vbCrLf)
        Dim create As Reflection.MethodInfo = GetType(jobWiz.member).Assembly.GetType("jobWiz.modSchema").GetMethod("CreateSpecifySchema")
        Call New WizardDriver().Run(Sub() create.Invoke(Nothing, New Object() {"list.txt", folder, True, vbTab, False, "", ""}), 60)

        Dim lines() As String = IO.File.ReadAllLines(IO.Path.Combine(folder, "schema.ini"))
        Assert.Contains("Col1=""NAME"" Text Width 255", lines)
        Assert.Contains("Col2=""NOTE"" Memo", lines)
    End Sub
End Class
