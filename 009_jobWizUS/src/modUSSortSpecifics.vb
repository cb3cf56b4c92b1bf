' Works out the minimum pieces per tray for a US sort from tables in pave.mdb under the US data
' path, and builds XML and HTML text for a drop-point evaluation. GetTrayMinBySort looks up one
' TrayFillTable row. It uses one more than the first group's minimum unless that row says full
' tray only. Otherwise, or on any failure or zero, it falls back to GetTrayMin. GetTrayMin narrows
' a candidate count using a piece minimum, a weight-derived count, a flat-tray stack count from
' GetFlatTrayMin and a percentage of a group maximum. Every lookup opens and closes its own
' connection.
Option Strict Off
Option Explicit On 

Imports System.Text

Module modUSSortSpecifics

    ''' <summary>
    ''' Matched against the Containers name returned by GetTrayMin; GetFlatTrayMin queries the same
    ''' name as a literal.
    ''' </summary>
    Const TRAY_TYPE_FLAT As String = "FLAT_TRAY"

    ''' <summary>
    ''' trayType is only passed on to GetTrayMin, which uses it to pick a sort group.
    ''' </summary>
    Public Function GetTrayMinBySort(ByRef soptions As USSortOptions, ByRef trayType As Short) As Short
        ' Need to get TrayFillTable database for specific sort values
        On Error GoTo EndSub

        Dim SQL As String, trs As ADODB.Recordset, db As DBADO
        Dim TrayMin As Short, boolFullTray As Boolean

        trs = Nothing
        db = Nothing
        TrayMin = 0

        'open pave
        db = DBADO.OpenDatabase(GetUSDataCurrentPath() & "\pave.mdb", DBADO.DatabaseTypeEnum.Accdb, False, "")
        ' Every GoTo EndSub leaves TrayMin at 0, so the result comes from GetTrayMin.
        If Not db.DoesTableExist("TrayFillTable") Then GoTo EndSub

        SQL = "SELECT * FROM TrayFillTable WHERE "
        ' MailClass codes 100 to 103 map to the class names stored in TrayFillTable; any other
        ' code falls back.
        Select Case soptions.MailClass
            Case 100
                SQL = SQL & "[Mail Class] = 'First Class' AND "
            Case 101
                SQL = SQL & "[Mail Class] = 'Standard' AND "
            Case 102
                SQL = SQL & "[Mail Class] = 'Periodical' AND "
            Case 103
                SQL = SQL & "[Mail Class] = 'Bound Printed Matter' AND "
            Case Else
                GoTo EndSub
        End Select

        Select Case soptions.PieceType
            Case "LETTER", "CARD"
                SQL = SQL & "[Piece Type]='Letters/Cards' AND "
            Case "FLAT"
                SQL = SQL & "[Piece Type]='Flats' AND "
            Case "PARCEL"
                SQL = SQL & "[Piece Type]='Parcels' AND "
            Case Else
                GoTo EndSub
        End Select
        ' Presorted True selects rows with Automation 'N', and False selects 'Y'.
        If soptions.Presorted = True Then
            SQL = SQL & "[Automation] = 'N' AND "
        Else
            SQL = SQL & "[Automation] = 'Y' AND "
        End If
        If soptions.Machinable = False Then
            SQL = SQL & "[Machinable] = 'N'"
        Else
            SQL = SQL & "[Machinable] = 'Y'"
        End If
        trs = db.OpenRecordSet(SQL)
        ' Exactly one matching row is required; none or several rows fall back to GetTrayMin.
        If DBADO.RecordCount(trs, impfile.dbTemp) <> 1 Then GoTo EndSub

        boolFullTray = FVSADODB(trs.Fields("Full Tray Only")) = "Y"

        If boolFullTray Then
            TrayMin = GetTrayMin(soptions, trayType)
        Else
            ' For example, a first group minimum of 9 gives a tray minimum of 10.
            TrayMin = soptions.Groups(1).Min + 1
        End If

EndSub:
        If Not trs Is Nothing Then
            trs.Close()
            trs = Nothing
        End If

        If Not db Is Nothing Then
            db.Close()
            db = Nothing
        End If

        ' A zero from any path, including a computed zero, means GetTrayMin decides the result.
        If TrayMin = 0 Then
            Return GetTrayMin(soptions, trayType)
        Else
            Return TrayMin
        End If

    End Function

    ''' <summary>
    ''' Has no error handler, so a failed open or query raises to the caller.
    ''' </summary>
    Public Function GetTrayMin(ByRef soptions As USSortOptions, ByRef trayType As Short) As Short

        Dim db As DBADO, trs As ADODB.Recordset
        Dim SQL As String
        Dim traytypeName As String = "", MinPieces, MinWeight, MinByTray As Short
        Dim MinByWeight As Short
        Dim maxByPercent As Short
        Dim MinByFlatTray As Short
        Dim MinPercent As Single

        db = DBADO.OpenDatabase(GetUSDataCurrentPath() & "\pave.mdb")

        'needs to get trays with Min Pieces and Min Weight from the spec first
        SQL = "SELECT MinPieces, MinWeight, MinPercent, Name " & _
                " FROM TrayMinMax INNER JOIN Containers ON TrayMinMax.ContainerID = Containers.ID " & _
                " WHERE MailClassID=" & CStr(soptions.MailClass) & _
                " AND Presorted = " & StringBooleanToEnglish(CStr(soptions.Presorted)) & _
                " AND PieceType = '" & Replace(soptions.PieceType, "'", "''") & "'"

        ' Machinable narrows the query only for presorted mail.
        If soptions.Presorted Then
            SQL = SQL & " AND Machinable = " & StringBooleanToEnglish(CStr(soptions.Machinable))
        End If


        trs = db.OpenRecordSet(SQL)


        ' Only the first matching row is read. With no row, every minimum stays 0 and the name
        ' stays empty, so the method returns 0 unless a percentage applies.
        If trs.EOF = False Then
            MinPieces = FVIADODB(trs.Fields("MinPieces"), 0)
            MinWeight = FVIADODB(trs.Fields("MinWeight"), 0)
            MinPercent = FVSingleADODB(trs.Fields("MinPercent"), 0)
            traytypeName = FVSADODB(trs.Fields("Name"))
        End If
        trs.Close()
        trs = Nothing
        db.Close()
        db = Nothing

        If MinPieces > 0 Then
            MinByTray = MinPieces
        End If

        ' MinByTray at 0 counts as unset, so the first nonzero candidate is taken and later ones
        ' replace it only when smaller.
        If MinWeight > 0 And soptions.PieceWeight > 0 Then
            ' MinWeight is divided by PieceWeight/16. For example, MinWeight 20 and PieceWeight 8
            ' give 20 / 0.5 = 40 pieces; CShort rounds fractional results.
            MinByWeight = CShort(MinWeight / (soptions.PieceWeight / 16))
            If MinByTray = 0 Or MinByWeight < MinByTray Then
                MinByTray = MinByWeight
            End If
        End If


        ' Flat trays return here, so the percentage rule below never applies to them.
        If traytypeName = TRAY_TYPE_FLAT Then
            MinByFlatTray = GetFlatTrayMin(soptions)
            If MinByTray = 0 Or MinByFlatTray < MinByTray Then
                MinByTray = MinByFlatTray
            End If
            Return MinByTray
        End If


        ' Only tray types 1 and 2 index into Groups. For example, Max 500 and MinPercent 0.25 give
        ' 125, which replaces the running value only if it is unset or larger.
        If trayType = 1 Or trayType = 2 Then
            If MinPercent > 0 And soptions.Groups(trayType).Max > 0 Then
                maxByPercent = CShort(soptions.Groups(trayType).Max * MinPercent)
                If MinByTray = 0 Or maxByPercent < MinByTray Then
                    MinByTray = maxByPercent
                End If
            End If
        End If

        Return MinByTray

    End Function
    ''' <summary>
    ''' Returns 0 when the FLAT_TRAY container row is missing or any step fails, because tray_min
    ''' keeps its initial value.
    ''' </summary>
    Public Function GetFlatTrayMin(ByRef soptions As USSortOptions) As Short
        ' copied from oLDortstuff
        Dim tray_min As Short
        Dim db As DBADO, trs As ADODB.Recordset
        Dim SQL As String
        Dim flatTraySPI As Single
        Dim flatTrayMailPieceHeight As Single
        Dim flatTrayMailPieceLength As Single
        Dim numberOfStacks As Short
        Dim MinPiecesOneStack As Double
        On Error GoTo EndSub

        trs = Nothing
        db = Nothing
        db = DBADO.OpenDatabase(GetUSDataCurrentPath() & "\pave.mdb")
        ' get flat tray information
        SQL = "SELECT * FROM Containers WHERE name='FLAT_TRAY'"
        trs = db.OpenRecordSet(SQL)
        If trs.EOF Then GoTo EndSub
        ' The Height column is the stack depth divided by piece thickness; Width and Length decide
        ' how many stacks fit.
        flatTraySPI = FVSingleADODB(trs.Fields("Height"), 0)
        flatTrayMailPieceHeight = FVSingleADODB(trs.Fields("Width"), 0)
        flatTrayMailPieceLength = FVSingleADODB(trs.Fields("Length"), 0)
        numberOfStacks = GetFlatTrayNumberOfStacks( _
                                                soptions.PieceHeight, _
                                                soptions.PieceLength, _
                                                flatTrayMailPieceHeight, flatTrayMailPieceLength _
                                                )
        ' For example, a Height of 10 and a thickness of 0.25 give 40 pieces per stack; with 2
        ' stacks the minimum is 80.
        MinPiecesOneStack = Ceiling(flatTraySPI / soptions.PieceThickness)
        ' With Option Strict Off, the Double result converts implicitly to Short; an overflow
        ' above 32767, or a zero thickness, goes to EndSub and returns 0.
        tray_min = MinPiecesOneStack * numberOfStacks
EndSub:
        If Not trs Is Nothing Then
            trs.Close()
            trs = Nothing
        End If
        If Not db Is Nothing Then
            db.Close()
            db = Nothing
        End If
        GetFlatTrayMin = tray_min
    End Function

    ''' <summary>
    ''' A non-positive tray length counts as one stack. Otherwise the piece side lying along the
    ''' tray length is chosen: the longer side when it exceeds the tray width, else the shorter
    ''' side.
    ''' </summary>
    Public Function GetFlatTrayNumberOfStacks(ByRef pieceHeight As Double, ByRef pieceLength As Double, ByRef trayWidth As Single, ByRef trayLength As Single) As Short
        Dim trayWidthLengthFlatWise As Single
        ' determine if can fit in tray
        If trayLength <= 0 Then
            GetFlatTrayNumberOfStacks = 1
            Exit Function
        End If

        ' For example, a 9 by 12 piece in a tray 10 wide and 24 long uses 12, because 12 > 10,
        ' giving floor(24/12) = 2. A 6 by 9 piece uses 6, giving 4 stacks.
        If pieceHeight <= pieceLength Then
            If pieceLength > trayWidth Then
                trayWidthLengthFlatWise = pieceLength
            Else
                trayWidthLengthFlatWise = pieceHeight
            End If
        Else
            If pieceHeight > trayWidth Then
                trayWidthLengthFlatWise = pieceHeight
            Else
                trayWidthLengthFlatWise = pieceLength
            End If
        End If
        ' Floor yields a Double, which Option Strict Off converts implicitly to Short.
        Return Floor(trayLength / trayWidthLengthFlatWise)

    End Function
    ''' <summary>
    ''' Produces a root element with a jobfile section of paths, table and date, and a main section
    ''' naming the DROPPOINTEVAL task with class and piece type. AddToXml writes each element.
    ''' </summary>
    Public Function CreateEvalXMLforSort( _
     ByVal JOBNAME As String, _
     ByVal dbName As String, _
     ByVal tableName As String, _
     ByVal mailingDate As Date, _
     ByVal USmailClass As Short, _
     ByVal USPieceType As String) As String

        Dim obuff As New StringBuilder

        obuff.AppendLine()
        obuff.Append("<root>")
        obuff.AppendLine()
        obuff.Append("<jobfile>")

        AddToXml(obuff, "jobName", JOBNAME)
        AddToXml(obuff, "database", dbName)
        AddToXml(obuff, "pavePath", GetUSDataCurrentPath() & "\pave.mdb")
        AddToXml(obuff, "USPostagePath", GetUSDataCurrentPath() & "\US_Postage.mdb")
        AddToXml(obuff, "ZoneMatrixPath", GetUSDataCurrentPath() & "\ZMFull.txt")
        AddToXml(obuff, "USSortPath", GetUSDataCurrentPath)
        AddToXml(obuff, "tablename", tableName)
        AddToXml(obuff, "mailingdate", SetStandardDate(mailingDate))
        obuff.AppendLine()
        obuff.Append("</jobfile>")

        obuff.AppendLine()
        obuff.Append("<main>")

        AddToXml(obuff, "Task", "DROPPOINTEVAL")

        AddToXml(obuff, "mailClass", CStr(USmailClass))
        AddToXml(obuff, "pieceType", USPieceType)
        obuff.AppendLine()
        obuff.Append("</main>")

        obuff.AppendLine()
        obuff.Append("</root>")

        CreateEvalXMLforSort = obuff.ToString
    End Function
    ''' <summary>
    ''' Expects raw to start with "P", followed by one character and then "|"-separated pairs of a
    ''' level name and a "*"-separated list of "zip,facility,pieces" entries. For example,
    ''' "P:3D|123,Fac,50*124,Fac2,10" makes two rows for level 3D.
    ''' </summary>
    Public Function GenerateHTMLReport(ByVal raw As String) As String
        ' takes raw data and makes it into an HTML table suitable for placing in email body as HTML format
        Dim strReturn As String = _
        "<html><body>" & _
               "<table style='border-collapse:collapse;border:1px solid black'>" & _
                    "<tr>" & _
                        "<th style='border:1px solid black;padding:5px;'>Entry Level</th>" & _
                        "<th style='border:1px solid black;padding:5px;'>Facility</th>" & _
                        "<th style='border:1px solid black;padding:5px;'>Zip Area</th>" & _
                        "<th style='border:1px solid black;padding:5px;'>Potential Drop Ship Pieces</th>" & _
                    "</tr>"

        ' Any other prefix, including an empty string, yields a table with only the header row.
        If Mid(raw, 1, 1) = "P" Then


            Dim levels() As String = Split(Mid(raw, 3), "|")
            Dim fields() As String
            Dim levelFields() As String
            Dim levelNum As Integer
            Dim fieldsNum As Integer
            ' Steps by two because even slots hold level names and odd slots hold their entry
            ' lists.
            For levelNum = 0 To levels.Length - 1 Step 2
                fields = Split(levels(levelNum + 1), "*")
                For fieldsNum = 0 To fields.Length - 1
                    If fields(fieldsNum) <> "" Then
                        levelFields = Split(fields(fieldsNum), ",")
                        ' Entries that do not split into exactly three comma parts are skipped
                        ' silently.
                        If levelFields.Length - 1 = 2 Then
                            ' (levelNum \ 2) Mod 2 alternates white and gray by level, so all
                            ' entries of one level share a colour. Columns are reordered to
                            ' facility, then zip.
                            strReturn = strReturn & "<tr style='background-color:#" & IIf(((levelNum \ 2) Mod 2 = 0), "FFFFFF", "DDDDDD") & "'>" & _
                               "<td style='border:1px solid black;padding:5px;'>" & levels(levelNum) & "</td>" & _
                               "<td style='border:1px solid black;padding:5px;'>" & levelFields(1) & "</td>" & _
                               "<td style='border:1px solid black;padding:5px;'>" & levelFields(0) & "</td>" & _
                               "<td style='border:1px solid black;padding:5px;'>" & levelFields(2) & "</td></tr>"
                        End If

                    End If

                Next
            Next
        End If
        strReturn = strReturn & "</table></body></html>"
        Return strReturn
    End Function

End Module
