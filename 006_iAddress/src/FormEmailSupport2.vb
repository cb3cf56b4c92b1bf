' Collects a support request, packs the message and the chosen diagnostics into a serial-named zip
' in the work folder, and posts it with form fields to the server's EmailSupport address.
' DisplaySupportSuggestion or LoadSpecific presets the check boxes. The send button runs DoSend,
' which validates contact details and calls DoMail. DoMail fills mail and resolves the job and
' input files, then calls MoveEmailToTemp (email.txt, then ZipUp) and UploadFile in that order.
' DoMailSpecific follows the same path with caller-supplied text and no ticked extras, posting
' through UploadToSpecific. The steps share state through mail, jobFile, inputFile, customAttach,
' downloading and the check boxes, which ZipUp reads again; Option Compare Text makes = and Select
' Case string comparisons ignore case.
Option Compare Text
Option Strict Off
Option Explicit On

Imports System.IO
Imports System.IO.Compression
Imports System.Collections.Specialized
Imports System.Net

Friend Class FormEmailSupport2
    Inherits System.Windows.Forms.Form
#Region "Form Data"

    ''' <summary>
    ''' True from just before the zip and upload until DoMail or DoMailSpecific finishes;
    ''' cmdCancel_Click reads it to decide between clearing it and closing the form.
    ''' </summary>
    Private downloading As Boolean
    ''' <summary>
    ''' Path returned by Auto_Save_Job in DoMail; ZipUp adds it only when non-empty and the
    ''' current-job box is still checked.
    ''' </summary>
    Private jobFile As String
    ''' <summary>
    ''' Semicolon-separated list of merged input file paths, set in DoMail and split again on ";" by
    ''' ZipUp.
    ''' </summary>
    Private inputFile As String
    ''' <summary>
    ''' Extra file path set only through LoadSpecific; a never-set field is Nothing, which VB
    ''' compares equal to "", so DoMail and ZipUp then skip it.
    ''' </summary>
    Private customAttach As String

    ''' <summary>
    ''' Created and hooked to ExecuteComplete in Load; IsStillExecuting polls it. The zip uploads
    ''' use their own short-lived WebClientEx instances instead.
    ''' </summary>
    Public wClient As WebClientEx
    ''' <summary>
    ''' UTF-8 text of the last completed wClient result, or empty when that operation was cancelled.
    ''' </summary>
    Public readString As String

    ''' <summary>
    ''' Endpoint used by both upload paths: the server base address with "EmailSupport" appended.
    ''' </summary>
    Private ReadOnly URL As String = C.SERVER_SASWL_URL() & "EmailSupport"

    ''' <summary>
    ''' Filled by DoMail or DoMailSpecific, then read by MoveEmailToTemp for email.txt, by ZipUp for
    ''' the zip name (FromDisplayName) and by the uploads for the message field.
    ''' </summary>
    Private mail As ModStructs.MailObject

#End Region

#Region "Form Interface"

    ''' <summary>
    ''' Presets the modal dialog. A support request pre-ticks settings and versions and enables the
    ''' attachment frame; otherwise only versions is ticked and the frame is disabled. Job and input
    ''' file start unticked in both cases.
    ''' </summary>
    Public Sub DisplaySupportSuggestion(ByRef parent As Form, ByRef asSupport As Boolean)
        If asSupport = True Then
            Me.chkCurrentJob.Checked = False
            Me.chkInputFile.Checked = False
            Me.chkSettings.Checked = True
            Me.chkVersion.Checked = True
            Me.frmAttachments.Enabled = True
        Else
            Me.chkCurrentJob.Checked = False
            Me.chkInputFile.Checked = False
            Me.chkSettings.Checked = False
            Me.chkVersion.Checked = True
            Me.frmAttachments.Enabled = False
        End If
        ShowDialog(parent)
    End Sub

    ''' <summary>
    ''' Shows the phone field only for the Phone choice, matched without regard to case under Option
    ''' Compare Text. Clearing txtPhone on any other choice keeps an old number out of the Phone
    ''' form field that UploadFile sends.
    ''' </summary>
    Private Sub cmbReplyBy_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbReplyBy.SelectedIndexChanged
        If cmbReplyBy.Text = "Phone" Then
            txtPhone.Visible = True
            lblPhone.Visible = True
        Else
            lblPhone.Visible = False
            txtPhone.Visible = False
            txtPhone.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' A click while a send is flagged only clears the flag and leaves the form open; otherwise it
    ''' closes the form. The cursor is restored either way.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        Cursor = System.Windows.Forms.Cursors.Default
        If downloading Then
            downloading = False
        Else
            Close()
        End If
    End Sub

    ''' <summary>
    ''' Locks or unlocks the inputs during a send. The send and cancel buttons are left alone; cmdEE
    ''' is handled by DoMail and ResetForm.
    ''' </summary>
    Private Sub EnableDisableForm(ByRef yn As Boolean)
        chkCurrentJob.Enabled = yn
        chkInputFile.Enabled = yn
        chkSettings.Enabled = yn
        chkVersion.Enabled = yn
        cmbReplyBy.Enabled = yn
        txtBody.Enabled = yn
        txtFrom.Enabled = yn
        txtSubject.Enabled = yn
        txtPhone.Enabled = yn
    End Sub

    Private Sub cmdEE_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdEE.Click
        DoSend()
    End Sub

    ''' <summary>
    ''' Validates contact details, then sends through DoMail. Each Exit Sub still runs the Finally
    ''' block, so the cursor and controls are restored. readyToSend is set only after every check
    ''' passes, so the form closes after an attempted send, whether it succeeded or raised, but
    ''' stays open after a failed check.
    ''' </summary>
    Private Sub DoSend()
        Dim readyToSend As Boolean = False
        Try
            If txtFrom.Text = "" Then
                MsgBox(Lt("Please enter some contact information in the 'From' field"), MsgBoxStyle.OkOnly, "iAddress™")
                Exit Sub
            End If
            Dim msg As String
            ' For an Email reply the From text needs both "@" and "."; for example "me@host" is
            ' rejected because it has no dot. Or and And here evaluate all their operands.
            If (InStr(txtFrom.Text, "@", CompareMethod.Text) = 0 Or InStr(txtFrom.Text, ".", CompareMethod.Text) = 0) And cmbReplyBy.Text = "Email" Then
                msg = "We will be unable to reach you by email if you do not include an email address."
                MsgBox(Lt(msg), MsgBoxStyle.Information, GetFormMainMenu.Text)
                Exit Sub
            End If

            ' Seven characters is the minimum accepted: "5551234" passes and "555123" is refused.
            If cmbReplyBy.Text = "Phone" And txtPhone.Text.Length < 7 Then
                msg = "To reply by phone a phone number must be entered."
                MsgBox(Lt(msg), MsgBoxStyle.Information, GetFormMainMenu.Text)
                txtPhone.Focus()
                Exit Sub
            End If

            readyToSend = True
            Cursor = System.Windows.Forms.Cursors.WaitCursor
            EnableDisableForm(False)

            DoMail()

        Catch ex As Exception
            GenericException(ex, "Failed to send email.")
        Finally
            ResetForm()
            EnableDisableForm(True)
            If readyToSend Then
                Me.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Builds one line per component, the label immediately followed by the version GetFileVersion
    ''' reports, for twelve entries. All paths are in the application folder except the main
    ''' executable, which ScanWindowsPath locates. GetMessage appends the result to the body when
    ''' versions are ticked.
    ''' </summary>
    Public Function GetVersions() As String
        Dim outputVersionStr As String = String.Empty
        Dim line As String
        Dim filepath As String

        line = "CA Correction (PCad):"
        filepath = AddDirSep(My.Application.Info.DirectoryPath) & "AxInterop.IADDPCADLib.dll"
        outputVersionStr &= line & GetFileVersion(filepath) & System.Environment.NewLine

        line = "CA Correction (POCad):"
        filepath = AddDirSep(My.Application.Info.DirectoryPath) & "AxInterop.IADDPOCADLib.dll"
        outputVersionStr &= line & GetFileVersion(filepath) & System.Environment.NewLine

        line = "CA Sort 2017:"
        filepath = AddDirSep(My.Application.Info.DirectoryPath) & "Interop.CANLCP2017Lib.dll"
        outputVersionStr &= line & GetFileVersion(filepath) & System.Environment.NewLine

        line = "CA Sort Label 2017:"
        filepath = AddDirSep(My.Application.Info.DirectoryPath) & "AxInterop.CANLCP2017Lib.dll"
        outputVersionStr = outputVersionStr & line & GetFileVersion(filepath) & System.Environment.NewLine

        line = "CA Wizard:"
        filepath = AddDirSep(My.Application.Info.DirectoryPath) & "jobWiz.member"
        outputVersionStr &= line & GetFileVersion(filepath) & System.Environment.NewLine

        line = "iAddress:"
        filepath = ScanWindowsPath("iAddV5.exe")
        outputVersionStr &= line & GetFileVersion(filepath) & System.Environment.NewLine

        line = "US Correction:"
        filepath = AddDirSep(My.Application.Info.DirectoryPath) & "IADDCORUS.IAddCorUSCtrl.1"
        outputVersionStr &= line & GetFileVersion(filepath) & System.Environment.NewLine

        line = "US Label Printing:"
        filepath = AddDirSep(My.Application.Info.DirectoryPath) & "Interop.lcpus2017qlabels.dll"
        outputVersionStr &= line & GetFileVersion(filepath) & System.Environment.NewLine

        line = "US Sort:"
        filepath = AddDirSep(My.Application.Info.DirectoryPath) & "Interop.LCPUS2017QSLib.dll"
        outputVersionStr &= line & GetFileVersion(filepath) & System.Environment.NewLine

        line = "US Sort Verifier:"
        filepath = AddDirSep(My.Application.Info.DirectoryPath) & "Interop.LCPUS2017QVLib.dll"
        outputVersionStr &= line & GetFileVersion(filepath) & System.Environment.NewLine

        line = "US Sort Report:"
        filepath = AddDirSep(My.Application.Info.DirectoryPath) & "Interop.lcpus2018qreports.dll"
        outputVersionStr &= line & GetFileVersion(filepath) & System.Environment.NewLine

        line = "US Wizard:"
        filepath = AddDirSep(My.Application.Info.DirectoryPath) & "jobWizUS.member"
        outputVersionStr &= line & GetFileVersion(filepath) & System.Environment.NewLine

        Return outputVersionStr
    End Function

    ''' <summary>
    ''' Returns one CSV row with every value wrapped in double quotes: file name, resolved path,
    ''' date stamp, expected version, version found at the resolved path, registered path and its
    ''' version. The last two stay empty when GetRegisteredName returns blank or whitespace.
    ''' </summary>
    Private Function GetDetailedVersionInfo(ByRef fileName As String, ByRef filepath As String, ByRef dateStamp As String, ByRef Version As String) As String
        Dim regName As String = ""
        Dim regVersion As String = ""
        Dim regPath As String = GetRegisteredName(fileName)
        If Not String.IsNullOrWhiteSpace(regPath) Then
            ' regPath from GetRegisteredName is looked up through getRegisterdFilePath to get the
            ' registered file location whose version is then read.
            regName = getRegisterdFilePath(regPath)
            regVersion = GetFileVersion(regName)
        End If
        Return """" & fileName & """,""" & _
               GetActualPath(filepath, fileName) & """,""" & _
               dateStamp & """,""" & _
               Version & """,""" & _
               GetFileVersion(GetActualPath(filepath, fileName)) & """,""" & _
               regName & """,""" & _
               regVersion & """"
    End Function

    ''' <summary>
    ''' Maps a component file name to its ProgID, returning "" for unknown names. The name is
    ''' lowercased, and because Option Compare Text makes Select Case comparisons ignore case,
    ''' mixed-case labels such as "iAddPCAD.ocx" still match.
    ''' </summary>
    Private Function GetProgID(ByVal fileName As String) As String
        Dim progID As String = ""
        Select Case LCase(fileName)
            Case "addressminer.ocx"
                progID = "AddressMiner.ADMMain"
            Case "addressminerlg.ocx"
                progID = "AddressMinerLG.ADMMain"
            Case "iAddPCAD.ocx"
                progID = "IADDPCAD.IAddPCadCtrl.1"
            Case "iaddresscorp.ocx"
                progID = "IADDRESSCORP.IAddressCorpCtrl.1"
            Case "iaddcorus.ocx"
                progID = "IADDCORUS.IAddCorUSCtrl.1"
            Case "iaddussort.dll"
                progID = "iAddUSSort.iAddUSSortClass"
            Case "canlcp2015.ocx"
                progID = "CANLCP2015.CANLCP2015Ctrl.1"
            Case "canlcprpt2015.dll"
                progID = "CANLCPRPT2015.CANLCPRPT"
            Case "canlcp2016.ocx"
                progID = "CANLCP2016.CANLCP2016Ctrl.1"
            Case "prilalix.dll"
                progID = "PRILALIX.CANLCPRPT"
            Case "jobwiz.dll"
                progID = "jobWiz.member"
            Case "jobwizus.dll"
                progID = "jobWizUS.member"
            Case "abspdf_creator.dll"
                progID = "absPDF_Creator"
            Case "lcpus2012nlabels.ocx"
                progID = "lcpus2012nlabels.USPrint"
            Case "vbLCPUS2009k.dll"
                progID = "vbLCPUS2009k.iAddUSSortClass"
            Case "lcpus2011m.ocx"
                progID = "lcpus2011m.Lcpus2011mCtrl.1"
            Case "lcpus2011mv.ocx"
                progID = "lcpus2011mv.Lcpus2011mvCtrl.1"
            Case "lcpus2012nreports.dll"
                progID = "lcpus2012nreports.USSortRep"
            Case "lcpus2012n.ocx"
                progID = "lcpus2012n.Lcpus2012nCtrl.1"
            Case "lcpus2012nv.ocx"
                progID = "lcpus2012nv.Lcpus2012nvCtrl.1"
        End Select
        Return progID
    End Function

    ''' <summary>
    ''' Builds the plain-text body from the hardware code, the user's text, the reply preference and
    ''' phone, and the Windows name and version. With versions ticked it adds the GetVersions block
    ''' and a pointer to versions.csv. Dashed lines divide the sections.
    ''' </summary>
    Public Function GetMessage() As String
        Dim topMsg As String

        ' Strips a lone "." line that ends the user's text. With NewLine as CRLF, "." or ".\r\n"
        ' becomes empty. "Hi\r\n.\r\n" (7 chars) drops its last 5 to give "Hi", and "Hi\r\n."
        ' drops its last 3. And evaluates both sides, but Strings.Right returns the whole string
        ' when it is shorter, so short bodies cannot throw.
        If txtBody.Text = "." & System.Environment.NewLine Or txtBody.Text = "." Then
            topMsg = ""
        ElseIf txtBody.Text.Length >= 5 And Microsoft.VisualBasic.Strings.Right(txtBody.Text, 5) = System.Environment.NewLine & "." & System.Environment.NewLine Then
            topMsg = txtBody.Text.Substring(0, txtBody.Text.Length - 5)
        ElseIf txtBody.Text.Length >= 3 And Microsoft.VisualBasic.Strings.Right(txtBody.Text, 3) = System.Environment.NewLine & "." Then
            topMsg = txtBody.Text.Substring(0, txtBody.Text.Length - 3)
        Else
            topMsg = txtBody.Text
        End If

        Dim outputMessage As String
        outputMessage = "Hardware Code:" & GetSoftwareCodeString() & System.Environment.NewLine
        outputMessage &= "User Message:" & System.Environment.NewLine
        outputMessage &= topMsg & System.Environment.NewLine & "---------------------------------" & System.Environment.NewLine
        outputMessage &= "Please reply by " & cmbReplyBy.Text & "    " & txtPhone.Text & System.Environment.NewLine & "---------------------------------" & System.Environment.NewLine
        outputMessage &= "_Windows Version_" & System.Environment.NewLine & My.Computer.Info.OSFullName & " - " & My.Computer.Info.OSVersion & System.Environment.NewLine & "---------------------------------" & System.Environment.NewLine

        If chkVersion.CheckState = System.Windows.Forms.CheckState.Checked Then
            outputMessage &= "_Version Details_" & System.Environment.NewLine
            outputMessage &= GetVersions() & System.Environment.NewLine & "---------------------------------" & System.Environment.NewLine
            outputMessage &= System.Environment.NewLine & "See versions.csv for file versions"
        End If
        Return outputMessage
    End Function

    ''' <summary>
    ''' Gathers the mail fields and attachment list, then builds the zip and posts it. Any exit,
    ''' including Exit Sub after a No answer, passes through Finally, which clears downloading.
    ''' </summary>
    Public Sub DoMail()
        cmdEE.Enabled = False
        Dim attachments As String = ""

        Try
            With mail
                .From = txtFrom.Text
                ' The serial also names the zip: ZipUp writes FromDisplayName & ".zip", and both
                ' uploads read GetSerial() & ".zip" from the work folder.
                .FromDisplayName = GetSerial()
                .Recipient = txtTo.Text
                .Subject = txtSubject.Text
                .Message = GetMessage()

                If chkSettings.CheckState = System.Windows.Forms.CheckState.Checked Then
                    attachments = attachments &
                        gReg.GetRegistryFilePath() & ";" &
                        gReg.GetRegistryFilePath()
                End If

                ' Auto_Save_Job is called on every send, even when the job box is unticked; an
                ' empty result is treated as no job loaded.
                jobFile = Auto_Save_Job("EmailSupport", True, True)
                inputFile = ImpFile.mergedFiles.getFileNameStringList()

                ' When the box is ticked but no file is available, the user is asked. The box is
                ' unticked whatever the answer, so after Yes the send goes without that file,
                ' because ZipUp checks the box again.
                If chkCurrentJob.CheckState = System.Windows.Forms.CheckState.Checked Then
                    If jobFile <> "" Then
                        If attachments <> "" Then
                            attachments = attachments & ";"
                        End If
                        attachments = attachments & jobFile
                    Else
                        Dim msg As String
                        msg = "No job currently loaded. Job file will not be sent. Continue?"
                        Dim Result As MsgBoxResult = MsgBox(Lt(msg), MsgBoxStyle.YesNo, "iAddress™")
                        chkCurrentJob.CheckState = System.Windows.Forms.CheckState.Unchecked
                        If Result = MsgBoxResult.No Then
                            downloading = False
                            Exit Sub
                        End If
                    End If
                End If

                If chkInputFile.CheckState = System.Windows.Forms.CheckState.Checked Then
                    If inputFile <> "" Then
                        If attachments <> "" Then
                            attachments = attachments & ";"
                        End If
                        attachments = attachments & inputFile
                    Else
                        Dim msg As String
                        msg = "No input file currently loaded. Input file will not be sent. Continue?"
                        Dim Result As MsgBoxResult = MsgBox(Lt(msg), MsgBoxStyle.YesNo, "iAddress™")
                        chkInputFile.CheckState = System.Windows.Forms.CheckState.Unchecked
                        If Result = MsgBoxResult.No Then
                            downloading = False
                            Exit Sub
                        End If
                    End If
                End If

                ' customAttach is listed here, and ZipUp adds it to the zip only if the file
                ' exists.
                If customAttach <> "" Then
                    If attachments <> "" Then
                        attachments = attachments & ";"
                    End If
                    attachments = attachments & customAttach
                End If

                .Attachment = attachments

                ' Set before the slow zip and upload, so a Cancel click during them clears the
                ' flag instead of closing the form.
                downloading = True

                ' Order matters: MoveEmailToTemp writes email.txt and builds the zip that
                ' UploadFile posts. Zipping errors are reported inside MoveEmailToTemp and not
                ' rethrown, so the upload still runs.
                MoveEmailToTemp()
                UploadFile()
            End With
        Catch ex As Exception
            GenericException(ex, Lt("Failed to send email."))
        Finally
            downloading = False
        End Try
    End Sub

    ''' <summary>
    ''' Sends caller-supplied text without using the form's inputs. All four boxes are unticked
    ''' first, so ZipUp packs only email.txt, plus customAttach if one was set earlier through
    ''' LoadSpecific.
    ''' </summary>
    Public Sub DoMailSpecific(ByRef inFrom As String, ByRef inRecipient As String, ByRef inSubject As String, ByRef inMessage As String)
        Me.chkCurrentJob.CheckState = System.Windows.Forms.CheckState.Unchecked
        Me.chkInputFile.CheckState = System.Windows.Forms.CheckState.Unchecked
        Me.chkVersion.CheckState = System.Windows.Forms.CheckState.Unchecked
        Me.chkSettings.CheckState = System.Windows.Forms.CheckState.Unchecked

        Try
            With mail
                .From = inFrom
                .FromDisplayName = GetSerial()
                .Recipient = inRecipient
                .Subject = inSubject
                .Message = inMessage
                .Attachment = ""

                downloading = True

                MoveEmailToTemp()
                UploadToSpecific()
            End With
        Catch ex As Exception
            GenericException(ex, Lt("Failed to send email."))
        End Try

        ' Reached whatever happened in the Try, since the Catch does not rethrow.
        downloading = False
    End Sub

    ''' <summary>
    ''' Posts the same serial-named zip as UploadFile, with from, subject and message taken from
    ''' mail and the reply fields left empty.
    ''' </summary>
    Private Sub UploadToSpecific()
        Using uClient As New WebClientEx
            'Form parameters
            Dim formParams As NameValueCollection =
                New NameValueCollection From
                {
                    {"from", Me.mail.From},
                    {"subject", Me.mail.Subject},
                    {"replyby", ""},
                    {"Phone", ""},
                    {"serial", GetSerial()},
                    {"message", Me.mail.Message}
                }

            uClient.HttpUploadFile(URL,
                                   GetWorkPath(GetSerial() & ".zip"),
                                   GetSerial() & ".zip",
                                   formParams,
                                   Nothing,
                                   SecurityProtocolType.SystemDefault)
        End Using

    End Sub

    ''' <summary>
    ''' Posts the zip with the form fields. replyby is "phone" for any casing of Phone and "email"
    ''' for everything else, including no selection.
    ''' </summary>
    Private Sub UploadFile()
        'Form parameters
        Dim formParams As NameValueCollection =
            New NameValueCollection From
            {
                {"from", txtFrom.Text},
                {"subject", txtSubject.Text},
                {"replyby", If(cmbReplyBy.Text.ToUpper.Equals("PHONE"), "phone", "email")},
                {"Phone", txtPhone.Text},
                {"serial", GetSerial()},
                {"message", mail.Message}
            }

        Using uClient As New WebClientEx
            'Post the message and attach all the files
            Dim response As HttpStatusCode =
                uClient.HttpUploadFile(URL,
                                       GetWorkPath(GetSerial() & ".zip"),
                                       GetSerial() & ".zip",
                                       formParams,
                                       Nothing,
                                       SecurityProtocolType.SystemDefault)

            ' Any status other than 200 shows the client's headers as the error text; exceptions
            ' go to the caller's Catch instead.
            If response <> HttpStatusCode.OK Then
                MsgBox(Lt("Unable to send message.") & System.Environment.NewLine &
                       Lt("Error:") & " " &
                       uClient.GetHeaders, MsgBoxStyle.OkOnly, "iAddress™")
            End If
        End Using

        ' Lets the UI process pending messages, such as status label updates, before the caller
        ' continues.
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Blocks the caller while keeping the UI responsive. It polls wClient every 100 ms until it
    ''' reports it has finished, then pumps messages for about one more second.
    ''' </summary>
    Public Sub IsStillExecuting()
        Try
            While wClient.StillExecuting()
                System.Windows.Forms.Application.DoEvents()
                System.Threading.Thread.Sleep(100)
            End While
            Dim later As Date = DateAndTime.Now.AddSeconds(1)
            ' DateDiff stays negative until the clock reaches later, one second past the end of
            ' polling.
            Do While DateDiff(DateInterval.Second, later, DateAndTime.Now) < 0
                System.Windows.Forms.Application.DoEvents()
            Loop
        Catch ex As Exception
            GenericException(ex, "IADD:2030", Le("Exception occurred when sending email"))
        End Try
    End Sub

    ''' <summary>
    ''' Setting SelectedIndex raises cmbReplyBy_SelectedIndexChanged, so phone field visibility
    ''' matches the first reply option from the start.
    ''' </summary>
    Private Sub FormEmailSupport2_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        wClient = New WebClientEx
        AddHandler wClient.ExecuteComplete, AddressOf ExecuteComplete
        downloading = False
        cmbReplyBy.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Handles wClient's completion event; e.Result is read only when the operation was not
    ''' cancelled.
    ''' </summary>
    Private Sub ExecuteComplete(sender As Object, e As UploadValuesCompletedEventArgs)
        readString = ""
        If Not e.Cancelled Then
            readString = New System.Text.UTF8Encoding().GetString(e.Result)
        End If
    End Sub

    Private Sub FormEmailSupport2_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        downloading = False
    End Sub

    ''' <summary>
    ''' Restores the idle state after DoSend: default cursor, "Done" status, and the send button
    ''' that DoMail disabled.
    ''' </summary>
    Private Sub ResetForm()
        Cursor = System.Windows.Forms.Cursors.Default
        lblStatus.Text = Lt("Done")
        cmdEE.Enabled = True
    End Sub

    Private Sub SendSuccesful()
        MsgBox(Lt("Mail Sent OK!"), MsgBoxStyle.OkOnly, "iAddress™")
    End Sub

    ''' <summary>
    ''' Shows the failure with the given explanation and re-enables the send button.
    ''' </summary>
    Private Sub SendFailed(ByRef Explanation As String)
        MsgBox(Lt("Mail Failed!") & System.Environment.NewLine & Explanation, MsgBoxStyle.OkOnly, "iAddress™")
        cmdEE.Enabled = True
    End Sub

    ''' <summary>
    ''' Writes email.txt in the work folder with the sender display name and address, the value of
    ''' GetPassword, the subject and the message, then zips it. Failures are shown and swallowed.
    ''' </summary>
    Private Sub MoveEmailToTemp()
        Try
            Dim sb As New System.Text.StringBuilder
            sb.AppendLine("From: " + mail.FromDisplayName + " " + mail.From)
            sb.AppendLine("With Password: " + GetPassword())
            sb.AppendLine("Subject: " + mail.Subject)
            sb.AppendLine(mail.Message)

            File.WriteAllText(GetWorkPath(Le("email.txt")), sb.ToString)
            ZipUp()
        Catch ex As Exception
            GenericException(ex, Lt("Error Occurred while Creating Zip File"))
        End Try
    End Sub

    ''' <summary>
    ''' Builds the serial-named zip from email.txt and whichever extras are ticked. Each source file
    ''' is stored under its base name only, and email.txt and the version file are deleted once
    ''' added.
    ''' </summary>
    Private Sub ZipUp()
        Dim emailFileInTemp As String
        Dim versionFileInTemp As String
        Dim zipFileInTemp As String

        SendMail_Status(Lt("Zipping Files"))
        ' The message as MoveEmailToTemp wrote it, and the zip where UploadFile reads it: both in
        ' the work folder.
        emailFileInTemp = GetWorkPath(Le("email.txt"))
        ' The version CSV is added below only if this path already exists as a file.
        versionFileInTemp = GenerateUniqueFileInTempFolder(Le("version"), Le(".csv"))
        zipFileInTemp = GetWorkPath(mail.FromDisplayName & Le(".zip"))

        SendMail_Status(Lt("Zipping Email Contents"))
        ' ZipFile.Open in Create mode fails when the file already exists, so any zip left from an
        ' earlier send is removed first.
        DeleteFile(zipFileInTemp)

        Using archive As ZipArchive = ZipFile.Open(zipFileInTemp, ZipArchiveMode.Create)
            'Add email
            If File.Exists(emailFileInTemp) Then
                archive.CreateEntryFromFile(emailFileInTemp, "email.txt", CompressionLevel.Fastest)
                DeleteFile(emailFileInTemp)
            End If

            'Add version
            If Me.chkVersion.Checked Then
                If File.Exists(versionFileInTemp) Then
                    archive.CreateEntryFromFile(versionFileInTemp, "versions.csv", CompressionLevel.Fastest)
                    DeleteFile(versionFileInTemp)
                End If
            End If

            'ADD SETINGS
            If chkSettings.CheckState = System.Windows.Forms.CheckState.Checked Then
                SendMail_Status(Lt("Zipping Settings"))
                If File.Exists(GetSettingsFile) Then
                    archive.CreateEntryFromFile(GetSettingsFile, Path.GetFileName(GetSettingsFile), CompressionLevel.Fastest)
                End If
                If File.Exists(AddDirSep(GetDataPath) & "BackGroundReport.mdb") Then
                    archive.CreateEntryFromFile(AddDirSep(GetDataPath) & "BackGroundReport.mdb", "BackGroundReport.mdb", CompressionLevel.Fastest)
                End If
                If File.Exists(GetUserAcronymDatabase()) Then
                    archive.CreateEntryFromFile(GetUserAcronymDatabase(), Path.GetFileName(GetUserAcronymDatabase()), CompressionLevel.Fastest)
                End If
                If File.Exists(GetUserGenderDatabase()) Then
                    archive.CreateEntryFromFile(GetUserGenderDatabase(), Path.GetFileName(GetUserGenderDatabase()), CompressionLevel.Fastest)
                End If
            End If

            'ADD INPUT FILE
            If inputFile <> "" And chkInputFile.CheckState = System.Windows.Forms.CheckState.Checked Then
                ' inputFile holds paths joined by ";" in DoMail. Each is stored under its file
                ' name, so two inputs with the same name give two entries with that name. A
                ' missing path throws and ends the zipping, and MoveEmailToTemp catches it.
                Dim d() As String = Split(inputFile, ";")
                For cnt As Integer = 0 To d.Length - 1
                    SendMail_Status(Lt("Zipping ") & d(cnt))
                    archive.CreateEntryFromFile(d(cnt), Path.GetFileName(d(cnt)), CompressionLevel.Fastest)
                Next
            End If

            'ADD JOB FILE
            SendMail_Status(Lt("Zipping Job File"))
            ' jobFile and the box state come from DoMail, which may have unticked the box after
            ' asking the user.
            If jobFile <> "" And chkCurrentJob.CheckState = System.Windows.Forms.CheckState.Checked Then
                archive.CreateEntryFromFile(jobFile, Path.GetFileName(jobFile), CompressionLevel.Fastest)
            End If

            If customAttach <> "" Then
                If IO.File.Exists(customAttach) Then
                    archive.CreateEntryFromFile(customAttach, Path.GetFileName(customAttach), CompressionLevel.Fastest)
                End If
            End If

            SendMail_Status(Lt("Done Zipping"))
        End Using
    End Sub

    ''' <summary>
    ''' Runs the text through Lt before showing it in the status label.
    ''' </summary>
    Private Sub SendMail_Status(ByRef Status As String)
        lblStatus.Text = Lt(Status)
    End Sub

    ''' <summary>
    ''' Empty strings keep the current field values. With automatic the form is never shown, so
    ''' Load does not run: cmbReplyBy has no selection, DoSend's contact checks are skipped, and the
    ''' upload goes out with replyby "email".
    ''' </summary>
    Public Sub LoadSpecific(ByRef parent As Form, ByRef sendVersion As Boolean, ByRef sendSettings As Boolean, ByRef sendCurrentJob As Boolean, ByRef sendInputFile As Boolean, ByRef setFrom As String, ByRef setSubject As String, ByRef setMessage As String, ByRef automatic As Boolean, ByRef in_CustomAttach As String)
        ' Kept in the field, so later DoMail or DoMailSpecific calls on this form instance also
        ' include it.
        customAttach = in_CustomAttach
        Me.chkVersion.Checked = sendVersion
        Me.chkSettings.Checked = sendSettings
        Me.chkCurrentJob.Checked = sendCurrentJob
        Me.chkInputFile.Checked = sendInputFile

        If setFrom <> "" Then
            Me.txtFrom.Text = setFrom
        End If
        If setSubject <> "" Then
            Me.txtSubject.Text = setSubject
        End If
        If setMessage <> "" Then
            Me.txtBody.Text = setMessage
        End If

        ' The automatic path returns without showing the form.
        If automatic Then
            DoMail()
            Exit Sub
        End If
        ShowDialog(parent)
    End Sub

#End Region

    ''' <summary>
    ''' Runs UpdateCaptions on the form once it is displayed, after Load has run.
    ''' </summary>
    Private Sub FormEmailSupport2_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        UpdateCaptions(Me)
    End Sub

End Class
