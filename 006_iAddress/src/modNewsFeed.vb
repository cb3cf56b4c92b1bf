' Turns an HTML news page into one panel per newsletter issue inside a FlowLayoutPanel.
' LoadNewsletterBlurbs first clears and disposes the panel's old controls and fonts.
' ProcessNewsFeed then walks the page line by line: HTMLLineProcessor splits each line into tag
' and text tokens, and NewsletterBlurb gathers each issue's month, year, bullet headers and link.
' English and French issue headings each start a new blurb, and FindMonth and FindYear read its
' date from the heading. Only the list for the requested language is shown; a rejected page or an
' exception leaves a single message label instead.
Option Compare Text

Module modNewsFeed

    ''' <summary>
    ''' Holds one issue. Year, Month and Language are fixed at construction, and ProcessTags fills
    ''' Headers and Link afterwards as content lines arrive.
    ''' </summary>
    Private Class NewsletterBlurb

        Private ReadOnly Property Year As Integer
        Public ReadOnly Property Month As Integer
        Public ReadOnly Property Language As Short
        Private _Headers As List(Of String)
        Public Property Headers As List(Of String)
            Get
                Return _Headers
            End Get
            Set(value As List(Of String))
                _Headers = value
            End Set
        End Property
        Private _Link As String
        Public Property Link As String
            Get
                Return _Link
            End Get
            Set(value As String)
                _Link = value
            End Set
        End Property
        Public Sub New(year As Integer, month As Integer, language As Short)
            Me.Year = year
            Me.Month = month
            Me.Language = language
        End Sub

        Public Overrides Function ToString() As String
            Return Me.Title
        End Function

        ''' <summary>
        ''' Called once per content line, so a later line with its own list or link replaces what an
        ''' earlier line set. A line with neither leaves both values unchanged.
        ''' </summary>
        Public Sub ProcessTags(html As HTMLLineProcessor)
            If html.HasList Then Headers = html.GetListItems()
            If html.HasLink Then Link = html.GetLinkURL()
        End Sub

        ''' <summary>
        ''' Language 1 gives the English heading and 2 the French one; any other value gives an
        ''' empty title.
        ''' </summary>
        Public ReadOnly Property Title As String
            Get
                If 1 = Language Then
                    Return Le("The newsletter for ") & StringMonth() & Space(1) & Year.ToString & Le(" includes:")
                ElseIf 2 = Language Then
                    Return Le("Le bulletin pour ") & StringMonth() & Space(1) & Year.ToString & Le(" inclut:")
                End If
                Return String.Empty
            End Get
        End Property
        ''' <summary>
        ''' Builds one line per header, HTML-decoded, prefixed with a marker and a space, and ending
        ''' in a newline. For example, headers "A &amp;amp; B" and "C" give two lines carrying "A
        ''' &amp; B" and "C".
        ''' </summary>
        Public Function Description() As String
            ' An issue for which no list was seen gets an empty summary rather than an error.
            If Headers Is Nothing Then Return String.Empty
            Dim sb As String = String.Empty
            For Each s In Headers
                sb &= Le("º") & Space(1) & System.Web.HttpUtility.HtmlDecode(s) & Environment.NewLine
            Next
            Return sb
        End Function
        ''' <summary>
        ''' A month outside 1 to 12 falls to the Case Else text. French names are used only for
        ''' language 2 and English for every other value.
        ''' </summary>
        Private Function StringMonth() As String
            Select Case Month
                Case 1 : Return If(2 = Language, "Janvier", "January")
                Case 2 : Return If(2 = Language, "Février", "February")
                Case 3 : Return If(2 = Language, "Mars", "March")
                Case 4 : Return If(2 = Language, "Avril", "April")
                Case 5 : Return If(2 = Language, "Mai", "May")
                Case 6 : Return If(2 = Language, "Juin", "June")
                Case 7 : Return If(2 = Language, "Juillet", "July")
                Case 8 : Return If(2 = Language, "Août", "August")
                Case 9 : Return If(2 = Language, "Septembre", "September")
                Case 10 : Return If(2 = Language, "Octobre", "October")
                Case 11 : Return If(2 = Language, "Novembre", "November")
                Case 12 : Return If(2 = Language, "Décembre", "December")
                Case Else : Return Lt("Unknown Month")
            End Select
        End Function
    End Class
    ''' <summary>
    ''' Splits one trimmed HTML line into a flat token list: each tag from '&lt;' to '&gt;' is one
    ''' element, and each run of text between tags is another. For example,
    ''' "&lt;li&gt;Item&lt;/li&gt;" becomes "&lt;li&gt;", "Item", "&lt;/li&gt;".
    ''' </summary>
    Private Class HTMLLineProcessor
        Private ReadOnly elements As List(Of String)
        Public Sub New(HTMLLine As String)
            Dim InTag As Boolean = False
            Dim sb As New System.Text.StringBuilder(String.Empty)
            elements = New List(Of String)
            ' A '<' inside a tag and a '>' outside one are kept as ordinary characters. Text after
            ' the last '>' is never added, because only a new '<' or a closing '>' moves the
            ' buffer into the list.
            For Each c As Char In HTMLLine.Trim.ToCharArray
                If "<"c = c AndAlso Not InTag Then   'We'll ignore extra < that aren't part of a tag.
                    If 0 < sb.Length Then   'We are starting a new tag and already have text, save the previous text.
                        elements.Add(sb.ToString)
                    End If
                    InTag = True
                    sb = New System.Text.StringBuilder("<")
                ElseIf ">"c = c AndAlso InTag Then   'We are in one, end it.
                    InTag = False
                    sb.Append(">")
                    elements.Add(sb.ToString)
                    sb = New System.Text.StringBuilder("")
                Else
                    sb.Append(c)
                End If
            Next
        End Sub

        Public Function HasList() As Boolean
            For Each s In elements
                If s.StartsWith(Le("<ul")) Then Return True
            Next
            Return False
        End Function

        ''' <summary>
        ''' Collects the text tokens that lie between li tags inside the first ul and stops at the
        ''' first closing ul, so "&lt;ul&gt;&lt;li&gt;A&lt;/li&gt;&lt;li&gt;B&lt;/li&gt;&lt;/ul&gt;"
        ''' yields {"A", "B"}. Text inside one item that is split by inner tags, such as bold,
        ''' becomes separate entries.
        ''' </summary>
        Public Function GetListItems() As List(Of String)
            Dim list As New List(Of String)
            Dim InUL, InLI As Boolean
            For Each s In elements
                If s.StartsWith(Le("<ul")) Then
                    InUL = True
                ElseIf s = Le("</ul>") Then
                    Exit For
                End If
                If InUL Then
                    If s.StartsWith(Le("<li")) Then
                        InLI = True
                    ElseIf s = Le("</li>") Then
                        InLI = False
                    Else
                        ' Tag tokens such as the opening ul or inner formatting tags also reach
                        ' this branch but are skipped.
                        If InLI AndAlso Not s.StartsWith("<") Then list.Add(s)
                    End If
                End If
            Next
            Return list
        End Function

        Public Function HasLink() As Boolean
            For Each s In elements
                If s.StartsWith(Le("<a href=")) Then Return True
            Next
            Return False
        End Function

        Public Function GetLinkURL() As String
            For Each s In elements
                If s.StartsWith(Le("<a href=")) Then
                    ' Starting nine characters past the match skips the eight-character literal
                    ' and the opening quote. For <a href="x.html">, i1 lands on x, and the length
                    ' i2 - i1 - 1 stops before the closing quote, giving x.html.
                    Dim i1 As Integer = s.IndexOf(Le("<a href=")) + 9
                    Dim i2 As Integer = s.IndexOf(">", i1)
                    If Not -1 = i1 And Not -1 = i2 Then
                        Return s.Substring(i1, i2 - i1 - 1).Trim
                    End If
                End If
            Next
            Return String.Empty
        End Function

        ''' <summary>
        ''' Returns the first text token, which is where the masthead line's trailing year is read
        ''' from.
        ''' </summary>
        Public Function Text() As String
            For Each s In elements
                If Not s.StartsWith("<") Then Return s
            Next
            Return String.Empty
        End Function

    End Class

    ''' <summary>
    ''' Returns the blurbs of the requested language in page order. It returns Nothing when the
    ''' masthead year can't be parsed or when a heading has no recognizable month.
    ''' </summary>
    Private Function ProcessNewsFeed(html As String, currentLanguage As Short) As List(Of NewsletterBlurb)
        Dim lines As New List(Of String)
        Dim newsletters As New List(Of NewsletterBlurb)
        ' newsletters collects language-1 (English) issues and newsletter collects language-2
        ' (French) ones.
        Dim newsletter As New List(Of NewsletterBlurb)
        Dim year As Integer = -1
        Dim currentblurb As NewsletterBlurb = Nothing
        ' Splitting on the separate CR and LF characters with empty entries removed means a CRLF
        ' pair leaves no blank lines.
        lines.AddRange(html.Split(Environment.NewLine.ToCharArray, StringSplitOptions.RemoveEmptyEntries))

        For Each line As String In lines
            Dim upperLine As String = line.ToUpper
            Select Case True
                Case upperLine.Contains("FLAGSHIP SOFTWARE LTD. NEWSLETTER")
                    Dim h As New HTMLLineProcessor(line)
                    ' The masthead's first text token must end in four digits, e.g. text ending in
                    ' 2021 gives 2021. Otherwise the whole feed is rejected.
                    If Integer.TryParse(Right(h.Text, 4), year) = False Then Return Nothing
                Case Else
                    ' Every line before a masthead line sets the year is ignored.
                    If -1 = year Then Continue For
                    Select Case True
                        Case upperLine.Contains("THE NEWSLETTER FOR")
                            ' An issue is added to its language's list when the next issue
                            ' heading starts or when parsing ends.
                            If currentblurb IsNot Nothing Then
                                If 1 = currentblurb.Language Then newsletters.Add(currentblurb)
                                If 2 = currentblurb.Language Then newsletter.Add(currentblurb)
                            End If
                            Dim m As Integer = FindMonth(line) ' 1 - 12
                            Dim y As Integer = FindYear(line)
                            ' A heading without a readable year keeps the year from the masthead
                            ' or from the previous heading.
                            If 0 <> y Then year = y
                            currentblurb = New NewsletterBlurb(year, m, 1)
                            ' FindMonth returns 0 for an unrecognized month word, which rejects
                            ' the whole feed.
                            If 1 > currentblurb.Month Then Return Nothing
                        Case upperLine.Contains("LE BULLETIN POUR")
                            If currentblurb IsNot Nothing Then
                                If 1 = currentblurb.Language Then newsletters.Add(currentblurb)
                                If 2 = currentblurb.Language Then newsletter.Add(currentblurb)
                            End If
                            Dim m As Integer = FindMonth(line) ' 1 - 12
                            Dim y As Integer = FindYear(line)
                            If 0 <> y Then year = y
                            currentblurb = New NewsletterBlurb(year, m, 2)
                            If 1 > currentblurb.Month Then Return Nothing
                        ' Everything from the archive section onwards is left out.
                        Case upperLine.Contains("NEWSLETTER ARCHIVES")
                            Exit For
                        Case Else
                            ' Content before the first issue heading has no blurb to attach to and
                            ' is skipped.
                            If currentblurb Is Nothing Then Continue For
                            currentblurb.ProcessTags(New HTMLLineProcessor(line))
                    End Select
            End Select
        Next
        ' Adds the last issue, because no following heading closed it.
        If currentblurb IsNot Nothing Then
            If 1 = currentblurb.Language Then newsletters.Add(currentblurb)
            If 2 = currentblurb.Language Then newsletter.Add(currentblurb)
        End If
        ' Any language value other than 1 or 2 falls through to the English list.
        If 1 = currentLanguage Then
            Return newsletters
        ElseIf 2 = currentLanguage Then
            Return newsletter
        End If
        Return newsletters   'Should never get here, but if we do, it's ok
    End Function
    ''' <summary>
    ''' The search for a space starts where the heading phrase ends, so the month is the word after
    ''' the phrase. For "THE NEWSLETTER FOR MARCH 2021 INCLUDES" the word read is MARCH. The line is
    ''' upper-cased first, so only upper-case spellings, with and without accents, need matching.
    ''' </summary>
    Private Function FindMonth(line As String) As Integer
        line = line.ToUpper
        Dim i1 As Integer = line.IndexOf("THE NEWSLETTER FOR")
        If -1 <> i1 Then
            i1 = line.IndexOf(Space(1), i1 + 18) + 1
        Else
            i1 = line.IndexOf("LE BULLETIN POUR")
            If -1 = i1 Then Return 0
            i1 = line.IndexOf(Space(1), i1 + 16) + 1
        End If
        Dim i2 As Integer = line.IndexOf(Space(1), i1)
        Select Case line.Substring(i1, i2 - i1)
            Case "JANUARY", "JANVIER" : Return 1
            Case "FEBRUARY", "FÉVRIER", "FEVRIER" : Return 2
            Case "MARCH", "MARS" : Return 3
            Case "APRIL", "AVRIL" : Return 4
            Case "MAY", "MAI" : Return 5
            Case "JUNE", "JUIN" : Return 6
            Case "JULY", "JUILLET" : Return 7
            Case "AUGUST", "AOÛT", "AOUT" : Return 8
            Case "SEPTEMBER", "SEPTEMBRE" : Return 9
            Case "OCTOBER", "OCTOBRE" : Return 10
            Case "NOVEMBER", "NOVEMBRE" : Return 11
            Case "DECEMBER", "DÉCEMBRE", "DECEMBRE" : Return 12
        End Select
        Return 0
    End Function
    ''' <summary>
    ''' The search starts three characters into the month word, the length of the shortest names MAY
    ''' and MAI, so the next space found ends the month. For "...FOR MAY 2021 INCLUDES", i1 + 21
    ''' lands on Y and the year read is 2021. A word that isn't a number gives 0.
    ''' </summary>
    Private Function FindYear(line As String) As Integer
        line = line.ToUpper
        Dim i1 As Integer = line.IndexOf("THE NEWSLETTER FOR")
        If -1 <> i1 Then
            i1 = line.IndexOf(Space(1), i1 + 21) + 1
        Else
            i1 = line.IndexOf("LE BULLETIN POUR")
            If -1 = i1 Then Return 0
            i1 = line.IndexOf(Space(1), i1 + 19) + 1
        End If
        ' The year must be followed by a space, which the heading's trailing text provides.
        Dim i2 As Integer = line.IndexOf(Space(1), i1)
        Dim s As String = line.Substring(i1, i2 - i1)
        Dim y As Integer
        If Integer.TryParse(s, y) Then Return y
        Return 0
    End Function
    ''' <summary>
    ''' Gathers fonts set on the child controls themselves, skipping the inherited font.
    ''' </summary>
    Private Sub CollectOwnFonts(parent As Control, ambientFont As Drawing.Font, fonts As List(Of Drawing.Font))
        ' Fonts are compared by reference. A child with no font of its own returns its parent's
        ' font object, so only fonts assigned directly to controls are gathered.
        For Each c As Control In parent.Controls
            If c.Font IsNot ambientFont AndAlso Not fonts.Contains(c.Font) Then fonts.Add(c.Font)
            CollectOwnFonts(c, ambientFont, fonts)
        Next
    End Sub
    ''' <summary>
    ''' Only absolute http or https addresses are passed to Process.Start. An empty link or any
    ''' other scheme does nothing.
    ''' </summary>
    Private Sub OpenNewsletterLink(link As String)
        Dim target As Uri = Nothing
        If Uri.TryCreate(link, UriKind.Absolute, target) AndAlso
            (target.Scheme = Uri.UriSchemeHttp OrElse target.Scheme = Uri.UriSchemeHttps) Then
            Process.Start(target.AbsoluteUri)
        End If
    End Sub
    Public Sub LoadNewsletterBlurbs(ByRef newsPanel As FlowLayoutPanel, htmlString As String, ByVal currentLanguage As Short)
        ' The children are copied out first because Clear removes controls without disposing them.
        Dim removed(newsPanel.Controls.Count - 1) As Control
        newsPanel.Controls.CopyTo(removed, 0)
        Dim oldFonts As New List(Of Drawing.Font)
        ' Fonts are gathered while the controls still exist and are freed only after those
        ' controls are disposed.
        CollectOwnFonts(newsPanel, newsPanel.Font, oldFonts)
        newsPanel.Controls.Clear()
        For Each c As Control In removed
            c.Dispose()
        Next
        For Each f As Drawing.Font In oldFonts
            f.Dispose()
        Next
        Try
            Dim newsletters As List(Of NewsletterBlurb) = ProcessNewsFeed(htmlString, currentLanguage)
            ' Nothing and an empty list both show the same message, covering a rejected page and a
            ' page with no issues.
            If newsletters Is Nothing OrElse newsletters.Count = 0 Then
                newsPanel.Controls.Add(
                    New Label() With {
                        .Name = "lblNothing",
                        .Size = New Size(newsPanel.Size.Width - 30, 25),
                        .Location = New Point(0, 0),
                        .Font = New Drawing.Font("Tahoma", 12),
                        .ForeColor = modStartUp.CurrentTheme.COLOR_THEME_DARKTEXT,
                        .Text = Lt("No news to display")
                        })
            Else
                For Each newsletter In newsletters
                    ' Each issue becomes a panel holding a title label, the summary below it, and
                    ' a link label below the summary.
                    Dim lblTitle As New Label With
                        {
                        .Name = "lblTitle",
                        .Size = New Size(newsPanel.Size.Width - 35, 25),
                        .Location = New Point(0, 0),
                        .Font = New Drawing.Font("Tahoma", 12),
                        .ForeColor = modStartUp.CurrentTheme.COLOR_THEME_DARKTEXT,
                        .Text = Replace(newsletter.Title, "&#8230;", "...", Compare:=vbTextCompare)
                        }
                    Dim lblSummary As New Label With
                        {
                        .Name = "lblDescription",
                        .MaximumSize = New Size(newsPanel.Size.Width - 55, 0),
                        .AutoSize = True,
                        .Location = New Point(20, 30),
                        .ForeColor = modStartUp.CurrentTheme.COLOR_THEME_DARKTEXT,
                        .Font = New Drawing.Font("Tahoma", 10),
                        .Text = newsletter.Description
                        }
                    Dim Summary As New Panel With
                        {
                        .AutoSize = True
                        }
                    Summary.Controls.Add(lblTitle)
                    Summary.Controls.Add(lblSummary)

                    Dim link As New LinkLabel() With
                        {
                        .Name = "lblLinkLabel",
                        .Size = New Size(newsPanel.Size.Width - 35, 15),
                        .Location = New Point(0, lblSummary.Location.Y + lblSummary.Size.Height + 10),
                        .Text = Lt("Read Newsletter"),
                        .TextAlign = ContentAlignment.MiddleRight
                        }
                    ' The click handler finds this link label by name within the panel. It closes
                    ' over this iteration's newsletter, so each link opens its own issue's
                    ' address.
                    Summary.Controls.Add(link)
                    ' Add click event handler for the LinkLabel to open the link
                    AddHandler Summary.Controls("lblLinkLabel").Click, Sub(sender, e) OpenNewsletterLink(newsletter.Link)

                    newsPanel.Controls.Add(Summary)
                Next
            End If
        Catch ex As Exception
            ' Any exception while parsing or building the controls leaves only this message label.
            newsPanel.Controls.Add(
                    New Label() With {
                        .Name = "lblNothing",
                        .Size = New Size(newsPanel.Size.Width - 30, 25),
                        .Location = New Point(0, 0),
                        .Font = New Drawing.Font("Tahoma", 12),
                        .ForeColor = modStartUp.CurrentTheme.COLOR_THEME_DARKTEXT,
                        .Text = Lt("Unable to display news")
                        })
        End Try
    End Sub
End Module
