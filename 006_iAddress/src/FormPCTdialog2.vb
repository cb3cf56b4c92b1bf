' Shows a modal picker of the distinct values in one column of the addlist table and returns the
' user's picks as a parenthesized, comma-separated SQL value list. fieldInput checks the column
' type in ImpFile.Rstemp to choose quoting, fills the list through loadFieldValues, then shows the
' form. The form is only ever hidden, so fieldInput resumes after ShowDialog and reads the Cancel
' field to learn the outcome.
Option Compare Text
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic

Friend Class FormPCTdialog2
    Inherits System.Windows.Forms.Form
	Private Cancel As Boolean
	
    Public Function fieldInput(ByRef parent As Form, ByRef fieldName As String) As String
        Dim i As Short
        Dim q As String
        Dim tmp As String

        ' Numeric columns are left unquoted; any other type is wrapped in single quotes.
        If IsColumnNumeric(ImpFile.Rstemp.Fields(fieldName).Type) Then
            q = ""
        Else
            q = "'"
        End If
        ' The same instance is reused across calls, so a previous cancel must be cleared.
        Cancel = False

        loadFieldValues(fieldName)
        Me.ShowDialog(parent)
        If Cancel Then
            fieldInput = ""
            Exit Function
        End If

        tmp = ""
        For i = 0 To lstFieldValues.Items.Count - 1
            If lstFieldValues.GetSelected(i) Then
                ' Each selected item adds a leading comma, e.g. picking A and B in a text column
                ' gives ",'A','B'".
                tmp = tmp & "," & q & SQLDoubleQuote(CStr(lstFieldValues.Items(i))) & q
            End If
        Next
        ' Selecting nothing returns an empty string, the same result as cancelling.
        If tmp = "" Then
            fieldInput = ""
            Exit Function
        End If
        ' Mid drops the first comma, turning ",'A','B'" into "('A','B')".
        tmp = "(" & Mid(tmp, 2) & ")"

        fieldInput = tmp

    End Function
	
	Public Sub loadFieldValues(ByRef fieldName As String)

        On Error GoTo ErrorHandler
        Dim rs As ADODB.Recordset = Nothing

        Dim sql As String

        lstFieldValues.Items.Clear()
        ' GROUP BY yields one row per distinct value; the field name is placed into the SQL text
        ' unchanged.
        sql = "SELECT " & fieldName & " FROM addlist GROUP BY " & fieldName
        rs = ImpFile.DbTemp.OpenRecordSet(sql)

        Do While Not rs.EOF
            lstFieldValues.Items.Add(FVADODB(rs.Fields(fieldName)))
            rs.MoveNext()
        Loop
        rs.Close()
        rs = Nothing
        Exit Sub

' After an error the list keeps whatever rows were already added and no message is shown.
ErrorHandler:
        If Not rs Is Nothing Then
            rs.Close()
            rs = Nothing
        End If

    End Sub
	
	
    Private Sub CmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        Cancel = True
        Me.Hide()
    End Sub
	
	Private Sub CmdClearAll_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdClearAll.Click
		Dim i As Short
		For i = 0 To lstFieldValues.Items.Count - 1
			lstFieldValues.SetSelected(i,False)
		Next 
	End Sub
	
    Private Sub CmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
        Me.Hide()
    End Sub

    Private Sub CmdSelectAll_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSelectAll.Click
        Dim i As Short
        For i = 0 To lstFieldValues.Items.Count - 1
            lstFieldValues.SetSelected(i, True)
        Next
    End Sub

    Private Sub FormPCTdialog2_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub FormPCTdialog2_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim UnloadMode As System.Windows.Forms.CloseReason = eventArgs.CloseReason
        ' This local shadows the Cancel field, so closing the window hides the form and fieldInput
        ' treats it like OK.
        Cancel = True
        Me.Hide()
        eventArgs.Cancel = Cancel
    End Sub

    Private Sub lstFieldValues_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles lstFieldValues.KeyUp
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        ' Pressing Enter in the list hides the form, just as OK does.
        If KeyCode = 13 Then
            Me.Hide()
        End If
    End Sub
	
    Private Sub FormPCTdialog2_Shown(sender As Object, e As System.EventArgs) Handles MyBase.Shown

        UpdateCaptions(Me)

    End Sub

End Class
