' Lets the user choose a province and then a city, and fills the street, LVR, alternate-street and
' alternate-city lists for that choice. Construction runs the designer setup, the load handler and
' DoClear before the form is ever shown. ShowForm then records the owning view form and shows this
' one modally. A province change wipes every dependent list and rebuilds the city list, while
' SelectCity loads the per-city lists. Option Compare Text makes the string equality tests here
' case-insensitive.
Option Compare Text

Partial Class FormSearch2
	Inherits System.Windows.Forms.Form

	Public WithEvents cmdSelectCity As System.Windows.Forms.Button
	Public WithEvents lstCity As System.Windows.Forms.ListBox
	Public WithEvents txtCitySearch As System.Windows.Forms.TextBox
	Public WithEvents cmbProvince As System.Windows.Forms.ComboBox
	Public WithEvents Label7 As System.Windows.Forms.Label
	Public WithEvents Label5 As System.Windows.Forms.Label
	Public WithEvents lblSearching As System.Windows.Forms.Label
	Public WithEvents SSTab2 As System.Windows.Forms.TabControl
	Public WithEvents _SSTab2_TabPage0 As System.Windows.Forms.TabPage
	Public WithEvents Label8 As System.Windows.Forms.Label
	Public WithEvents txtNumber As System.Windows.Forms.TextBox
	Public WithEvents lstStreets As System.Windows.Forms.ListBox
	Public WithEvents cmdLookupStreets As System.Windows.Forms.Button
	Public WithEvents txtStreetSearch As System.Windows.Forms.TextBox
	Public WithEvents cmdStreetNameNext As System.Windows.Forms.Button
	Public WithEvents _SSTab2_TabPage1 As System.Windows.Forms.TabPage
	Public WithEvents cmdListPOBoxes As System.Windows.Forms.Button
	Public WithEvents cmdListGD As System.Windows.Forms.Button
	Public WithEvents cmdListRoute As System.Windows.Forms.Button
	Public WithEvents txtPOBoxNum As System.Windows.Forms.TextBox
	Public WithEvents txtRouteNum As System.Windows.Forms.TextBox
	Public WithEvents cmdSearchPOBox As System.Windows.Forms.Button
	Public WithEvents cmdSearchRouteNum As System.Windows.Forms.Button
	Public WithEvents lblRouteExplanation As System.Windows.Forms.Label
	Public WithEvents lblPOBox_explanation As System.Windows.Forms.Label
	Public WithEvents lblGD_explanation As System.Windows.Forms.Label
	Public WithEvents _SSTab2_TabPage2 As System.Windows.Forms.TabPage
	Public WithEvents ListView1 As System.Windows.Forms.ListView
	Public WithEvents ListView2 As System.Windows.Forms.ListView
	Public WithEvents ListView3 As System.Windows.Forms.ListView
	Public WithEvents cmdLookupAlts As System.Windows.Forms.Button
	Public WithEvents txtSearchAlternates As System.Windows.Forms.TextBox
	Public WithEvents _SSTab2_TabPage3 As System.Windows.Forms.TabPage
	Public WithEvents cmdLookupLVR As System.Windows.Forms.Button
	Public WithEvents txtSearchLVR As System.Windows.Forms.TextBox
	Public WithEvents _SSTab2_TabPage4 As System.Windows.Forms.TabPage
	Public WithEvents txtSearchAltCities As System.Windows.Forms.TextBox
	Public WithEvents cmdClose As System.Windows.Forms.Button
	Public WithEvents cmdNext As System.Windows.Forms.Button
	Public WithEvents cmdPrev As System.Windows.Forms.Button
	Public WithEvents lblStatus As System.Windows.Forms.Label

	Private ReadOnly caPCAD As New CAPcad
	Private ReadOnly caGEO As New CAGeocode

	''' <summary>
	''' InitializeComponent must come first because the load handler works on the controls; the load
	''' handler is called directly with Nothing arguments, so its work is done at construction and
	''' not when the dialog opens.
	''' </summary>
	Public Sub New()
		InitializeComponent()
		FormSearch2_Load(Nothing, Nothing)
		DoClear()
	End Sub

	''' <summary>
	''' viewForm is assigned before ShowDialog because ShowDialog blocks until this form closes;
	''' parent becomes the dialog's owner.
	''' </summary>
	Public Overloads Sub ShowForm(ByRef parent As Form, ByRef viewForm As FormViewDatabase2)
		Me.viewForm = viewForm
		Me.ShowDialog(parent)
	End Sub


	Private Sub FormSearch2_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
		' Escape is character 27, which equals Keys.Escape, so that key closes the form.
		Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
		If KeyAscii = System.Windows.Forms.Keys.Escape Then
			Me.Close()
		End If
		' KeyAscii is not changed after it is read, so the same character is written back; only a
		' null character (0) is marked handled.
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	''' <summary>
	''' True shows the status label and the Next/Prev buttons; false hides them and also blanks the
	''' status text.
	''' </summary>
	Public Sub SetEditMode(ByVal editing As Boolean)
		If (editing = True) Then
			lblStatus.Visible = True
			cmdNext.Visible = True
			cmdPrev.Visible = True
		Else
			lblStatus.Visible = False
			lblStatus.Text = ""
			cmdNext.Visible = False
			cmdPrev.Visible = False
		End If
		' editMode is set before AddEditRecord, so that call sees the new mode.
		editMode = editing
		Me.AddEditRecord()
	End Sub
	Private Sub SelectCity()
		' Choosing the same city twice in a row clears lastCitySelect and does nothing, so a third
		' choice of it reloads. Because of Option Compare Text, a name differing only in letter
		' case also counts as the same city.
		If (Me.lstCity.SelectedItem Is Nothing OrElse Me.lstCity.SelectedItem.ToString = Me.lastCitySelect) Then
			Me.lastCitySelect = String.Empty
			Return
		End If
		Me.lastCitySelect = Me.lstCity.SelectedItem.ToString
		Me.lblSearching.Visible = True
		Try
			' The list stays disabled while loading, so the DoEvents calls cannot take another
			' city choice partway through; Finally turns it back on.
			Me.lstCity.Enabled = False

			Cursor.Current = Cursors.AppStarting

			' Lets the "searching" label and busy cursor paint before the slower loads run.
			Application.DoEvents()
			ShowStreets()
			ShowLVRs()
			ShowAltStreets()
			Me.lblSearching.Visible = False
		Catch ex As Exception
			GenericException(ex, Le("IADD:2137"))
		Finally
			Cursor.Current = Cursors.Default
			Me.lstCity.Enabled = True
			Me.lblSearching.Visible = False
			Application.DoEvents()
		End Try

	End Sub

	Private feedbackLock As Boolean = False

	Public Sub CmbProvince_SelectedIndexChanged(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles cmbProvince.SelectedIndexChanged

		' Every list and search box from the previous province is emptied before the city list is
		' rebuilt.
		Me.ListView3.Items.Clear()
		Me.txtSearchAltCities.Text = String.Empty

		Me.lstStreets.Items.Clear()
		Me.txtStreetSearch.Text = String.Empty

		Me.ListView1.Items.Clear()
		Me.txtSearchAlternates.Text = String.Empty
		Me.ListView2.Items.Clear()
		Me.txtSearchLVR.Text = String.Empty
		Me.lstCity.Items.Clear()
		Me.txtCitySearch.Text = String.Empty
		Me.lblSearching.Visible = True
		Try
			Cursor.Current = Cursors.AppStarting
			Application.DoEvents()
			Dim cityDT As DataTable = (New CityProvinceTable(modSettings.GetCADataCurrentPath)).dt
			Dim ProvinceCode As String = GetProvinceSymbol(Me.cmbProvince.Text)
			' Cities are sorted by municipality, then by alternate city. A row with
			' MunicipalityName "X", AlternateCity "Y" and fsa "A1A" is listed as "X ([Y] A1A)"; a
			' row with a blank alternate city shows just "X".
			Dim cities() As DataRow = cityDT.Select("ProvinceCode = '" & ProvinceCode & "'", "MunicipalityName,AlternateCity")
			For Each cityRO As DataRow In cities
				If (Not String.IsNullOrWhiteSpace(FVS(cityRO, "AlternateCity"))) Then
					Me.lstCity.Items.Add(FVS(cityRO, "MunicipalityName") & " ([" & FVS(cityRO, "AlternateCity") & "] " & FVS(cityRO, "fsa") & ")")
				Else
					Me.lstCity.Items.Add(FVS(cityRO, "MunicipalityName"))
				End If
			Next
		Finally
			Cursor.Current = Cursors.Arrow
			Me.lblSearching.Visible = False
			Application.DoEvents()
		End Try
		ShowAltCities()
	End Sub
End Class
