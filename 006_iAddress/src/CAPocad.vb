' Sends XML command strings to one of four correction engine instances and exchanges JSON
' cluster-correction messages with a remote server over HTTP POST. Local commands are built as
' strings under a CAPOCAD root. openData and ToXML read the public path, job and action fields, so
' those must be set before a request is built. The threadNumber arguments 0 to 3 choose which
' engine instance handles a call. The cluster methods serialize payloads with JavaScriptSerializer
' and post them to URIs that the constructor derives from one base address.
Imports CanPocadCLI
Imports CanPocadCLI2
Imports CanPocadCLI3
Imports CanPocadCLI4
Imports System.Net
Imports System.Web

Public Class CAPocad

    Public RootDBPath As String, jobName As String
    Public PJFFile As String
    Public DBPath As String
    Public Action As String

    ''' <summary>
    ''' Four separate engine instances let callers on different worker numbers (0 to 3) each use
    ''' their own engine. Methods without a thread number always use this first one.
    ''' </summary>
    Private cpd As New CanPocadCLI.CASerp
    Private cpd2 As New CanPocadCLI2.CASerp2
    Private cpd3 As New CanPocadCLI3.CASerp3
    Private cpd4 As New CanPocadCLI4.CASerp4

    Sub New()
        ' Each endpoint is the shared base address with an action name appended, for example base
        ' & "Upload". The results are kept in the Uri fields declared further down.
        ClusterCorrectionUploadURI = New Uri(C.SERVER_CLUSTER_URL & "Upload")
        ClusterCorrectionUploadWithResultsURI = New Uri(C.SERVER_CLUSTER_URL & "UploadWithResults")
        ClusterCorrectionResultsURI = New Uri(C.SERVER_CLUSTER_URL & "RetrieveResults")
        ClusterCorrectionResultsPeekURI = New Uri(C.SERVER_CLUSTER_URL & "ResultsPeek")
        ClusterCorrectionCancelResultsURI = New Uri(C.SERVER_CLUSTER_URL & "CancelResults")

    End Sub
    Function ClusterURIs() As String
        Return "Results: " & ClusterCorrectionResultsURI.AbsoluteUri & Environment.NewLine & "UploadWR:  " & ClusterCorrectionUploadWithResultsURI.AbsoluteUri & "Upload:  " & ClusterCorrectionUploadURI.AbsoluteUri
    End Function
    Public Function GetSERPVersion() As String
        Dim v As String = "4"

        Return v
    End Function

    Friend Function getSERPCorrectionVersion() As String


        ' Always goes to the first engine, whatever thread is in use.
        Return cpd.doExecute("<CAPOCAD><ACTION>SERP_CORRECTION_VERSION</ACTION></CAPOCAD>")
    End Function

    Friend Function getSERPCorrectionExpiryDate() As String
        Return cpd.doExecute("<CAPOCAD><ACTION>SERP_CORRECTION_EXPIRY_DATE</ACTION></CAPOCAD>")

    End Function

    ''' <summary>
    ''' Reads the Action, PJFFile, DBPath, RootDBPath and jobName fields rather than parameters, so
    ''' callers assign them first. Path values pass through URLEncode, but Action and the options
    ''' XML are inserted as given. The options XML follows JOBNAME inside the CAPOCAD root.
    ''' </summary>
    Private Function ToXML(caCorrectionOptions As CACorrectionOptions) As String
        Return "<CAPOCAD><ACTION>" & Action &
            "</ACTION><PJFFILE>" & URLEncode(PJFFile) &
            "</PJFFILE><DBPATH>" & URLEncode(DBPath) &
            "</DBPATH><ROOTDBPATH>" & URLEncode(RootDBPath) &
            "</ROOTDBPATH><JOBNAME>" & URLEncode(jobName) &
            "</JOBNAME>" & caCorrectionOptions.ToXML() &
            "</CAPOCAD>"
    End Function
    ''' <summary>
    ''' Uses the first engine only. ADDRESS3 and ADDRESS4 are sent empty.
    ''' </summary>
    Friend Function DoSingleCorrection(add As String, add2 As String, city As String, prov As String, pc As String, country As String, languageCode As String) As String
        Return cpd.doExecute(SingleAddressXMLPart(add, add2, "", "", city, prov, pc, country, languageCode))
    End Function

    Friend Function DoSingleCorrection2(add As String, add2 As String, city As String, prov As String, pc As String, country As String, languageCode As String, threadNumber As Integer) As String

        ' For example, threadNumber 2 goes to cpd3. A number outside 0 to 3 sends nothing and
        ' returns "".
        If threadNumber = 0 Then
            Return cpd.doExecute(SingleAddressXMLPart(add, add2, "", "", city, prov, pc, country, languageCode))
        ElseIf 1 = threadNumber Then
            Return cpd2.doExecute(SingleAddressXMLPart(add, add2, "", "", city, prov, pc, country, languageCode))
        ElseIf 2 = threadNumber Then
            Return cpd3.doExecute(SingleAddressXMLPart(add, add2, "", "", city, prov, pc, country, languageCode))
        ElseIf 3 = threadNumber Then
            Return cpd4.doExecute(SingleAddressXMLPart(add, add2, "", "", city, prov, pc, country, languageCode))
        End If
        Return ""
    End Function
    Private Function SingleAddressXMLPart(address1 As String, address2 As String, address3 As String, address4 As String, municipality As String, province As String, postal As String, country As String, languageCode As String) As String

        ' Every field value passes through URLEncode before it is placed between its tags, so the
        ' element text cannot contain raw markup characters from the address.
        Return "<CAPOCAD><ACTION>BATCH_CORRECTION_POCAD</ACTION>" &
            "<ADDRESS1>" & URLEncode(address1) & "</ADDRESS1>" &
            "<ADDRESS2>" & URLEncode(address2) & "</ADDRESS2>" &
            "<ADDRESS3>" & URLEncode(address3) & "</ADDRESS3>" &
            "<ADDRESS4>" & URLEncode(address4) & "</ADDRESS4>" &
            "<MUNICIPALITY>" & URLEncode(municipality) & "</MUNICIPALITY>" &
            "<PROVINCE>" & URLEncode(province) & "</PROVINCE>" &
            "<POSTAL>" & URLEncode(postal) & "</POSTAL>" &
            "<COUNTRY>" & URLEncode(country) & "</COUNTRY>" &
            "<LANG>" & URLEncode(languageCode) & "</LANG>" &
            "</CAPOCAD>"

    End Function

    Public Sub Upload(jsonCorrectionClusterData As JSONCorrectionClusterData)
        Dim js = New Script.Serialization.JavaScriptSerializer
        ' The data is serialized twice. It is first turned into a JSON string, and that string
        ' becomes the clusterdata member of an outer object, which is serialized again. The server
        ' therefore receives a JSON string inside JSON.
        Dim message = New With {Key .clusterdata = js.Serialize(jsonCorrectionClusterData)}

        ' Encoding.Default is the system's default encoding, so the bytes depend on the machine's
        ' settings.
        Dim bytes = System.Text.Encoding.Default.GetBytes(js.Serialize(message))

        Dim ret = SendRequest(ClusterCorrectionUploadURI, bytes, "application/json", "POST")

    End Sub
    ''' <summary>
    ''' All five URIs are assigned in the constructor. Each is used as the target of SendRequest.
    ''' </summary>
    Dim ClusterCorrectionUploadWithResultsURI As Uri
    Dim ClusterCorrectionUploadURI As Uri
    Dim ClusterCorrectionResultsURI As Uri
    Dim ClusterCorrectionResultsPeekURI As Uri
    Dim ClusterCorrectionCancelResultsURI As Uri
    ''' <summary>
    ''' Set to True after a WebException in RetrieveResults. It is not reset anywhere in this class.
    ''' </summary>
    Private webFailed As Boolean = False
    Public Function UploadWithResults(ByRef jsonCorrectionClusterData As JSONCorrectionClusterData, ByRef corrKey As String) As JSONCorrectionClusterData

        Dim js = New Script.Serialization.JavaScriptSerializer
        Dim message = New With {Key .clusterdata = js.Serialize(jsonCorrectionClusterData)}

        Dim bytes = System.Text.Encoding.Default.GetBytes(js.Serialize(message))


        Dim ret = SendRequest(ClusterCorrectionUploadWithResultsURI, bytes, "application/json", "POST")
        ' The whole response body is deserialized into the same type that was uploaded.
        Return js.Deserialize(Of JSONCorrectionClusterData)(ret)

    End Function
    Public Function RetrieveResults(corrKey As String, ByRef msgID As String, ByRef lastClusterResultTime As Date) As JSONCorrectionClusterData

        ' Need to return nothing, not "" if there are no results yet.
        Dim ret As String = ""
        Dim js As Script.Serialization.JavaScriptSerializer
        Dim message As Object
        Dim bytes As Byte()
        Dim jsonCorrectionClusterData As JSONCorrectionClusterData = Nothing
        Dim checkExistence As Boolean = False
        ' More than 5 minutes since the last result switches the request to the peek endpoint. For
        ' example, 6 minutes gives 6 > 5, so the method asks the server whether a message exists
        ' without retrieving it. lastClusterResultTime is only read here.
        If DateTime.Now.Subtract(lastClusterResultTime).TotalMinutes > 5 Then
            checkExistence = True
        End If

        js = New Script.Serialization.JavaScriptSerializer
        ' The body carries the correction key and message ID as a JSON object.
        message = New With {Key .key = corrKey, .MsgID = msgID}
        bytes = System.Text.Encoding.Default.GetBytes(js.Serialize(message))


        ' The loop ends only when a request returns. A WebException waits one minute (60000 ms),
        ' sets webFailed and tries again, so the call can block for as long as the server is
        ' unreachable.
        Do
            Try
                If checkExistence Then
                    ' does the message exist (don't retrieve contents)
                    ret = SendRequest(ClusterCorrectionResultsPeekURI, bytes, "application/json", "POST")
                Else
                    ' try to grab the message
                    ret = SendRequest(ClusterCorrectionResultsURI, bytes, "application/json", "POST")
                End If
                Exit Do
            Catch ex As WebException
                Threading.Thread.Sleep(60000)
                webFailed = True
                Continue Do
            End Try
        Loop

        ' A response containing the text "key" anywhere is treated as a full result and
        ' deserialized directly.
        If ret.Contains("key") Then
            jsonCorrectionClusterData = js.Deserialize(Of JSONCorrectionClusterData)(ret)
            Return jsonCorrectionClusterData
        ElseIf checkExistence Then
            ' A peek reply is read as a JSONClusterMessage. Server error text is copied across. A
            ' success value other than "Y" or "N" becomes an error. If success is "Y" or "N" and
            ' there is no error, an empty result object is returned.
            Dim jsonCorrectionPeekClusterData = js.Deserialize(Of JSONClusterMessage)(ret)
            jsonCorrectionClusterData = New JSONCorrectionClusterData
            If Not String.IsNullOrWhiteSpace(jsonCorrectionPeekClusterData.ErrorInformation) Then

                jsonCorrectionClusterData.ErrorInformation = jsonCorrectionPeekClusterData.ErrorInformation
            ElseIf Not (jsonCorrectionPeekClusterData.success.Equals("Y") OrElse jsonCorrectionPeekClusterData.success.Equals("N")) Then
                jsonCorrectionClusterData.ErrorInformation = Lt("Invalid error return")
            End If
        End If

        ' Nothing is returned when a normal retrieve gets a reply without "key".
        Return jsonCorrectionClusterData

    End Function

    Public Sub CancelResults(corrKey As String, ByRef lastClusterResultTime As Date)
        Dim checkExistence As Boolean = False
        If DateTime.Now.Subtract(lastClusterResultTime).TotalMinutes > 5 Then
            checkExistence = True
        End If

        Dim js = New Script.Serialization.JavaScriptSerializer
        Dim message = New With {Key .key = corrKey}
        Dim bytes = System.Text.Encoding.Default.GetBytes(js.Serialize(message))


    End Sub
    Friend Function openData(caCorrectionOptions As CACorrectionOptions, inRootDBPAth As String, inDBPath As String, threadNumber As Integer) As String
        ' These assignments must come before ToXML, which reads the fields. PJFFile and jobName
        ' keep whatever values were set earlier.
        RootDBPath = inRootDBPAth
        DBPath = inDBPath
        Action = "OPEN_DATA_POCAD"

        ' Same dispatch as DoSingleCorrection2. A thread number outside 0 to 3 returns "" without
        ' opening anything.
        If threadNumber = 0 Then
            Return cpd.doExecute(ToXML(caCorrectionOptions))
        ElseIf 1 = threadNumber Then
            Return cpd2.doExecute(ToXML(caCorrectionOptions))
        ElseIf 2 = threadNumber Then
            Return cpd3.doExecute(ToXML(caCorrectionOptions))
        ElseIf 3 = threadNumber Then
            Return cpd4.doExecute(ToXML(caCorrectionOptions))
        End If
        Return ""
    End Function

    Friend Function closeData() As String
        ' The overload without arguments closes the first engine's data.
        Return closeData(0)
    End Function
    ''' <summary>
    ''' Each engine is closed separately, so every thread number that opened data needs its own
    ''' call.
    ''' </summary>
    Friend Function closeData(threadNumber As Integer) As String
        If threadNumber = 0 Then
            Return cpd.doExecute("<CAPOCAD><ACTION>CLOSE_DATA</ACTION></CAPOCAD>")

        ElseIf 1 = threadNumber Then
            Return cpd2.doExecute("<CAPOCAD><ACTION>CLOSE_DATA</ACTION></CAPOCAD>")
        ElseIf 2 = threadNumber Then
            Return cpd3.doExecute("<CAPOCAD><ACTION>CLOSE_DATA</ACTION></CAPOCAD>")
        ElseIf 3 = threadNumber Then
            Return cpd4.doExecute("<CAPOCAD><ACTION>CLOSE_DATA</ACTION></CAPOCAD>")
        End If
        Return ""
    End Function
End Class
