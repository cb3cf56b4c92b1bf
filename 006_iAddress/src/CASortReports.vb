''' <summary>
''' Runs an external Canadian report component and prints the label PDFs it produces. The
''' constructor creates the component, and if that fails DoCAReports returns an error message
''' instead of running. DoCAReports fills in temporary label-file paths, sends the sort details to
''' the component as XML, then prints each label file that exists to its named printer and tray.
''' While the component runs, its status events drive the caller's progress bar and label, which are
''' held only during DoCAReports and restored to their earlier visibility afterwards.
''' </summary>
Friend Class CASortReports
  Private WithEvents EObjReporter2016 As PRILALIX.CANLCPRPT
  ''' <summary>
  ''' Holds the caller's controls only for the length of DoCAReports so status events can reach
  ''' them; every exit path clears them.
  ''' </summary>
  Dim ProgressBar As ProgressBar
  Dim ProgressTitle As Label

  Public Function DoCAReports(ByRef sortDetails As CASortDetails,
                              ByRef progBar As ProgressBar,
                              ByRef progTitle As Label) As String

    ProgressBar = progBar
    ProgressTitle = progTitle
    Dim ProgressBarVisible As Boolean
    Dim ProgressTitleVisible As Boolean

    If ProgressBar IsNot Nothing Then
      ProgressBarVisible = ProgressBar.Visible
      ProgressBar.Visible = True
    End If
    If ProgressTitle IsNot Nothing Then
      ProgressTitleVisible = ProgressTitle.Visible
      ProgressTitle.Visible = True
    End If

    ' A temp PDF path is made only when a printer is named and no file was given, and it is queued
    ' in FilesToBeDeleted. This must happen before ToXml so the component writes to that path.
    If Not String.IsNullOrWhiteSpace(sortDetails.BundleLabelPrinterName) AndAlso String.IsNullOrWhiteSpace(sortDetails.BundleLabelFile) Then
      sortDetails.BundleLabelFile = GenerateUniqueFileInTempFolder(Lt("CABundleLabels"), Le(".pdf"))
      FilesToBeDeleted.Add(sortDetails.BundleLabelFile)
    End If

    If Not String.IsNullOrWhiteSpace(sortDetails.ContainerLabelPrinterName) AndAlso String.IsNullOrWhiteSpace(sortDetails.ContainerLabelFile) Then
      sortDetails.ContainerLabelFile = GenerateUniqueFileInTempFolder(Lt("CAContainerLabels"), Le(".pdf"))
      FilesToBeDeleted.Add(sortDetails.ContainerLabelFile)
    End If

    ' Restores the controls before returning, so a failed constructor leaves the form as it was.
    If EObjReporter2016 Is Nothing Then
      If ProgressBar IsNot Nothing Then ProgressBar.Visible = ProgressBarVisible
      If ProgressTitle IsNot Nothing Then ProgressTitle.Visible = ProgressTitleVisible
      ProgressBar = Nothing
      ProgressTitle = Nothing
      Return Lt("Canadian Report Control not loaded. (prilalix.dll)")
    End If
    ' The component's reply becomes the function's result, and nothing later changes it.
    DoCAReports = EObjReporter2016.DoCAReports(sortDetails.ToXml)

    If Not String.IsNullOrWhiteSpace(sortDetails.BundleLabelPrinterName) Then
      ' Printing is skipped if the component wrote no file.
      If IO.File.Exists(sortDetails.BundleLabelFile) Then
        Dim PrinterSettings As New Drawing.Printing.PrinterSettings
        PrinterSettings.PrinterName = sortDetails.BundleLabelPrinterName
        Dim PageSettings As New Drawing.Printing.PageSettings
        ' The tray setting is mapped to a raw kind and resolved for this printer, with the page's
        ' current paper source passed in as well.
        PageSettings.PaperSource = LoadPaperSource(PrinterSettings,
                                                   FindNETPrinterPaperSourceRawKind(sortDetails.BundleLabelPrinterTray),
                                                   PageSettings.PaperSource)
        PrintPDFFile(PrinterSettings, PageSettings, sortDetails.BundleLabelFile)
      End If
    End If

    If Not String.IsNullOrWhiteSpace(sortDetails.ContainerLabelPrinterName) Then
      If IO.File.Exists(sortDetails.ContainerLabelFile) Then
        Dim PrinterSettings As New Drawing.Printing.PrinterSettings
        PrinterSettings.PrinterName = sortDetails.ContainerLabelPrinterName
        Dim PageSettings As New Drawing.Printing.PageSettings
        PageSettings.PaperSource = LoadPaperSource(PrinterSettings,
                                                   FindNETPrinterPaperSourceRawKind(sortDetails.ContainerLabelPrinterTray),
                                                   PageSettings.PaperSource)
        PrintPDFFile(PrinterSettings, PageSettings, sortDetails.ContainerLabelFile)
      End If
    End If

    If ProgressBar IsNot Nothing Then ProgressBar.Visible = ProgressBarVisible
    If ProgressTitle IsNot Nothing Then
      ProgressTitle.Visible = ProgressTitleVisible
      ' Clears the title so a stale percentage is not left on screen.
      ProgressTitle.Text = ""
    End If

    ProgressBar = Nothing
    ProgressTitle = Nothing

  End Function

  Sub New()

    ' Any error while creating the component shows a message and leaves the field Nothing.
    On Error GoTo L0
    EObjReporter2016 = Nothing
    EObjReporter2016 = New PRILALIX.CANLCPRPT()
    Exit Sub

L0:

    MsgBox(Lt("Error initalizing Canadian Report Control.") + System.Environment.NewLine + Err.Description, vbOKOnly, "iAddress™")
    EObjReporter2016 = Nothing
    Exit Sub

  End Sub

  Private Sub Class_Terminate_Renamed()

    EObjReporter2016 = Nothing

  End Sub

  Private Sub EObjReporter2016_currentStatus(ByRef title As String, ByRef percent As Double) Handles EObjReporter2016.CurrentStatus

    ' Passing the ByRef event arguments to ByVal parameters keeps the clamping below from writing
    ' back into the component's variables.
    EObj_CurrentStatus(title, percent)

  End Sub

  Private Sub EObj_CurrentStatus(ByVal title As String, ByVal percent As Double)

    On Error Resume Next
    If ProgressBar IsNot Nothing Then
      If ProgressBar.Maximum <> 100 Then ProgressBar.Maximum = 100
      ' The title shows the clamped value: 104.5 becomes 100, giving a full bar and "title:
      ' 100.00%"; -3 becomes 0.
      If percent < 0 Then
        percent = 0
      ElseIf percent > 100 Then
        percent = 100
      End If
      ProgressBar.Value = Convert.ToInt32(percent)
    End If
    If ProgressTitle IsNot Nothing Then
      ProgressTitle.Text = title + ": " + percent.ToString("0.00") + "%"
    End If
    ' Lets the form repaint while the report is running.
    Application.DoEvents()

  End Sub

End Class
