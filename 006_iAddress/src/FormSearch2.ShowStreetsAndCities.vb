' Fills the search form's lists from the postal database: alternate street names for the selected
' city, alternate city names for the whole province, and the distinct streets of the selected
' city. Each filler builds SQL from the province combo and the city list's selected item, walks
' the ADODB recordset forward to EOF, and closes it in Finally even when the query throws,
' reporting errors through GenericException with its own message key. SetSearchFields turns
' free-typed province text into a canonical name, pushes that and the city text into the search
' controls, and calls their change handlers directly before selecting the city. Option Compare
' Text makes the = and Select Case string tests case-insensitive.
Option Compare Text
Option Strict Off
Option Explicit On
Imports ADODB

Partial Friend Class FormSearch2
    Inherits System.Windows.Forms.Form

#Region "Alternate street names/ cities"
    ''' <summary>
    ''' With no city selected, sCityName stays empty and the query still runs, matching rows by that
    ''' empty municipality name.
    ''' </summary>
    Private Sub ShowAltStreets()
        Dim rs As Recordset = Nothing
        Dim sCityName As String = ""
        Dim sCityCode, sFSA As String

        If Not lstCity.SelectedItem Is Nothing Then
            sCityName = lstCity.SelectedItem.ToString

            sCityCode = ""
            sFSA = ""
            GetCityAndFSA(sCityName, sCityCode, sFSA)
        End If

        Try
            ' The municipality name sits inside a double-quoted SQL literal, so each embedded
            ' double quote is doubled to keep the literal closed in the right place.
            rs = PostalDB.OpenRecordSet("select * from alternate_streetname where ProvinceCode='" & GetProvinceSymbolFromCmb(cmbProvince) & "' and MunicipalityName=""" & sCityName.Replace("""", """""") & """")

            With ListView1
                .View = View.Details
                .GridLines = True
                .Columns.Clear()
                .Items.Clear()
                .Columns.Add("Alternate Street Name")
                .Columns.Add("Street Name")
                'Fill ListView
                If Not (rs.EOF And rs.BOF) Then
                    Do While Not rs.EOF
                        Dim item(2) As String
                        ' Name and type code are trimmed separately and joined by one space, so
                        ' "MAIN " and " ST" show as "MAIN ST".
                        item(0) = FVSADODB(rs.Fields("AltStreetName")).Trim & Space(1) & FVSADODB(rs.Fields("AltStreetTypeCode")).Trim
                        item(1) = FVSADODB(rs.Fields("StreetName"))
                        .Items.Add(New ListViewItem(item))

                        rs.MoveNext()
                    Loop
                    ' Sizing to content fits the longest value; the empty branch sizes to the
                    ' header text instead, so the column titles stay readable with no rows.
                    .AutoResizeColumns(ColumnHeaderAutoResizeStyle.ColumnContent)
                Else
                    .AutoResizeColumns(ColumnHeaderAutoResizeStyle.HeaderSize)
                End If
            End With
        Catch ex As Exception
            GenericException(ex, Le("IADD:2145"))
        Finally
            If Not rs Is Nothing Then
                rs.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Lists alternates for the whole province, not just the selected city; only rows whose
    ''' TypeOfAlternate is '1' or '2' are kept.
    ''' </summary>
    Private Sub ShowAltCities()
        Dim rs As Recordset = Nothing

        Try
            rs = PostalDB.OpenRecordSet("select * from MCR_MunicipalityName where (TypeOfAlternate='1' or TypeOfAlternate='2') and ProvinceCode='" & GetProvinceSymbolFromCmb(cmbProvince) & "'")

            With ListView3
                .View = View.Details
                .GridLines = True
                .Columns.Clear()
                .Items.Clear()
                .Columns.Add("Alternate City Name")
                .Columns.Add("City Name")
                .Columns.Add("Type")
                .Columns.Add("FSA")
                'Fill ListView
                If Not (rs.EOF And rs.BOF) Then
                    Do While Not rs.EOF
                        Dim item(4) As String
                        item(0) = FVSADODB(rs.Fields("AlternateMunicipalityName")).Trim
                        item(1) = FVSADODB(rs.Fields("MunicipalityName")).Trim
                        ' Only a ValidAlternate of exactly 1 is shown as Valid; every other value
                        ' is shown as Invalid.
                        If FVIADODB(rs.Fields("ValidAlternate"), 0) = 1 Then
                            item(2) = "Valid"
                        Else
                            item(2) = "Invalid"
                        End If
                        item(3) = FVSADODB(rs.Fields("FSA")).Trim
                        .Items.Add(New ListViewItem(item))

                        rs.MoveNext()
                    Loop
                    .AutoResizeColumns(ColumnHeaderAutoResizeStyle.ColumnContent)
                Else
                    .AutoResizeColumns(ColumnHeaderAutoResizeStyle.HeaderSize)
                End If
            End With
        Catch ex As Exception
            GenericException(ex, Le("IADD:2146"))
        Finally
            If Not rs Is Nothing Then
                rs.Close()
            End If
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' GROUP BY on StreetName and MunicipalityName collapses the many address rows of one street
    ''' into a single entry, sorted by street name.
    ''' </summary>
    Private Sub ShowStreets()
        Dim rs As Recordset = Nothing
        Dim sCityName As String = ""

        If Not lstCity.SelectedItem Is Nothing Then
            sCityName = lstCity.SelectedItem.ToString
        End If
        Try
            Dim sFSA As String = String.Empty
            Dim sCityCode As String = String.Empty

            ' InStr returns the position of "(", and any nonzero position counts as True, so only
            ' names carrying a parenthesised part go through GetCityAndFSA.
            If InStr(sCityName, "(", CompareMethod.Text) Then 'Is the name has a Muni code (EX. Addition 2013)
                GetCityAndFSA(sCityName, sCityCode, sFSA)
                ' sFSA is appended straight after the province condition, so whatever
                ' GetCityAndFSA places in it becomes part of the WHERE clause.
                rs = PostalDB.OpenRecordSet("SELECT StreetName, MunicipalityName From Common_Address where MunicipalityName = """ & sCityName.Replace("""", """""") & """ and ProvinceCode='" & GetProvinceSymbolFromCmb(cmbProvince) & "'" & sFSA & " GROUP BY StreetName, MunicipalityName ORDER BY StreetName")
            Else
                rs = PostalDB.OpenRecordSet("SELECT StreetName, MunicipalityName From Common_Address where MunicipalityName = """ & sCityName.Replace("""", """""") & """ and ProvinceCode='" & GetProvinceSymbolFromCmb(cmbProvince) & "' GROUP BY StreetName, MunicipalityName ORDER BY StreetName")
            End If

            ' If the narrower query finds no streets, the first recordset is closed before the
            ' reference is replaced, then the plain city-and-province query is run instead.
            If DBADO.RecordCount(rs, ImpFile.DbTemp) = 0 Then
                rs.Close()
                rs = Nothing
                rs = PostalDB.OpenRecordSet("SELECT StreetName, MunicipalityName From Common_Address where MunicipalityName = """ & sCityName.Replace("""", """""") & """ and ProvinceCode='" & GetProvinceSymbolFromCmb(cmbProvince) & "' GROUP BY StreetName, MunicipalityName ORDER BY StreetName")
            End If

            lstStreets.Items.Clear()

            'Fill List box
            If Not (rs.EOF And rs.BOF) Then
                Do While Not rs.EOF
                    ' Rows with a null street name are skipped so the list box gets no blank
                    ' entries.
                    If Not IsDBNull(rs.Fields("StreetName").Value) Then
                        lstStreets.Items.Add(FVSADODB(rs.Fields("StreetName")))
                    End If
                    rs.MoveNext()
                Loop
            End If
        Catch ex As Exception
            GenericException(ex, Le("IADD:2147"))
        Finally
            If Not rs Is Nothing Then
                rs.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' A color of 2 paints only the boxes whose flags are True; a color of 1 resets all four boxes
    ''' whatever the flags say; any other value changes nothing.
    ''' </summary>
    Public Sub ChangeFonts(ByRef color As Short, Optional ByRef city As Boolean = False, Optional ByRef pc As Boolean = False, Optional ByRef prov As Boolean = False, Optional ByRef address As Boolean = False)
        If color = 2 Then
            If city = True Then
                ' In OLE's BGR order &HFF is pure red.
                txtCity.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF)
            End If
            If pc = True Then
                txtPC.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF)
            End If
            If prov = True Then
                txtProv.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF)
            End If
            If address = True Then
                txtAdd.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF)
            End If
        End If

        If color = 1 Then
            ' The high bit in &H80000012 makes FromOle resolve it as a system color rather than an
            ' RGB value, so the text follows the Windows theme.
            txtCity.ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000012)
            txtPC.ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000012)
            txtProv.ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000012)
            txtAdd.ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000012)
        End If
    End Sub

    Private Sub SetSearchFields()
        Dim sProv As String = String.Empty
        ' The province text is taken from txtProv, although the variable is named sCity.
        Dim sCity As String = txtProv.Text

        Dim newVal As String = String.Empty
        If Not (String.IsNullOrWhiteSpace(sCity)) Then
            newVal = sCity
            ' Non-breaking spaces (character 160) are stripped before trimming and uppercasing, so
            ' pasted text like "ON" followed by one still matches.
            newVal = newVal.Replace(Convert.ToChar(160).ToString, "").Trim.ToUpper()

            ' Select Case takes the first Case that matches, so "TN" resolves to Newfoundland and
            ' "NT" to Northwest Territories; their later listings never fire. Text that matches no
            ' Case leaves sProv empty, which then clears the combo.
            Select Case newVal

                Case Le("ALBERTA"), "AB", "ALB", "ABT"
                    sProv = Lt("ALBERTA")

                Case Le("BRITISH COLUMBIA"), Le("BRITISH-COLUMBIA"), Le("BRITISHCOLUMBIA"), Le("COLOMBIE BRITANNIQUE"), Le("COLOMBIE-BRITANNIQUE"), Le("COLOMBIEBRITANNIQUE"), "BC", "B-C", "B_C", "CB", "C-B", "C_B"
                    sProv = Lt("BRITISH COLUMBIA")

                Case Le("MANITOBA"), "MB", "MAN"
                    sProv = Lt("MANITOBA")

                Case Le("NEW BRUNSWICK"), Le("NEW-BRUNSWICK"), Le("NEW_BRUNSWICK"), Le("NEWBRUNSWICK"), Le("NEW BRUNSWICH"), Le("NOUVEAU BRUNSWICK"), Le("NOUVEAU-BRUNSWICK"), Le("NOUVEAU_BRUNSWICK"), Le("NOUVEAUBRUNSWICK"), Le("NOUVEAUBRUNSWICH"), "NB", "N-B", "N_B"
                    sProv = Lt("NEW BRUNSWICK")

                Case Le("NEWFOUNDLAND"), Le("TERRE NEUVE"), Le("TERRE-NEUVE"), Le("TERRENEUVE"), "NF", "NFL", "NL", "TN"
                    sProv = Lt("NEWFOUNDLAND")

                Case Le("NOVA SCOTIA"), Le("NOVASCOTIA"), Le("NOVA-SCOTIA"), Le("NOVA_SCOTIA"), Le("NOUVELLE ECOSSE"), Le("NOUVELLEECOSSE"), Le("NOUVELLE-ECOSSE"), Le("NOUVELLE_ECOSSE"), Le("NOUVELLE ÉCOSSE"), Le("NOUVELLEÉCOSSE"), Le("NOUVELLE-ÉCOSSE"), Le("NOUVELLE_ÉCOSSE"), "NS", "NE"
                    sProv = Lt("NOVA SCOTIA")

                Case Le("NORTHWEST TERRITORIES"), Le("NORTHWESTTERRITORIES"), Le("NORTH-WEST TERRITORIES"), Le("TERRITOIRES DU NORDOUEST"), Le("TERRITOIRESDUNORDOUEST"), Le("TERRITOIRES DU NORD-OUEST"), "NT", "NWT", "TN", "TNO"
                    sProv = Lt("NORTHWEST TERRITORIES")

                Case Le("ONTARIO"), "ON", "ONT"
                    sProv = Lt("ONTARIO")

                Case Le("PRINCE EDWARD ISLAND"), Le("PRINCE_EDWARD_ISLAND"), Le("PRINCE-EDWARD-ISLAND"), Le("ÎLE DU PRINCE ÉDOUARD"), Le("ÎLE_DU_PRINCE_ÉDOUARD"), Le("ÎLE-DU-PRINCE-ÉDOUARD"), Le("ILE DU PRINCE EDOUARD"), Le("ILE_DU_PRINCE_EDOUARD"), Le("ILE-DU-PRINCE-EDOUARD"), "P-E-I", "P.E.I.", "PE", "PEI", "I-P-E", "I.P.E.", "IPE"
                    sProv = Lt("PRINCE EDWARD ISLAND")

                Case Le("QUEBEC"), "QC", "PQ", Le("QUÉBEC")
                    sProv = Lt("QUEBEC")

                Case Le("SASKATCHEWAN"), "SK", "SS"
                    sProv = Lt("SASKATCHEWAN")

                Case Le("YUKON"), "YK", "YT"
                    sProv = Lt("YUKON")

                Case Le("NUNAVUT"), "NU", Le("NUNUVUT"), Le("NUNOVUT"), Le("NUNAVOT"), "NN", "NT"
                    sProv = Lt("NUNAVUT")

            End Select

        End If

        ' Setting Text in code does not run the form's handler here, so it is called by hand to
        ' reload the province-dependent lists; the Equals check skips a reload when the province
        ' is unchanged.
        If Not sProv.Equals(cmbProvince.Text) Then
            cmbProvince.Text = sProv
            CmbProvince_SelectedIndexChanged(cmbProvince, New System.EventArgs())
        End If

        ' The check compares against the raw city text but stores the accent-stripped form, so a
        ' name such as "Québec" never equals its stored form and its handler runs on every call.
        If Not txtCitySearch.Text.Equals(txtCity.Text) Then
            txtCitySearch.Text = RemoveAccents(txtCity.Text)
            TxtCitySearch_TextChanged(txtCitySearch, New System.EventArgs())
        End If

        ' SelectCity runs only when the refreshed city list still holds a selection.
        If lstCity.SelectedIndex >= 0 Then
            SelectCity()
        End If

    End Sub

End Class
