' Drives address correction, postal code lookup and address suggestion through a CASerp engine: it
' builds CAPOCAD XML requests and returns the engine's reply text. State carries across calls: the
' root and data paths last passed in, the current Action, and isOpen, which records whether
' OPEN_DATA_PCAD succeeded. Most entry points store their paths, open the data on first use
' through openPCADData, and then send their own request. closePCADData sends CLOSE_DATA and clears
' isOpen, so the next call opens the data again.
Option Compare Text
Option Explicit On
Imports CanPocadCLI
Public Class CAPcad

    Private RootDBPath As String
    Private jobName As String
    Private PJFFile As String
    Private DBPath As String
    ''' <summary>
    ''' ToXML reads Action to fill the ACTION element; openPCADData sets it to OPEN_DATA_PCAD before
    ''' building its request.
    ''' </summary>
    Public Action As String
    Private canPcad As CASerp
    ''' <summary>
    ''' Set True only after an open request returned blank text. It prevents a second open and turns
    ''' closePCADData into a no-op when nothing is open.
    ''' </summary>
    Private isOpen As Boolean = False
    Public Sub New()
        canPcad = New CASerp
    End Sub

    Private Sub movePBarCaption(ByRef progBar As System.Windows.Forms.ProgressBar, ByRef progTitle As System.Windows.Forms.Label, ByRef position As Object, ByRef value As String)
        On Error GoTo pBarError
        Dim pos As Integer

        pos = position

        If pos < 0 Then
            progBar.Value = 0
        ElseIf pos > 100 Then
            progBar.Value = 100
        Else
            progBar.Value = pos
            progBar.Update()
        End If

        progTitle.Text = value
pBarError:
    End Sub

    ''' <summary>
    ''' Returns a fixed value and does not query the engine.
    ''' </summary>
    Public Function GetSERPVersion() As String
        Dim SerpVersion As String = "4"
        Return SerpVersion
    End Function

    ''' <summary>
    ''' Neither checks isOpen nor opens data, so callers must have opened the data first through one
    ''' of the other entry points.
    ''' </summary>
    Friend Function DoBatchSingleCorrection(ByVal caCorrectionOptions As CACorrectionOptions, ByVal add As String, ByVal add2 As String, ByVal add3 As String, ByVal add4 As String, ByVal city As String, ByVal prov As String, ByVal pc As String, ByVal country As String) As String
        Return canPcad.doExecute(SingleAddressXMLPart(caCorrectionOptions, add, add2, add3, add4, city, prov, pc, country))
    End Function

    Private Function UnparcedCorrectionXml(ByVal unparsedAddress As String) As String
        Return "<CAPOCAD>" + "<ACTION>PARSE_UNFORMATTED_ADDRESS</ACTION>" +
               "<ADDRESS1>" + URLEncode(unparsedAddress) + "</ADDRESS1>" +
               "</CAPOCAD>"

    End Function

    ''' <summary>
    ''' URL-encodes each address field and appends the options fragment from
    ''' CACorrectionOptions.ToXML after COUNTRY. Unlike PCLookup, the request carries no DBPATH or
    ''' ROOTDBPATH.
    ''' </summary>
    Private Function SingleAddressXMLPart(ByVal caCorrectionOptions As CACorrectionOptions, ByVal address1 As String, ByVal address2 As String, ByVal address3 As String, ByVal address4 As String, ByVal municipality As String, ByVal province As String, ByVal postal As String, ByVal country As String) As String
        Return "<CAPOCAD>" + "<ACTION>BATCH_CORRECTION_PCAD</ACTION>" +
               "<ADDRESS1>" + URLEncode(address1) + "</ADDRESS1>" +
               "<ADDRESS2>" + URLEncode(address2) + "</ADDRESS2>" +
               "<ADDRESS3>" + URLEncode(address3) + "</ADDRESS3>" +
               "<ADDRESS4>" + URLEncode(address4) + "</ADDRESS4>" +
               "<MUNICIPALITY>" + URLEncode(municipality) + "</MUNICIPALITY>" +
               "<PROVINCE>" + URLEncode(province) + "</PROVINCE>" +
               "<POSTAL>" + URLEncode(postal) + "</POSTAL>" +
               "<COUNTRY>" + URLEncode(country) + "</COUNTRY>" +
               caCorrectionOptions.ToXML +
               "</CAPOCAD>"
    End Function

    ''' <summary>
    ''' Returns an empty string when the open attempt failed. An empty result can therefore mean
    ''' either that no data is open or that the engine replied with nothing.
    ''' </summary>
    Public Function PCLookup(ByVal CACorrectionOptions As CACorrectionOptions, ByVal pc As String, ByVal inRootDBPAth As String, ByVal inDBPath As String) As String
        RootDBPath = inRootDBPAth
        DBPath = inDBPath
        If Not isOpen Then
            openPCADData(CACorrectionOptions, RootDBPath, DBPath)
            If Not isOpen Then Return ""
        End If
        Dim xmlString As String = "<CAPOCAD>" + "<ACTION>PCLOOKUP</ACTION>" +
                                  "<DBPATH>" + URLEncode(DBPath) + "</DBPATH>" +
                                  "<ROOTDBPATH>" + URLEncode(RootDBPath) + "</ROOTDBPATH>" +
                                  "<POSTAL>" + URLEncode(pc) + "</POSTAL>" +
                                  "</CAPOCAD>"
        Return canPcad.doExecute(xmlString)
    End Function

    ''' <summary>
    ''' Opens data on first use, then sends SINGLE_SUGGEST_PCAD with both paths and every address
    ''' field URL-encoded.
    ''' </summary>
    Public Function AddressPrediction(ByVal CACorrectionOptions As CACorrectionOptions, ByVal address1 As String, ByVal address2 As String, ByVal address3 As String, ByVal address4 As String, ByVal municipality As String, ByVal province As String, ByVal postal As String, ByVal inRootDBPAth As String, ByVal inDBPath As String) As String
        RootDBPath = inRootDBPAth
        DBPath = inDBPath
        If Not isOpen Then
            openPCADData(CACorrectionOptions, RootDBPath, DBPath)
        End If
        Dim xmlString As String = "<CAPOCAD>" + "<ACTION>SINGLE_SUGGEST_PCAD</ACTION>" +
                                  "<DBPATH>" + URLEncode(DBPath) + "</DBPATH>" +
                                  "<ROOTDBPATH>" + URLEncode(RootDBPath) + "</ROOTDBPATH>" +
                                  "<ADDRESS1>" + URLEncode(address1) + "</ADDRESS1>" +
                                  "<ADDRESS2>" + URLEncode(address2) + "</ADDRESS2>" +
                                  "<ADDRESS3>" + URLEncode(address3) + "</ADDRESS3>" +
                                  "<ADDRESS4>" + URLEncode(address4) + "</ADDRESS4>" +
                                  "<MUNICIPALITY>" + URLEncode(municipality) + "</MUNICIPALITY>" +
                                  "<PROVINCE>" + URLEncode(province) + "</PROVINCE>" +
                                  "<POSTAL>" + URLEncode(postal) + "</POSTAL>" +
                                  "</CAPOCAD>"
        Return canPcad.doExecute(xmlString)
    End Function

    Private Function ToXML(ByVal caCorrectionOptions As CACorrectionOptions, ByVal singleAddressXML As String) As String
        Dim toXMLString As String = "<CAPOCAD>" + "<ACTION>" + Action +
                                    "</ACTION>" + "<PJFFILE>" + URLEncode(PJFFile) +
                                    "</PJFFILE>" + "<DBPATH>" + URLEncode(DBPath) +
                                    "</DBPATH>" + "<ROOTDBPATH>" + URLEncode(RootDBPath) +
                                    "</ROOTDBPATH>" + "<JOBNAME>" + URLEncode(jobName) + "</JOBNAME>" +
                                    caCorrectionOptions.ToXML +
                                    singleAddressXML +
                                    "</CAPOCAD>"
        Return toXMLString
    End Function

    ''' <summary>
    ''' Wraps the class state and the options fragment in a CAPOCAD envelope; openPCADData sets
    ''' Action before calling this.
    ''' </summary>
    Private Function ToXML(ByVal caCorrectionOptions As CACorrectionOptions) As String
        Dim toXMLString As String = "<CAPOCAD>" + "<ACTION>" + Action +
                                    "</ACTION>" + "<PJFFILE>" + URLEncode(PJFFile) +
                                    "</PJFFILE>" + "<DBPATH>" + URLEncode(DBPath) +
                                    "</DBPATH>" + "<ROOTDBPATH>" + URLEncode(RootDBPath) +
                                    "</ROOTDBPATH>" + "<JOBNAME>" + URLEncode(jobName) +
                                    "</JOBNAME>" +
                                    caCorrectionOptions.ToXML +
                                    "</CAPOCAD>"
        Return toXMLString
    End Function

    ''' <summary>
    ''' Splits the engine reply on + and copies tokens 1 to 5 into the address, city, province and
    ''' postal outputs; token 0 is not read.
    ''' </summary>
    Public Function ParseAddressResult(ByVal Result As String, ByRef add1 As String, ByRef add2 As String, ByRef city As String, ByRef prov As String, ByRef pc As String, ByRef iAddStatus As String, ByRef unitType As String) As Boolean
        Dim tokens As String()
        tokens = Split(Result, "+")
        add1 = tokens(1)
        add2 = tokens(2)
        city = tokens(3)
        prov = tokens(4)
        pc = tokens(5)

        If (tokens.Length > 5) Then
            pc = tokens(5)
        Else
            pc = tokens(5).Trim()
            Return True
        End If

        If (tokens.Length > 6) Then
            iAddStatus = tokens(25)
        Else
            pc = tokens(5).Trim()
            Return True
        End If

        If (tokens.Length > 7) Then
            unitType = tokens(7)
        Else
            unitType = tokens(7).Trim()
            Return True
        End If

        Return False
    End Function

    ''' <summary>
    ''' Opens with a fresh default options object and uses GetDataPath() as the root path. The
    ''' PARSE_UNFORMATTED_ADDRESS request itself carries only the URL-encoded full address.
    ''' </summary>
    Friend Function DoUnparcedCorrection(unparcedFullAddress As String, dataPath As String) As String
        Dim CACorrectionOptions As New CACorrectionOptions
        If Not isOpen Then
            openPCADData(CACorrectionOptions, GetDataPath(), dataPath)
        End If
        Dim xmlString As String = "<CAPOCAD>" + "<ACTION>PARSE_UNFORMATTED_ADDRESS</ACTION>" +
                                  "<ADDRESS1>" + URLEncode(unparcedFullAddress) + "</ADDRESS1>" +
                                  "</CAPOCAD>"
        Return canPcad.doExecute(xmlString)
    End Function

    ''' <summary>
    ''' Sends the same BATCH_CORRECTION_PCAD request as the batch method, with ADDRESS3 and ADDRESS4
    ''' left empty.
    ''' </summary>
    Friend Function DoSingleCorrection(ByVal caCorrectionOptions As CACorrectionOptions, ByVal add As String, ByVal add2 As String, ByVal city As String, ByVal prov As String, ByVal pc As String, ByVal country As String, ByVal inRootDBPAth As String, ByVal inDBPath As String) As String
        RootDBPath = inRootDBPAth
        DBPath = inDBPath
        If Not isOpen Then
            openPCADData(caCorrectionOptions, RootDBPath, DBPath)
        End If
        Return canPcad.doExecute(SingleAddressXMLPart(caCorrectionOptions, add, add2, "", "", city, prov, pc, country))

    End Function

    ''' <summary>
    ''' The paths are stored before they are validated, so even a rejected call replaces the saved
    ''' paths. A blank path returns error text and leaves isOpen unchanged. Data that is already
    ''' open is closed first, so calling this again switches to the new paths.
    ''' </summary>
    Friend Function openPCADData(ByVal caCorrectionOptions As CACorrectionOptions, ByVal inRootDBPAth As String, ByVal inDBPath As String) As String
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
        Action = "OPEN_DATA_PCAD"
        ' This writes to the caller's own options object, because it is passed by reference value.
        ' A caller that must keep its CacheMode should pass a copy made with the copy constructor.
        caCorrectionOptions.CacheMode = False
        Dim errStr As String = canPcad.doExecute(ToXML(caCorrectionOptions))

        ' Blank reply text means success. Any other text is returned as the error, and isOpen
        ' keeps its cleared value.
        If String.IsNullOrWhiteSpace(errStr) Then
            isOpen = True
        End If
        Return errStr
    End Function

    Friend Function closePCADData() As String
        If Not isOpen Then
            Return ""
        End If
        ' isOpen is cleared before the request is sent, so the object counts as closed whatever
        ' the engine replies.
        isOpen = False
        Return canPcad.doExecute("<CAPOCAD>" + "<ACTION>CLOSE_DATA</ACTION>" + "</CAPOCAD>")
    End Function

End Class
