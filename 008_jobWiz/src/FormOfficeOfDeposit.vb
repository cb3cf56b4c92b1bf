''' <summary>
''' A modal picker that lets the user choose a deposit office from a grid filtered by province and
''' city, then hands the choice back to the caller. GetDepositOffice stores the machineable value,
''' resets the result and marks the dialog cancelled before showing it, and only SelectListItem
''' clears that mark. Loading fills the province list, and setting its index starts a chain: the
''' province change rebuilds the city list, and the city change reloads the grid from
''' CASortLookup.GetOfficeList using the current filters and the current time. The COL_ constants
''' must follow the order in which PopulateFlexGrid writes each row's values.
''' </summary>
Friend Class FormOfficeOfDeposit
    Inherits System.Windows.Forms.Form
    Private someItemHasBeenClicked As Boolean
    Private sortedCol As Short
    Private sortedType As Short
    Const COL_OUTLET As Short = 0
    Const COL_ADDRESS As Short = 1
    Const COL_CITY As Short = 2
    Const COL_PROV As Short = 3
    Const COL_PC As Short = 4
    Const COL_OUTLET_NUM As Short = 5
    Const COL_SHORTLONG As Short = 6
    Const COL_OVERSIZE As Short = 7

    Private Machineable As Short
    Private depositOffice_Renamed As DepositOffice
    Private cancelled As Boolean
    Private selectingCol As Boolean

    ''' <summary>
    ''' Shows the form modally over parent and returns the filled DepositOffice only if a row was
    ''' confirmed; otherwise it returns Nothing. inMachineable is passed to every office lookup the
    ''' form makes.
    ''' </summary>
    Public Overloads Function GetDepositOffice(ByRef parent As System.Windows.Forms.Form, inMachineable As Short) As DepositOffice
        Me.Machineable = inMachineable
        Me.depositOffice_Renamed = New DepositOffice
        ' Starting as cancelled means the Cancel button, the window close box or any other exit
        ' that skips SelectListItem makes the caller receive Nothing.
        Me.cancelled = True

        Me.ShowDialog(parent)
        If cancelled = False Then
            GetDepositOffice = depositOffice_Renamed
        Else
            GetDepositOffice = Nothing
        End If
    End Function

    Private Sub CmbFilterCity_SelectedIndexChanged(eventSender As Object, eventArgs As EventArgs) Handles cmbFilterCity.SelectedIndexChanged
        RefreshGrid()
    End Sub

    Private Sub CmbFilterProvince_SelectedIndexChanged(eventSender As Object, eventArgs As EventArgs) Handles cmbFilterProvince.SelectedIndexChanged
        ' The province index is also the code index used by GetProvCode. LoadCities ends by
        ' setting the city index, which refreshes the grid.
        LoadCities(CShort(cmbFilterProvince.SelectedIndex))
    End Sub

    Private Sub CmdCancel_Click(eventSender As Object, eventArgs As EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub CmdOk_Click(eventSender As Object, eventArgs As EventArgs) Handles cmdOK.Click
        SelectListItem()
    End Sub
    Private Sub SelectListItem()
        ' The N/A placeholder row is only ever added on its own, so checking the first row's
        ' outlet cell detects an empty result.
        If (Me.gridOfficeList.SelectedRows.Count > 0) AndAlso (Me.gridOfficeList.Rows(0).Cells(COL_OUTLET).Value <> Lt("N/A")) Then
            With depositOffice_Renamed
                .outlet = gridOfficeList.SelectedRows(0).Cells(COL_OUTLET).Value
                .address = gridOfficeList.SelectedRows(0).Cells(COL_ADDRESS).Value
                .city = gridOfficeList.SelectedRows(0).Cells(COL_CITY).Value
                .prov = gridOfficeList.SelectedRows(0).Cells(COL_PROV).Value
                .pc = gridOfficeList.SelectedRows(0).Cells(COL_PC).Value
                .site = gridOfficeList.SelectedRows(0).Cells(COL_OUTLET_NUM).Value
                ' The flags are read back from the display text PopulateFlexGrid wrote: "ACCEPTS"
                ' becomes True and an empty cell becomes False.
                .shortLong = (gridOfficeList.SelectedRows(0).Cells(COL_SHORTLONG).Value = "ACCEPTS")
                .oversize = (gridOfficeList.SelectedRows(0).Cells(COL_OVERSIZE).Value = "ACCEPTS")
            End With
            ' This is the only place that clears cancelled, so the caller gets the office only
            ' through this path.
            cancelled = False
            Me.Close()
        Else
            MsgBox(Lt("No Office Of Deposit Selected"), vbExclamation, Text)
        End If
    End Sub

    Private Sub FormOfficeOfDeposit_Load(eventSender As Object, eventArgs As EventArgs) Handles MyBase.Load
        someItemHasBeenClicked = False
        sortedCol = -1

        ' Setting the province index to 0 fires the province handler, which fills the cities and
        ' then the grid.
        LoadProvinces()
    End Sub

    ''' <summary>
    ''' Maps a province combo index to a two-letter code. Indexes 1 to 13 must match the item order
    ''' in LoadProvinces; for example, index 9 is ONTARIO and gives "ON". Index 0 (ALL) and any
    ''' other value give an empty string.
    ''' </summary>
    Private Function GetProvCode(index As Short) As String
        Select Case index
            Case 1
                GetProvCode = "AB"
            Case 2
                GetProvCode = "BC"
            Case 3
                GetProvCode = "MB"
            Case 4
                GetProvCode = "NB"
            Case 5
                GetProvCode = "NL"
            Case 6
                GetProvCode = "NT"
            Case 7
                GetProvCode = "NS"
            Case 8
                GetProvCode = "NU"
            Case 9
                GetProvCode = "ON"
            Case 10
                GetProvCode = "PE"
            Case 11
                GetProvCode = "QC"
            Case 12
                GetProvCode = "SK"
            Case 13
                GetProvCode = "YK"
            Case Else
                GetProvCode = ""
        End Select

    End Function

    Private Sub LoadProvinces()
        With Me.cmbFilterProvince
            .Items.Clear()
            ' Item positions are the indexes GetProvCode maps, so adding or reordering an entry
            ' needs the same change there.
            .Items.Add(Lt("ALL"))
            .Items.Add(Lt("ALBERTA"))
            .Items.Add(Lt("BRITISH COLUMBIA"))
            .Items.Add(Lt("MANITOBA"))
            .Items.Add(Lt("NEW BRUNSWICK"))
            .Items.Add(Lt("NEWFOUNDLAND"))
            .Items.Add(Lt("NORTHWEST TERRITORIES"))
            .Items.Add(Lt("NOVA SCOTIA"))
            .Items.Add(Lt("NUNAVUT"))
            .Items.Add(Lt("ONTARIO"))
            .Items.Add(Lt("PRINCE EDWARD ISLAND"))
            .Items.Add(Lt("QUEBEC"))
            .Items.Add(Lt("SASKATCHEWAN"))
            .Items.Add(Lt("YUKON"))
            .SelectedIndex = 0
        End With
    End Sub

    Private Sub LoadCities(Optional prov As Short = 0)
        Dim lookup As CASortLookup
        Dim offices() As DepositOffice = New DepositOffice() {}
        Dim oldCity As String = ""
        Dim index As Short

        ' For index 0 (ALL), no lookup is made and offices stays an empty array.
        If prov > 0 Then      'get all cities
            lookup = New CASortLookup
            With lookup.GetOfficeList(GetProvCode(prov), "", Machineable, Now)
                ' Sorting by city puts equal names next to each other, so the loop below can skip
                ' repeats by comparing each name with the one before it. For example, Banff,
                ' Banff, Calgary gives ALL, Banff, Calgary.
                .Sort(Function(x, y) x.city.CompareTo(y.city))
                offices = .ToArray
            End With
            lookup = Nothing
        End If

        With Me.cmbFilterCity
            .Items.Clear()
            .Items.Add(Lt("ALL"))
            If DepositOffice.IsArrayInitialized(offices) Then
                For index = 0 To offices.Length - 1
                    If offices(index).city <> oldCity Then
                        .Items.Add(offices(index).city)
                        oldCity = offices(index).city
                    End If
                Next
            Else
                .Items.Add(Lt("N/A"))
            End If
            ' Setting the index fires the city handler, which rebuilds the grid.
            .SelectedIndex = 0
        End With
    End Sub

    Private Sub RefreshGrid()
        Dim lookup As CASortLookup
        Dim offices() As DepositOffice
        Dim city As Object = ""
        Dim prov As String = ""

        ' Index 0 is ALL, and in that case prov stays empty.
        If cmbFilterProvince.SelectedIndex <> 0 Then
            prov = GetProvCode(CShort(cmbFilterProvince.SelectedIndex))
        End If
        If cmbFilterCity.SelectedIndex <> 0 Then
            ' The city text is sent only when an entry other than the first is selected and its
            ' text is not ALL.
            city = IIf(cmbFilterCity.Text <> Lt("ALL"), cmbFilterCity.Text, "")
        End If
        lookup = New CASortLookup
        offices = lookup.GetOfficeList(prov, CStr(city), Machineable, Now).ToArray
        lookup = Nothing
        PopulateFlexGrid(Me.gridOfficeList, offices)
        ' This must run after PopulateFlexGrid, because it styles only the rows that already
        ' exist. Rows alternate between light grey (225,225,225) and white.
        FG_AlternateRowColors(Me.gridOfficeList, Color.FromArgb(CType(225, Int16), CType(225, Int16), CType(225, Int16)), Color.FromArgb(CType(255, Int16), CType(255, Int16), CType(255, Int16)))
        gridOfficeList.Columns(COL_OUTLET).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        gridOfficeList.Columns(COL_ADDRESS).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        gridOfficeList.Columns(COL_OUTLET_NUM).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        gridOfficeList.Columns(COL_SHORTLONG).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        gridOfficeList.Columns(COL_OVERSIZE).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
    End Sub

    ''' <summary>
    ''' Clears the grid and adds one row per office, with values in COL_ order and the two flags
    ''' shown as "ACCEPTS" or blank. It returns True once filled; after an error it returns False,
    ''' and any rows added so far stay.
    ''' </summary>
    Private Function PopulateFlexGrid(ByRef dataGrid As DataGridView, ByRef results() As DepositOffice) As Boolean
        On Error GoTo functionError
        Dim index As Short
        dataGrid.Rows.Clear()
        If DepositOffice.IsArrayInitialized(results) Then
            For index = 0 To results.Length - 1
                With results(index)
                    dataGrid.Rows.Add(New Object() {.outlet, .address, .city, .prov, .pc, .site, IIf(.shortLong, "ACCEPTS", ""), IIf(.oversize, "ACCEPTS", "")})
                End With
            Next
        Else
            ' A single placeholder row fills all eight columns, and SelectListItem refuses it.
            dataGrid.Rows.Add(New Object() {Lt("N/A"), Lt("N/A"), Lt("N/A"), Lt("N/A"), Lt("N/A"), Lt("N/A"), Lt("N/A"), Lt("N/A")})
        End If
        Return True
functionError:
        Return False
    End Function

    ''' <summary>
    ''' Colours every cell of each row: even rows get lColor1 and odd rows get lcolor2. For example,
    ''' row 3 gives 3 Mod 2 = 1, so it gets lcolor2.
    ''' </summary>
    Public Sub FG_AlternateRowColors(ByRef FG As DataGridView, ByRef lColor1 As Color, ByRef lcolor2 As Color)
        Dim r As Integer
        Dim c As Integer
        Dim maxC As Integer

        For r = 0 To FG.Rows.Count - 1
            maxC = FG.Rows(r).Cells.Count - 1
            For c = 0 To maxC
                FG.Rows(r).Cells(c).Style.BackColor = IIf(r Mod 2 = 0, lColor1, lcolor2)
            Next
        Next

    End Sub

    Private Sub GridOfficeList_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles gridOfficeList.CellDoubleClick
        ' Double-clicking a row does the same as pressing OK.
        SelectListItem()
    End Sub

    Private Sub FormOfficeOfDeposit_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        UpdateCaptions(Me)
    End Sub
End Class
