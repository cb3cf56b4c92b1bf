''' <summary>
''' Lists the name, version and file location of .NET assemblies in a grid, refreshing whenever
''' either checkbox changes. LoadGrid starts from the assemblies already in the current AppDomain
''' and, when chkLoadall is ticked, asks LoadAllAssemblies to load every name in the fixed list and
''' add the new ones. Names that fail to load are gathered and shown together in one message box.
''' Assemblies whose names begin with "System" are hidden unless chkDisplaySystem is ticked.
''' </summary>
Public Class FormVersionDetails2
    Private Sub FormVersionDetails2_Load(sender As Object, e As EventArgs) Handles Me.Load
        UpdateCaptions(Me)
        Me.LoadGrid()
    End Sub

    ''' <summary>
    ''' Assembly names that are loaded on demand when chkLoadall is ticked. Each entry is passed to
    ''' Assembly.Load as a display name.
    ''' </summary>
    Private ReadOnly NONSYSTEM_ASSEMBLY_LIST As New List(Of String) From {
                    "CanlcpCLI",
                    "CANLCPRPT64",
                    "CanPocadCLI",
                    "CanPocadCLI2",
                    "CanPocadCLI3",
                    "CanPocadCLI4",
                    "jobWiz64",
                    "jobWizUS64",
                    "lormeza",
                    "belrorix",
                    "Microsoft.Bcl.AsyncInterfaces",
                    "PdfSharp",
                    "PdfSharp.Charting",
                    "QRC",
                    "Renci.SshNet",
                    "USPaveCLI",
                    "USZip4Cli"
            }

    ''' <summary>
    ''' Rebuilds the grid from scratch each time, so it can run from Load and from both checkbox
    ''' handlers without leaving duplicate rows.
    ''' </summary>
    Private Sub LoadGrid()
        Dim loadedAssemblies As New List(Of Reflection.Assembly)
        loadedAssemblies.AddRange(AppDomain.CurrentDomain.GetAssemblies())
        If chkLoadall.Checked Then
            Call LoadAllAssemblies(loadedAssemblies)
        End If

        dgvVersionDetails.Rows.Clear()
        For Each assemblyObject In loadedAssemblies
            Dim assemblyName As Reflection.AssemblyName = assemblyObject.GetName()
            Dim assemblyLocation As String = assemblyObject.Location
            ' The filter is on the name prefix only, so "System.Data" is hidden by default while
            ' "Microsoft.Bcl.AsyncInterfaces" is always shown.
            If Not assemblyName.Name.StartsWith("System") OrElse chkDisplaySystem.Checked Then
                dgvVersionDetails.Rows.Add(assemblyName.Name, assemblyName.Version.ToString(), assemblyLocation)
            End If
        Next
    End Sub

    Private Sub LoadAllAssemblies(ByRef loadedAssemblies As List(Of Reflection.Assembly))
        Dim invalidAssemblies As New List(Of String)
        For Each assemblyName As String In NONSYSTEM_ASSEMBLY_LIST
            Try
                Dim assemblyObject As Reflection.Assembly = Reflection.Assembly.Load(assemblyName)
                ' Loading a name that is already in the domain gives back the loaded assembly, and
                ' this check keeps it from being listed twice.
                If Not loadedAssemblies.Contains(assemblyObject) Then
                    loadedAssemblies.Add(assemblyObject)
                End If
            Catch ex As Exception
                ' Any load failure skips just that name, so the remaining entries are still tried.
                invalidAssemblies.Add(assemblyName)
            End Try
        Next
        If invalidAssemblies.Count > 0 Then
            MsgBox(Lt("Invalid Assemblies") & vbNewLine & Join(invalidAssemblies.ToArray(), vbNewLine), vbOKOnly, "iAddress™")
        End If
    End Sub

    Private Sub ChkDisplaySystem_CheckedChanged(sender As Object, e As EventArgs) Handles chkDisplaySystem.CheckedChanged
        Call LoadGrid()
    End Sub

    Private Sub ChkLoadall_CheckedChanged(sender As Object, e As EventArgs) Handles chkLoadall.CheckedChanged
        Call LoadGrid()
    End Sub
End Class
