Option Compare Text

Imports System.Text

' modCACorrection: the Canadian correction of a job's addresses through the CA engine
' (CAPcad, the CanPocadCLI engine) -- the batch (DoPOCADCorrectionBatch), the automation's cluster
' call, the Validation menu (CorrectionValidationCommon), the re-correction after edits (Recorrect),
' one address (CorrectOneAddress), the dupe check's pre-correction (PCADCorrectDBForDupe) and the
' cancel. The batch reads each engine reply through PostalAddress (008) as "id+", the engine's 26
' "+"-separated fields (status, address 1, address 2, municipality, province, postal code,
' correction codes ...) and one more part.
Partial Module modCACorrection

    ''' <summary>The correction engine of a running correction; the main menu drops it on close.</summary>
    Public POCAD As CAPocad

    ''' <summary>Set by CancelCorrectionCA (the main menu's cancel button, the dupe form's abort).</summary>
    Public correctionCACancelled As Boolean

    Private batchEngine As CAPcad

    Public Sub CancelCorrectionCA()
        correctionCACancelled = True
    End Sub

    ''' <summary>
    ''' Stops a correction that is still running (the dupe form calls this before its own run): the
    ''' running loop sees the cancel and the engines are closed.
    ''' </summary>
    Public Sub caCorrectionClearThreads()
        correctionCACancelled = True
        CloseEngines()
        correctionCACancelled = False
    End Sub

    Private Sub CloseEngines()
        Try
            If batchEngine IsNot Nothing Then batchEngine.closePCADData()
        Catch ex As Exception
        End Try
        batchEngine = Nothing
        Try
            If POCAD IsNot Nothing Then POCAD.closeData()
        Catch ex As Exception
        End Try
        POCAD = Nothing
    End Sub

    ''' <summary>
    ''' Corrects one address in place (ADD, add2, city, PROV_STATE, PC_ZIP and Status) with the
    ''' job's postal correction options and the CA data of its mailing date. False, after telling the
    ''' user, when the engine cannot be opened or answers with something that is not a result.
    ''' </summary>
    Public Function CorrectOneAddress(ByRef f As AddRecordsFields) As Boolean
        Try
            Dim engine As New CAPcad
            Dim result As String = engine.DoSingleCorrection(ImpFile.postalCACorrectionOptions, f.ADD, f.add2, f.city, f.PROV_STATE, f.PC_ZIP, "",
                                                             GetDataPath(), GetAddCorrectDBPath(ImpFile.mailingDate, True))
            If String.IsNullOrEmpty(result) OrElse result.Split("+"c).Length < 26 Then
                MsgBox(Lt("The address could not be corrected.") & Environment.NewLine & result, MsgBoxStyle.Exclamation, "iAddress™")
                Return False
            End If
            Dim unitType As String = ""
            engine.ParseAddressResult(result, f.ADD, f.add2, f.city, f.PROV_STATE, f.PC_ZIP, f.Status, unitType)
            Return True
        Catch ex As Exception
            GenericException(ex, Lt("The address could not be corrected."))
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The Validation menu: corrects the open job with the options given (the menu's fixed
    ''' validation set) and shows the share of valid addresses. showOptions asks for the options
    ''' first (FormCanCorrectionOptions2).
    ''' </summary>
    Public Sub CorrectionValidationCommon(ByRef options As CACorrectionOptions, ByVal showOptions As Boolean)
        If Not ImpFile.jobLoaded Then
            MsgBox(Lt("Please open a job first."), MsgBoxStyle.Exclamation, "iAddress™")
            Return
        End If
        If Not Subscription.VerifyCACorrectionProduct() Then
            MsgBox(Lt("Your subscription does not include Canadian address correction."), MsgBoxStyle.Exclamation, "iAddress™")
            Return
        End If
        If showOptions Then
            Using f As New FormCanCorrectionOptions2
                If Not f.LaunchCorrectionForm(GetFormMainMenu()) Then Return
            End Using
            options = ImpFile.caCorrectionOptions
        End If
        Dim wasOpenADO As Boolean = ImpFile.CloseADO
        Dim answer As String
        Try
            answer = DoPOCADCorrectionBatch(options, ImpFile.hasCorrection)
        Finally
            If wasOpenADO Then ImpFile.OpenADO()
        End Try
        If answer <> "" Then
            MsgBox(Lt("Correction Failed") & ": " & answer, MsgBoxStyle.Exclamation, "iAddress™")
            Return
        End If
        ImpFile.hasCorrection = True
        Setup_After_Validation()
        Dim pct As Double = GetPercentValid()
        MsgBox(Lt("Correction completed.") & Environment.NewLine & Lt("Valid addresses") & ": " & If(pct < 0, "-", pct.ToString("0.00") & "%"),
               MsgBoxStyle.Information, "iAddress™")
    End Sub

    ''' <summary>
    ''' Corrects the open job again after its records were changed (purges, deletes, edits), when it
    ''' had been corrected before; the form's grid is reloaded by the caller.
    ''' </summary>
    Public Sub Recorrect(ByRef parent As Form)
        If Not ImpFile.hasCorrection OrElse ImpFile.currentCountryMode = "US_DB" Then Return
        Dim wasOpenADO As Boolean = ImpFile.CloseADO
        Try
            Dim answer As String = DoPOCADCorrectionBatch(ImpFile.caCorrectionOptions, True)
            If answer <> "" Then MsgBox(Lt("Correction Failed") & ": " & answer, MsgBoxStyle.Exclamation, parent.Text)
        Finally
            If wasOpenADO Then ImpFile.OpenADO()
        End Try
    End Sub

    ''' <summary>
    ''' The automation's cluster correction. The cluster service (CAPocad.UploadWithResults) runs the
    ''' same engine on the server; here the job is corrected by the local engine, with the same
    ''' options, and the answer is the batch's.
    ''' </summary>
    Public Function DoPOCADCorrectionCluster(ByVal options As CACorrectionOptions) As String
        FileLog(LOG_FILE_CORRECTION, "DoPOCADCorrectionCluster: local engine")
        Return DoPOCADCorrectionBatch(options, False)
    End Function

    ''' <summary>The dupe check's pre-correction of the open job: "" when done, else the error.</summary>
    Public Function PCADCorrectDBForDupe() As String
        Return DoPOCADCorrectionBatch(ImpFile.caCorrectionOptions, False)
    End Function

    ''' <summary>
    ''' Corrects every record of the job's addlist (Canadian and unknown countries; foreign records
    ''' are left): the engine's answer replaces the address and sets VALID, iAddStatus, Correct and
    ''' Correct_Text. recorrect starts again from the address as it now stands (the first correction
    ''' does the same, the import having copied it into the ORIG columns). "" when done, else the
    ''' error; a cancel answers "Cancelled".
    ''' </summary>
    Public Function DoPOCADCorrectionBatch(ByVal options As CACorrectionOptions, ByVal recorrect As Boolean) As String
        correctionCACancelled = False
        If options Is Nothing Then options = New CACorrectionOptions
        Dim rootPath As String = GetDataPath()
        Dim dataPath As String = GetAddCorrectDBPath(ImpFile.CorrectionDate, True)
        If String.IsNullOrWhiteSpace(dataPath) Then dataPath = rootPath
        batchEngine = New CAPcad
        Try
            Dim openError As String = batchEngine.openPCADData(options, rootPath, dataPath)
            If openError <> "" Then Return openError
            SetPBar(Lt("Correcting addresses"))
            GetFormMainMenu().cmdCancel.Visible = True
            Using db As New DBOLE(ImpFile.WorkName, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READWRITE)
                Dim has = Function(col As String) db.DoesFieldExist("addlist", col)
                Dim country As String = If(has("COUNTRY"), ", [COUNTRY]", "")
                Dim rows As DataTable = db.GetDataTable("SELECT [iAddressID], [ADD], [ADD2], [CITY], [PROV], [PC]" & country & " FROM addlist")
                Dim resultCols As New List(Of String)
                For Each col As String In {"VALID", "iAddStatus", "Correct", "Correct_Text"}
                    If has(col) Then resultCols.Add(col)
                Next
                Dim total As Integer = rows.Rows.Count
                For i As Integer = 0 To total - 1
                    If correctionCACancelled Then Return "Cancelled"
                    Dim r As DataRow = rows.Rows(i)
                    Dim rowCountry As String = If(country = "", "", r("COUNTRY").ToString().Trim())
                    If rowCountry <> "" AndAlso Not IsCanadaCountry(rowCountry) Then Continue For
                    Dim reply As String = batchEngine.DoBatchSingleCorrection(options, r("ADD").ToString(), r("ADD2").ToString(), "", "",
                                                                             r("CITY").ToString(), r("PROV").ToString(), r("PC").ToString(), rowCountry)
                    Dim pa As New PostalAddress(r("iAddressID").ToString() & "+" & reply & "+", 255, 255, 255, 255, 255)
                    SaveCorrection(db, CLng(r("iAddressID")), pa, resultCols)
                    If i Mod 50 = 0 Then
                        MovePBarCaption(CInt(100.0 * (i + 1) / Math.Max(total, 1)), Lt("Correcting addresses") & " " & (i + 1) & "/" & total)
                        Application.DoEvents()
                    End If
                Next
            End Using
            Return ""
        Catch ex As Exception
            FileLog(LOG_FILE_CORRECTION, "DoPOCADCorrectionBatch: " & ex.Message)
            Return ex.Message
        Finally
            CloseEngines()
            UnsetPBar()
            GetFormMainMenu().cmdCancel.Visible = False
        End Try
    End Function

    Private Function IsCanadaCountry(ByVal country As String) As Boolean
        Select Case country.Trim().ToUpperInvariant()
            Case "CA", "CAN", "CANADA"
                Return True
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>Writes one engine answer into its addlist record (the address only when it fits, as PostalAddress decides).</summary>
    Private Sub SaveCorrection(ByRef db As DBOLE, ByVal id As Long, ByVal pa As PostalAddress, ByVal resultCols As List(Of String))
        Dim sets As New List(Of String)
        Dim values As New List(Of Object)
        If pa.Address1 IsNot Nothing Then
            For Each pair In {Tuple.Create("ADD", pa.Address1), Tuple.Create("ADD2", pa.Address2), Tuple.Create("CITY", pa.City),
                              Tuple.Create("PROV", pa.Province), Tuple.Create("PC", pa.PostalCode)}
                sets.Add("[" & pair.Item1 & "] = ?")
                values.Add(If(pair.Item2, ""))
            Next
        End If
        For Each col As String In resultCols
            Dim v As String = ""
            Select Case col.ToUpperInvariant()
                Case "VALID" : v = pa.Valid
                Case "IADDSTATUS" : v = pa.IAddStatus
                Case "CORRECT" : v = pa.Correct
                Case "CORRECT_TEXT" : v = pa.CorrectText
            End Select
            sets.Add("[" & col & "] = ?")
            values.Add(If(v, ""))
        Next
        If sets.Count = 0 Then Return
        values.Add(CInt(id))
        db.Execute("UPDATE addlist SET " & String.Join(", ", sets) & " WHERE [iAddressID] = ?", values.ToArray())
    End Sub

End Module
