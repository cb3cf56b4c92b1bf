' Builds a complete HTML page with an OpenLayers heatmap of address coordinates read from an
' Access database, and shows it in the WebView2 control wwwGeoHeatMap. The province combo box,
' filled in the constructor, drives both the SQL filter and the map's starting centre and zoom.
' SetupHeatMap closes the shared ImpFile ADO connection and opens its own read-only DBOLE on
' ImpFile.WorkName. It asks getHeatMapSQL for grouped coordinates, coarsening the rounding until
' the row count fits the cap, and reopens the shared connection afterwards. The Load handler must
' finish creating the WebView2 environment before the first NavigateToString, and later dropdown
' closes rebuild and re-navigate the whole page.
Imports System.Text

Public Class FormGeoHeatMap
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Dim _provinces As New List(Of Object)
        ' The blank first entry lets the user pick no province; its empty Value makes SetupHeatMap
        ' skip the centre lookup and getHeatMapSQL drop the Prov filter, so the whole table is
        ' mapped at the country-wide view.
        _provinces.Add(New With {.Text = "", .Value = ""})
        _provinces.Add(New With {.Text = "Alberta", .Value = "AB"})
        _provinces.Add(New With {.Text = "British Columbia", .Value = "BC"})
        _provinces.Add(New With {.Text = "Manitoba", .Value = "MB"})
        _provinces.Add(New With {.Text = "New Brunswick", .Value = "NB"})
        _provinces.Add(New With {.Text = "Newfoundland and Labrador", .Value = "NL"})
        _provinces.Add(New With {.Text = "Northwest Territories", .Value = "NT"})
        _provinces.Add(New With {.Text = "Nova Scotia", .Value = "NS"})
        _provinces.Add(New With {.Text = "Nunavut", .Value = "NU"})
        _provinces.Add(New With {.Text = "Ontario", .Value = "ON"})
        _provinces.Add(New With {.Text = "Prince Edward Island", .Value = "PE"})
        _provinces.Add(New With {.Text = "Quebec", .Value = "QC"})
        _provinces.Add(New With {.Text = "Saskatchewan", .Value = "SK"})
        _provinces.Add(New With {.Text = "Yukon", .Value = "YT"})
        ' DisplayMember and ValueMember are set before DataSource, so the binding shows Text and
        ' returns Value from SelectedValue, which SetupHeatMap reads as the province code.
        ComboProv.DisplayMember = "Text"
        ComboProv.ValueMember = "Value"
        ComboProv.DataSource = _provinces
    End Sub
    Private Function SetupHeatMap() As String

        Dim heatHTML As New StringBuilder("")
        heatHTML.AppendLine("<!DOCTYPE html>")
        heatHTML.AppendLine("<html lang=""en"">")
        heatHTML.AppendLine("<head>")
        heatHTML.AppendLine("    <meta charset=""UTF-8"">")
        heatHTML.AppendLine("    <meta name=""viewport"" content=""width=device-width, initial-scale=1.0"">")
        heatHTML.AppendLine("    <title>OpenLayers Heatmap</title>")
        heatHTML.AppendLine("    <link rel=""stylesheet"" href=""https://openlayers.org/en/v6.14.1/css/ol.css"" type=""text/css"">")
        heatHTML.AppendLine("    <script src=""https://openlayers.org/en/v6.14.1/build/ol.js"" type=""text/javascript""></script>")
        heatHTML.AppendLine("    <style>")
        heatHTML.AppendLine("        #map {")
        heatHTML.AppendLine("            width: 100%;")
        heatHTML.AppendLine("            height: 500px;")
        heatHTML.AppendLine("        }")
        heatHTML.AppendLine("    </style>")
        heatHTML.AppendLine("    <script type=""text/javascript"">")
        heatHTML.AppendLine("        function initMap() {")
        heatHTML.AppendLine("            var baseLayer = new ol.layer.Tile({")
        heatHTML.AppendLine("                source: new ol.source.OSM()")
        heatHTML.AppendLine("            })")
        heatHTML.AppendLine("            var heatmapData = []")
        ' Upper bound on heatmap features; the rounding loop below reduces precision until the
        ' grouped row count is at or below this figure.
        Dim maxDataPoints As Integer = 10000
        ''default of whole Canada
        Dim centre_Latitude As Double = 62.454733
        Dim centre_Longitude As Double = -96.796988
        Dim defaultZoom As Integer = 4
        Dim roundingDecimalPlaces As Integer = 6
        ' Holds CloseADO's result; the Finally block reopens the shared connection only when this
        ' is True, so if CloseADO itself throws, _st stays False and nothing is reopened.
        Dim _st As Boolean
        Try
            _st = ImpFile.CloseADO
            Using heatDb As New DBOLE(ImpFile.WorkName, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READ, False, "")
                ' For the blank entry this yields an empty string, which takes the whole-table
                ' path in both the centre lookup and getHeatMapSQL.
                Dim _prov As String = ComboProv.SelectedValue.ToString
                ' Each recognised code replaces the country-wide centre with a province point and
                ' zoom 5; an unrecognised non-blank code keeps the defaults but is still used as
                ' the SQL filter.
                If Not String.IsNullOrWhiteSpace(_prov) Then
                    If _prov.Equals("AB") Then
                        centre_Latitude = 53.9333
                        centre_Longitude = -114.0708
                        defaultZoom = 5
                    ElseIf _prov.Equals("BC") Then
                        centre_Latitude = 53.7267
                        centre_Longitude = -123.3656
                        defaultZoom = 5

                    ElseIf _prov.Equals("MB") Then
                        centre_Latitude = 53.7609
                        centre_Longitude = -97.1342
                        defaultZoom = 5
                    ElseIf _prov.Equals("NB") Then
                        centre_Latitude = 46.5653
                        centre_Longitude = -66.4619
                        defaultZoom = 5
                    ElseIf _prov.Equals("NL") Then
                        centre_Latitude = 53.1355
                        centre_Longitude = -56.2504
                        defaultZoom = 5
                    ElseIf _prov.Equals("NS") Then
                        centre_Latitude = 44.681
                        centre_Longitude = -63
                        defaultZoom = 5
                    ElseIf _prov.Equals("ON") Then
                        centre_Latitude = 51.2538
                        centre_Longitude = -85.3232
                        defaultZoom = 5
                    ElseIf _prov.Equals("PE") Then
                        centre_Latitude = 46.5107
                        centre_Longitude = -63.1386
                        defaultZoom = 5
                    ElseIf _prov.Equals("QC") Then
                        centre_Latitude = 52.9399
                        centre_Longitude = -71.2082
                        defaultZoom = 5
                    ElseIf _prov.Equals("SK") Then
                        centre_Latitude = 52.9399
                        centre_Longitude = -105.2551
                        defaultZoom = 5
                    ElseIf _prov.Equals("NT") Then
                        centre_Latitude = 64.8255
                        centre_Longitude = -119.2996
                        defaultZoom = 5
                    ElseIf _prov.Equals("NU") Then
                        centre_Latitude = 70.2998
                        centre_Longitude = -96.071
                        defaultZoom = 5
                    ElseIf _prov.Equals("YT") Then
                        centre_Latitude = 64.2823
                        centre_Longitude = -135
                        defaultZoom = 5
                    End If
                End If
                ' Worked example: if 6 decimal places gives 25,000 distinct groups, the loop
                ' reruns the whole query at 5, then 4, and so on, merging nearby points into one
                ' row with a summed count. It stops at the first result of 10,000 rows or fewer,
                ' or at 0 places even if still over the cap.
                Dim _adox_tbl As DataTable = heatDb.GetDataTable(getHeatMapSQL(_prov, roundingDecimalPlaces))
                Dim _myCount As Integer = _adox_tbl.Rows.Count
                While _myCount > maxDataPoints And roundingDecimalPlaces <> 0
                    roundingDecimalPlaces -= 1
                    _adox_tbl = heatDb.GetDataTable(getHeatMapSQL(_prov, roundingDecimalPlaces))
                    _myCount = _adox_tbl.Rows.Count
                End While
                If _adox_tbl IsNot Nothing Then
                    For i As Integer = 0 To _adox_tbl.Rows.Count - 1
                        heatHTML.AppendLine("            heatmapData.push(new ol.Feature({")
                        ' ol.proj.fromLonLat takes [longitude, latitude], so rlongitude comes
                        ' first; InvariantCulture keeps '.' as the decimal mark, since a comma
                        ' would split the JavaScript array.
                        heatHTML.AppendLine("                geometry: new ol.geom.Point(ol.proj.fromLonLat([" & Convert.ToString(_adox_tbl.Rows(i).Item("rlongitude"), Globalization.CultureInfo.InvariantCulture) & "," & Convert.ToString(_adox_tbl.Rows(i).Item("rlatitude"), Globalization.CultureInfo.InvariantCulture) & "])),")
                        ' The SQL alias is recordCount; DataTable column lookup by name is
                        ' case-insensitive here, so RecordCount finds it. Each grouped row's count
                        ' becomes its feature weight.
                        heatHTML.AppendLine("                weight: " & _adox_tbl.Rows(i).Item("RecordCount").ToString)
                        heatHTML.AppendLine("            }))")
                    Next
                End If
            End Using
        Catch ex As Exception
            ' After an error, the page is still built with whatever features were appended before
            ' the failure (possibly none), centred on the values set so far.
            MessageBox.Show(ex.Message)
        Finally
            If _st Then
                ImpFile.OpenADO()
            End If
        End Try
        ' blur and radius are in pixels and apply to every feature, whatever its weight.
        heatHTML.AppendLine("            var heatmapLayer = new ol.layer.Heatmap({")
        heatHTML.AppendLine("                source: new ol.source.Vector({")
        heatHTML.AppendLine("                    features: heatmapData")
        heatHTML.AppendLine("                }),")
        heatHTML.AppendLine("                blur: 15,")
        heatHTML.AppendLine("                radius: 8")
        heatHTML.AppendLine("            })")

        heatHTML.AppendLine("            var map = new ol.Map({")
        heatHTML.AppendLine("                target: 'map',")
        heatHTML.AppendLine("                layers: [baseLayer, heatmapLayer],")
        heatHTML.AppendLine("                view: new ol.View({")
        ' Same [longitude, latitude] order and invariant formatting as the feature points, so the
        ' view centre matches the chosen province.
        heatHTML.AppendLine("                    center: ol.proj.fromLonLat([" & centre_Longitude.ToString(Globalization.CultureInfo.InvariantCulture) & ", " & centre_Latitude.ToString(Globalization.CultureInfo.InvariantCulture) & "]),")
        heatHTML.AppendLine("                    zoom: " & defaultZoom.ToString)
        heatHTML.AppendLine("                })")
        heatHTML.AppendLine("            })")
        heatHTML.AppendLine("        }")
        heatHTML.AppendLine("    </script>")
        heatHTML.AppendLine("</head>")
        ' initMap runs on body load, so the map div already exists when ol.Map looks it up by the
        ' 'map' target.
        heatHTML.AppendLine("<body onload=""initMap()"">")
        heatHTML.AppendLine("    <h2>Heatmap</h2>")
        heatHTML.AppendLine("    <div id = ""map""></div>")
        heatHTML.AppendLine("  <form>")
        heatHTML.AppendLine(" </form> ")
        heatHTML.AppendLine("</body>")
        heatHTML.AppendLine("</html>")
        Return heatHTML.ToString()
    End Function
    ''' <summary>
    ''' Returns an ADDLIST query grouped on FLG_GEOLAT and FLG_GEOLONG rounded to the given places,
    ''' with a count per group. For example, prov "AB" and 3 places give ROUND([FLG_GEOLAT],3) ...
    ''' where Prov='AB' group by the same two ROUND expressions. Single quotes in prov are doubled
    ''' to keep the literal intact.
    ''' </summary>
    Private Function getHeatMapSQL(prov As String, roundingDecimalPlaces As Integer) As String
        Dim _heatmap_sql As String
        If prov Is Nothing OrElse String.IsNullOrWhiteSpace(prov) Then
            _heatmap_sql = "select ROUND([FLG_GEOLAT]," & roundingDecimalPlaces.ToString & ") as rlatitude,ROUND([FLG_GEOLONG]," & roundingDecimalPlaces.ToString & ") as rlongitude,COUNT(*) AS recordCount from ADDLIST group by ROUND([FLG_GEOLAT]," & roundingDecimalPlaces.ToString & "), ROUND([FLG_GEOLONG]," & roundingDecimalPlaces.ToString & ")"
        Else
            _heatmap_sql = "select ROUND([FLG_GEOLAT]," & roundingDecimalPlaces.ToString & ") as rlatitude,ROUND([FLG_GEOLONG]," & roundingDecimalPlaces.ToString & ") as rlongitude,COUNT(*) AS recordCount from ADDLIST  where Prov='" & prov.Replace("'", "''") & "' group by ROUND([FLG_GEOLAT]," & roundingDecimalPlaces.ToString & "), ROUND([FLG_GEOLONG]," & roundingDecimalPlaces.ToString & ")"
        End If
        Return _heatmap_sql
    End Function

    Private Sub ComboProv_DropDownClosed(sender As Object, e As EventArgs) Handles ComboProv.DropDownClosed
        ' Rebuilds the full HTML, including a fresh database query, each time the province list
        ' closes, even if the selection did not change.
        wwwGeoHeatMap.NavigateToString(SetupHeatMap)
    End Sub

    ''' <summary>
    ''' SetupHeatMap does not read RecordCount, so this rebuild gives the same page unless the
    ''' province or the data has changed.
    ''' </summary>
    Private Sub RecordCount_DropDownClosed(sender As Object, e As EventArgs) Handles RecordCount.DropDownClosed
        wwwGeoHeatMap.NavigateToString(SetupHeatMap)
    End Sub

    ''' <summary>
    ''' Navigation waits for the WebView2 environment, because NavigateToString needs CoreWebView2
    ''' to be initialised; being Async Sub, any exception from that wait surfaces on the UI thread
    ''' rather than to a caller.
    ''' </summary>
    Private Async Sub FormGeoHeatMap_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If wwwGeoHeatMap IsNot Nothing Then
            Await InitializeCoreWebView2Async("")
            wwwGeoHeatMap.NavigateToString(SetupHeatMap)
        End If

    End Sub

    ''' <summary>
    ''' Creates a WebView2 environment with the default browser location (Nothing), the given
    ''' user-data folder and no extra options, then binds the control to it. It must complete before
    ''' the control can navigate.
    ''' </summary>
    Private Async Function InitializeCoreWebView2Async(Optional userDataFolder As String = "") As Task
        Dim options As Microsoft.Web.WebView2.Core.CoreWebView2EnvironmentOptions = Nothing
        Dim cwv2Environment As Microsoft.Web.WebView2.Core.CoreWebView2Environment = Nothing
        cwv2Environment = Await Microsoft.Web.WebView2.Core.CoreWebView2Environment.CreateAsync(Nothing, userDataFolder, options)
        Await wwwGeoHeatMap.EnsureCoreWebView2Async(cwv2Environment)
    End Function
End Class
