Imports System.IO
Imports System.Windows.Forms
Imports iAddress

''' <summary>
''' The main window as the program creates it after sign-in (GetFormMainMenu), a job opened on a
''' small work file made here, and the clicks of its menu items, with the dialogs that the jobs
''' open answered from a timer: a file dialog gets the next path of Paths, a message box its
''' default button unless the test's Script answers it, any other dialog the test's Script.
''' </summary>
Public MustInherit Class MenuJob
    Implements IDisposable

    Protected ReadOnly Root As String = Path.Combine(Path.GetTempPath(), "menus" & Guid.NewGuid.ToString("N"))
    Protected ReadOnly Paths As New Queue(Of String)
    Protected Script As Func(Of Form, Boolean)
    Protected ReadOnly Messages As New List(Of String)

    Protected Sub New()
        Directory.CreateDirectory(Root)
        ' What Sub Main sets up before the sign-in: the settings database, the theme and the captions' language.
        Using env As New Envset(GetSettingsFile())
            env.CheckForUpdates()
        End Using
        ' The data files as the build ships them beside the program, installed in the data folder.
        For Each f As String In Directory.GetFiles(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data"), "*.mdb")
            File.Copy(f, Path.Combine(GetDataPath(), Path.GetFileName(f)), True)
        Next
        If CurrentTheme Is Nothing Then
            CurrentTheme = New Theme(GetAnyInteger(gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Templates", "LastTheme", String.Empty, False)))
            InitInternationalization()
        End If
    End Sub

    ''' <summary>Makes the job's work file from the statements and opens it as the program does.</summary>
    Friend Function OpenJob(country As String, ParamArray statements As String()) As FormMainMenu2
        Dim workFile As String = Path.Combine(Root, "menujob.pjf64")
        ' An empty file is an empty database to the OleDb stand-in.
        File.WriteAllBytes(workFile, {})
        Using db As New DBOLE(workFile, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READWRITE)
            For Each s As String In statements
                db.Execute(s)
            Next
        End Using
        Dim main As FormMainMenu2 = GetFormMainMenu()
        ImpFile.WorkName = workFile
        ImpFile.JOBNAME = "menujob"
        ImpFile.currentCountryMode = country
        ImpFile.jobLoaded = True
        ImpFile.inputFileOptions = {New InputFileOptions With {.InputFile = Path.Combine(Root, "list.csv")}}
        ImpFile.OpenADO()
        Return main
    End Function

    ''' <summary>
    ''' Makes a job from a csv list (Name, Address, City, Prov, Postal) as the program's import does
    ''' (the schema, the job file, the list opened through its text source, CreateDBV5, the file
    ''' counted as the job's first merged file) and opens it.
    ''' </summary>
    Friend Function ImportJob(ParamArray lines As String()) As FormMainMenu2
        Dim list As String = Path.Combine(Root, "list.csv")
        File.WriteAllLines(list, {"Name,Address,City,Prov,Postal"}.Concat(lines))
        Dim options As New InputFileOptions With {.InputFile = list, .csvDelimited = True, .isHeaderRow = True, .allFieldsAsText = True,
                                                  .characterSet = "1252", .name1Column = "[Name]", .add1Column = "[Address]",
                                                  .cityColumn = "[City]", .provinceColumn = "[Prov]", .postalCodeColumn = "[Postal]", .country = "CA_DB"}
        ImpFile.currentCountryMode = "CA_DB"
        Automation_ON = True
        Try
            CreateSpecifySchema(Path.GetFileName(list), Root, True, ",", True, "1252", Chr(34))
            DoCreateJobFile(options)
            SetImportDBRS(Nothing, options, Path.Combine(Root, "schema.ini"))
            CreateDBV5(options)
        Finally
            Automation_ON = False
        End Try
        ImpFile.mergedFiles.add(list)
        ImpFile.CloseADO()
        ImpFile.JOBNAME = "menujob"
        ImpFile.currentCountryMode = "CA_DB"
        ImpFile.jobLoaded = True
        ImpFile.inputFileOptions = {options}
        ImpFile.OpenADO()
        ' A main window of its own, as OpenJob's (the import turned the window's menus off).
        GetFormMainMenu().Dispose()
        Return GetFormMainMenu()
    End Function

    Protected Function Rows(sql As String, Optional file As String = Nothing) As DataTable
        Using db As New DBOLE(If(file, ImpFile.WorkName), DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READ)
            Return db.GetDataTable(sql)
        End Using
    End Function

    ''' <summary>Clicks the item while the timer answers the dialogs that its job opens.</summary>
    Protected Sub Click(item As ToolStripMenuItem)
        Answering(AddressOf item.PerformClick)
    End Sub

    ''' <summary>Runs the job while the timer answers the dialogs that it opens.</summary>
    Protected Sub Answering(job As Action)
        Using ticks As New Timer With {.Interval = 250}
            AddHandler ticks.Tick, AddressOf Answer
            ticks.Start()
            job()
            ticks.Stop()
        End Using
    End Sub

    Private Sub Answer(sender As Object, e As EventArgs)
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If Not f.Visible Then Continue For
            If f.GetType.Name = "DialogForm" Then
                FileNameBox(f).Text = Paths.Dequeue()
                f.AcceptButton.PerformClick()
            ElseIf f.GetType.Name = "MessageBoxForm" Then
                Messages.Add(CStr(f.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f)))
                If Script Is Nothing OrElse Not Script(f) Then f.AcceptButton.PerformClick()
            ElseIf Script IsNot Nothing AndAlso f.Modal Then
                Script(f)
            End If
        Next
    End Sub

    ''' <summary>A Script's answer to a message box (the box's last message): the button of that caption.</summary>
    Protected Function Reply(box As Form, caption As String) As Boolean
        box.Controls.OfType(Of Button).First(Function(b) b.Text.Replace("&", "") = caption).PerformClick()
        Return True
    End Function

    ''' <summary>The file name box of Mono's file dialog (its one editable plain combo box).</summary>
    Private Shared Function FileNameBox(c As Control) As ComboBox
        For Each k As Control In c.Controls
            If k.GetType() Is GetType(ComboBox) AndAlso DirectCast(k, ComboBox).DropDownStyle = ComboBoxStyle.DropDown Then Return DirectCast(k, ComboBox)
            Dim found As ComboBox = FileNameBox(k)
            If found IsNot Nothing Then Return found
        Next
        Return Nothing
    End Function

    Public Overridable Sub Dispose() Implements IDisposable.Dispose
        ' The next test makes its own main window: this one keeps the menu state that its jobs left.
        GetFormMainMenu().Dispose()
        ImpFile.CloseADO()
        ImpFile.jobLoaded = False
        ImpFile.LastState = 0
        ImpFile.currentCountryMode = String.Empty
        ImpFile.QRCampaignID = 0
        Try
            Directory.Delete(Root, True)
        Catch ex As IOException
        End Try
    End Sub

End Class
