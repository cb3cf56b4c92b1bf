Imports System.IO
Imports System.Windows.Forms
Imports iAddress
Imports Xunit

''' <summary>
''' Printing from the main window's menus on the printer's stand-in, the default PDF queue, whose
''' pages come out as PDF files in the printing account's home folder (~/PDF): the list's Windows
''' labels and DOS labels, and the Canadian sort's reports.
''' </summary>
Public Class PrintTests
    Inherits MenuJob

    Private Const AddList As String = "CREATE TABLE addlist ([iAddressID] AUTOINCREMENT PRIMARY KEY, [LISTORDER] integer, [NAME1] varchar(60), [ADD] varchar(60), [ADD2] varchar(60), [CITY] varchar(60), [PROV] varchar(2), [PC] varchar(7), [BAGBUN] varchar(20), [DMC] varchar(20), [Valid] varchar(1))"
    Private Const Ella As String = "INSERT INTO addlist ([LISTORDER],[NAME1],[ADD],[ADD2],[CITY],[PROV],[PC],[Valid]) VALUES (1,'ELLA FOX','500 BANK ST','','OTTAWA','ON','K2P 1Y6','V')"
    Private Const Guy As String = "INSERT INTO addlist ([LISTORDER],[NAME1],[ADD],[ADD2],[CITY],[PROV],[PC],[Valid]) VALUES (2,'GUY ROY','31 RUE KING','APP 4','SHERBROOKE','QC','J1H 1N9','V')"

    ''' <summary>The folder of the printed pages: PDF in the home folder of the account (not $HOME).</summary>
    Private Shared ReadOnly Pages As String = Path.Combine(File.ReadLines("/etc/passwd").First(Function(l) l.StartsWith(Environment.UserName & ":")).Split(":"c)(5), "PDF")

    ''' <summary>The text of each print job that the job makes (as many as expected), read back with pdftotext.</summary>
    Private Function Printed(expected As Integer, job As Action) As List(Of String)
        Dim before As New HashSet(Of String)(If(Directory.Exists(Pages), Directory.GetFiles(Pages, "*.pdf"), {}))
        job()
        Dim made As String() = {}
        Dim until As Date = Now.AddSeconds(30)
        While made.Length < expected AndAlso Now < until
            Threading.Thread.Sleep(500)
            made = If(Directory.Exists(Pages), Directory.GetFiles(Pages, "*.pdf").Where(Function(f) Not before.Contains(f)).ToArray(), {})
        End While
        ' The queue writes its file in one go once the job is done.
        Threading.Thread.Sleep(1000)
        Dim texts As New List(Of String)
        For Each pdf As String In made
            Using pdftotext As Process = Process.Start(New ProcessStartInfo("pdftotext", "-layout """ & pdf & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True})
                texts.Add(pdftotext.StandardOutput.ReadToEnd())
                pdftotext.WaitForExit()
            End Using
            File.Delete(pdf)
        Next
        Return texts
    End Function

    ''' <summary>
    ''' Prints the job's Windows labels: the labels' form prints once its Load has drawn the first page, the
    ''' printing form is clicked by clickPrint; the labels' form is closed when that is done.
    ''' </summary>
    Private Function PrintWindowsLabels(main As FormMainMenu2, clickPrint As Action(Of FormWindowsPrint2)) As List(Of String)
        Dim started As Boolean = False
        Dim clicked As New HashSet(Of Form)
        Dim seen As New HashSet(Of Form)
        Script = Function(f)
                     Dim labels = TryCast(f, FormWindowsLabels2)
                     If labels IsNot Nothing Then
                         If seen.Add(labels) OrElse CBool(GetType(FormWindowsLabels2).GetField("formLoading", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(labels)) Then
                         ElseIf Not started Then
                             started = True
                             labels.BeginInvoke(New Action(AddressOf labels.cmdPrint.PerformClick))
                         ElseIf clicked.Count > 0 AndAlso Not clicked.First.Visible Then
                             labels.Close()
                         End If
                         Return True
                     End If
                     Dim print = TryCast(f, FormWindowsPrint2)
                     If print Is Nothing OrElse Not clicked.Add(print) Then Return print IsNot Nothing
                     print.BeginInvoke(New Action(Sub() clickPrint(print)))
                     Return True
                 End Function
        Return Printed(1, Sub() Click(main.mnuWindowsPrint))
    End Function

    <Fact>
    Public Sub WindowsLabelsPrintTheRecordsNamesAndAddresses()
        Dim main = OpenJob("CA_DB", AddList, Ella, Guy)
        ' The printing form prints all records.
        Dim text As String = PrintWindowsLabels(main, Sub(print) print.cmdPrint.PerformClick()).Single()

        ' Both records on the first sheet, each on its lines.
        Assert.Matches("ELLA FOX +GUY ROY\s+500 BANK ST +31 RUE KING\s+OTTAWA ON K2P 1Y6 +APP 4\s+SHERBROOKE QC J1H 1N9", text)
        Assert.Empty(Messages)
    End Sub

    ''' <summary>A start box that the user cleared prints from the first record.</summary>
    <Fact>
    Public Sub WindowsLabelsWithTheStartBoxClearedPrintFromTheFirstRecord()
        Dim main = OpenJob("CA_DB", AddList, Ella, Guy)
        ' A click that throws is noted and closes the printing form.
        Dim texts As List(Of String) = PrintWindowsLabels(main, Sub(print)
                                                                    print.txtStart.Text = ""
                                                                    Try
                                                                        print.cmdPrint.PerformClick()
                                                                    Catch ex As Exception
                                                                        Messages.Add(ex.Message)
                                                                        print.Close()
                                                                    End Try
                                                                End Sub)

        Assert.Empty(Messages)
        Assert.Matches("ELLA FOX +GUY ROY", texts.Single())
    End Sub

    ''' <summary>
    ''' Printing the validation report while the company has no name asks for it and waits on the
    ''' company's form until the user closes it.
    ''' </summary>
    <Fact>
    Public Sub ValidationReportPrintWithoutACompanyNameWaitsOnTheCompanyForm()
        Dim main = OpenJob("CA_DB", AddList, Ella)
        Dim clicked As Boolean = False
        Dim done As Boolean = False
        Dim company As Form = Nothing
        Script = Function(f)
                     Dim customers = TryCast(f, FormCustomerData2)
                     If customers IsNot Nothing Then
                         company = customers
                         customers.BeginInvoke(New Action(AddressOf customers.Close))
                         Return True
                     End If
                     Dim report = TryCast(f, FormValidationReport2)
                     If report Is Nothing Then Return False
                     If Not clicked Then
                         clicked = True
                         report.BeginInvoke(New Action(Sub()
                                                           report.cmdPrint.PerformClick()
                                                           done = True
                                                       End Sub))
                     ElseIf done Then
                         report.Close()
                     End If
                     Return True
                 End Function
        Click(main.mnuValidationReport)

        Assert.Equal("Please enter a customer name", Messages.First())
        Assert.NotNull(company)
    End Sub

    ''' <summary>
    ''' The character set chosen on the printer's form, ANSI (code page 1252) or OEM (437), is the
    ''' file's; printed in reverse, the labels still hold every record down to the first.
    ''' </summary>
    <Theory>
    <InlineData(False, 1252, False)>
    <InlineData(True, 437, True)>
    Public Sub DosLabelsSavedToAFileHoldTheRecords(oem As Boolean, codePage As Integer, reverse As Boolean)
        Dim main = OpenJob("CA_DB", AddList, Ella, Guy.Replace("GUY ROY", "René ROY"))
        ' The labels' form prints; the printer's form saves the labels to the file that its dialog gets.
        Dim clicked As New List(Of Form)
        Script = Function(f)
                     ' A message is answered by its default button (and kept in Messages).
                     If TypeOf f IsNot FormDOSLabels2 AndAlso TypeOf f IsNot FormDOSPrint2 Then Return False
                     If clicked.Contains(f) Then
                         If TypeOf f Is FormDOSLabels2 AndAlso clicked.Count > 1 AndAlso Not clicked.Last.Visible Then f.Close()
                         Return True
                     End If
                     clicked.Add(f)
                     If TypeOf f Is FormDOSPrint2 Then
                         DirectCast(f.Controls.Find(If(oem, "optOem", "optAnsi"), True).First(), RadioButton).Checked = True
                         DirectCast(f.Controls.Find(If(reverse, "optReverse", "optForward"), True).First(), RadioButton).Checked = True
                     End If
                     Dim b As Control = f.Controls.Find(If(TypeOf f Is FormDOSPrint2, "cmdSaveFile", "cmdPrint"), True).First()
                     f.BeginInvoke(New Action(AddressOf DirectCast(b, Button).PerformClick))
                     Return True
                 End Function
        Dim labels As String = Path.Combine(Root, "labels.txt")
        Paths.Enqueue(labels)
        Click(main.mnuDOSPrint)

        Dim text As String = System.Text.Encoding.GetEncoding(codePage).GetString(File.ReadAllBytes(labels))
        Assert.Contains("ELLA FOX" & Environment.NewLine & "500 BANK ST" & Environment.NewLine & "OTTAWA ON  K2P 1Y6", text)
        Assert.Contains("René ROY" & Environment.NewLine & "31 RUE KING", text)
        Assert.Contains("SHERBROOKE QC  J1H 1N9", text)
        Assert.Empty(Messages)
    End Sub

    ''' <summary>
    ''' On a label narrower than the city, province and postal code, that line is cut to the
    ''' label's width and the postal code kept whole. Saved over a longer file, they leave nothing
    ''' of its old text.
    ''' </summary>
    <Theory>
    <InlineData(12, "O O K2P 1Y6")>
    <InlineData(8, "K2P 1Y6")>
    Public Sub DosLabelsCutThePostalCodesLineToTheLabelWidth(width As Integer, line As String)
        Dim main = OpenJob("CA_DB", AddList, Ella)
        Dim clicked As New List(Of Form)
        Script = Function(f)
                     If TypeOf f IsNot FormDOSLabels2 AndAlso TypeOf f IsNot FormDOSPrint2 Then Return False
                     If clicked.Contains(f) Then
                         If TypeOf f Is FormDOSLabels2 AndAlso clicked.Count > 1 AndAlso Not clicked.Last.Visible Then f.Close()
                         Return True
                     End If
                     clicked.Add(f)
                     If TypeOf f Is FormDOSLabels2 Then f.Controls.Find("txtLabelWidth", True).First().Text = CStr(width)
                     Dim b As Control = f.Controls.Find(If(TypeOf f Is FormDOSPrint2, "cmdSaveFile", "cmdPrint"), True).First()
                     f.BeginInvoke(New Action(AddressOf DirectCast(b, Button).PerformClick))
                     Return True
                 End Function
        Dim labels As String = Path.Combine(Root, "labels.txt")
        File.WriteAllText(labels, New String("~"c, 5000))
        ' The question whether to overwrite it is answered Yes.
        Paths.Enqueue(labels)
        Click(main.mnuDOSPrint)

        Assert.Contains(Environment.NewLine & line & Environment.NewLine, File.ReadAllText(labels))
        Assert.Contains("ELLA FOX", File.ReadAllText(labels))
        Assert.DoesNotContain("~~~", File.ReadAllText(labels))
    End Sub

    ''' <summary>
    ''' DOS labels printed with no printer chosen (none installed) end in the printing form's
    ''' message; nothing is sent on.
    ''' </summary>
    <Fact>
    Public Sub DosLabelsPrintedWithNoPrinterChosenEndInAMessage()
        Dim main = OpenJob("CA_DB", AddList, Ella)
        Dim clicked As New List(Of Form)
        Dim thrown As Exception = Nothing
        Script = Function(f)
                     If TypeOf f IsNot FormDOSLabels2 AndAlso TypeOf f IsNot FormDOSPrint2 Then Return False
                     If clicked.Contains(f) Then
                         If TypeOf f Is FormDOSLabels2 AndAlso clicked.Count > 1 AndAlso Not clicked.Last.Visible Then f.Close()
                         Return True
                     End If
                     clicked.Add(f)
                     Dim print = TryCast(f, FormDOSPrint2)
                     If print Is Nothing Then
                         f.BeginInvoke(New Action(AddressOf DirectCast(f, FormDOSLabels2).cmdPrint.PerformClick))
                         Return True
                     End If
                     print.lstPrinters.SelectedIndex = -1
                     print.BeginInvoke(New Action(Sub()
                                                      Try
                                                          print.cmdPrint.PerformClick()
                                                      Catch ex As Exception
                                                          thrown = ex
                                                          print.Close()
                                                      End Try
                                                  End Sub))
                     Return True
                 End Function
        Click(main.mnuDOSPrint)

        Assert.Null(thrown)
        Assert.Contains(Messages, Function(m) m.Contains("Please check the status of your printer"))
    End Sub

    <Fact>
    Public Sub PresortPrintAllReportsPrintsTheCanadianSortsReports()
        ' One container of one bundle on one pallet, as the Canadian sort leaves them in the job file.
        Dim main = OpenJob("CA_DB", "CREATE TABLE addlist ([iAddressID] AUTOINCREMENT PRIMARY KEY, [PC] varchar(7))",
            "create table BUNDLE(MONOPAL int, CONTAIN int, bundle int, unique_bundle int PRIMARY KEY, [count] int, THICKNESS double, BUNTYPE varchar(10), WALK varchar(4), PC varchar(6), CITY varchar(60), PROV varchar(2), DFN varchar(28), RATE_CODE char(1), SERV_DESCRIPT varchar(5), SERVICE_OPTION varchar(60), LINE1 varchar(60), LINE2 varchar(60), BAGBUN varchar(60), restructure int)",
            "insert into BUNDLE values ('1','1','1','1','12','60','LCD','','M5V2T6','TORONTO','ON','STN A','1','LCD','Letter Carrier Direct','','','','0')",
            "create table BAG (CONTAIN int, MONOPAL int, FieldType varchar(10), PROV varchar(20), PC varchar(6), line1 varchar(60), line2 varchar(60), line3 varchar(60), TotalBundle int, TotalPieces int, TotalWeight double, percentFull double, Mailing int, DepositDate datetime, Sequence int, BARCODE varchar(29),ServiceOptionEN varchar(60), ServiceOptionFR varchar(60), DEPOTPC varchar(6), BARCODE2D varchar(64), FIRSTPC varchar(6), LASTPC varchar(6))",
            "insert into BAG values ('1','1','LCD','ON','M5V1J0','TORONTO STN A','TORONTO ON','','1','12','0.6','40','1','2026-12-15','1','0000123456789012345678901','Letter Carrier Direct','Facteur direct','M5V1J0','0000123456789012345678901','M4C1A1','M5V2T6')",
            "create table PALLET(MONOPAL int, FieldType varchar(10), Prov varchar(20), PC varchar(6), RoutingInfo varchar(60), Mailing int, DepositDate datetime, Sequence int, BARCODE varchar(29), TotalContainers int, TotalBundles int, TotalPieces int, ServiceOption varchar(60), ServiceName varchar(60), ServiceOptionFR varchar(60), ServiceNameFR varchar(60), BARCODE2D varchar(64), Line2 varchar(60), Line3 varchar(60), FirstPC varchar(6), LastPC varchar(6))",
            "insert into PALLET values ('1','LCD','ON','M5V1J0','TORONTO','1','2026-12-15','1','0000123456789012345678902','1','1','12','LCD','Letter Carrier Direct','FD','Facteur direct','0000123456789012345678902','TORONTO STN A','TORONTO ON','M4C1A1','M5V2T6')")
        ImpFile.CASortOptions = New CASortOptions With {.sortType = "Address Admail Machineable", .mailSize = "STANDARD", .officeOfDeposit = "TORONTO ON", .officeOfDepositPC = "M5V1J0"}
        ImpFile.mailOnBeHalf = New Customer
        ImpFile.mailingDate = #12/15/2026#
        ' The printer's form prints on the printer that it offers first.
        Dim chosen As Boolean = False
        Script = Function(f)
                     Dim printer = TryCast(f, FormPrinterSelect)
                     If printer Is Nothing OrElse chosen Then Return printer IsNot Nothing
                     chosen = True
                     printer.BeginInvoke(New Action(AddressOf printer.cmdPrint.PerformClick))
                     Return True
                 End Function
        Dim reports As String = String.Join(vbFormFeed, Printed(3, Sub() Click(main.mnuPrintAllReports)))

        Assert.Matches("Delivery Office Volume Summary[\s\S]*STN A +ON +12 +1", reports.Replace(ChrW(&HFB03), "ffi"))
        Assert.Matches("Statement of Mailing[\s\S]*TORONTO ON", reports)
        Assert.Matches("Container and Bundle Report[\s\S]*Container\(1\) TORONTO ON Pieces: 12", reports)
        Assert.Empty(Messages)
    End Sub

    ''' <summary>The dupes' report whose print dialog is cancelled is not printed.</summary>
    <Fact>
    Public Sub DupeReportCancelledInThePrintDialogIsNotPrinted()
        Using cancel As New Timer With {.Interval = 250}
            AddHandler cancel.Tick, Sub() Application.OpenForms.Cast(Of Form).Where(Function(f) f.Modal AndAlso f.CancelButton IsNot Nothing).ToList().ForEach(Sub(f) f.CancelButton.PerformClick())
            cancel.Start()
            Assert.Empty(Printed(1, Sub() PrintDupeReport(2, 1, 1, 0, New DupeOptions)))
        End Using
    End Sub

    ''' <summary>A graphic analysis report longer than a page prints all its lines, page after page.</summary>
    <Fact>
    Public Sub GraphicAnalysisReportLongerThanAPagePrintsAllItsLines()
        Dim report As String = String.Join(Environment.NewLine, Enumerable.Range(1, 150).Select(Function(i) "Line " & i))
        Dim chosen, clicked, done As Boolean
        Script = Function(f)
                     Dim printer = TryCast(f, FormPrinterSelect)
                     If printer IsNot Nothing Then
                         If Not chosen Then printer.BeginInvoke(New Action(AddressOf printer.cmdPrint.PerformClick))
                         chosen = True
                         Return True
                     End If
                     Dim analysis = TryCast(f, FormGraphicAnalysis2)
                     If analysis Is Nothing Then Return False
                     If Not clicked Then
                         clicked = True
                         analysis.BeginInvoke(New Action(Sub()
                                                             analysis.cmdPrint.PerformClick()
                                                             done = True
                                                         End Sub))
                     ElseIf done Then
                         ' Under Mono the window stays disabled after the printer's dialog, and a disabled window ignores Close.
                         analysis.DialogResult = DialogResult.Cancel
                     End If
                     Return True
                 End Function
        Dim main As Form = GetFormMainMenu()
        Dim text As String = Printed(1, Sub() Answering(Sub() GetFormGraphicAnalysis().ShowReport(main, report))).Single()

        For i As Integer = 1 To 150
            Assert.Matches("(?m)^\s*Line " & i & "\s*$", text)
        Next
    End Sub

End Class
