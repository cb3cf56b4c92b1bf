''' <summary>
''' Drives a CanPocadCLI.CASerp instance by building CAPOCAD XML request strings, each with an
''' ACTION, and returning doExecute's reply unchanged. openPCADData records the two database paths,
''' sends OPEN_DATA_PCAD and marks the instance open only on an empty reply. closePCADData sends
''' CLOSE_DATA and clears that mark. The lookup and correction methods open the data lazily on first
''' use, then send their own action with URL-encoded fields and, for corrections, the options XML.
''' </summary>
Public Class CAPcad
    Dim RootDBPath As String
    Dim jobName As String
    Dim PJFFile As String
    Dim DBPath As String
    Public Action As String
    Dim canPcad As New CanPocadCLI.CASerp
    ''' <summary>
    ''' Set only by openPCADData on an empty reply and cleared only by closePCADData; it gates the
    ''' lazy opens in the other methods.
    ''' </summary>
    Dim isOpen As Boolean = False
    ''' <summary>
    ''' Clamps position to 0 to 100, so 150 shows 100 and -5 shows 0, then sets the caption. Any
    ''' error, such as a position CInt cannot convert, jumps to L0 and leaves the caption unchanged.
    ''' </summary>
    Private Sub movePBarCaption(ByRef progBar As ProgressBar, ByRef progTitle As Label, ByRef position As Object, ByRef value As String)
        On Error GoTo L0
        Dim i As Integer
        i = CInt(position)
        If i < 0 Then
            progBar.Value = 0
        ElseIf i > 100 Then
            progBar.Value = 100
        Else
            progBar.Value = i
            progBar.Update()
        End If
        progTitle.Text = value
        Exit Sub
L0: ' An Error Has Popped !
    End Sub
    Function GetSERPVersion() As String
        Return "4"
    End Function
    ''' <summary>
    ''' Sends BATCH_CORRECTION_PCAD without checking isOpen, so the data must already have been
    ''' opened.
    ''' </summary>
    Friend Function DoBatchSingleCorrection(caCorrectionOptions As CACorrectionOptions, add As String, add2 As String, add3 As String, add4 As String, city As String, prov As String, pc As String, country As String) As String
        Return (canPcad.doExecute(SingleAddressXMLPart(caCorrectionOptions, add, add2, add3, add4, city, prov, pc, country)))
    End Function
    Private Function UnparcedCorrectionXml(unparsedAddress As String) As String
        Return "<CAPOCAD><ACTION>PARSE_UNFORMATTED_ADDRESS</ACTION><ADDRESS1>" + URLEncode(unparsedAddress) + "</ADDRESS1></CAPOCAD>"
    End Function


    ''' <summary>
    ''' The address fields come first and the options fragment follows inside the same CAPOCAD
    ''' element. No database paths are included.
    ''' </summary>
    Private Function SingleAddressXMLPart(caCorrectionOptions As CACorrectionOptions, address1 As String, address2 As String, address3 As String, address4 As String, municipality As String, province As String, postal As String, country As String) As String
        Return "<CAPOCAD><ACTION>BATCH_CORRECTION_PCAD</ACTION><ADDRESS1>" + URLEncode(address1) + "</ADDRESS1><ADDRESS2>" + URLEncode(address2) + "</ADDRESS2><ADDRESS3>" + URLEncode(address3) + "</ADDRESS3><ADDRESS4>" + URLEncode(address4) + "</ADDRESS4><MUNICIPALITY>" + URLEncode(municipality) + "</MUNICIPALITY><PROVINCE>" + URLEncode(province) + "</PROVINCE><POSTAL>" + URLEncode(postal) + "</POSTAL><COUNTRY>" + URLEncode(country) + "</COUNTRY>" + caCorrectionOptions.ToXML + "</CAPOCAD>"
    End Function

    ''' <summary>
    ''' Stores the paths in the shared fields and opens the data if needed. Returns an empty string
    ''' when that open did not succeed; otherwise it sends PCLOOKUP with the paths and postal code.
    ''' </summary>
    Function PCLookup(CACorrectionOptions As CACorrectionOptions, pc As String, inRootDBPAth As String, inDBPath As String) As String
        RootDBPath = inRootDBPAth
        DBPath = inDBPath


        If Not isOpen Then
            openPCADData(CACorrectionOptions, RootDBPath, DBPath)
            If Not isOpen Then Return ""
        End If
        Dim requestXml As String = "<CAPOCAD><ACTION>PCLOOKUP</ACTION><DBPATH>" + URLEncode(DBPath) + "</DBPATH><ROOTDBPATH>" + URLEncode(RootDBPath) + "</ROOTDBPATH><POSTAL>" + URLEncode(pc) + "</POSTAL></CAPOCAD>"

        Return canPcad.doExecute(requestXml)
    End Function
    ''' <summary>
    ''' Unlike PCLookup, it sends SINGLE_SUGGEST_PCAD even if the open left isOpen False. The
    ''' options are used only for opening.
    ''' </summary>
    Function AddressPrediction(CACorrectionOptions As CACorrectionOptions, address1 As String, address2 As String, address3 As String, address4 As String, municipality As String, province As String, postal As String, inRootDBPAth As String, inDBPath As String) As String
        RootDBPath = inRootDBPAth
        DBPath = inDBPath
        If Not isOpen Then
            openPCADData(CACorrectionOptions, RootDBPath, DBPath)
        End If
        Dim requestXml As String = "<CAPOCAD><ACTION>SINGLE_SUGGEST_PCAD</ACTION><DBPATH>" + URLEncode(DBPath) + "</DBPATH><ROOTDBPATH>" + URLEncode(RootDBPath) + "</ROOTDBPATH><ADDRESS1>" + URLEncode(address1) + "</ADDRESS1><ADDRESS2>" + URLEncode(address2) + "</ADDRESS2><ADDRESS3>" + URLEncode(address3) + "</ADDRESS3><ADDRESS4>" + URLEncode(address4) + "</ADDRESS4><MUNICIPALITY>" + URLEncode(municipality) + "</MUNICIPALITY><PROVINCE>" + URLEncode(province) + "</PROVINCE><POSTAL>" + URLEncode(postal) + "</POSTAL></CAPOCAD>"

        Return canPcad.doExecute(requestXml)
    End Function
    Private Function ToXML(caCorrectionOptions As CACorrectionOptions, singleAddressXML As String) As String

        Return "<CAPOCAD><ACTION>" + Action + "</ACTION><PJFFILE>" + URLEncode(PJFFile) + "</PJFFILE><DBPATH>" + URLEncode(DBPath) + "</DBPATH><ROOTDBPATH>" + URLEncode(RootDBPath) + "</ROOTDBPATH><JOBNAME>" + URLEncode(jobName) + "</JOBNAME>" + caCorrectionOptions.ToXML + singleAddressXML + "</CAPOCAD>"
    End Function
    Private Function ToXML(caCorrectionOptions As CACorrectionOptions) As String

        Return "<CAPOCAD><ACTION>" + Action + "</ACTION><PJFFILE>" + URLEncode(PJFFile) + "</PJFFILE><DBPATH>" + URLEncode(DBPath) + "</DBPATH><ROOTDBPATH>" + URLEncode(RootDBPath) + "</ROOTDBPATH><JOBNAME>" + URLEncode(jobName) + "</JOBNAME>" + caCorrectionOptions.ToXML + "</CAPOCAD>"
    End Function
    ''' <summary>
    ''' Splits on "+" and reads fields from index 1, so at least six fields are needed to reach the
    ''' postal code at index 5. With six fields it returns True and leaves iAddStatus and unitType
    ''' untouched. With seven, it sets iAddStatus, clears unitType and returns True. With eight or
    ''' more, it sets both and returns False. For example, "x+1 Main St++Ottawa+ON+K1A 0B1+V+APT"
    ''' gives unitType "APT" and False.
    ''' </summary>
    Function ParseAddressResult(Result As String, ByRef add1 As String, ByRef add2 As String, ByRef city As String, ByRef prov As String, ByRef pc As String, ByRef iAddStatus As String, ByRef unitType As String) As Boolean
        Dim resultList As String() = Split(Result, "+")
        add1 = resultList(1)
        add2 = resultList(2)
        city = resultList(3)
        prov = resultList(4)
        pc = resultList(5)
        If (resultList.Length > 5) Then
            pc = resultList(5)
        Else
            pc = resultList(5).Trim
            Return True
        End If
        If (resultList.Length > 6) Then
            iAddStatus = resultList(6)
        Else
            pc = resultList(5).Trim
            Return True
        End If
        If (resultList.Length > 7) Then
            unitType = resultList(7)
        Else
            unitType = ""
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Opens with a fresh default options object and GetDataPath as the root path. It then sends
    ''' the whole address as one PARSE_UNFORMATTED_ADDRESS request without options.
    ''' </summary>
    Friend Function DoUnparcedCorrection(unparcedFullAddress As String, dataPath As String) As String
        Dim caCorrectionOptions As New CACorrectionOptions
        If Not isOpen Then
            openPCADData(caCorrectionOptions, GetDataPath(), dataPath)
        End If
        Dim requestXml As String = "<CAPOCAD><ACTION>PARSE_UNFORMATTED_ADDRESS</ACTION><ADDRESS1>" + URLEncode(unparcedFullAddress) + "</ADDRESS1></CAPOCAD>"
        Return canPcad.doExecute(requestXml)
    End Function
    ''' <summary>
    ''' Passes empty ADDRESS3 and ADDRESS4 and, like AddressPrediction, sends the request whether or
    ''' not the open succeeded.
    ''' </summary>
    Friend Function DoSingleCorrection(caCorrectionOptions As CACorrectionOptions, add As String, add2 As String, city As String, prov As String, pc As String, country As String, inRootDBPAth As String, inDBPath As String) As String
        RootDBPath = inRootDBPAth
        DBPath = inDBPath
        If Not isOpen Then
            openPCADData(caCorrectionOptions, RootDBPath, DBPath)
        End If
        Return (canPcad.doExecute(SingleAddressXMLPart(caCorrectionOptions, add, add2, "", "", city, prov, pc, country)))
    End Function
    ''' <summary>
    ''' Returns a message for an empty path without contacting CASerp; otherwise it returns the
    ''' OPEN_DATA_PCAD reply, where an empty or whitespace reply means success. Open data is closed
    ''' first, so only one set is open at a time. CacheMode is forced to False on the caller's own
    ''' object, so the change outlasts the call.
    ''' </summary>
    Friend Function openPCADData(caCorrectionOptions As CACorrectionOptions, inRootDBPAth As String, inDBPath As String) As String
        RootDBPath = inRootDBPAth
        DBPath = inDBPath
        If String.IsNullOrWhiteSpace(RootDBPath) Then
            Return "Root database path is empty"
        End If
        If String.IsNullOrWhiteSpace(DBPath) Then
            Return "Database path is empty"
        End If

        If isOpen Then
            closePCADData()
        End If
        Action = ("OPEN_DATA_PCAD")
        caCorrectionOptions.CacheMode = False
        Dim toreturn = canPcad.doExecute(ToXML(caCorrectionOptions))
        If String.IsNullOrWhiteSpace(toreturn) Then
            isOpen = True
        End If
        Return toreturn
    End Function
    ''' <summary>
    ''' Clears isOpen before sending CLOSE_DATA, so the instance counts as closed even if that
    ''' request reports an error.
    ''' </summary>
    Friend Function closePCADData() As String
        If Not isOpen Then
            Return ""
        Else
            isOpen = False
            Return canPcad.doExecute("<CAPOCAD><ACTION>CLOSE_DATA</ACTION></CAPOCAD>")
        End If

    End Function
End Class
