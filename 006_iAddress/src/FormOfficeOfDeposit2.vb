' Shows a modal picker where the user filters deposit offices by province and city and picks one
' row from a grid, which is returned as a DepositOffice. GetDepositOffice stores the machineable
' flag, resets the result and blocks in ShowDialog. On load, selecting the first province rebuilds
' the city list, and selecting its first city fills the grid through RefreshGrid and CASortLookup.
' OK or a double-click copies the selected row with SetReturnValues and clears the cancelled flag;
' any other close leaves it set, so the caller gets Nothing.
Option Compare Text
Option Explicit On

Imports USPSLookups

Friend Class FormOfficeOfDeposit2
	Inherits System.Windows.Forms.Form


    Dim someItemHasBeenClicked As Boolean
    Dim sortedCol As Short 'Holds the index of the Currently Sorted Column
    Dim sortedType As Short    'Holds the sort type 1 = asecending, 2 = descending

    ''' <summary>
    ''' Column indexes must match the order of the values added in PopulateFlexGrid, because
    ''' SetReturnValues reads cells back by these indexes.
    ''' </summary>
    Const COL_OUTLET As Short = 0
    Const COL_ADDRESS As Short = 1
    Const COL_CITY As Short = 2
    Const COL_PROV As Short = 3
    Const COL_PC As Short = 4
    Const COL_OUTLET_NUM As Short = 5
    Const COL_SHORTLONG As Short = 6
    Const COL_OVERSIZE As Short = 7

    ''' <summary>
    ''' Passed unchanged to every GetOfficeList call; it is set before ShowDialog, so the queries
    ''' made during Load already use it.
    ''' </summary>
    Dim Machineable As Short
    Dim selectedOffice As DepositOffice
    ''' <summary>
    ''' Stays True unless SetReturnValues runs; GetDepositOffice checks it to choose between the
    ''' office and Nothing.
    ''' </summary>
    Dim cancelled As Boolean
    Dim selectingCol As Boolean

    Public Function GetDepositOffice(ByRef parent As Form, ByVal inMachineable As Short) As DepositOffice

        Machineable = inMachineable

        'initialize to have everything
        selectedOffice = New DepositOffice
        ' Set before showing so that Cancel or the window's close box both count as no selection.
        cancelled = True

        ShowDialog(parent)
        If (Not cancelled) Then
            GetDepositOffice = selectedOffice
        Else
            GetDepositOffice = Nothing
        End If

    End Function


    Private Sub CmbFilterCity_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbFilterCity.SelectedIndexChanged

        RefreshGrid()

    End Sub

    Private Sub CmbFilterProvince_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbFilterProvince.SelectedIndexChanged

        ' Rebuilding the city list ends by selecting its first entry, which raises the city
        ' handler and so refreshes the grid.
        LoadCities(CShort(cmbFilterProvince.SelectedIndex))

    End Sub

    Private Sub CmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click

        Close()

    End Sub

    Private Sub FormOfficeOfDeposit2_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        someItemHasBeenClicked = False
        sortedCol = -1

        ' Selecting the first province here starts the chain that loads cities and fills the grid
        ' for the first time.
        LoadProvinces()
  
    End Sub

    ''' <summary>
    ''' Maps a position in cmbFilterProvince to a two-letter code, for example 9 gives "ON"; index 0
    ''' (ALL) and any unknown index give an empty code, meaning no province filter.
    ''' </summary>
    Private Function GetProvCode(ByVal index As Short) As String

        Select Case index
            Case 0
                GetProvCode = ""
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
                GetProvCode = "YT"
            Case Else
                GetProvCode = ""
        End Select

    End Function

    Private Sub LoadProvinces()

        Dim objComboBox As ComboBox

        objComboBox = cmbFilterProvince
        objComboBox.Items.Clear()

        ' These positions are the indexes GetProvCode decodes, so inserting or reordering an entry
        ' needs the same change there.
        objComboBox.Items.Insert(0, Lt("ALL"))
        objComboBox.Items.Insert(1, Lt("ALBERTA"))
        objComboBox.Items.Insert(2, Lt("BRITISH COLUMBIA"))
        objComboBox.Items.Insert(3, Lt("MANITOBA"))
        objComboBox.Items.Insert(4, Lt("NEW BRUNSWICK"))
        objComboBox.Items.Insert(5, Lt("NEWFOUNDLAND"))
        objComboBox.Items.Insert(6, Lt("NORTHWEST TERRITORIES"))
        objComboBox.Items.Insert(7, Lt("NOVA SCOTIA"))
        objComboBox.Items.Insert(8, Lt("NUNAVUT"))
        objComboBox.Items.Insert(9, Lt("ONTARIO"))
        objComboBox.Items.Insert(10, Lt("PRINCE EDWARD ISLAND"))
        objComboBox.Items.Insert(11, Lt("QUEBEC"))
        objComboBox.Items.Insert(12, Lt("SASKATCHEWAN"))
        objComboBox.Items.Insert(13, Lt("YUKON"))
        cmbFilterProvince.SelectedIndex = 0

    End Sub

    Private Sub SetReturnValues(ByVal selectedRow As Integer)

        ' Values are copied from the grid's first selected row, so the current selection decides
        ' the returned office.
        selectedOffice.outlet = CStr(gridOfficeDeposit.SelectedRows(0).Cells(COL_OUTLET).Value)
        selectedOffice.address = CStr(gridOfficeDeposit.SelectedRows(0).Cells(COL_ADDRESS).Value)
        selectedOffice.city = CStr(gridOfficeDeposit.SelectedRows(0).Cells(COL_CITY).Value)
        selectedOffice.prov = CStr(gridOfficeDeposit.SelectedRows(0).Cells(COL_PROV).Value)
        selectedOffice.pc = CStr(gridOfficeDeposit.SelectedRows(0).Cells(COL_PC).Value)
        selectedOffice.site = CStr(gridOfficeDeposit.SelectedRows(0).Cells(COL_OUTLET_NUM).Value)
        ' The flag is True only when the cell holds "ACCEPTS", the text PopulateFlexGrid writes
        ' for True; an empty cell gives False.
        selectedOffice.shortLong = gridOfficeDeposit.SelectedRows(0).Cells(COL_SHORTLONG).Value = "ACCEPTS"
        selectedOffice.oversize = gridOfficeDeposit.SelectedRows(0).Cells(COL_OVERSIZE).Value = "ACCEPTS"

        ' Clearing this flag is what makes GetDepositOffice return selectedOffice.
        cancelled = False

    End Sub

    Private Sub CmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click

        ' With no row selected, the dialog warns and stays open.
        If gridOfficeDeposit.SelectedRows.Count > 0 Then
            SetReturnValues(CInt(gridOfficeDeposit.SelectedRows(0).Index))
            Close()
        Else
            MsgBox(Lt("No Office Of Deposit Selected"), MsgBoxStyle.Exclamation, Text)
        End If

    End Sub

	''' <summary>
	''' prov is a province combo index; only a value above 0 queries every office in that province,
	''' with an empty city.
	''' </summary>
	Private Sub LoadCities(Optional ByVal prov As Short = 0)
        Dim results() As DepositOffice = {}

        If prov > 0 Then
            Dim lookup As New CASortLookup()
            results = lookup.GetOfficeList(GetProvCode(prov), "", Machineable, Now()).ToArray
        End If

        cmbFilterCity.Items.Clear()
        cmbFilterCity.Items.Add(Lt("ALL"))

        Dim city As Short
        Dim cityStr As String = ""
        If (DepositOffice.IsArrayInitialized(results)) Then
            For city = 0 To results.Length - 1
                ' A city is added only when it differs from the one before it, so duplicates are
                ' dropped only when the results come grouped by city; for example cities A, A, B
                ' give ALL, A, B.
                If (results(city).city <> cityStr) Then
                    cmbFilterCity.Items.Add(results(city).city)
                    cityStr = results(city).city
                End If
            Next
        Else
            ' When IsArrayInitialized rejects the results, the list holds only ALL and N/A.
            cmbFilterCity.Items.Add(Lt("N/A"))
        End If

        cmbFilterCity.SelectedIndex = 0
    End Sub


	Private Sub RefreshGrid()

		Dim city As String
		Dim prov As String


        Dim results() As DepositOffice
        city = ""
        prov = ""
        ' Index 0 is ALL, so prov stays empty.
        If (cmbFilterProvince.SelectedIndex <> 0) Then
            prov = GetProvCode(CShort(cmbFilterProvince.SelectedIndex))
        End If
        If (cmbFilterCity.SelectedIndex <> 0) Then
            ' The text check also leaves city empty if ALL shows at a nonzero index.
            If (cmbFilterCity.Text <> Lt("ALL")) Then
                city = cmbFilterCity.Text
            End If
        End If

        Dim lookup As New CASortLookup()
        ' Each refresh runs a new lookup with the current filters, the machineable flag and the
        ' current time.
        results = lookup.GetOfficeList(prov, city, Machineable, Now()).ToArray
        PopulateFlexGrid(gridOfficeDeposit, results)

	End Sub


    Private Sub GridOfficeDeposit_CellContentDoubleClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridOfficeDeposit.CellContentDoubleClick

        ' A header double-click has row index -1 and is ignored, as is a click that leaves no row
        ' selected.
        If e.RowIndex < 0 OrElse gridOfficeDeposit.SelectedRows.Count = 0 Then Exit Sub
        SetReturnValues(e.RowIndex)
        Close()

    End Sub

    Private Function PopulateFlexGrid(ByRef FlexGrid As System.Windows.Forms.DataGridView, ByRef results() As DepositOffice) As Boolean
        ' Any error jumps to PFGError and returns False, which can leave the grid partly filled;
        ' RefreshGrid does not check the result.
        On Error GoTo PFGError

        Dim indx As Short

        'Clear existing rows if any
        gridOfficeDeposit.ClearSelection()
        gridOfficeDeposit.Rows.Clear()

        If (DepositOffice.IsArrayInitialized(results)) Then

            'Add all rows
            For indx = 0 To results.Length - 1

                ' Nothing entries in the results are skipped, so the grid can have fewer rows than
                ' the array has entries.
                If (Not IsNothing(results(indx))) Then
                    With results(indx)
                        ' True flags are shown as "ACCEPTS" and False as an empty cell, which
                        ' SetReturnValues turns back into Booleans.
                        gridOfficeDeposit.Rows.Add(New Object() {.outlet, .address, .city, .prov, .pc, .site,
                                                                If(.shortLong, "ACCEPTS", ""), If(.oversize, "ACCEPTS", "")})
                    End With
                End If

            Next
        End If

        Return True

        '------------------------------------------------------------------------
        'Error Handling
        '------------------------------------------------------------------------
PFGError:
        Return False

    End Function

    Private Sub FormOfficeOfDeposit2_Shown(sender As Object, e As System.EventArgs) Handles MyBase.Shown

        UpdateCaptions(Me)

    End Sub
End Class
