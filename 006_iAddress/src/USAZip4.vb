' Wraps a USZip4CLI.USZip4 object by building small XML request strings and passing each to its
' doExecute method, returning the reply string unchanged. openData must succeed first: it stores
' the options and database path, sends an OPEN_DATA request, and marks the session open only when
' the reply is blank. While the session is closed, the lookup methods return an empty string
' without calling the engine, whereas DoSingleCorrection first tries to reopen with the stored
' settings. closeData and Dispose send CLOSE_DATA and clear the open flag.
Option Strict On
Friend Class USAZip4
Implements IDisposable

    Private jobName As String
    Private PJFFile As String

    Private DBPath As String
    Public Action As String
    Public usZip4 As New USZip4CLI.USZip4
    ''' <summary>
    ''' Set only when the OPEN_DATA reply is blank, and cleared by closeData before CLOSE_DATA is
    ''' sent, so the flag ends up false even if the close reply reports a problem.
    ''' </summary>
    Private isOpen As Boolean = False

    ''' <summary>
    ''' Kept from the last openData call so that ToXML and the reopen inside DoSingleCorrection can
    ''' reuse it.
    ''' </summary>
    Private usCorrectionOptions As USCorrectionOptions
    Private Function SingleAddressXMLPart(address1 As String, address2 As String, address3 As String, address4 As String, municipality As String, province As String, postal As String, urbanization As String, firmName As String) As String
        ' Every value goes through URLEncode before being placed between tags, and ACTION is fixed
        ' to BATCH_CORRECTION whatever the Action field holds.
        Return "<USZIP4>" & "<ACTION>BATCH_CORRECTION</ACTION>" & "<ADDRESS1>" & URLEncode(address1) & "</ADDRESS1>" & "<ADDRESS2>" & URLEncode(address2) & "</ADDRESS2>" & "<ADDRESS3>" & URLEncode(address3) & "</ADDRESS3>" & "<ADDRESS4>" & URLEncode(address4) & "</ADDRESS4>" & "<CITY>" & URLEncode(municipality) & "</CITY>" & "<STATE>" & URLEncode(province) & "</STATE>" & "<ZIP>" & URLEncode(postal) & "</ZIP>" & "<URBANIZATION>" & URLEncode(urbanization) & "</URBANIZATION>" & "<FIRMNAME>" & URLEncode(firmName) & "</FIRMNAME>" & "</USZIP4>"
    End Function

    Private Function ToXML(usCorrectionOptions As USCorrectionOptions) As String
        ' Action is inserted without URLEncode, and the options fragment is appended as returned
        ' by its own ToXML.
        Return "<USZIP4>" & "<ACTION>" & Action & "</ACTION>" & "<PJFFILE>" & URLEncode(PJFFile) & "</PJFFILE>" & "<DBPATH>" & URLEncode(DBPath) & "</DBPATH>" & "<JOBNAME>" & URLEncode(jobName) & "</JOBNAME>" & usCorrectionOptions.ToXML & "</USZIP4>"
    End Function

    Friend Function DoSingleCorrection(add As String, add2 As String, city As String, prov As String, pc As String, urbanization As String, firmName As String) As String
        If Not isOpen Then
            ' This reopens with the options and path from the last openData call, and its reply is
            ' returned if the session is still closed afterwards.
            Dim openRes = openData(usCorrectionOptions, DBPath)
            If Not isOpen Then Return openRes
        End If

        ' add and add2 become ADDRESS1 and ADDRESS2, while ADDRESS3 and ADDRESS4 are always sent
        ' empty.
        Return usZip4.doExecute(SingleAddressXMLPart(add, add2, "", "", city, prov, pc, urbanization, firmName))
    End Function

    Friend Function openData(inUSCorrectionOptions As USCorrectionOptions, inDBPath As String) As String
        usCorrectionOptions = inUSCorrectionOptions
        DBPath = inDBPath
        ' DBPath is overwritten before this check, so after a blank path any later reopen from
        ' DoSingleCorrection returns this same message. An already open session is left open here.
        If String.IsNullOrWhiteSpace(DBPath) Then
            Return "Database path is empty"
        End If

        ' Reopening with new options therefore sends CLOSE_DATA first and then OPEN_DATA.
        If isOpen Then
            closeData()
        End If

        Action = "OPEN_DATA"
        Dim res = usZip4.doExecute(ToXML((usCorrectionOptions)))
        ' Any non-blank reply is treated as an error text: it is returned to the caller and isOpen
        ' stays false.
        If String.IsNullOrWhiteSpace(res) Then
            isOpen = True
        End If
        Return res
    End Function

    Friend Function closeData() As String
        ' On a closed session no request is sent, so calling Dispose after closeData sends only
        ' one CLOSE_DATA.
        If Not isOpen Then Return ""
        isOpen = False

        Return usZip4.doExecute("<USZIP4>" & "<ACTION>CLOSE_DATA</ACTION>" & "</USZIP4>")
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        closeData()
    End Sub

    Friend Function getCities(state As String) As String
        If Not isOpen Then Return ""

        ' The lookup arguments here and in the other ZIP lookups are inserted without URLEncode,
        ' unlike in getStreetExtended.
        Return usZip4.doExecute("<USZIP4>" & "<ACTION>GETCITIESBYSTATE</ACTION>" & "<STATE>" & state & "</STATE>" & "</USZIP4>")
    End Function

    Friend Function getCitiesByZIP(zip As String) As String
        If Not isOpen Then Return ""

        Return usZip4.doExecute("<USZIP4>" & "<ACTION>GETCITIES</ACTION>" & "<ZIP>" & zip & "</ZIP>" & "</USZIP4>")
    End Function

    Friend Function getStreets(zip As String) As String
        If Not isOpen Then Return ""

        Return usZip4.doExecute("<USZIP4>" & "<ACTION>GETSTREETS</ACTION>" & "<ZIP>" & zip & "</ZIP>" & "</USZIP4>")
    End Function

    Friend Function getAltStreets(zip As String) As String
        If Not isOpen Then Return ""

        Return usZip4.doExecute("<USZIP4>" & "<ACTION>GETALTSTREETS</ACTION>" & "<ZIP>" & zip & "</ZIP>" & "</USZIP4>")
    End Function

    Friend Function getPoBoxes(currentZip As String) As String
        If Not isOpen Then Return ""

        Return usZip4.doExecute("<USZIP4>" & "<ACTION>GETPOBOXES</ACTION>" & "<ZIP>" & currentZip & "</ZIP>" & "</USZIP4>")
    End Function

    Friend Function getRR(currentZip As String) As String
        If Not isOpen Then Return ""

        Return usZip4.doExecute("<USZIP4>" & "<ACTION>GETRR</ACTION>" & "<ZIP>" & currentZip & "</ZIP>" & "</USZIP4>")
    End Function

    Friend Function getGD(currentZip As String) As String
        If Not isOpen Then Return ""

        Return usZip4.doExecute("<USZIP4>" & "<ACTION>GETGD</ACTION>" & "<ZIP>" & currentZip & "</ZIP>" & "</USZIP4>")
    End Function

    Friend Function getStatesFromZip(currentZip As String) As String
        If Not isOpen Then Return ""

        Return usZip4.doExecute("<USZIP4>" & "<ACTION>GETSTATES</ACTION>" & "<ZIP>" & currentZip & "</ZIP>" & "</USZIP4>")
    End Function

    Friend Function getStreetExtended(preDir As String, streetname As String, suffix As String, postDir As String, currentZip As String, recordType As String) As String
        If Not isOpen Then Return ""

        ' Each of the six street parts is URL-encoded before being wrapped in its tag.
        Return usZip4.doExecute("<USZIP4>" & "<ACTION>GETSTREETSEXTENDED</ACTION>" & "<STREETPREDIR>" & URLEncode(preDir) & "</STREETPREDIR>" & "<STREETNAME>" & URLEncode(streetname) & "</STREETNAME>" & "<STREETSUFFIX>" & URLEncode(suffix) & "</STREETSUFFIX>" & "<STREETPOSTDIR>" & URLEncode(postDir) & "</STREETPOSTDIR>" & "<ZIP>" & URLEncode(currentZip) & "</ZIP>" & "<RECORDTYPE>" & URLEncode(recordType) & "</RECORDTYPE>" & "</USZIP4>")
    End Function

End Class
