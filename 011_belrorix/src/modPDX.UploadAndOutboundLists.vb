Imports System.Net
Imports System.Web.Script.Serialization

''' <summary>
''' What FormPDX calls to fill its three grids: the upload of the listed manifests and the two
''' listings, each over the requests of modPDX.
''' </summary>
Partial Module modPDX

    ''' <summary>
    ''' Uploads every manifest of the grid still marked "Not Uploaded" (column 3 holds its path) and
    ''' marks each row with the outcome. Returns the failures, one line each, or "" when all went up.
    ''' </summary>
    Public Function PdxStartUpload(ByVal frm As Form, ByVal grid As DataGridView, ByVal pdxEnvironment As String, ByVal username As String, ByVal Password As String) As String
        Dim errors As New Text.StringBuilder
        cancelCall = False
        For Each dRow As DataGridViewRow In grid.Rows
            If cancelCall Then Exit For
            If dRow.Cells(2).Value Is Nothing OrElse dRow.Cells(2).Value.ToString <> Lt("Not Uploaded") Then Continue For
            Dim sent As WebClientEx.WebExResult = UploadManifest(dRow.Cells(3).Value.ToString, pdxEnvironment, username, Password)
            If sent.statusCode = HttpStatusCode.OK Then
                dRow.Cells(2).Value = Lt("Uploaded")
            Else
                dRow.Cells(2).Value = Lt("Upload failed")
                errors.AppendLine(dRow.Cells(1).Value.ToString & ": " & sent.errorMessage)
            End If
            grid.Refresh()
            Application.DoEvents()
        Next
        Return errors.ToString.Trim
    End Function

    ''' <summary>
    ''' Lists the manifests uploaded to PDX: file name, environment, upload time, status and the id
    ''' (hidden column 4) that the download uses. Returns the error text, or "".
    ''' </summary>
    Public Function PdxUploadList(ByVal frm As Form, ByVal grid As DataGridView, ByVal username As String, ByVal Password As String) As String
        Dim listed As WebClientEx.WebExResult = GetUploadList(username, Password)
        If listed.statusCode <> HttpStatusCode.OK Then Return Lt("Failed to list the uploaded manifests.") & " " & listed.errorMessage
        Dim uploads As JSONPDXUploadObj = New JavaScriptSerializer().Deserialize(Of JSONPDXUploadObj)(listed.result)
        For Each m As JSONPDXManifestObj In uploads.manifests
            grid.Rows.Add(m.filename, m.environment, If(m.createdTimeDate = Date.MinValue, m.createdTime, m.createdTimeDate.ToString("g")),
                          If(m.sentTimeDate = Date.MinValue, Lt("Processing"), Lt("Sent") & " " & m.sentTimeDate.ToString("g")), m.id.ToString)
        Next
        grid.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.AllCells)
        Return String.Empty
    End Function

    ''' <summary>
    ''' Lists the outbound files of a mailer ID: file name, creation time, whether it was downloaded
    ''' before, its size and the id (hidden column 4). Returns the error text, or "".
    ''' </summary>
    Public Function PdxOutboundList(ByVal frm As Form, ByVal grid As DataGridView, ByVal mailerID As String, ByVal pdxEnvironment As String, ByVal username As String, ByVal Password As String) As String
        Dim listed As WebClientEx.WebExResult = GetOutboundList(mailerID, pdxEnvironment, username, Password)
        If listed.statusCode <> HttpStatusCode.OK Then Return Lt("Failed to list the outbound files.") & " " & listed.errorMessage
        Dim extracts As JSONPDXExtractObj = New JavaScriptSerializer().Deserialize(Of JSONPDXExtractObj)(listed.result)
        For Each f As JSONPDXOutboundFile In extracts.outboundFiles
            grid.Rows.Add(f.filename, If(f.createdTimeDate = Date.MinValue, f.createdTime, f.createdTimeDate.ToString("g")),
                          If(f.downloadTimeDate = Date.MinValue, Lt("No"), Lt("Yes")), f.fileSize, f.id.ToString)
        Next
        grid.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.AllCells)
        Return String.Empty
    End Function

End Module
