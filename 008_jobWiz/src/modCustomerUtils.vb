' Fills a customer combo box plus two parallel lists, names and CPC numbers, from
' Customer.GetAllCustomer, and checks that typed combo text names a listed customer.
Imports System.Windows.Forms
Imports System.Web.Script.Serialization
Imports System.Net.Http
Imports System.Net.Http.Headers
Module modCustomerUtils

#Region "Customer Combo Box Functions"

    Public Sub SetCustomerName(ByRef cmbBox As ComboBox, ByRef inCustomerNames As List(Of String), ByRef inCustomerNumbers As List(Of String))

        Dim cust As Customer

        For Each custInfo In Customer.GetAllCustomer

            inCustomerNames.Add(custInfo.customername)

            cmbBox.Items.Add(custInfo.customername)

            ' Preselects the customer whose name matches the current job's company.
            If custInfo.customername = typeAutomate.JobFlow(JobNumber).company.CustomerName Then cmbBox.Text = custInfo.customername

            cust = New Customer(custInfo.wlcustomerid)

            ' A read-only settings connection is opened and disposed per customer; each customer
            ' adds one name and one number, keeping both lists index-aligned.
            Using db As New DBOLE(modSettings.GetSettingsFile, DBOLE.DatabaseTypeEnum.Access2000,
                                         DBOLE.OpenModeEnum.READ, False, "")
               inCustomerNumbers.Add(cust.GetCPCNumber(db))
            End Using

        Next

    End Sub

    ''' <summary>
    ''' Empty text passes; otherwise only text matching an item (SelectedIndex not -1) passes.
    ''' </summary>
    Public Function CheckCustomerNames(ByRef cmbBox As ComboBox)

        If (cmbBox.Text = "") Then
            CheckCustomerNames = True
        Else
            If (cmbBox.SelectedIndex < 0) Then
                CheckCustomerNames = False
            Else
                CheckCustomerNames = True
            End If
        End If

    End Function

#End Region
End Module
