Imports System.IO
Imports System.Windows.Forms
Imports Xunit

Public Class AddressMinerJobTests

    ' Answers the component's own dialogs (the text-layout question, a message box) with their
    ' default button, as a user pressing Enter would.
    Private Shared Sub PressDefaultButtons(sender As Object, e As EventArgs)
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If f.Modal AndAlso f.AcceptButton IsNot Nothing Then f.AcceptButton.PerformClick()
        Next
    End Sub

    Private Shared Function NewFolder() As String
        Dim folder As String = Path.Combine(Path.GetTempPath(), "admtest" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(folder)
        ' The component starts only where a postal data set is found.
        modSettings.forceCurrentDataPath = folder
        File.WriteAllBytes(Path.Combine(folder, "smpostal.mdb"), New Byte() {})
        Return folder
    End Function

    <Fact>
    Public Sub RunMinesTheAddressesIntoTheWorkFileAndRejectsTheRest()
        Dim folder As String = NewFolder()
        Dim input As String = Path.Combine(folder, "list.csv")
        Dim reject As String = Path.Combine(folder, "list.rej.csv")
        ' A header, a good line, a line quoted as one field, and a short line without an address.
        File.WriteAllLines(input, {"Customer,Street,Town,Postal",
                                   """John Smith"",""123 Main St"",""Toronto ON"",""M5V 2T6""",
                                   """Jim Beam, 77 Queen St, Kingston ON K7L 3N6""",
                                   "Short line"})
        Dim xml As String = "<adm><input_file>" & input & "</input_file><reject_file>" & reject & "</reject_file>" &
                            "<fields_pre>0</fields_pre><fields_post>0</fields_post></adm>"

        Dim answer As New Timer With {.Interval = 200}
        AddHandler answer.Tick, AddressOf PressDefaultButtons
        answer.Start()
        Dim result As String = New ADMMain().Run("mid(ret,2)", New Label, New ProgressBar, New Button, xml)
        answer.Stop()

        Assert.StartsWith("1", result)
        Using db As New DBOLE(result.Substring(1), DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READ, False, "")
            Dim dt As DataTable = db.GetDataTable("select * from addlist order by ADM_ID")
            Assert.Equal(2, dt.Rows.Count)
            Assert.Equal("F", dt.Rows(0)("ADM_RECORD_STATE"))
            Assert.Equal("123 Main St", dt.Rows(0)("ADM_ADDRESS1"))
            Assert.Equal("Toronto", dt.Rows(0)("ADM_CITY"))
            Assert.Equal("ON", dt.Rows(0)("ADM_PROVINCE"))
            Assert.Equal("M5V2T6", dt.Rows(0)("ADM_POSTALCODE"))
            Assert.Equal("Kingston", dt.Rows(1)("ADM_CITY"))
            Assert.Equal("K7L3N6", dt.Rows(1)("ADM_POSTALCODE"))
        End Using
        Assert.Equal({"""Customer"",""Street"",""Town"",""Postal""", """Short line"","""","""","""""}, File.ReadAllLines(reject))
    End Sub

    <Fact>
    Public Sub RunKeepsEveryLabelOfAFormFeedLabelFileLongerThanOneReadWithABlankPage()
        Dim folder As String = NewFolder()
        Dim input As String = Path.Combine(folder, "labels.txt")
        ' 500 labels of 43 characters: one of them crosses the end of the first 20480-character read.
        ' A blank page (a second form feed) follows the first label.
        Dim label As String = "Jim Beam" & vbCrLf & "77 Queen St" & vbCrLf & "Kingston ON K7L 3N6" & Chr(12)
        File.WriteAllText(input, label & Chr(12) & String.Concat(Enumerable.Repeat(label, 499)))
        Dim xml As String = "<adm><input_file>" & input & "</input_file><reject_file>" & Path.Combine(folder, "labels.rej") & "</reject_file>" &
                            "<label_file>Y</label_file><label_type>2</label_type></adm>"

        Dim answer As New Timer With {.Interval = 200}
        AddHandler answer.Tick, AddressOf PressDefaultButtons
        answer.Start()
        Dim result As String = New ADMMain().Run("mid(ret,2)", New Label, New ProgressBar, New Button, xml)
        answer.Stop()

        Assert.StartsWith("1", result)
        Using db As New DBOLE(result.Substring(1), DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READ, False, "")
            Dim names As List(Of String) = db.GetDataTable("select F12 from addlist").Rows.Cast(Of DataRow).Select(Function(r) CStr(r("F12"))).ToList()
            Assert.Equal(500, names.Count)
            Assert.All(names, Sub(n) Assert.Equal("Jim Beam", n))
        End Using
    End Sub

    <Fact>
    Public Sub FixUncorrectableFindsPostalCodeProvinceCityAndAddressLine()
        NewFolder()
        ' The city is cut from the field that holds the province; the address line is the first
        ' field with a number and a street type.
        Assert.Equal("123 Main St||Toronto|ON|M5V2T6", modFixCSV.fixUncorrectable("John Smith|123 Main St|Toronto ON|M5V 2T6"))
        Assert.Equal("PO Box 12||Halifax|NS|B3H1A1", modFixCSV.fixUncorrectable("Bob Ray|PO Box 12|Halifax NS  B3H 1A1"))
        ' No postal code: nothing is mined and the record is rejected.
        Assert.Equal("", modFixCSV.fixUncorrectable("Jane Doe|45 King St W|Ottawa ON"))
    End Sub

    <Fact>
    Public Sub LoadXMLPassesOverACommentInTheConfiguration()
        Dim cfg As New AutoJob
        Assert.True(cfg.loadXML("<adm><!-- saved by the wizard --><input_file>list.csv</input_file></adm>"))
        Assert.Equal("list.csv", cfg.inputFile.file)
    End Sub

    <Fact>
    Public Sub RunAsksBeforeOverwritingAnExistingRejectFile()
        Dim folder As String = NewFolder()
        Dim input As String = Path.Combine(folder, "list.csv")
        Dim reject As String = Path.Combine(folder, "list.rej.csv")
        File.WriteAllLines(input, {"John Smith,123 Main St,Toronto ON,M5V 2T6"})
        File.WriteAllText(reject, "earlier rejects")
        job = New AutoJob
        ' Each dialog that opens is noted and answered No.
        Dim titles As New List(Of String)
        Dim answer As New Timer With {.Interval = 200}
        AddHandler answer.Tick, Sub()
                                    For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                        If f.Modal Then
                                            titles.Add(f.Text)
                                            f.DialogResult = DialogResult.No
                                        End If
                                    Next
                                End Sub
        answer.Start()
        Using f As New frmMain
            f.txtInput.Text = input
            f.txtOutput.Text = reject
            GetType(frmMain).GetMethod("cmdRun_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, {f.cmdRun, EventArgs.Empty})
        End Using
        answer.Stop()

        Assert.Equal({"Overwrite existing output file?"}, titles)
        Assert.Equal("earlier rejects", File.ReadAllText(reject))
    End Sub

End Class
