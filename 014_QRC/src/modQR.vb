' Creates a QR campaign on a web service, writes a QR link into every ADDLIST row of an Access
' database, and can save each link as a PNG image. AutomateCampaign chains CreateCampaign and then
' PopulateList. CreateCampaign writes the returned ID into QRCampaignID, which UpdateCampaign,
' PopulateList and SaveQRToDisk read, so a campaign must exist before rows are populated or images
' are drawn. WriteQRCodesToDiskOnly redraws images from links already stored in the table.
' Progress goes either to a form's progress bar or to the Controller status.
Option Strict Off
Option Explicit On
Imports ThoughtWorks.QRCode.Codec
Imports System.Data.OleDb
Imports System.Web.HttpUtility
Module modQR
    ''' <summary>
    ''' Returns an empty string on success, otherwise the message of the first step that failed.
    ''' PopulateList gets no form here, so progress goes through ctrlr and no completion box is
    ''' shown.
    ''' </summary>
    Public Function AutomateCampaign(ByVal dbpath As String, ByRef ctrlr As Controller, ByRef userDefinedID As String, ByRef url As String, ByRef additionalParameters As String, ByVal SaveToFolder As Boolean, ByVal imagePrefixText As String, ByVal FolderPath As String) As String
        Dim ErrorMessage As String = CreateCampaign(userDefinedID, url)
        'Returns errormessage.
        If Not String.IsNullOrWhiteSpace(ErrorMessage) Then
            Return ErrorMessage
        End If
        If Not PopulateList(dbpath, ctrlr, Nothing, additionalParameters, SaveToFolder, imagePrefixText, FolderPath) Then
            Return Lt("Failed to populate list.")
        End If
        Return String.Empty
    End Function

    ''' <summary>
    ''' The reply is taken as the new campaign ID when it parses as an Integer, and TryParse stores
    ''' it directly in QRCampaignID. Otherwise the server's text is appended to the failure message.
    ''' </summary>
    Public Function CreateCampaign(ByRef userDefined As String, ByRef url As String) As String
        Dim retStr As String
        Using wc As New WebClientEx
            Dim postParams() As String = {"userDefinedID=" & userDefined, _
                                       "urlLink=" & AddHttp(url)}
            wc.AddParameters(postParams, GetUserPasswordScodeArray())
            retStr = wc.Post(C.QR_URL, "QRCreateCampaign", wc.GetParameters)
        End Using
        If Integer.TryParse(retStr, QRCampaignID) Then
            Return String.Empty
        Else
            Return Lt("Failed to create a campaign.") & Environment.NewLine & retStr
        End If
    End Function
    ''' <summary>
    ''' Sends the current QRCampaignID with the new link and returns the server reply unchanged for
    ''' the caller to interpret.
    ''' </summary>
    Public Function UpdateCampaign(ByRef url As String) As String
        Using wc As New WebClientEx
            Dim postParams() As String = {"campaignID=" & QRCampaignID, _
                                       "urlLink=" & AddHttp(url)}
            wc.AddParameters(postParams, GetUserPasswordScodeArray())
            Return wc.Post(C.QR_URL, "QRUpdateCampaign", wc.GetParameters)
        End Using
    End Function
    Private Function AddHttp(ByRef url As String) As String
        If Not url.StartsWith("http://") AndAlso Not url.StartsWith("https://") Then
            Return "http://" & url
        End If
        Return url
    End Function


    ''' <summary>
    ''' Returns True only when every row was updated and the transaction committed, and False for an
    ''' empty table or any exception. When frm is set, progress goes to its bar and a completion box
    ''' follows; otherwise progress goes to the ctrlr status.
    ''' </summary>
    Public Function PopulateList(ByVal dbPath As String, ByRef ctrlr As Controller, ByRef frm As FormQRCCreate, ByVal additionalParameters As String, ByVal SaveToFolder As Boolean, ByVal imagePrefixText As String, ByVal FolderPath As String) As Boolean
        Dim PreviousPercentage As Double
        Dim qrCode As String
        ' A blank FolderPath leaves folder empty, so image file names are used exactly as built.
        Dim folder As String = If(String.IsNullOrWhiteSpace(FolderPath), String.Empty, AddDirSep(FolderPath))
        Dim totalCount As Integer = 0
        Dim currentCount As Integer

        Try


            'Fix the status bar
            If frm IsNot Nothing Then
                frm.frmPBar.Visible = True
                frm.frmPBar.Text = Lt("Populating QR Codes")
                frm.pBar.Value = 0
            Else
                ctrlr.SetCurrentStatus(Lt("Populating QR Codes"), 0)
            End If


            currentCount = 0
            Application.DoEvents()

            ' Rows are counted first so that each row's position can be scaled to a percentage.
            Using db As New DBOLE(dbPath, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READWRITE)
                Using cmd As New OleDbCommand("SELECT count(*) as cnt FROM ADDLIST", db.connection)
                    Using reader As OleDbDataReader = cmd.ExecuteReader()
                        If reader.Read Then
                            totalCount = FVI(reader, "cnt")
                        End If
                    End Using
                End Using
                'Go through the entire list.
                If totalCount = 0 Then Return False
                ' All updates share one transaction, so an exception before Commit disposes it
                ' uncommitted and leaves no rows half-populated. Image files already written stay
                ' on disk. The read command must be enlisted in the same transaction to use this
                ' connection.
                Using myTrans As OleDb.OleDbTransaction = db.connection.BeginTransaction()
                    Using updateCMD = New OleDbCommand("UPDATE ADDLIST SET QR_Code=@qrcode" & _
                                                        " WHERE iAddressID=@iaddressid", db.connection, myTrans)
                        Using readCMD As New OleDbCommand("SELECT * FROM ADDLIST", db.connection, myTrans)
                            Using mReader As OleDbDataReader = readCMD.ExecuteReader
                                Do While mReader.Read()
                                    currentCount += 1
                                    ' The bar is redrawn only once progress passes the last shown
                                    ' value by more than one point. With 250 rows, row 3 gives
                                    ' 1.2, which is more than 0+1, so 1 is shown. The next redraw
                                    ' is at row 6, where 2.4 is more than 2.
                                    If (currentCount / totalCount * 100) > PreviousPercentage + 1 Then
                                        PreviousPercentage = Floor(currentCount / totalCount * 100)
                                        If Not frm Is Nothing Then
                                            frm.frmPBar.Text = Lt("Populating QR Codes") & Le(" - ") & _
                                                               PreviousPercentage & Le("%")
                                            frm.pBar.Value = PreviousPercentage
                                            frm.pBar.Invalidate()
                                            frm.pBar.Update()
                                            frm.frmPBar.Invalidate()
                                            frm.frmPBar.Update()
                                        Else
                                            ctrlr.SetCurrentStatus(Lt("Populating QR Codes") & Le(" - ") & _
                                                                   PreviousPercentage & Le("%"), PreviousPercentage)
                                        End If
                                        ' Events are pumped only when the floored percentage is a
                                        ' multiple of 10, which keeps the window responsive
                                        ' without yielding on every row.
                                        If PreviousPercentage Mod 10 = 0 Then
                                            Application.DoEvents()
                                        End If
                                    End If
                                    ' The link joins the base URL, the Base62Encode of the
                                    ' campaign ID, the expanded and URL-encoded
                                    ' additional-parameter template, and the Base62Encode of the
                                    ' row's iAddressID.
                                    qrCode = C.QR_URL & "/Q?c=" & Base62Encode(QRCampaignID) & "&a=" & ProcessAditionalParameters(mReader, additionalParameters) & "&u=" & Base62Encode(FVI(mReader, "iAddressID")) & "&e=1"

                                    ' Parameters are rebuilt for every row and added in the order
                                    ' of the placeholders in the UPDATE, because OLE DB matches
                                    ' them by position.
                                    updateCMD.Parameters.Clear()
                                    updateCMD.Parameters.Add("@qrcode", OleDb.OleDbType.VarWChar).Value = qrCode
                                    updateCMD.Parameters.Add("@iaddressid", OleDb.OleDbType.Integer).Value = FVI(mReader, "iAddressID")

                                    updateCMD.ExecuteNonQuery()

                                    If SaveToFolder Then
                                        ' The ID is zero-padded to eight characters, so ID 42
                                        ' gives "<folder><prefix>00000042.png". Right keeps only
                                        ' the last eight digits of a longer ID, so 123456789
                                        ' becomes "23456789".
                                        SaveQRToDisk(qrCode, folder & imagePrefixText & Right("00000000" & FVS(mReader, "iAddressID"), 8) & ".png")
                                    End If
                                Loop
                                If Not frm Is Nothing Then
                                    frm.frmPBar.Text = Lt("Updating data values")
                                    frm.pBar.Value = 100
                                    frm.pBar.Invalidate()
                                    frm.pBar.Update()
                                Else
                                    ctrlr.SetCurrentStatus(Lt("Updating data values"), 100)
                                End If
                            End Using
                        End Using
                        ' Commit runs only after the reader has been closed and every row has been
                        ' updated.
                        myTrans.Commit()
                    End Using
                End Using
            End Using

            Return True
        Catch ex As Exception
            ' The exception is dropped, and the caller sees only False.
            Return False
        Finally
            'Fix the status bar
            If frm IsNot Nothing Then
                ' The Finally block runs on every exit, including the zero-row return and the
                ' exception path, so the completion box or the status reset follows each call.
                frm.frmPBar.Visible = False
                MsgBox(Lt("QR Campaign Created!"), MsgBoxStyle.OkOnly + MsgBoxStyle.Information, Lt("Complete!"))
            Else
                ctrlr.SetCurrentStatus()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Draws images from links already stored in QR_Code, using the same file names as
    ''' PopulateList, and makes no database writes, so it needs no transaction. It always returns
    ''' True when it finishes: image failures are absorbed by SaveQRToDisk, while database
    ''' exceptions propagate.
    ''' </summary>
    Public Function WriteQRCodesToDiskOnly(ByRef ctrlr As Controller, ByVal dbPath As String, ByVal folderName As String, ByVal imagePrefixText As String) As Boolean
        Dim PreviousPercentage, totalCount, currentCount As Double
        Dim qrCode As String

        currentCount = 0
        PreviousPercentage = 0
        Using db As New DBOLE(dbPath, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READWRITE)
            Using cmd As New OleDbCommand
                cmd.Connection = db.connection
                cmd.CommandText = "SELECT count(*) as cnt FROM addlist"
                Using reader As OleDbDataReader = cmd.ExecuteReader()
                    reader.Read()
                    totalCount = FVD(reader, "cnt")
                End Using
            End Using

            Using cmd As New OleDbCommand
                cmd.Connection = db.connection
                cmd.CommandText = "SELECT iAddressID, QR_Code FROM ADDLIST"
                Using mReader As OleDbDataReader = cmd.ExecuteReader
                    Do While mReader.Read()
                        currentCount += 1.0
                        If (currentCount / totalCount * 100) > PreviousPercentage + 1 Then
                            PreviousPercentage = Floor(currentCount / totalCount * 100)
                            ctrlr.SetCurrentStatus(Lt("Populating QR Codes") & Le(" - ") & _
                                                       PreviousPercentage & Le("%"), PreviousPercentage)
                        End If
                        ' A row is drawn only if QRCampaignID is positive, because SaveQRToDisk
                        ' checks that value and not the stored link.
                        qrCode = FVS(mReader, "QR_Code")
                        SaveQRToDisk(qrCode, AddDirSep(folderName) & imagePrefixText & Right("00000000" & FVS(mReader, "iAddressID"), 8) & ".png")
                    Loop
                End Using
            End Using
        End Using
        Return True
    End Function
    ''' <summary>
    ''' Expands a template by replacing each [column] with that column's value in the current row,
    ''' so "id=[iAddressID]&amp;x=1" becomes "id=7&amp;x=1" for iAddressID 7. Each "[" must have a
    ''' matching "]" after it.
    ''' </summary>
    Friend Function ProcessAditionalParameters(ByRef reader As OleDbDataReader, ByVal aps As String) As String
        Dim retStr As String = String.Empty

        Do Until InStr(aps, "[") = 0
            retStr &= Mid(aps, 1, InStr(aps, "[") - 1)
            aps = Mid(aps, InStr(aps, "[") + 1)
            retStr &= FVS(reader, Mid(aps, 1, InStr(aps, "]") - 1))
            aps = Mid(aps, InStr(aps, "]") + 1)
        Loop
        ' Characters 145 and 146 are replaced by an apostrophe only in the text after the last
        ' placeholder, and the whole result is then URL-encoded as UTF-8.
        retStr &= aps.Replace(Chr(145), "'"c).Replace(Chr(146), "'"c)
        Return URLEncode(retStr, System.Text.Encoding.UTF8)

    End Function
    ''' <summary>
    ''' Returns False without drawing anything when QRCampaignID is not positive, and also on any
    ''' encoding or save error, so no exception leaves this method.
    ''' </summary>
    Private Function SaveQRToDisk(ByVal qrText As String, ByVal filename As String) As Boolean
        If QRCampaignID <= 0 Then Return False
        Try
            Dim qrCodeEncoder As QRCodeEncoder = New QRCodeEncoder
            qrCodeEncoder.QRCodeEncodeMode = QRCodeEncoder.ENCODE_MODE.BYTE
            qrCodeEncoder.QRCodeScale = 4
            qrCodeEncoder.QRCodeVersion = 0
            qrCodeEncoder.QRCodeErrorCorrect = QRCodeEncoder.ERROR_CORRECTION.Q
            Dim image As Image = qrCodeEncoder.Encode(qrText, System.Text.Encoding.UTF8)
            CType(image, System.Drawing.Bitmap).Save(filename, Drawing.Imaging.ImageFormat.Png)
            Return True
        Catch ex As Exception
            'We dont really care.
            Return False
        End Try
    End Function

End Module
