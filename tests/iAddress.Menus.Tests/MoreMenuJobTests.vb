Imports System.IO
Imports iAddress
Imports Xunit

''' <summary>
''' Jobs of the main window that reach another part: the Canadian presort labels (PRILALIX) and the
''' QR campaign codes (QRC), each started by a click on its item.
''' </summary>
Public Class MoreMenuJobTests
    Inherits MenuJob

    <Fact>
    Public Sub PresortCanadianLabelsArePdfsOfTheSortsContainersBundlesAndPallets()
        ' One pallet, one container and two bundles as the Canadian sort leaves them in the job file.
        Dim main = OpenJob("CA_DB", "CREATE TABLE addlist ([iAddressID] AUTOINCREMENT PRIMARY KEY, [PC] varchar(7))",
            "create table BUNDLE(MONOPAL int, CONTAIN int, bundle int, unique_bundle int PRIMARY KEY, [count] int, THICKNESS double, BUNTYPE varchar(10), WALK varchar(4), PC varchar(6), CITY varchar(60), PROV varchar(2), DFN varchar(28), RATE_CODE char(1), SERV_DESCRIPT varchar(5), SERVICE_OPTION varchar(60), LINE1 varchar(60), LINE2 varchar(60), BAGBUN varchar(60), restructure int)",
            "insert into BUNDLE values ('1','1','1','1','12','60','LCD','','M5V2T6','TORONTO','ON','STN A','1','LCD','Letter Carrier Direct','','','','0')",
            "insert into BUNDLE values ('1','1','2','2','9','45','FSA','','M4C','TORONTO','ON','','1','FSA','Forward Sortation Area','','','','0')",
            "create table BAG (CONTAIN int, MONOPAL int, FieldType varchar(10), PROV varchar(20), PC varchar(6), line1 varchar(60), line2 varchar(60), line3 varchar(60), TotalBundle int, TotalPieces int, TotalWeight double, percentFull double, Mailing int, DepositDate datetime, Sequence int, BARCODE varchar(29),ServiceOptionEN varchar(60), ServiceOptionFR varchar(60), DEPOTPC varchar(6), BARCODE2D varchar(64), FIRSTPC varchar(6), LASTPC varchar(6))",
            "insert into BAG values ('1','1','LCD','ON','M5V1J0','TORONTO STN A','TORONTO ON','','2','21','0.6','40','1','2026-12-15','1','0000123456789012345678901','Letter Carrier Direct','Facteur direct','M5V1J0','0000123456789012345678901','M4C1A1','M5V2T6')",
            "create table PALLET(MONOPAL int, FieldType varchar(10), Prov varchar(20), PC varchar(6), RoutingInfo varchar(60), Mailing int, DepositDate datetime, Sequence int, BARCODE varchar(29), TotalContainers int, TotalBundles int, TotalPieces int, ServiceOption varchar(60), ServiceName varchar(60), ServiceOptionFR varchar(60), ServiceNameFR varchar(60), BARCODE2D varchar(64), Line2 varchar(60), Line3 varchar(60), FirstPC varchar(6), LastPC varchar(6))",
            "insert into PALLET values ('1','LCD','ON','M5V1J0','TORONTO','1','2026-12-15','1','0000123456789012345678902','1','2','21','LCD','Letter Carrier Direct','FD','Facteur direct','0000123456789012345678902','TORONTO STN A','TORONTO ON','M4C1A1','M5V2T6')")
        ' The sort's options as the job keeps them.
        ImpFile.CASortOptions = New CASortOptions With {.sortType = "Address Admail Machineable", .mailSize = "STANDARD", .officeOfDeposit = "TORONTO ON", .officeOfDepositPC = "M5V1J0"}
        ImpFile.mailOnBeHalf = New Customer
        ImpFile.mailingDate = #12/15/2026#

        ' The labels go to new files in the temp folder: container and bundle labels four and six
        ' to a page, each pallet label twice.
        For Each item In {(main.mnuContainersNewLabels, 1), (main.mnuBundleNewLabels, 1), (main.mnuPalletStandard, 2)}
            Dim before As New HashSet(Of String)(Directory.GetFiles(Path.GetTempPath(), "*.pdf"))
            Click(item.Item1)
            Dim made As String() = Directory.GetFiles(Path.GetTempPath(), "*.pdf").Where(Function(f) Not before.Contains(f)).ToArray()
            Assert.True(made.Length = 1, item.Item1.Name & ": " & String.Join(" | ", Messages))
            Assert.Equal(item.Item2, PdfSharpCore.Pdf.IO.PdfReader.Open(made(0), PdfSharpCore.Pdf.IO.PdfDocumentOpenMode.Import).PageCount)
            File.Delete(made(0))
        Next
        Assert.Empty(Messages)
    End Sub

    <Fact>
    Public Sub ToolsQRCampaignEncoderSavesEachRecordsCodeAsPng()
        Dim main = OpenJob("CA_DB", "CREATE TABLE addlist ([iAddressID] AUTOINCREMENT PRIMARY KEY, [NAME1] varchar(60), [QR_Code] varchar(255))",
                           "INSERT INTO addlist ([NAME1], [QR_Code]) VALUES ('ANN LEE', 'http://127.0.0.1/Q?c=1')",
                           "INSERT INTO addlist ([NAME1], [QR_Code]) VALUES ('BOB RAY', 'http://127.0.0.1/Q?c=2')",
                           "CREATE TABLE Save ([Idx] varchar(60), [Value] varchar(255))",
                           "INSERT INTO Save VALUES ('QRImagePrefix', 'mail')")
        ImpFile.QRCampaignID = 4242
        ' Opening the menu enables the encoder item for a job with a campaign.
        main.mnuToolsQRC.ShowDropDown()
        Dim codes As String = Path.Combine(Root, "codes")
        Directory.CreateDirectory(codes)
        ' The folder dialog gets the folder of the codes.
        Script = Function(f)
                     Dim browse = TryCast(f.GetType.GetField("owner", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)?.GetValue(f), Windows.Forms.FolderBrowserDialog)
                     If browse Is Nothing Then Return False
                     browse.SelectedPath = codes
                     f.AcceptButton.PerformClick()
                     Return True
                 End Function
        ClickAnswering(main.mnuToolsQRCEncoder)

        Dim pngs As String() = Directory.GetFiles(codes, "mail*.png")
        Assert.Equal({"mail00000001.png", "mail00000002.png"}, pngs.Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f))
        Using png As New Drawing.Bitmap(pngs(0))
            Assert.True(png.Width > 20)
        End Using
        Assert.Empty(Messages)
    End Sub

    <Fact>
    Public Sub AddressMinerMinesThePickedListIntoItsWorkFile()
        Dim list As String = Path.Combine(Root, "mine.csv")
        File.WriteAllLines(list, {"""John Smith"",""123 Main St"",""Toronto ON"",""M5V 2T6""", "Short line"})
        Paths.Enqueue(list)
        Dim mined As DataTable = Mine(AddressOf GetFormMainMenu().mnuADM.PerformClick)
        Assert.Equal(1, mined.Rows.Count)
        Assert.Equal("123 Main St", mined.Rows(0)("ADM_ADDRESS1"))
        Assert.Equal("M5V2T6", mined.Rows(0)("ADM_POSTALCODE"))
        Assert.Contains("Short line", File.ReadAllText(Path.Combine(Root, "mine.rej.csv")))
    End Sub

    <Fact>
    Public Sub AutomationHandsItsAddressMinerSettingsToTheMiner()
        Dim list As String = Path.Combine(Root, "mine.csv")
        File.WriteAllLines(list, {"Customer,Street,Town,Postal", """John Smith"",""123 Main St"",""Toronto ON"",""M5V 2T6"""})
        Dim cfg As String = Path.Combine(Root, "mine.cfg")
        File.WriteAllLines(cfg, {"START=0", "JOB_NAME=mine", "JOB_COUNTRY_IS=", "ADM_RUN=Y", "ADM_INPUT_FILE=" & list,
                                 "ADM_REJECT_FILE=" & Path.Combine(Root, "rejected.csv"), "ADM_HAS_HEADER=Y", "END=0", "KEEP_IADDRESS_OPEN=Y"})
        ' The header line is not an address.
        Dim mined As DataTable = Mine(Sub() Run_automation(cfg, False, False))
        Assert.Equal("123 Main St", mined.Rows.Cast(Of DataRow).Single()("ADM_ADDRESS1"))
    End Sub

    ''' <summary>
    ''' Runs the miner's job where its postal data set is found (the data folder that the program
    ''' and the miner read from the registry is set to one here, the same for the whole run, as the
    ''' miner reads the registry once), and returns the addresses of the
    ''' work file that the miner's configuration hands to the program's automation, which takes the
    ''' job up to its own subscription check (no subscription here).
    ''' </summary>
    Private Function Mine(job As Action) As DataTable
        ' The miner's window runs the list that the file dialog gets, its text layout and fields
        ' windows take the defaults. Each is answered once, when on top, as the miner's window stays
        ' open while its run opens the others.
        Dim answered As New HashSet(Of Windows.Forms.Form)
        Script = Function(f)
                     Dim go As Windows.Forms.Control() = f.Controls.Find(If(f.GetType.Name = "frmMain", "cmdRun", "btnOK"), True)
                     If f.GetType.Name = "FormSelectTextFormat2" Then go = {f.AcceptButton}
                     If go.Length = 0 OrElse Not {"frmMain", "frmFixCSV", "FormSelectTextFormat2"}.Contains(f.GetType.Name) Then Return False
                     If Windows.Forms.Application.OpenForms.Cast(Of Windows.Forms.Form).Last(Function(o) o.Visible) IsNot f OrElse Not answered.Add(f) Then Return True
                     f.BeginInvoke(New Action(AddressOf DirectCast(go(0), Windows.Forms.Button).PerformClick))
                     Return True
                 End Function
        InitAutomation()
        iAddSettings.logfile = Path.Combine(Root, "automation.log")
        Dim dataPath As String = GetDataCurrentPath()
        Dim minerData As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "minerdata")).FullName
        File.WriteAllBytes(Path.Combine(minerData, "smpostal.mdb"), {})
        GetAppDataLocaliAddress()
        SaveDataCurrentPath(minerData)
        Try
            Answering(job)
        Finally
            SaveDataCurrentPath(dataPath)
        End Try
        Assert.Contains("CA automation job with no CA subscription", File.ReadAllText(iAddSettings.logfile))
        ' The Job Wizard's closing message is not shown for a mined job.
        Assert.DoesNotContain(Messages, Function(m) m.Contains("Job Wizard"))
        Return Rows("SELECT * FROM addlist", File.ReadAllLines(GetFormMainMenu().AddressMiner.configFile).First(Function(l) l.StartsWith("INPUT_FILE=")).Substring(11))
    End Function

    ''' <summary>
    ''' Click for a job whose dialog is not a file dialog: the test's Script answers the modal
    ''' windows first (a folder dialog is Mono's DialogForm too, without a file name box).
    ''' </summary>
    Private Sub ClickAnswering(item As Windows.Forms.ToolStripMenuItem)
        Using ticks As New Windows.Forms.Timer With {.Interval = 100}
            AddHandler ticks.Tick, Sub()
                                       For Each f As Windows.Forms.Form In Windows.Forms.Application.OpenForms.Cast(Of Windows.Forms.Form).ToList()
                                           If f.Visible AndAlso f.Modal AndAlso Not Script(f) AndAlso f.GetType.Name = "MessageBoxForm" Then
                                               Messages.Add(CStr(f.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f)))
                                               f.AcceptButton.PerformClick()
                                           End If
                                       Next
                                   End Sub
            ticks.Start()
            item.PerformClick()
            ticks.Stop()
        End Using
    End Sub

End Class
