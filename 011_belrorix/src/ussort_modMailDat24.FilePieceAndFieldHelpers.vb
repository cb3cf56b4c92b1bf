' Helpers for building Mail.dat output. MailDatFilePiece collects one output file's lines and
' record count under a work-path filename, and IsValid checks them against each other. The module
' functions turn a reader row or a stored value into field text: an issues-per-year count from
' frequency words, a six-character base-35 package ID, a pipe-joined list of rate codes, and one
' segment of a pipe-delimited CQTID string.
Partial Module ussort_modMailDat24

    ''' <summary>
    ''' Data and RecordCount are updated separately by callers, and IsValid fails when they differ.
    ''' </summary>
    Private Class MailDatFilePiece

        Public ReadOnly Property Filename As String
        Public ReadOnly Property FileType As String
        ''' <summary>
        ''' Indicates if this has been written to disk or if its been dropped
        ''' </summary>
        Public Property Generated As Boolean
        Public Property RecordCount As Integer
        Public Property Data As List(Of String)

        Public Sub New(uniqueCode As Integer, FileType As String)
            Me.Filename = GetMDfile(uniqueCode, FileType)
            Me.FileType = FileType
            Generated = False
            Data = New List(Of String)
            RecordCount = 0
        End Sub

        Private Function GetMDfile(uniqueCode As Integer, EXT As String) As String
            ' The code is padded to four digits and its last four are kept, so 7 becomes "0007"
            ' and 12345 becomes "2345".
            Dim tmp As String = Right("0000" & uniqueCode.ToString, 4)
            Dim f As String = GetWorkPath(USER_LICENSE_CODE & tmp & "." & EXT)
            ' Any file already at the path is deleted as soon as the piece is constructed, before
            ' anything is written to it.
            If IO.File.Exists(f) Then IO.File.Delete(f)
            Return f
        End Function

        Public Function IsValid() As Boolean
            If Data.Count <> RecordCount Then Return False
            If String.IsNullOrWhiteSpace(Filename) Then Return False
            If Not Filename.EndsWith(FileType) Then Return False
            ' A piece marked Generated must hold at least one line, while an empty piece that has
            ' not been generated still passes.
            If Data.Count = 0 AndAlso Generated Then Return False
            Return True
        End Function

    End Class

    Private Function WordsToFrequency(ByRef words As String) As String
        Dim r As String
        Dim freq As String
        Dim i As Integer
        Select Case UCase(words)
            Case "ANNUALY", "ANNUELY", "ANUALY", "ANUELY", "ANNUALLY", "ANNUELLY", "ANUALLY", "ANUELLY", "ANNUAL", "ANNUEL", "ANUAL", "ANUEL", "ANNUALL", "ANNUELL", "ANUALL", "ANUELL", "YEAR", "ONCE A YEAR", "ONE TIME A YEAR", "1 TIME A YEAR"
                r = "1"
            Case "BI-ANNUAL", "BI-ANNUEL", "BI-ANUAL", "BI-ANUEL", "BI-ANNUALL", "BI-ANNUELL", "BI-ANUALL", "BI-ANUELL", "BIANNUAL", "BIANNUEL", "BIANUAL", "BIANUEL", "BIANNUALL", "BIANNUELL", "BIANUALL", "BIANUELL", "TWICE A YEAR", "TWO TIMES A YEAR", "2 TIMES A YEAR"
                r = "2"
            Case "TRIANNUAL"
                r = "3"
            Case "QUARTERLY", "EACH QUARTER", "FOUR TIMES A YEAR", "4 TIMES A YEAR", "SEASONAL", "EACH SEASON", "ONCE A SEASON"
                r = "4"
            Case "EIGHT TIMES ANNUALLY", "EIGHT TIMES A YEAR", "EIGHT PER YEAR"
                r = "8"
            Case "MONTHLY", "ONCE A MONTH", "ONE TIME A MONTH", "ONE TIME PER MONTH", "1/MONTH", "1 TIME A MONTH", "1 TIME PER MONTH", "EVERY MONTH"
                r = "12"
            Case "BI-MONTHLY", "BIMONTHLY", "TWICE A MONTH", "2 TIMES A MONTH", "2 TIMES PER MONTH"
                r = "24"
            Case "FORTNIGHTLY", "FORT NIGHTLY", "FORT-NIGHTLY", "EVERY TWO WEEKS", "EVERY 2 WEEKS"
                r = "26"
            Case "WEEKLY", "ONCE A WEEK", "EVERY WEEK", "ONE TIME A WEEK", "1 TIME A WEEK", "1/WEEK"
                r = "52"
            ' Any unlisted text is normalised by removing spaces, dashes and underscores and
            ' upper-casing it, so " 12 " parses as 12.
            Case Else
                freq = words
                Do
                    freq = freq.Replace(" ", "").Replace("-", "").Replace("_", "").ToUpper
                    If Integer.TryParse(freq, i) Then
                        r = i.ToString : Exit Do
                    End If
                    ' StringToLong is taken to signal failure with -1, and any other result is
                    ' accepted.
                    i = StringToLong(freq)
                    If i <> -1 Then
                        r = i.ToString : Exit Do
                    End If
                    ' A blank value gives "0". Cancelling the InputBox returns an empty string,
                    ' which ends the loop here on the next pass.
                    If String.IsNullOrWhiteSpace(freq) Then
                        r = "0"
                        Exit Do
                    End If
                    ' The loop repeats with the user's reply until one of the checks above
                    ' succeeds.
                    freq = InputBox("Unknown frequency, """ & freq & """, how many issues per year?", "Unknown value")
                Loop While True
        End Select
        Return r
    End Function

    ''' <summary>
    ''' The ACI package ID made up of the ID values from the Containers
    ''' tbl_Containers
    ''' </summary>
    ''' <remarks>The ID value is converted to six Base 35 characters '0-9, A-Z'.
    ''' This is to save space.</remarks>
    Private Function GetPackageID(ByRef id As Integer) As String
        Dim lastvalue As Integer
        Dim s As String = ""
        lastvalue = id
        Dim thisValue As Integer
        ' The digits are emitted most significant first. For example, id 36 gives 0 for powers 5
        ' to 2, then floor(36/35)=1 with remainder 1, then 1, producing "000011".
        For m = 5 To 0 Step -1
            thisValue = Math.Floor(lastvalue / (35 ^ m))
            lastvalue = lastvalue Mod (35 ^ m)
            If thisValue < 10 Then
                s += thisValue.ToString
            Else
                ' Adding 55 maps 10 to "A" and 34 to "Y".
                s += Chr(thisValue + 55)
            End If
        Next
        Return s
    End Function

    Private Function GetRateCodes(ByRef rs As OleDb.OleDbDataReader, ByRef qualFields As String) As String
        Dim c() As String = Split(qualFields, ",")
        Dim s As String = ""
        Dim this As String
        For m = 0 To UBound(c)
            ' Each trimmed name has "t" appended before it is read. The text after its last space
            ' is kept, so "A x" reads field "A xt" and contributes "xt"; a name with no space
            ' contributes in full.
            this = Trim(c(m)) & "t"
            If "0" <> FVS(rs, this) Then
                '0132011t, 1
                s &= "|" & Trim(Mid(this, InStrRev(this, " ") + 1))
            End If
        Next
        If Not String.IsNullOrWhiteSpace(s) Then
            ' Mid from 2 drops the leading pipe, so two hits give "xt|yt".
            Return Mid(s, 2)
        Else
            Return String.Empty
        End If
    End Function

    Private Function GetCQTID(ByRef CQTID As String, ByRef rateCode As String, ByRef zone As String) As String
        If String.IsNullOrWhiteSpace(CQTID) Then Throw New NoNullAllowedException(Lt("CQTID is blank, invalid containers."))
        'USP055-0-00xxx, 1
        Dim i As Integer = InStr(CQTID, UCase(rateCode & zone) & "-") + Len(rateCode & zone) + 1
        ' The segment runs from just after "<rateCode><zone>-" to the next pipe. For example,
        ' CQTID "R1-ABC|R2-DEF|" with rate code "R" and zone "2" finds "R2-" at 8, starts at 11
        ' and returns "DEF".
        Dim w As Integer = InStr(i, CQTID, "|") - i
        Return Mid(CQTID, i, w)
    End Function


End Module
