' Migrates customers from an older Access environment database into cloud customer records, while
' showing this form as an owned, modeless progress window over the caller. ImportCustomerList goes
' through the CustomerList rows that are not yet known. It creates each customer, then attaches
' CPC and contract numbers, pipe-separated USPS permit, mailer ID and PAF ID lists, and the
' customer's publications. ImportMainCompany does the same once, for the company row in
' CustomerData. Both methods reset cancelProcess on entry, and both hide the form through a
' Finally block on every exit path.
Imports System.Data.OleDb
Public Class FormImportCustomerList

    ''' <summary>
    ''' Shared by both import methods. It is reset to False at the start of each, set True by the
    ''' Cancel button or when an exception is caught, and read by wasTheImportCancelled. Only
    ''' ImportCustomerList checks it between rows; ImportMainCompany reads it just to choose its
    ''' closing message.
    ''' </summary>
    Private cancelProcess As Boolean = False

    Public Sub ImportCustomerList(ByRef parent As Form, ByVal envdb As String)

        cancelProcess = False

        Try

            Try

                ' Centers the form over the parent. For example, a parent at Top 100 with Height
                ' 600 and a form Height of 200 gives 100 + (400 \ 2) = 300.
                Me.Top = parent.Top + ((parent.Height - Me.Height) \ 2)
                Me.Left = parent.Left + ((parent.Width - Me.Width) \ 2)
                Me.Show(parent)

                lblStatus.Text = Lt("Transferring customer information to the cloud.")
                pbProgress.Value = 0
                ' Invalidate followed by Update repaints the controls right away. The import runs
                ' on the calling thread, so without this the window would not redraw until the
                ' work ends.
                lblStatus.Invalidate()
                lblStatus.Update()
                pbProgress.Invalidate()
                pbProgress.Update()

                ' Names already held in the settings database's wlcustomer table. DISTINCT keeps
                ' the names unique, so the next line can make customerName the primary key, which
                ' Rows.Contains needs for its lookup by name.
                Dim ndt As DataTable = DBOLE.GetDataTable(GetSettingsFile(), DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ, False, "", "SELECT DISTINCT customerName FROM wlcustomer ORDER BY customername")
                ndt.PrimaryKey = {ndt.Columns("customerName")}

                Using DBOLE As New DBOLE(envdb, DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ, False, "")

                    ' The NOT IN subquery filters against wlcustomer in the environment database,
                    ' while ndt filters against the settings database. A row is therefore imported
                    ' only if its name is absent from both.
                    Using da = New OleDbDataAdapter("SELECT CustomerID, CustomerName, CustomerNumber, USPS_PermitNumber, ContractNumber, Address, City, ProvState, PCZip, USPS_MAILERID, PafIDs, email, ContactName, TOUSID FROM CustomerList WHERE CustomerName NOT IN (SELECT customername FROM wlcustomer)", DBOLE.connection)
                        Using dt = New DataTable
                            da.Fill(dt)

                            ' With rows to import the user is asked first; No records the
                            ' migration as done and leaves before the completion message.
                            If dt.Rows.Count > 0 Then
                                Dim result As MsgBoxResult = modIAddressMessage.MsgBox(Lt("Would you like to import your customer list and contract information from iAddress version 4.0?"), MsgBoxStyle.YesNo, "iAddress™")

                                If result = MsgBoxResult.No Then
                                    gReg.WriteRegistryKey("ENVSET\MIGRATED_CUSTOMER_LIST", "", BooleanToYesNo(True))
                                    Exit Sub
                                End If
                            End If

                            Dim i As Integer
                            ' i is zero-based, so the status shows 0 / 20 for the first of 20
                            ' rows. The cancel flag is checked before each row, so a click stops
                            ' the import only between customers.
                            For i = 0 To dt.Rows.Count - 1

                                If cancelProcess Then
                                    Exit For
                                End If

                                Dim dr As DataRow = dt.Rows(i)

                                ' Compares the name as stored in the source row, before the
                                ' trimming applied below.
                                If Not ndt.Rows.Contains(dr("CustomerName").ToString) Then

                                    Dim limitedCustomerInfo As New Customer

                                    limitedCustomerInfo.jsonCustomer.customername = Trim(FVS(dr, "CustomerName"))
                                    limitedCustomerInfo.jsonCustomer.address = Trim(FVS(dr, "Address"))
                                    limitedCustomerInfo.jsonCustomer.email = Trim(FVS(dr, "email"))
                                    limitedCustomerInfo.jsonCustomer.tousid = Trim(FVS(dr, "TOUSID"))
                                    limitedCustomerInfo.jsonCustomer.city = Trim(FVS(dr, "City"))
                                    limitedCustomerInfo.jsonCustomer.prov = Trim(FVS(dr, "ProvState"))
                                    limitedCustomerInfo.jsonCustomer.pc = Trim(FVS(dr, "PCZip"))

                                    ' These five values are not part of jsonCustomer; they are
                                    ' attached through separate calls, and only after the customer
                                    ' record has been created.
                                    Dim cpcnumber As String = Trim(FVS(dr, "CustomerNumber"))
                                    Dim uspspermitnumber As String = Trim(FVS(dr, "USPS_PermitNumber"))
                                    Dim contractnumber As String = Trim(FVS(dr, "ContractNumber"))
                                    Dim uspsmailerid As String = Trim(FVS(dr, "USPS_MAILERID"))
                                    Dim uspsPAFID As String = Trim(FVS(dr, "PafIDs"))

                                    lblStatus.Text = Lt("Transferring customer information to the cloud.") & Space(1) & i & Le(" / ") & dt.Rows.Count & Le(" (") & limitedCustomerInfo.jsonCustomer.customername & Le(")")

                                    ' With i = 5 of 20 rows this gives 5 / 20 * 100 = 25. The last
                                    ' row gives 19 / 20 * 100 = 95, so the bar never reaches 100
                                    ' inside the loop. Rows skipped by the Contains check do not
                                    ' move it.
                                    pbProgress.Value = (CDbl(i) / CDbl(dt.Rows.Count)) * 100
                                    Me.Invalidate()
                                    Me.Update()

                                    ' A name that is blank after trimming skips creation entirely,
                                    ' though the status line above has already been shown for that
                                    ' row.
                                    If Not String.IsNullOrWhiteSpace(limitedCustomerInfo.jsonCustomer.customername) Then

                                        'Create the customer
                                        If String.IsNullOrWhiteSpace(limitedCustomerInfo.UpdateCustomer()) Then

                                            ' Reached only when UpdateCustomer returns a blank
                                            ' string, which this code treats as success. Any other
                                            ' return skips all numbers and publications for this
                                            ' customer.
                                            If Not String.IsNullOrWhiteSpace(cpcnumber) Then
                                                limitedCustomerInfo.SetCPCNumberBatch(cpcnumber)
                                            End If

                                            If Not String.IsNullOrWhiteSpace(contractnumber) Then
                                                limitedCustomerInfo.SetCPPublicationNumberBatch(contractnumber)
                                            End If

                                            If Not String.IsNullOrWhiteSpace(uspspermitnumber) Then
                                                ' Pipe-separated list: "A|B||C" yields A, B, an
                                                ' empty entry that is skipped, and C, each added by
                                                ' its own call. The mailer ID and PAF ID lists below
                                                ' follow the same rule.
                                                For Each s As String In uspspermitnumber.Split("|")
                                                    If Not String.IsNullOrWhiteSpace(s) Then
                                                        limitedCustomerInfo.AddUSPSPermitNumberBatch(New Customer.USPermitInfo(s))
                                                    End If
                                                Next
                                            End If

                                            If Not String.IsNullOrWhiteSpace(uspsmailerid) Then
                                                For Each s As String In uspsmailerid.Split("|")
                                                    If Not String.IsNullOrWhiteSpace(s) Then
                                                        limitedCustomerInfo.AddUSPSMailerIDBatch(New Customer.USMailerIDInfo(s))
                                                    End If
                                                Next
                                            End If

                                            If Not String.IsNullOrWhiteSpace(uspsPAFID) Then
                                                For Each s As String In uspsPAFID.Split("|")
                                                    If Not String.IsNullOrWhiteSpace(s) Then
                                                        limitedCustomerInfo.AddUSPSPAFIDBatch(s)
                                                    End If
                                                Next
                                            End If

                                            'Add the publications
                                            Using dtc = New OleDbCommand("SELECT PublicationTitle, PublicationNumber, IssueFrequency FROM PublicationList WHERE CustomerID=?", DBOLE.connection)
                                                ' OleDb binds ? placeholders by position, so the
                                                ' parameter name is ignored. The ID comes from the
                                                ' source CustomerList row, not from the new cloud
                                                ' record.
                                                dtc.Parameters.AddWithValue("@CustomerID", dr("CustomerID"))
                                                Using dr2 = dtc.ExecuteReader
                                                    Do While dr2.Read
                                                        limitedCustomerInfo.AddUSPSPublication(FVS(dr2, "PublicationTitle"), FVS(dr2, "PublicationNumber"), FVS(dr2, "IssueFrequency"))
                                                    Loop
                                                End Using
                                            End Using

                                        End If

                                    End If

                                    limitedCustomerInfo = Nothing

                                End If
                            Next

                        End Using
                    End Using

                End Using

                ' Set to 100 on completion and on cancel alike, since the loop's last value is
                ' below 100.
                pbProgress.Value = 100
                pbProgress.Invalidate()
                pbProgress.Update()

                If Not cancelProcess Then
                    lblStatus.Text = Lt("Customer Information transferred to the Cloud.")
                Else
                    lblStatus.Text = Lt("Customer Information transferred to the Cloud was cancelled.")
                End If

                ' After this repaint the migration flag is written even when the user cancelled
                ' part-way. A caught exception skips that write and leaves the flag unwritten.
                Me.Invalidate()
                Me.Update()
                'Update the Registry
                gReg.WriteRegistryKey("ENVSET\MIGRATED_CUSTOMER_LIST", "", BooleanToYesNo(True))


            Catch ex As Exception
                ' Raising the flag here makes wasTheImportCancelled report True after a failure as
                ' well as after a user cancel.
                lblStatus.Text = Lt("An error occurred while importing customers.")
                lblStatus.Update()
                D.FileLog(D.LOG_FILE_IMPORT_SETTINGS, ex)
                cancelProcess = True
            End Try

        Finally
            ' Runs on every exit, including the Exit Sub after the user answers No.
            Me.Hide()
        End Try

    End Sub

    ''' <summary>
    ''' Creates the company's own record from the first CustomerData row, marked with type "I", then
    ''' attaches the same numbers, lists and publications as ImportCustomerList. Unlike that method,
    ''' it writes no registry flag and never checks cancelProcess while running.
    ''' </summary>
    Public Sub ImportMainCompany(ByRef parent As Form, ByVal envdb As String)

        cancelProcess = False

        Try

            Try
                Me.Top = parent.Top + ((parent.Height - Me.Height) \ 2)
                Me.Left = parent.Left + ((parent.Width - Me.Width) \ 2)
                Me.Show(parent)

                lblStatus.Text = Lt("Transferring Company information to the cloud.")
                pbProgress.Value = 0
                lblStatus.Invalidate()
                lblStatus.Update()
                pbProgress.Invalidate()
                pbProgress.Update()

                'Do we already have a mainCompany?
                Dim c As New Customer("0")

                ' A Customer built from "0" with a wlcustomerid above zero is taken to mean the
                ' main company already exists. The method then leaves without a status message,
                ' and the Finally block still hides the form.
                If c.jsonCustomer.wlcustomerid > 0 Then
                    Exit Sub
                End If

                Using DBOLE As New DBOLE(envdb, DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ, False, "")

                    Dim dt As DataTable = DBOLE.GetDataTable("SELECT CustomerName, CustomerNum, SerialNumber, TelephoneNum, CustomerAddress, OfficeOfDeposit, TaxRate, City, Prov, PC, SingleTaxRate, OfficePC, OfficeSiteNumber, Email, USPS_PermitNumber, USPS_MAILERID, ContactName, Country, ContractNumber, CustomerID, PafIDs, TOUSID FROM CustomerData")

                    ' Only the first row is read; an empty table goes straight to the completion
                    ' message.
                    If dt.Rows.Count > 0 Then

                        Dim dr As DataRow = dt.Rows(0)

                        Dim mainCompany As New Customer
                        mainCompany.jsonCustomer.type = "I"
                        mainCompany.jsonCustomer.customername = Trim(FVS(dr, "CustomerName"))
                        mainCompany.jsonCustomer.address = Trim(FVS(dr, "CustomerAddress"))
                        mainCompany.jsonCustomer.email = Trim(FVS(dr, "Email"))
                        mainCompany.jsonCustomer.tousid = Trim(FVS(dr, "TOUSID"))
                        mainCompany.jsonCustomer.city = Trim(FVS(dr, "City"))
                        mainCompany.jsonCustomer.prov = Trim(FVS(dr, "Prov"))
                        mainCompany.jsonCustomer.pc = Trim(FVS(dr, "PC"))

                        Dim cpcnumber As String = Trim(FVS(dr, "CustomerNum"))
                        Dim uspspermitnumber As String = Trim(FVS(dr, "USPS_PermitNumber"))
                        Dim contractnumber As String = Trim(FVS(dr, "ContractNumber"))
                        Dim uspsmailerid As String = Trim(FVS(dr, "USPS_MAILERID"))
                        Dim uspsPAFID As String = Trim(FVS(dr, "PafIDs"))

                        ' The progress bar stays at 0 during this single-record import and jumps
                        ' to 100 afterward.
                        lblStatus.Text = Lt("Transferring Company information to the cloud.") & Le("(") & mainCompany.jsonCustomer.customername & Le(")")
                        Me.Invalidate()
                        Me.Update()

                        If Not String.IsNullOrWhiteSpace(mainCompany.jsonCustomer.customername) Then

                            'Create the customer
                            If String.IsNullOrWhiteSpace(mainCompany.UpdateCustomer()) Then

                                If Not String.IsNullOrWhiteSpace(cpcnumber) Then
                                    mainCompany.SetCPCNumberBatch(cpcnumber)
                                End If

                                If Not String.IsNullOrWhiteSpace(contractnumber) Then
                                    mainCompany.SetCPPublicationNumberBatch(contractnumber)
                                End If

                                If Not String.IsNullOrWhiteSpace(uspspermitnumber) Then
                                    For Each s As String In uspspermitnumber.Split("|")
                                        If Not String.IsNullOrWhiteSpace(s) Then
                                            mainCompany.AddUSPSPermitNumberBatch(New Customer.USPermitInfo(s))
                                        End If
                                    Next
                                End If

                                If Not String.IsNullOrWhiteSpace(uspsmailerid) Then
                                    For Each s As String In uspsmailerid.Split("|")
                                        If Not String.IsNullOrWhiteSpace(s) Then
                                            mainCompany.AddUSPSMailerIDBatch(New Customer.USMailerIDInfo(s))
                                        End If
                                    Next
                                End If

                                If Not String.IsNullOrWhiteSpace(uspsPAFID) Then
                                    For Each s As String In uspsPAFID.Split("|")
                                        If Not String.IsNullOrWhiteSpace(s) Then
                                            mainCompany.AddUSPSPAFIDBatch(s)
                                        End If
                                    Next
                                End If

                                'Add the publications
                                Using dtc = New OleDbCommand("SELECT PublicationTitle, PublicationNumber, IssueFrequency FROM PublicationList WHERE CustomerID=?", DBOLE.connection)
                                    ' Positional binding as in ImportCustomerList; here the ID is
                                    ' the CustomerData row's own CustomerID.
                                    dtc.Parameters.AddWithValue("@CustomerID", dr("CustomerID"))
                                    Using dr2 = dtc.ExecuteReader
                                        Do While dr2.Read
                                            mainCompany.AddUSPSPublication(FVS(dr2, "PublicationTitle"), FVS(dr2, "PublicationNumber"), FVS(dr2, "IssueFrequency"))
                                        Loop
                                    End Using
                                End Using

                            End If

                        End If

                        mainCompany = Nothing
                    End If

                End Using

                pbProgress.Value = 100
                pbProgress.Invalidate()
                pbProgress.Update()

                If Not cancelProcess Then
                    lblStatus.Text = Lt("Company Information transferred to the Cloud.")
                Else
                    lblStatus.Text = Lt("Company Information transferred to the Cloud was cancelled.")
                End If

                Me.Invalidate()
                Me.Update()

            Catch ex As Exception
                ' The cancel flag is raised so that wasTheImportCancelled reports this failure to
                ' the caller.
                lblStatus.Text = Lt("An error occurred while importing main Company information.")
                lblStatus.Update()
                D.FileLog(D.LOG_FILE_IMPORT_SETTINGS, ex)
                cancelProcess = True
            End Try

        Finally
            Me.Hide()
        End Try

    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        ' Only records the request; ImportCustomerList notices it at the start of its next row.
        cancelProcess = True
    End Sub

    ''' <summary>
    ''' True after a Cancel click or a caught exception during the latest import, and reset to False
    ''' when the next import starts.
    ''' </summary>
    Friend Function wasTheImportCancelled() As Boolean
        Return cancelProcess
    End Function
End Class
