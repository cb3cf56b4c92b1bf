' Builds small XML fragments from strings and recordset column names, and fills a panel with items
' read from an RSS feed. XMLEncode and XMLDecode escape and unescape &, < and >, and both AddToXml
' overloads wrap an encoded value in a named element, one returning a string and one appending to
' a StringBuilder. GetFieldsXML emits one FIELD_ element per recognized column. LoadRSSFeed
' downloads and parses the feed, sorts the items newest first, disposes the panel's previous item
' panels and builds labels for each item, passing descriptions through HtmlToText.
Imports System.Web.Script.Serialization
Imports System.IO
Imports ADODB

Module modXML

    ''' <summary>
    ''' Escapes ampersands and angle brackets, and XMLDecode reverses it exactly: "A&amp;B" becomes
    ''' "A&amp;amp;B" and back.
    ''' </summary>
    Function XMLEncode(ByVal value As String) As String
        ' The & is replaced first so the & inside &lt; and &gt; is not escaped again: "a<b"
        ' becomes "a&lt;b", whereas escaping < first would give "a&amp;lt;b". Quotes are left as
        ' they are.
        Return Replace(Replace(Replace(value, "&", "&amp;"), "<", "&lt;"), ">", "&gt;")
    End Function

    Function XMLDecode(ByRef value As String) As String
        ' The &amp; is decoded last so a literal "&amp;lt;" becomes "&lt;" and not "<".
        Return Replace(Replace(Replace(value, "&lt;", "<"), "&gt;", ">"), "&amp;", "&")
    End Function

    Function AddToXml(ByVal varname As String, ByVal value As String) As String
        ' The element name is inserted unescaped, so it must already be a valid XML name:
        ' AddToXml("JOB", "A&B") gives a line break followed by "<JOB>A&amp;B</JOB>".
        Return Environment.NewLine & "<" & varname & ">" & modXML.XMLEncode(value) & "</" & varname & ">"
    End Function

    Sub AddToXml(ByRef xml As System.Text.StringBuilder, ByVal varname As String, ByVal value As String)
        ' AppendLine with no argument appends Environment.NewLine, so the output matches the
        ' string overload exactly.
        xml.AppendLine()
        xml.Append("<")
        xml.Append(varname)
        xml.Append(">")
        xml.Append(modXML.XMLEncode(value))
        xml.Append("</")
        xml.Append(varname)
        xml.Append(">")
    End Sub

    ''' <summary>
    ''' Column names are compared in upper case, so a column "Zip" gives
    ''' "&lt;FIELD_ZIP&gt;ZIP&lt;/FIELD_ZIP&gt;"; lines follow the recordset's column order,
    ''' unrecognized columns are skipped, and a recordset with none of these names yields an empty
    ''' string.
    ''' </summary>
    Function GetFieldsXML(ByRef rs As ADODB.Recordset) As String

        Dim x As Short
        Dim buildXML As New System.Text.StringBuilder("")
        For x = 0 To rs.Fields.Count - 1
            Select Case UCase(rs.Fields.Item(x).Name)
                Case "FNAM"
                    buildXML.AppendLine("<FIELD_FNAM>FNAM</FIELD_FNAM>")
                Case "LNAM"
                    buildXML.AppendLine("<FIELD_LNAM>LNAM</FIELD_LNAM>")
                Case "NAME1"
                    buildXML.AppendLine("<FIELD_NAME1>NAME1</FIELD_NAME1>")
                Case "NAME2"
                    buildXML.AppendLine("<FIELD_NAME2>NAME2</FIELD_NAME2>")
                Case "NAME3"
                    buildXML.AppendLine("<FIELD_NAME3>NAME3</FIELD_NAME3>")
                Case "ADD"
                    buildXML.AppendLine("<FIELD_ADD>ADD</FIELD_ADD>")
                Case "ADD2"
                    buildXML.AppendLine("<FIELD_ADD2>ADD2</FIELD_ADD2>")
                Case "CITY"
                    buildXML.AppendLine("<FIELD_CITY>CITY</FIELD_CITY>")
                Case "STATE"
                    buildXML.AppendLine("<FIELD_STATE>STATE</FIELD_STATE>")
                Case "PROV"
                    buildXML.AppendLine("<FIELD_PROV>PROV</FIELD_PROV>")
                Case "ZIP"
                    buildXML.AppendLine("<FIELD_ZIP>ZIP</FIELD_ZIP>")
                Case "PC"
                    buildXML.AppendLine("<FIELD_PC>PC</FIELD_PC>")
                Case "COUNTRY"
                    buildXML.AppendLine("<FIELD_COUNTRY>COUNTRY</FIELD_COUNTRY>")
                Case "USER_LANG"
                    buildXML.AppendLine("<FIELD_USER_LANG>USER_LANG</FIELD_USER_LANG>")
            End Select
        Next
        Return buildXML.ToString
    End Function

    ''' <summary>
    ''' Items are ordered by PubDate alone; an item without a pubDate keeps Nothing, which is
    ''' Date.MinValue, so it sorts as the oldest.
    ''' </summary>
    Private Class NewsItem
        Implements IComparable(Of NewsItem)

        Public Property Title As String = String.Empty
        Public Property Link As String = String.Empty
        Public Property Description As String = String.Empty
        Public Property PubDate As Date = Nothing

        Public Function CompareTo(other As NewsItem) _
                   As Integer Implements IComparable(Of NewsItem).CompareTo
            Return Me.PubDate.CompareTo(other.PubDate)
        End Function

    End Class

    Sub LoadRSSFeed(ByRef newsPanel As FlowLayoutPanel, ByRef url As String)
        Try
            ' Any failure, from the request through building the panels, is swallowed by the empty
            ' Catch; if it happens before Controls.Clear, the panel keeps its old items.
            Dim request As System.Net.HttpWebRequest = System.Net.WebRequest.Create(url)
            Dim xmlDoc = New Xml.XmlDocument
            Using response = request.GetResponse()
                Dim resStream = response.GetResponseStream
                xmlDoc.Load(resStream)
            End Using
            Dim nodeList As Xml.XmlNodeList
            Dim singleNode As Xml.XmlNode

            ' Only RSS items under rss/channel are read; a feed with none still goes on to empty
            ' the panel and adds nothing.
            nodeList = xmlDoc.SelectNodes("rss/channel/item")

            Dim feedItems As New List(Of NewsItem)
            Dim encoding = New System.Text.UTF8Encoding(True, True)

            For i As Integer = 0 To (nodeList.Count - 1)
                Dim item As New NewsItem
                singleNode = nodeList.Item(i).SelectSingleNode("title")
                If Not singleNode Is Nothing Then
                    item.Title = singleNode.InnerText
                End If
                singleNode = nodeList.Item(i).SelectSingleNode("link")
                If Not singleNode Is Nothing Then
                    item.Link = singleNode.InnerText
                End If
                singleNode = nodeList.Item(i).SelectSingleNode("description")
                If Not singleNode Is Nothing Then
                    item.Description = singleNode.InnerText
                End If
                singleNode = nodeList.Item(i).SelectSingleNode("pubDate")
                If Not singleNode Is Nothing Then
                    ' Date.Parse uses the current culture; a date it cannot parse throws, which
                    ' ends the whole update through the Catch before the panel is touched.
                    item.PubDate = Date.Parse(singleNode.InnerText)
                End If
                feedItems.Add(item)

            Next

            ' Swapping the arguments reverses the order, so the newest item comes first.
            feedItems.Sort(Function(x, y) y.CompareTo(x))

            ' The controls are copied out first because Clear empties the collection; an empty
            ' panel gives a zero-length array, and the loop does nothing.
            Dim oldPanels(newsPanel.Controls.Count - 1) As Control
            newsPanel.Controls.CopyTo(oldPanels, 0)
            newsPanel.Controls.Clear()
            For Each oldPanel As Control In oldPanels
                Dim oldTitle As Control = oldPanel.Controls("lblTitle")
                ' Each title label was given its own Font when it was built; the reference is
                ' taken before Dispose and released afterwards, and it is skipped when the label
                ' only shares the panel's font.
                Dim oldFont As System.Drawing.Font = If(oldTitle IsNot Nothing AndAlso oldTitle.Font IsNot oldPanel.Font, oldTitle.Font, Nothing)
                oldPanel.Dispose()
                oldFont?.Dispose()
            Next

            For Each item As NewsItem In feedItems

                Dim controlPanel As New Panel()
                controlPanel.AutoSize = True
                With controlPanel

                    ' A new Tahoma 14 font is made per title and released by the disposal loop on
                    ' the next refresh; any literal "&#8230;" left in the text is shown as three
                    ' dots.
                    .Controls.Add(New System.Windows.Forms.Label With {.Name = "lblTitle", .Size = New System.Drawing.Size(newsPanel.Size.Width - 30, 25), .Location = New System.Drawing.Point(0, 0), .Font = New System.Drawing.Font("Tahoma", 14), .ForeColor = Color.White, .Text = Replace(item.Title, "&#8230;", "...")})
                    ' Format "U" shows the full date and time in universal time; an item with no
                    ' date shows Date.MinValue.
                    .Controls.Add(New System.Windows.Forms.Label With {.Name = "lblDate", .Size = New System.Drawing.Size(newsPanel.Size.Width - 30, 15), .Location = New System.Drawing.Point(0, 30), .ForeColor = Color.Black, .Text = item.PubDate.ToString("U")})
                    .Controls.Add(New System.Windows.Forms.LinkLabel With {.Name = "lblLinkLabel", .Size = New System.Drawing.Size(newsPanel.Size.Width - 30, 15), .Location = New System.Drawing.Point(0, 50), .Text = Lt("Click here for more information")})
                    AddHandler .Controls("lblLinkLabel").Click, Sub()
                                                                    If item.Link.StartsWith("http://", StringComparison.OrdinalIgnoreCase) OrElse item.Link.StartsWith("https://", StringComparison.OrdinalIgnoreCase) Then
                                                                        System.Diagnostics.Process.Start(item.Link)
                                                                    End If
                                                                End Sub
                    Dim descriptionText As String = HtmlToText(item.Description)

                    ' The description label is a fixed 100 pixels high, so longer text is not
                    ' fully shown.
                    .Controls.Add(New System.Windows.Forms.Label With {.Name = "lblDescription", .Size = New System.Drawing.Size(newsPanel.Size.Width - 30, 100), .Location = New System.Drawing.Point(0, 90), .ForeColor = Color.Black, .Text = descriptionText})

                End With

                ' The FlowLayoutPanel stacks the item panels; inside each one the labels sit at
                ' fixed offsets of 0, 30, 50 and 90.
                newsPanel.Controls.Add(controlPanel)


            Next
        Catch ex As Exception
        End Try
    End Sub

    Private Function HtmlToText(ByVal html As String) As String
        If String.IsNullOrEmpty(html) Then
            Return String.Empty
        End If
        ' Script and style blocks are removed with their contents; the back-reference \1 makes the
        ' closing tag match the opening tag's name.
        Dim text As String = System.Text.RegularExpressions.Regex.Replace(html, "<(script|style)\b[^>]*>[\s\S]*?</\1\s*>", String.Empty, System.Text.RegularExpressions.RegexOptions.IgnoreCase)
        ' Whitespace is collapsed before breaks are inserted, so source line breaks disappear
        ' while br, p, div and li still end lines.
        text = System.Text.RegularExpressions.Regex.Replace(text, "\s+", " ")
        text = System.Text.RegularExpressions.Regex.Replace(text, "<br\s*/?>|</p\s*>|</div\s*>|</li\s*>", Environment.NewLine, System.Text.RegularExpressions.RegexOptions.IgnoreCase)
        ' Any tag left after the break step is removed.
        text = System.Text.RegularExpressions.Regex.Replace(text, "<[^>]*>", String.Empty)
        ' Decoding comes last so encoded markup stays as visible text. For example,
        ' "<p>a&amp;b</p><br>c" gives "a&b", two line breaks, then "c".
        text = System.Net.WebUtility.HtmlDecode(text)
        ' Trimming drops the break produced by a closing tag at the very end.
        Return text.Trim()
    End Function


End Module
