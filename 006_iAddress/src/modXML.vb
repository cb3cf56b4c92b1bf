' Escapes text for XML element bodies and builds one-element fragments. It lists the recognised
' address columns of an ADODB recordset as XML. It also loads an RSS feed into a panel of
' controls: the feed is downloaded and parsed, each item is copied into a NewsItem, the list is
' sorted newest first, and the panel is rebuilt with labels plus a link per item. Option Compare
' Text makes "=" and Select Case comparisons case-insensitive.
Option Compare Text

Imports System.Text
Imports System.Net
Imports System.Xml
Imports WebBrowser = System.Windows.Forms.WebBrowser

Module modXML

    Public Function XMLEncode(ByVal value As String) As String
        ' "&" must be replaced first; otherwise the ampersands just added by "&lt;" and "&gt;"
        ' would be escaped again, so "<" would become "&amp;lt;". Quotes are left alone, so the
        ' result suits element text but not attribute values.
        Return Replace(Replace(Replace(value, "&", "&amp;"), "<", "&lt;"), ">", "&gt;")
    End Function
    Public Function XMLDecode(ByRef value As String) As String
        ' Works in the reverse order of XMLEncode, with "&amp;" last, so "&amp;lt;" decodes to
        ' "&lt;" rather than "<". The ByRef argument is not modified.
        Return Replace(Replace(Replace(value, "&lt;", "<"), "&gt;", ">"), "&amp;", "&")
    End Function
    Public Function AddToXml(ByVal varname As String, ByVal value As String) As String
        ' The element name is inserted unescaped, so varname must already be a valid XML name.
        ' Only the value is encoded.
        Return Environment.NewLine & "<" & varname & ">" & XMLEncode(value) & "</" & varname & ">"
    End Function
    ''' <summary>
    ''' Appends the same text as the function form straight into the caller's builder, which avoids
    ''' building an intermediate string.
    ''' </summary>
    Public Sub AddToXml(ByRef xml As StringBuilder, ByVal varname As String, ByVal value As String)
        Call xml.AppendLine()
        Call xml.Append("<")
        Call xml.Append(varname)
        Call xml.Append(">")
        Call xml.Append(XMLEncode(value))
        Call xml.Append("</")
        Call xml.Append(varname)
        Call xml.Append(">")
    End Sub
    ''' <summary>
    ''' Each column whose name matches a listed name in any case emits one line
    ''' "&lt;FIELD_X&gt;X&lt;/FIELD_X&gt;" using the upper-case name, and other columns are skipped.
    ''' Output follows column order: columns "zip", "Phone", "City" give a FIELD_ZIP line, then a
    ''' FIELD_CITY line. A recordset with no matching columns returns "".
    ''' </summary>
    Public Function GetFieldsXML(ByRef rs As ADODB.Recordset) As String
        Dim bstr As StringBuilder
        bstr = New StringBuilder("")
        For i As Int16 = 0 To rs.Fields.Count - 1
            Select Case UCase(rs.Fields(i).Name)
                Case "FNAM"
                    Call bstr.AppendLine("<FIELD_FNAM>FNAM</FIELD_FNAM>")
                Case "LNAM"
                    Call bstr.AppendLine("<FIELD_LNAM>LNAM</FIELD_LNAM>")
                Case "NAME1"
                    Call bstr.AppendLine("<FIELD_NAME1>NAME1</FIELD_NAME1>")
                Case "NAME2"
                    Call bstr.AppendLine("<FIELD_NAME2>NAME2</FIELD_NAME2>")
                Case "NAME3"
                    Call bstr.AppendLine("<FIELD_NAME3>NAME3</FIELD_NAME3>")
                Case "ADD"
                    Call bstr.AppendLine("<FIELD_ADD>ADD</FIELD_ADD>")
                Case "ADD2"
                    Call bstr.AppendLine("<FIELD_ADD2>ADD2</FIELD_ADD2>")
                Case "CITY"
                    Call bstr.AppendLine("<FIELD_CITY>CITY</FIELD_CITY>")
                Case "STATE"
                    Call bstr.AppendLine("<FIELD_STATE>STATE</FIELD_STATE>")
                Case "PROV"
                    Call bstr.AppendLine("<FIELD_PROV>PROV</FIELD_PROV>")
                Case "ZIP"
                    Call bstr.AppendLine("<FIELD_ZIP>ZIP</FIELD_ZIP>")
                Case "PC"
                    Call bstr.AppendLine("<FIELD_PC>PC</FIELD_PC>")
                Case "COUNTRY"
                    Call bstr.AppendLine("<FIELD_COUNTRY>COUNTRY</FIELD_COUNTRY>")
                Case "USER_LANG"
                    Call bstr.AppendLine("<FIELD_USER_LANG>USER_LANG</FIELD_USER_LANG>")
            End Select
        Next
        Return bstr.ToString
    End Function
    ''' <summary>
    ''' Any exception, whether from the network, XML parsing or date parsing, is swallowed. A
    ''' failure before the panel is cleared leaves its old contents; a failure during rebuilding
    ''' leaves it partly filled.
    ''' </summary>
    Public Sub LoadRSSFeed(ByRef newsPanel As FlowLayoutPanel, ByRef url As String)
        Try

            ' load the RSS data
            Dim xmlDoc As XmlDocument
            xmlDoc = New XmlDocument
            ' The response stream is parsed while the response is still open; Using closes it once
            ' Load returns.
            Using response As WebResponse = CType(HttpWebRequest.Create(url), HttpWebRequest).GetResponse()
                Dim objReader As Object = response.GetResponseStream()
                xmlDoc.Load(objReader)
            End Using

            ' read in the RSS nodes
            Dim rssNodes As XmlNodeList
            ' The path is relative to the document, so only items under a root "rss" element's
            ' "channel" are found. No matches gives an empty list, and the panel is simply
            ' cleared.
            rssNodes = xmlDoc.SelectNodes("rss/channel/item")
            Dim childNode As XmlNode

            ' create a list of news items
            Dim newsItems As List(Of NewsItem)
            newsItems = New List(Of NewsItem)

            Dim textEncoding As Encoding
            textEncoding = New UTF8Encoding(True, True)

            ' enumerate through the nodes
            For i As Integer = 0 To rssNodes.Count - 1

                ' read the data from the node
                Dim item As NewsItem
                item = New NewsItem

                childNode = rssNodes.Item(i).SelectSingleNode("title")
                If Not (childNode Is Nothing) Then item.Title = childNode.InnerText

                childNode = rssNodes.Item(i).SelectSingleNode("link")
                If Not (childNode Is Nothing) Then item.Link = childNode.InnerText

                childNode = rssNodes.Item(i).SelectSingleNode("description")
                If Not (childNode Is Nothing) Then item.Description = childNode.InnerText

                childNode = rssNodes.Item(i).SelectSingleNode("pubDate")
                ' DateTime.Parse uses the current culture, and an unparseable date aborts the
                ' whole load through the Catch. A missing pubDate keeps MinValue, so that item
                ' sorts last.
                If Not (childNode Is Nothing) Then item.PubDate = DateTime.Parse(childNode.InnerText)

                newsItems.Add(item)

            Next

            ' sort by date
            newsItems.Sort(Function(x, y) y.CompareTo(x))

            ' The sort just above reverses NewsItem.CompareTo's arguments, so the newest item
            ' comes first. Clearing happens only after all parsing succeeds.
            newsPanel.Controls.Clear()

            For Each feedItem In newsItems

                Dim itemPanel As Panel
                itemPanel = New Panel
                itemPanel.AutoSize = True

                ' add news items to panel
                With itemPanel.Controls
                    Dim lbl As Label

                    lbl = New Label
                    lbl.Name = "lblTitle"
                    ' Each label is 30 pixels narrower than the news panel. Rows sit at y = 0, 30,
                    ' 50 and 90, and the description is given 100 pixels of height.
                    lbl.Size = New Size(newsPanel.Size.Width - 30, 25)
                    lbl.Location = New Point(0, 0)
                    lbl.Font = New Font("Tahoma", 14)
                    lbl.ForeColor = Color.White

                    lbl.Text = Replace(feedItem.Title, "&#8230;", "...")
                    .Add(lbl)

                    lbl = New Label
                    lbl.Name = "lblDate"
                    lbl.Size = New Size(newsPanel.Size.Width - 30, 15)
                    lbl.Location = New Point(0, 30)
                    lbl.ForeColor = Color.Black
                    ' The "U" format converts the date to universal time and writes the full date
                    ' and time.
                    lbl.Text = feedItem.PubDate.ToString("U")
                    .Add(lbl)

                    ' LinkLabel derives from Label, so it can be held in the Label variable.
                    lbl = New LinkLabel
                    lbl.Name = "lblLinkLabel"
                    lbl.Size = New Size(newsPanel.Size.Width - 30, 15)
                    lbl.Location = New Point(0, 50)
                    lbl.Text = Lt("Click here for more information")
                    .Add(lbl)

                    ' The description may contain HTML. A temporary WebBrowser renders it, and
                    ' only the resulting plain body text is kept.
                    Using wbNewsDesc As WebBrowser = New WebBrowser

                    wbNewsDesc.Navigate("about:blank")
                    ' Document stays Nothing until the blank page finishes loading, so messages
                    ' are pumped with DoEvents until then. This re-enters the UI message loop.
                    Do While wbNewsDesc.Document Is Nothing OrElse wbNewsDesc.ReadyState <> System.Windows.Forms.WebBrowserReadyState.Complete
                        System.Windows.Forms.Application.DoEvents()
                    Loop
                    wbNewsDesc.Document.OpenNew(True)
                    wbNewsDesc.Document.Write(feedItem.Description)
                    wbNewsDesc.Refresh()

                    lbl = New Label
                    lbl.Name = "lblDescription"
                    lbl.Size = New Size(newsPanel.Size.Width - 30, 100)
                    lbl.Location = New Point(0, 90)
                    lbl.ForeColor = Color.Black
                    lbl.Text = wbNewsDesc.Document.Body.InnerText
                    End Using

                    ' The description label is added after the browser is disposed; it keeps only
                    ' the extracted text.
                    .Add(lbl)

                    ' The link label is looked up by the name set above. If that name changed,
                    ' Item would return Nothing and the load would end in the Catch.
                    AddHandler .Item("lblLinkLabel").Click, Sub(sender As Object, e As EventArgs) OpenNewsLink(feedItem.Link)

                End With

                newsPanel.Controls.Add(itemPanel)

            Next

        Catch ex As Exception

        End Try
    End Sub

    Private Sub OpenNewsLink(ByVal link As String)
        Dim target As Uri = Nothing
        ' Only absolute http or https URLs are opened. A relative link like "/news" or a "file:"
        ' URL does nothing.
        If Uri.TryCreate(link, UriKind.Absolute, target) AndAlso (target.Scheme = Uri.UriSchemeHttp OrElse target.Scheme = Uri.UriSchemeHttps) Then
            Process.Start(target.AbsoluteUri)
        End If
    End Sub

    ''' <summary>
    ''' The constructor defaults give missing feed elements empty text and MinValue rather than
    ''' Nothing.
    ''' </summary>
    Private Class NewsItem

        Implements IComparable(Of NewsItem)

        Public Sub New()
            Title = String.Empty
            Link = String.Empty
            Description = String.Empty
            PubDate = DateTime.MinValue
        End Sub

        Public Function CompareTo(ByVal other As NewsItem) As Integer Implements IComparable(Of NewsItem).CompareTo
            ' Orders by date, oldest first. Items with equal dates compare as 0, and List.Sort is
            ' unstable, so their relative order may vary.
            Return Me.PubDate.CompareTo(other.PubDate)
        End Function

        Public Property Title As String
        Public Property Link As String
        Public Property Description As String
        Public Property PubDate As DateTime

    End Class

End Module
