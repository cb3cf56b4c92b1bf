' Lets the user pick an ODBC data source from a grid of user and system DSNs read from the
' registry, then returns a DSN connection string once a trial open succeeds. GetConnectionString
' fills the grid, shows the form modally and then reads the shared cancel flag. Only the OK button
' and the double-click handler clear that flag before closing. The manager button runs the ODBC
' administrator and refills the grid when it exits.
Imports System.Data.Odbc
Imports Microsoft.Win32

Public Class FormODBCConnections
    ''' <summary>
    ''' Starts True, so closing the form by Cancel or the window's close box counts as cancelled.
    ''' </summary>
    Private cancel As Boolean = True

    Public Function GetConnectionString(ByRef parent As Form) As String
        LoadDSN()

        ShowDialog(parent)

        If cancel Then
            Return Nothing
        Else
            Try
                Dim dsnName As String
                ' Cell 0 holds the DSN name, per the column order LoadDSN uses. Errors such as a
                ' null cell value fall to the outer Catch and return Nothing.
                dsnName = dgvDSNConnections.SelectedRows(0).Cells(0).Value.ToString

                If String.IsNullOrWhiteSpace(dsnName) Then
                    Return Nothing
                End If

                Dim connectionString As String
                ' A DSN named Sales gives "DSN=Sales;".
                connectionString = "DSN=" & dsnName & ";"

                ' The connection is opened only as a test and disposed here; the caller gets the
                ' string, not an open connection.
                Using Conn = New OdbcConnection(connectionString)
                    Try
                        Conn.Open()
                    Catch ex As Exception
                        MsgBox(Lt("Selected ODBC connection is invalid.") & vbCrLf & ex.Message, MsgBoxStyle.Exclamation, "iAddress™")
                        Return Nothing
                    End Try
                End Using

                Return connectionString
            Catch ex As Exception
                Return Nothing
            End Try
        End If
    End Function

    Private Sub LoadDSN()
        Dim UserDSNRegeditKey As String = Le("Software\ODBC\ODBC.INI\ODBC Data Sources")
        Dim SystemDSNRegeditKey As String = Le("SOFTWARE\ODBC\ODBC.INI\ODBC Data Sources")

        ' Cleared first so that refreshing after the administrator closes does not duplicate rows.
        dgvDSNConnections.Rows.Clear()

        ' A missing key yields Nothing and that section is skipped. Each value name is a DSN, and
        ' its data fills the second column.
        Using rkUser As RegistryKey = Registry.CurrentUser.OpenSubKey(UserDSNRegeditKey)
            If rkUser IsNot Nothing Then
                For Each keyName As String In rkUser.GetValueNames()
                    Dim DSN_Value As String
                    DSN_Value = rkUser.GetValue(keyName).ToString()
                    dgvDSNConnections.Rows.Add(keyName, DSN_Value, Lt("User DSN"))
                Next
            End If
        End Using

        ' System entries follow user ones, so one name can appear twice, once for each type.
        Using rkSystem As RegistryKey = Registry.LocalMachine.OpenSubKey(SystemDSNRegeditKey)
            If rkSystem IsNot Nothing Then
                For Each keyName As String In rkSystem.GetValueNames()
                    Dim DSN_Value As String
                    DSN_Value = rkSystem.GetValue(keyName).ToString()
                    dgvDSNConnections.Rows.Add(keyName, DSN_Value, Lt("System DSN"))
                Next
            End If
        End Using
    End Sub

    Private Sub CmdManager_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdManager.Click
        Try
            ' Blocks until the administrator exits; the Finally clause reloads the list even if
            ' the start failed.
            Using p As Process = Process.Start("odbcad32.exe")
                p.WaitForExit()
            End Using
        Catch ex As Exception
            GenericException(ex, Lt("Failed to start ODBC administrator."))
        Finally
            LoadDSN()
        End Try
    End Sub

    Private Sub CmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        If dgvDSNConnections.SelectedRows Is Nothing OrElse dgvDSNConnections.SelectedRows.Count = 0 Then
            MsgBox(Lt("Please select the ODBC connection to establish."), MsgBoxStyle.OkOnly, "iAddress™")
            Return
        End If

        cancel = False
        Close()
    End Sub

    Private Sub CmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Close()
    End Sub

    Private Sub DgvDSNConnections_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles dgvDSNConnections.CellDoubleClick
        If dgvDSNConnections.SelectedRows Is Nothing OrElse dgvDSNConnections.SelectedRows.Count = 0 Then
            MsgBox(Lt("Please select the ODBC connection to establish."), MsgBoxStyle.OkOnly, "iAddress™")
            Return
        End If

        ' A double-click acts like OK for the selected row.
        cancel = False
        Close()
    End Sub
End Class
