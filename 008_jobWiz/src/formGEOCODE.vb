' Runs a two-page geocoding step, used either inside the job wizard or on its own, and stores its
' settings in the current job's geocoding options. DoPart shows the form modally and returns
' wizProceed, which is set to True only when Process or Next finishes the last page. The position
' field picks the page: 0 holds the coordinate format and the postal-code comparison list, and 1
' holds the distance and piece filters. SetupForm loads a page from the job options, and GrabInfo
' writes it back before each move forward. lstPCs holds the display rows and lstHold holds the
' bare codes, kept at matching indexes.
Imports System.IO
Imports CanadaPost.ADDRESSSAVELib

Friend Class FormGeoCode
    Public GEOCODE As New CAGeocode
    Dim wizProceed As Boolean
    Dim position As Integer
    ''' <summary>
    ''' wizProceed is False unless CmdProcess_Click sets it, so closing by Back, Cancel or the
    ''' window frame makes this return False.
    ''' </summary>
    Public Function DoPart() As Boolean
        UpdateCaptions(Me)
        Me.ShowDialog()
        Return wizProceed
    End Function

    Private Sub CmdAddFromFile_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAddFromFile.Click
        UploadFromList()
    End Sub

    Private Sub CmdBack_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdBack.Click
        ' Back from the filter page returns to the options page; Back from the options page ends
        ' the step without proceeding.
        Select Case position
            Case 1
                position = 0
                SetupForm()
            Case 0
                wizProceed = False
                Me.Close()
        End Select
    End Sub


    Private Sub ChkDistance_CheckStateChanged(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles chkDistance.CheckStateChanged
        'Need the following code to catch keyboard-based state changes
        frmFrame.Enabled = chkDistance.Checked
        lstPCs.Enabled = chkDistance.Checked
        cmdAddPC.Enabled = chkDistance.Checked
        cmdRemovePC.Enabled = chkDistance.Checked
        txtPostalCode.Enabled = chkDistance.Checked
        cmdAddFromFile.Enabled = chkDistance.Checked
    End Sub


    Private Sub GrabInfo()
        Select Case position
            Case 0
                'Geocode Options
                With typeAutomate.JobFlow(JobNumber).geocodingOption
                    .geoNumericDegrees = optSigned.Checked
                    .geoAlphaDegrees = optDegrees.Checked
                    .geoPCCompareList = ""
                    ' Only the bare codes in lstHold are saved, joined by commas; the Mid call
                    ' drops the trailing comma, so "A1A1A1,B2B2B2," becomes "A1A1A1,B2B2B2".
                    If lstHold.Items.Count = 0 Or chkDistance.Checked = False Then
                        .geoPCCompareList = ""
                    Else
                        For index As Integer = 0 To lstPCs.Items.Count - 1
                            .geoPCCompareList = .geoPCCompareList & lstHold.Items.Item(index).ToString & ","
                        Next
                        .geoPCCompareList = Mid(.geoPCCompareList, 1, Len(.geoPCCompareList) - 1)
                    End If
                End With
            Case 1
                'geocode Filter 
                With typeAutomate.JobFlow(JobNumber).geocodingOption
                    ' Empty boxes fall back to 0, or 40076 for the farther-than limit. Non-numeric
                    ' text makes CInt throw an InvalidCastException or OverflowException, which
                    ' CmdProcess_Click catches so the page stays open.
                    .geoCloserThan = CInt(IIf(txtGeoCloser.Text = "", 0, txtGeoCloser.Text))
                    .geoFartherThan = CInt(IIf(txtGeoFarther.Text = "", 40076, txtGeoFarther.Text))
                    .geoNumberOfPieces = CInt(IIf(txtGeoPieces.Text = "", 0, txtGeoPieces.Text))
                    .geoFarthestClosest = optGeoFar.Checked
                    .geoExcludeUncoded = chkGeoUncoded.CheckState = CheckState.Checked
                End With
        End Select
    End Sub


    Sub SetupForm()
        Dim Distance As String = String.Empty
        Dim Lng As String = String.Empty
        Dim Associated As String = String.Empty
        Dim AsLat As String = String.Empty
        Dim AsLng As String = String.Empty
        Dim ErrorCode As String = String.Empty
        ' A new geocoder replaces the old one each time a page is set up.
        GEOCODE = New CAGeocode()
        Me.Height = 482
        Me.Width = 423

        frameGeoFilter.Visible = False
        frameRunGeocode.Visible = False

        Select Case position
            Case 0
                frameRunGeocode.Top = 0 : frameRunGeocode.Left = 0
                frameRunGeocode.Visible = True
                ' When the step runs on its own, the forward button reads Process and Back is
                ' hidden; CmdProcess_Click compares against that caption to decide whether to
                ' finish at once.
                If globalRunningPart = True Then
                    Me.Text = Lt("iAddress Geocoding")
                    cmdProcess.Text = Lt("Process")
                    cmdBack.Visible = False
                Else
                    Me.Text = Lt("Job Wizard - Geocoding")
                    cmdProcess.Text = Lt("&Next >")
                    cmdBack.Visible = True
                End If
                With typeAutomate.JobFlow(JobNumber).geocodingOption
                    If .geoDoGeocode = True Then
                        Dim x As Integer
                        optSigned.Checked = .geoNumericDegrees
                        optDegrees.Checked = .geoAlphaDegrees
                        ' If the stored options select neither format, signed degrees becomes the
                        ' default.
                        If optSigned.Checked = False And optDegrees.Checked = False Then optSigned.Checked = True
                        If .geoPCCompareList = "" Then
                            chkDistance.CheckState = CheckState.Unchecked
                        Else
                            chkDistance.CheckState = CheckState.Checked
                            Associated = .geoPCCompareList
                            x = InStr(Associated, ",")
                            lstPCs.Items.Clear()
                            lstHold.Items.Clear()
                            Do Until x = 0
                                lstHold.Items.Add(Mid(Associated, 1, x - 1))
                                ErrorCode = GEOCODE.DoLookupGeocode(Mid(Associated, 1, x - 1), Lng, AsLat, Distance, AsLng)
                                ' The display row shows the code followed by the second and third
                                ' values returned by the lookup, each with five decimals.
                                lstPCs.Items.Add(Mid(Associated, 1, x - 1) & " " & CDbl(AsLat).ToString("#####.00000") & " " & CDbl(Distance).ToString("#####.00000"))
                                Associated = Mid(Associated, x + 1)
                                x = InStr(Associated, ",")
                            Loop
                            If Associated <> "" Then
                                lstHold.Items.Add(Associated)
                                ErrorCode = GEOCODE.DoLookupGeocode(Associated, Lng, AsLat, Distance, AsLng)
                                lstPCs.Items.Add(Associated & " " & CDbl(AsLat).ToString("#####.00000") & " " & CDbl(Distance).ToString("#####.00000"))
                            End If
                        End If
                    End If
                End With
            Case 1
                frameGeoFilter.Top = 0 : frameGeoFilter.Left = 0
                frameGeoFilter.Visible = True
                With typeAutomate.JobFlow(JobNumber).geocodingOption
                    txtGeoCloser.Text = .geoCloserThan.ToString
                    txtGeoFarther.Text = .geoFartherThan.ToString
                    optGeoFar.Checked = .geoFarthestClosest
                    optGeoClose.Checked = Not .geoFarthestClosest
                    txtGeoPieces.Text = .geoNumberOfPieces.ToString
                    chkGeoUncoded.Checked = .geoExcludeUncoded
                End With
        End Select

    End Sub



    Private Sub CmdAddPC_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAddPC.Click
        txtPostalCode.Text = AddPostalCode(txtPostalCode.Text)
    End Sub


    Private Function AddPostalCode(ByVal postalCode As String) As String
        Dim A As String = String.Empty
        Dim V As String = String.Empty
        Dim AsLat As String = String.Empty
        Dim AsLng As String = String.Empty
        Dim ErrorCode As String = String.Empty
        ' Spaces are removed and letters upper-cased before checking, so "a1a 1a1" becomes
        ' "A1A1A1"; this form is what is stored in lstHold.
        Dim Compare As String = postalCode.Replace(Space(1), String.Empty).ToUpper
        If IsPC(Compare) = True Then ErrorCode = GEOCODE.DoLookupGeocode(Compare, A, V, AsLat, AsLng) _
                                   Else A = "U"
        ' The lookup's first output must be "V" to go on. Any other value, including the "U" set
        ' when IsPC rejects the text, shows the cannot-be-geocoded message along with any error
        ' text.
        If A <> "V" Then
            MsgBox(Lt("This Postal Code cannot be geocoded.  Please use another.") & _
            Environment.NewLine & ErrorCode, MsgBoxStyle.Information, Lt("Invalid PC"))
        Else
            'Check to see if a record is already in the list
            For index As Integer = 0 To lstHold.Items.Count - 1
                If (lstHold.Items.Item(index).ToString = Compare) Then
                    lstPCs.SetSelected(index, True)
                    Beep()
                    ErrorCode = ""
                    Exit For
                End If
            Next
            ' A row is added only when ErrorCode is blank. The empty return then clears the text
            ' box, while every other path returns the caller's input unchanged so it can be
            ' edited.
            If String.IsNullOrWhiteSpace(ErrorCode) = True Then
                lstPCs.Items.Add(Compare & Space(2) & CDbl(V).ToString("00.00000") & Space(2) & CDbl(AsLat).ToString("00.00000"))
                lstHold.Items.Add(Compare)
                Return String.Empty
            Else
                MsgBox(Lt("Error Geocoding postal code") & ":" & Environment.NewLine & ErrorCode, MsgBoxStyle.Information, Lt("Geocoding Error"))
            End If
        End If
        Return postalCode
    End Function

    Private Sub CmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        Dim answer As String
        If globalRunningPart = True Then
            answer = Lt("Are you sure you wish to cancel Geocoding?")
        Else
            answer = Lt("Are you sure you want to cancel the job wizard?")
        End If
        ' Yes clears the whole job flow and sets the global cancel flag. wizProceed stays False,
        ' so DoPart reports that the step did not proceed.
        If MsgBox(answer, MsgBoxStyle.Question + MsgBoxStyle.YesNo, Lt("Cancel")) = MsgBoxResult.Yes Then
            wizProceed = False
            typeAutomate.clearJobFlow()
            Me.Close()
            globalJwizCancel = True
        Else
            globalJwizCancel = False
        End If
    End Sub


    Private Sub CmdProcess_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdProcess.Click
        Try
            ' GrabInfo runs before any page change, so a bad number leaves position and the form
            ' unchanged.
            GrabInfo()
        Catch ex As Exception When TypeOf ex Is InvalidCastException OrElse TypeOf ex Is OverflowException
            MsgBox(ex.Message, MsgBoxStyle.Information, Lt("Geocoding Error"))
            Exit Sub
        End Try
        ' On the options page with a Next caption the form moves to the filter page. The filter
        ' page, or a Process caption on either page, ends the step with wizProceed True.
        If position = 0 And UCase(cmdProcess.Text) <> UCase(Lt("PROCESS")) Then
            position = position + 1
            SetupForm()
        ElseIf position = 1 Or UCase(cmdProcess.Text) = UCase(Lt("PROCESS")) Then
            wizProceed = True
            Me.Close()
        End If
    End Sub


    Private Sub CmdRemovePC_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdRemovePC.Click
        If lstPCs.Items.Count > 0 Then
            ' Rows are removed from the end backward so earlier indexes do not shift. The same
            ' index is removed from lstHold to keep the two lists aligned.
            For index As Integer = lstPCs.Items.Count - 1 To 0 Step -1
                If lstPCs.GetSelected(index) Then
                    lstPCs.Items.RemoveAt(index)
                    lstHold.Items.RemoveAt(index)
                End If
            Next
        End If
    End Sub


    Private Sub FormGeoCode_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        position = 0
    End Sub

    Private Sub FormGeoCode_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Dim Cancel As Boolean = eventArgs.Cancel
        ' The geocoder's data is closed on every close, whichever button ended the form.
        GEOCODE.CloseGeocodeData()
        eventArgs.Cancel = Cancel
    End Sub

    Private Sub TxtPostalCode_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtPostalCode.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        ' Enter in the postal-code box acts like the Add button.
        If KeyAscii = System.Windows.Forms.Keys.Return Then CmdAddPC_Click(cmdAddPC, New System.EventArgs())
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then eventArgs.Handled = True
    End Sub


    Sub UploadFromList()
        Dim fl As New OpenFileDialog()
        fl.Filter = "Text File (*.txt)|*.txt"
        fl.InitialDirectory = GetUserInputPath()
        Dim A As String
        Dim File As String
        Using fo As OpenFileDialog = fl
            ' The dialog is disposed by the Using block, and only its chosen file name is kept;
            ' Cancel ends the upload.
            If fo.ShowDialog(Me) = DialogResult.Cancel Then Exit Sub
            File = fo.FileName
        End Using
        If IO.File.Exists(File) = False Then Exit Sub
        Using sr As StreamReader = New StreamReader(File)
            While Not sr.EndOfStream
                ' Spaces are stripped from each line, and only lines left with exactly six
                ' characters are sent through AddPostalCode. Each failing code shows its own
                ' message box.
                A = sr.ReadLine.Replace(Space(1), String.Empty)
                If A.Length = 6 Then A = AddPostalCode(A)
            End While
        End Using
    End Sub


    Private Sub FormGeoCode_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        UpdateCaptions(Me)
        ' SetupForm runs on Shown rather than Load, so the page is filled after position has been
        ' reset to 0 in Load.
        SetupForm()
    End Sub
End Class
