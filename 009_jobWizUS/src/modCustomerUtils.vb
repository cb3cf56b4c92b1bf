Imports System.Windows.Forms
' This module contains functions and subroutines that might be called from any
' other module in this system and need not be associated with another functional
' grouping.

Module modCustomerUtils

Public Sub SetCustomerName(ByRef cmbBox As ComboBox, ByRef inCustomerNames() As String, ByRef inCustomerNumbers() As String)
	Dim theCustomers() As JSONCustomer
	theCustomers = Customer.GetAllCustomer

	Using dbSettings As New DBOLE(GetSettingsFile, DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ, False, "")

		cmbBox.Items.Clear()
		' ReDim gives Length+1 slots, so the last one stays Nothing. Entries line up with
		' combo box item positions.
		ReDim inCustomerNames(theCustomers.Length)
		ReDim inCustomerNumbers(theCustomers.Length)
		For i As Integer = 0 To theCustomers.Length - 1
			Dim tempCustomer As New Customer(theCustomers(i).xcustomerid)
			cmbBox.Items.Add(theCustomers(i).customername)
			inCustomerNames(i) = theCustomers(i).customername
			' Every customer number is looked up through the single read-only settings
			' connection opened above.
			inCustomerNumbers(i) = tempCustomer.GetCPCNumber(dbSettings)
		Next
	End Using
End Sub

Public Function CheckCustomerNames(ByRef cmbBox As ComboBox) As Boolean

	' Empty text counts as valid, while typed text that matches no list item fails.
	If String.IsNullOrWhiteSpace(cmbBox.Text) Then Return True
	If cmbBox.SelectedIndex < 0 Then Return False
	Return True

End Function

End Module
