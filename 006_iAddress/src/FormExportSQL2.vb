' Collects the column names of a chosen ODBC table, lets the user map them to six export slots,
' and then writes an SQL export file. DoExportODBCSQL is the entry point. It gets a connection
' string, runs the table picker, fills every combo box with the table's columns, and shows this
' form modally. CmdUpdate_Click validates the mappings, asks for an output file and clears the
' cancelled flag before closing. Only after that does DoExportODBCSQL call DoSQLUpdate, which
' packs the choices into ExportSQLOptions and hands them to DoWriteSQLFile.
Option Strict Off
Option Explicit On
Imports System.Data.Odbc
Friend Class FormExportSQL2
	
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' This is the highest slot index, not a count: loops from 0 to 5 cover six combo boxes,
	''' matching the six cases in CmbDBField.
	''' </summary>
	Const MaxFields As Short = 5
    ''' <summary>
    ''' Starts True, so closing the form any way other than a completed save means no export is
    ''' written.
    ''' </summary>
    Dim cancelled As Boolean = True
    ''' <summary>
    ''' Selects which remembered folder opens the save dialog and which one is updated after a save.
    ''' </summary>
    Dim exportForPrinting As Boolean
    Dim outputFilename As String

	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub

    Private Sub CmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub CmdUpdate_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdUpdate.Click
        If ValidateFields() Then
            'Bring up save file named dialog, to allow user to specify the desired file data to save.  If none specified then exit routine
            Using dialog As New SaveFileDialog
                dialog.Filter = "SQL file (*.sql)|*.sql"
                dialog.FileName = ""
                If exportForPrinting Then
                    dialog.InitialDirectory = GetUserPrintingPath()
                Else
                    dialog.InitialDirectory = GetUserOutputPath()
                End If
                ' Cancelling leaves cancelled True and keeps the form open for further edits.
                If dialog.ShowDialog = Windows.Forms.DialogResult.Cancel Then
                    Exit Sub
                Else
                    outputFilename = dialog.FileName
                End If
            End Using
            If Not String.IsNullOrWhiteSpace(outputFilename) Then
                'Delete the file if it already exists.  MsgBox to prevent accidental overwrites
                If IO.File.Exists(outputFilename) Then
                    With Me
                        ' Answering Yes deletes the existing file first; No returns to the form so
                        ' another name can be chosen.
                        Select Case MsgBox(Lt("The file selected already exists, overwrite?"), MsgBoxStyle.YesNo + MsgBoxStyle.Question, Lt("OVERWRITE?"))
                            Case MsgBoxResult.Cancel
                                Exit Sub
                            Case MsgBoxResult.Yes
                                IO.File.Delete(outputFilename)
                            Case MsgBoxResult.No
                                Exit Sub
                        End Select
                    End With
                End If
                If exportForPrinting Then
                    ' Stores only the folder part, so the next save dialog opens in the same
                    ' place.
                    SaveUserPrintingPath(StripFileName(outputFilename))
                Else
                    SaveUserOutputPath(StripFileName(outputFilename))
                End If
                ' This must be set before Close, because DoExportODBCSQL reads it once ShowDialog
                ' returns.
                cancelled = False
                Me.Close()
            End If
        End If
    End Sub
    Private Sub DoSQLUpdate()
        Dim SQLoptions As New ExportSQLOptions
        SQLoptions.fileName = outputFilename
        SQLoptions.mappedFields.Clear()
        ' Adds six entries in slot order, so mappedFields(i) comes from combo i; slot 0 is the one
        ' the audit check treats as the unique ID.
        For i As Integer = 0 To MaxFields
            SQLoptions.mappedFields.Add(CmbDBField(i).Text)
        Next
        If optText.Checked Then
            SQLoptions.uniqueIDFileType = "TEXT"
        ElseIf optNumeric.Checked Then
            SQLoptions.uniqueIDFileType = "NUMERIC"
        Else
            ' If neither option button is checked, the unique ID keeps its original type.
            SQLoptions.uniqueIDFileType = "ORIGINAL"
        End If
        SQLoptions.doubleQuote = (chkDoubleQuote.CheckState = System.Windows.Forms.CheckState.Checked)
        SQLoptions.auditLog = (chkAuditLog.CheckState = System.Windows.Forms.CheckState.Checked)
        DoWriteSQLFile(SQLoptions, globalTableNameVariable)
    End Sub
    Private Sub FormExportSQL2_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        UpdateCaptions(Me)
    End Sub
    Public Sub DoExportODBCSQL(ByRef parent As Form)
        Dim table() As String
        Dim tableNames As List(Of String)
        Dim strSelect As String
        Dim connectionString As String

        Try
            table = {}
            Using dialog As New FormODBCConnections
                connectionString = dialog.GetConnectionString(parent)
            End Using
            If String.IsNullOrWhiteSpace(connectionString) Then Exit Sub

            ' The query below builds its table name from globalTableNameVariable rather than from
            ' any result of this call.
            Using FormST As New FormSelectTable2
                FormST.getTableNameFromODBC(Me, connectionString)
            End Using

            tableNames = New List(Of String)

            Using odbcConnection As New OdbcConnection(connectionString)
                odbcConnection.Open()
                ' The WHERE 1=0 condition returns no rows, so only the column schema is read; each
                ' schema row describes one column.
                strSelect = "SELECT * FROM " & globalTableNameVariable & " WHERE 1=0"

                Dim command As OdbcCommand = New OdbcCommand(strSelect, odbcConnection)

                Using reader As OdbcDataReader = command.ExecuteReader
                    Using table_schema As DataTable = reader.GetSchemaTable
                        For Each row As DataRow In table_schema.Rows
                            ' Every column name goes into all six combo boxes, so each slot offers
                            ' the same choices.
                            For i As Integer = 0 To MaxFields
                                CmbDBField(i).Items.Add(row("ColumnName").ToString)
                            Next
                        Next
                    End Using
                End Using
            End Using
        Catch ex As Exception
            ' For these error numbers the routine ends without showing any message.
            If Err.Number = 40059 Or Err.Number = 3146 Then
                Exit Sub
            End If
            GenericException(ex, "IADD:2070b", Lt("Failed to load ODBC connections"))
            Exit Sub
        End Try

        ' The form is modal, so execution continues here only after it closes.
        Me.ShowDialog(parent)

        If Not cancelled Then
            Me.DoSQLUpdate()
            MsgBox(Lt("Database Exported!"), MsgBoxStyle.OkOnly, "iAddress™")
        End If
    End Sub
    ''' <summary>
    ''' Each slot must be blank or match one of its list items, ignoring case. For example, typing
    ''' "name" is accepted when the list holds "NAME". The list quoted in the error message is built
    ''' only from slot 0's items.
    ''' </summary>
    Private Function ValidateFields() As Boolean
        Dim blnValid As Boolean
        Dim strRight As String = String.Empty

        For Idx = 0 To MaxFields
            CmbDBField(Idx).Text = Trim(CmbDBField(Idx).Text)
        Next

        For Idx As Integer = 0 To CmbDBField(0).Items.Count - 1
            strRight += Trim(CmbDBField(0).Items.Item(Idx).ToString) & Environment.NewLine
        Next Idx
        For Idx As Integer = 0 To MaxFields
            For jdx As Integer = 0 To CmbDBField(Idx).Items.Count - 1
                ' If a slot's list is empty, this loop never runs and blnValid keeps its previous
                ' value, which is False on the first slot, so that slot is rejected even when
                ' blank.
                If CmbDBField(Idx).Text.ToUpper.Equals(CmbDBField(Idx).Items.Item(jdx).ToString.ToUpper) Or String.IsNullOrWhiteSpace(CmbDBField(Idx).Text) Then
                    blnValid = True
                    Exit For
                End If
                blnValid = False
            Next
            If Not blnValid Then
                MsgBox(Lt("Value ") & CmbDBField(Idx).Text & Lt(" is NOT a valid field.") & Environment.NewLine & Environment.NewLine & Lt("The only valid fields are: ") & Environment.NewLine & strRight, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "iAddress™")
                Return False
            End If
        Next
        ' The audit log needs slot 0 filled, because it serves as the unique ID.
        If chkAuditLog.Checked = True Then
            If String.IsNullOrWhiteSpace(CmbDBField(0).Text) Then
                MsgBox(Lt("You must enter a Unique ID field if you wish to produce and audit file."), MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "iAddress™")
                Return False
            End If
        End If
        Return True
    End Function
    ''' <summary>
    ''' Maps a slot index to its combo box; callers must keep the index between 0 and MaxFields,
    ''' since any other index returns Nothing.
    ''' </summary>
    Private Function CmbDBField(ByVal i As Integer) As ComboBox
        Select Case i
            Case 0
                Return _cmbDBField_0
            Case 1
                Return _cmbDBField_1
            Case 2
                Return _cmbDBField_2
            Case 3
                Return _cmbDBField_3
            Case 4
                Return _cmbDBField_4
            Case 5
                Return _cmbDBField_5
            Case Else
                Return Nothing
        End Select
    End Function
End Class
