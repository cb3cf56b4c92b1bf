' Builds an HTML release-notes page: LoadReleaseNotes downloads the notes once through
' RELEASE_NOTES, then passes the same text to BuildSidebarFromContent for a list of links and to
' ColorizeForValidRelease for the body, and wraps both with the CSS from StyleInformation. The
' notes are treated as a run of blocks, each starting with "<h1". ColorizeForValidRelease cuts the
' text into ReleaseNoteBlock objects, each of which reads a version and date from its header. It
' compares each block's version with the running executable's file version using VersionNumber,
' and wraps newer releases in an orange div. A failed download yields empty text, so both the
' sidebar and the body come out empty.
Imports System.Globalization

Module modReleaseNotes
    ''' <summary>
    ''' Both parsers split the notes on this exact tag prefix, so text before its first occurrence
    ''' appears in neither the sidebar nor the body.
    ''' </summary>
    Private Const ReleaseNoteBlockStarter As String = "<h1"

    ''' <summary>
    ''' A four-part dotted version, compared part by part with the most significant part first.
    ''' </summary>
    Private Class VersionNumber
        Implements IComparable(Of VersionNumber)

        Public ReadOnly Property Major As Integer
        Public ReadOnly Property Minor As Integer
        Public ReadOnly Property YearMonth As Integer
        Public ReadOnly Property DaySub As Integer

        ''' <summary>
        ''' Any string that does not split into exactly four dot-separated parts, including an empty
        ''' one, becomes 0.0.0.0.
        ''' </summary>
        Public Sub New(version As String)
            Dim versionParts As String() = version.Split("."c)
            If versionParts.Length <> 4 Then
                _Major = 0L
                _Minor = 0L
                _YearMonth = 0L
                _DaySub = 0L
            Else
                _Major = GetAnyInteger(versionParts(0))
                _Minor = GetAnyInteger(versionParts(1))
                _YearMonth = GetAnyInteger(versionParts(2))
                _DaySub = GetAnyInteger(versionParts(3))
            End If
        End Sub

        ''' <summary>
        ''' Only the sign of the result is used by callers; it comes from subtracting the first part
        ''' that differs. For example, 2.1.2305.1 against 2.0.2310.4 returns 1, because Minor
        ''' differs before YearMonth is looked at.
        ''' </summary>
        Public Function CompareTo(other As VersionNumber) As Integer Implements IComparable(Of VersionNumber).CompareTo
            If Me.Major <> other.Major Then
                Return Me.Major - other.Major
            End If

            If Me.Minor <> other.Minor Then
                Return Me.Minor - other.Minor
            End If

            If Me.YearMonth <> other.YearMonth Then
                Return Me.YearMonth - other.YearMonth
            End If

            If Me.DaySub <> other.DaySub Then
                Return Me.DaySub - other.DaySub
            End If

            Return 0L
        End Function
    End Class

    ''' <summary>
    ''' One release section of the downloaded HTML, starting at its "&lt;h1" tag; ReleaseVersion and
    ''' ReleaseDate keep their defaults when the header cannot be parsed.
    ''' </summary>
    Private Class ReleaseNoteBlock
        Public Property ReleaseVersion As String = "0.0.0.0"
        Public Property ReleaseDate As Date = Date.MinValue
        Public Property BlockData As String

        Public Sub New(BlockData As String)
            Me.BlockData = BlockData

            'Attempt to pull version and date from note
            If BlockData.StartsWith(ReleaseNoteBlockStarter) Then
                Dim toUseData As String = BlockData

                Dim endIDX As Integer = toUseData.IndexOf(">")
                If -1 = endIDX Then Return

                ' Keeps the characters from index 8 up to, but not including, the character just
                ' before the first '>', so the version and date are read from inside the opening
                ' tag.
                toUseData = toUseData.Substring(8, endIDX - 8 - 1)
                ' The first dash separates the version from the date, so a version containing a
                ' dash would be cut short here.
                Dim dashIDX As Integer = toUseData.IndexOf("-")
                If -1 = dashIDX Then Return
                Me.ReleaseVersion = toUseData.Substring(0, dashIDX).Trim()
                ' A date that is not in invariant yyyy-MM-dd form is ignored, which leaves
                ' Date.MinValue.
                Try
                    Me.ReleaseDate = Date.ParseExact(toUseData.Substring(dashIDX + 1).Trim(), "yyyy-MM-dd", DateTimeFormatInfo.InvariantInfo)
                Catch ex As Exception
                End Try
            End If
        End Sub

        Public Function VersionBefore(version As String) As Boolean
            Dim currentVersion As New VersionNumber(Me.ReleaseVersion)
            Dim comparisonVersion As New VersionNumber(version)

            Return comparisonVersion.CompareTo(currentVersion) < 0L
        End Function

        ''' <summary>
        ''' Used for releases newer than the running build; the block HTML is inserted unchanged
        ''' inside the colored div.
        ''' </summary>
        Public Function PrintAsUpdateNeeded() As String
            Return "<div  style=""color:#f39c11;"">" & Me.BlockData & "</div>"
        End Function

        Public Function PrintAsUpdated() As String
            Return Me.BlockData
        End Function
    End Class

    Public Function LoadReleaseNotes(filterDate As Date, currentLanguage As Short) As String
        Dim builder As New Text.StringBuilder("")
        ' Fetched once and reused for both columns, so the sidebar links and the body always come
        ' from the same text.
        Dim releaseNotesHTML As String = RELEASE_NOTES(filterDate, currentLanguage)
        builder.Append("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
        builder.Append("<html><head>")
        builder.Append("<meta name =""viewport"" content=""width=device-width, initial-scale=1"">")
        builder.Append(StyleInformation())
        builder.Append("</head>")
        builder.Append("<body>")
        builder.Append("<div class=""sidenav"">")
        builder.Append(BuildSidebarFromContent(releaseNotesHTML))
        builder.Append("</div>")
        builder.Append("<div class=""main"">")
        builder.Append(ColorizeForValidRelease(releaseNotesHTML))
        builder.Append("</div>")
        builder.Append("</body>")
        builder.Append("</html>")
        Return builder.ToString
    End Function

    ''' <summary>
    ''' Language 2 selects "FR" and any other value selects "EN". A filterDate equal to Nothing
    ''' (Date.MinValue) sends no revisionDate; any other value is sent as yyyy-MM-dd. Any exception
    ''' during the download gives an empty string instead of propagating.
    ''' </summary>
    Private Function RELEASE_NOTES(filterDate As Date, language As Short) As String
        Dim returnValue As String

        Dim LanguageEUString As String
        If language = 2 Then
            LanguageEUString = "FR"
        Else
            LanguageEUString = "EN"
        End If

        Try
            Using webClient As New WebClientEx()

                returnValue = webClient.DownloadPageSource(C.SERVER_SASWL_URL & "ReleaseNotes?lang=" & LanguageEUString &
                                                           If(filterDate <> Nothing, "&revisionDate=" & filterDate.ToString("yyyy-MM-dd"), String.Empty))
            End Using

        Catch ex As Exception
            returnValue = String.Empty
        End Try
        Return returnValue
    End Function
    ''' <summary>
    ''' The main column's margin-left clears the fixed sidebar, so the sidenav width and left offset
    ''' must change together with it.
    ''' </summary>
    Private Function StyleInformation() As String
        Dim Builder As New System.Text.StringBuilder("")
        Builder.Append("<style>")
        Builder.Append("body {")
        Builder.Append("font-family: ""Lato"", sans-serif;")
        Builder.Append("}")
        Builder.Append(".sidenav {")
        Builder.Append("width: 130px;")
        Builder.Append("position: fixed;")
        Builder.Append("z-index: 1;")
        Builder.Append("top: 20px;")
        Builder.Append("left: 10px;")
        Builder.Append("background: #ddd;")
        Builder.Append("overflow-x: hidden;")
        Builder.Append("padding: 8px 0;")
        Builder.Append("}")
        Builder.Append(".sidenav a {")
        Builder.Append("padding: 6px 8px 6px 16px;")
        Builder.Append("text-decoration: none;")
        Builder.Append("font-size: 12px;")
        Builder.Append("color: #2196F3;")
        Builder.Append("display: block;")
        Builder.Append("}")
        Builder.Append(".sidenav a:hover {")
        Builder.Append("color: #064579;")
        Builder.Append("}")
        Builder.Append(".main {")
        Builder.Append("margin-left: 140px; /* Same width as the sidebar + left position in px */")
        Builder.Append("font-size: 16px; /* Increased text to enable scrolling */")
        Builder.Append("padding: 0px 10px;")
        Builder.Append("}")
        Builder.Append("@media screen and (max-height: 450px) {")
        Builder.Append(".sidenav {padding-top: 15px;}")
        Builder.Append(".sidenav a {font-size: 18px;}")
        Builder.Append("}")
        Builder.Append("</style>")
        Return Builder.ToString
    End Function

    Private Function ColorizeForValidRelease(contentHTML As String) As String
        ' The running executable's file version is what each block is compared against, so a block
        ' is highlighted only when its version is above this build's.
        Dim versionDescription As String = System.Diagnostics.FileVersionInfo.GetVersionInfo(Application.ExecutablePath).FileVersion
        Dim blocks As New List(Of ReleaseNoteBlock)
        Dim stringBuilder As New Text.StringBuilder("")
        Dim valueIndex As Integer
        Dim nextValueIndex As Integer
        ' Each pass peels one block off the front: the text must start with "<h1", and the block
        ' runs up to the next "<h1" or to the end.
        While contentHTML.Length > 0
            valueIndex = contentHTML.IndexOf(ReleaseNoteBlockStarter)
            ' This is also true for -1, so text that does not begin with a header, or has none at
            ' all, ends the loop and the remainder is dropped.
            If valueIndex <> 0L Then

                contentHTML = String.Empty

            Else
                ' Searching from index 1 skips the header at index 0, so the start of the
                ' following block is found.
                nextValueIndex = contentHTML.IndexOf(ReleaseNoteBlockStarter, 1 + valueIndex)
                If -1L = nextValueIndex Then

                    blocks.Add(New ReleaseNoteBlock(contentHTML))
                    contentHTML = String.Empty

                Else
                    ' Because valueIndex is 0 here, nextValueIndex also serves as the length; for
                    ' example, a next header at 120 yields characters 0 to 119.
                    blocks.Add(New ReleaseNoteBlock(contentHTML.Substring(valueIndex, nextValueIndex)))
                    contentHTML = contentHTML.Substring(nextValueIndex)

                End If
            End If
        End While
        ' Blocks are written in the server's order; only the wrapper differs between them.
        For Each block In blocks
            If block.VersionBefore(versionDescription) Then
                stringBuilder.Append(block.PrintAsUpdateNeeded())
            Else
                stringBuilder.Append(block.PrintAsUpdated())
            End If
        Next
        Return stringBuilder.ToString()
    End Function

    ''' <summary>
    ''' Produces one anchor per header, labelled "version - date" and linking to "#date - version";
    ''' headers without a '&gt;' or without a dash after it are skipped.
    ''' </summary>
    Private Function BuildSidebarFromContent(contentHTML As String) As String
        Dim builder As New Text.StringBuilder("")
        While contentHTML.Length > 0
            Dim blockHeader As String = String.Empty
            Dim startIDX As Integer = contentHTML.IndexOf(ReleaseNoteBlockStarter)
            If (-1 = startIDX) Then
                contentHTML = String.Empty
            Else
                Dim endIDX As Integer = contentHTML.IndexOf("</h1>", startIDX)
                If (-1 = endIDX) Then
                    contentHTML = String.Empty
                Else
                    blockHeader = contentHTML.Substring(startIDX, endIDX - startIDX)
                    ' Keeping the text from "</h1>" onward lets the next IndexOf find the
                    ' following header, since "</h1>" does not itself contain "<h1".
                    contentHTML = contentHTML.Substring(endIDX)
                End If
            End If

            If Not String.IsNullOrWhiteSpace(blockHeader) Then
                startIDX = blockHeader.IndexOf(">")
                If (-1 <> startIDX) Then
                    blockHeader = blockHeader.Substring(startIDX + 1)
                    ' Splits at the last dash: the trimmed text before it becomes the version and
                    ' the trimmed text after it becomes the date.
                    startIDX = blockHeader.LastIndexOf("-")
                    If (-1 <> startIDX) Then
                        Dim versionHeader As String = blockHeader.Substring(0, startIDX).Trim
                        Dim releaseDate As String = blockHeader.Substring(startIDX + 1).Trim
                        builder.Append("<a href=""#" & releaseDate & " - " & versionHeader & """>" & versionHeader & " - " & releaseDate & "</a>")
                    End If
                End If
            End If
        End While
        Return builder.ToString
    End Function

End Module
