Imports System.IO
Imports System.Windows.Forms
Imports iAddress

''' <summary>
''' The main window as the program creates it after sign-in (GetFormMainMenu), a job opened on a
''' small work file made here, and the clicks of its menu items, with the dialogs that the jobs
''' open answered from a timer: a file dialog gets the next path of Paths, a message box its
''' default button, any other dialog the test's Script.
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
                f.AcceptButton.PerformClick()
            ElseIf Script IsNot Nothing AndAlso f.Modal Then
                Script(f)
            End If
        Next
    End Sub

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
        ImpFile.currentCountryMode = String.Empty
        ImpFile.QRCampaignID = 0
        Try
            Directory.Delete(Root, True)
        Catch ex As IOException
        End Try
    End Sub

End Class
