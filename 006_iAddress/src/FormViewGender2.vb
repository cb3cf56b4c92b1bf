' Shows the [names] table of the gender database one first-letter range at a time (a-g, h-n, o-s,
' t-z), chosen by four option buttons. Text comparison makes the string tests in this file
' case-insensitive. Every option handler calls loadData. loadData returns early if the requested
' range is already showing, and otherwise opens the database, queries the matching rows and binds
' them to DBGrid. currentlyLoaded records which range is bound between calls.
Option Compare Text
Imports System.IO

Friend Class FormViewGender2
	Private Const AG As String = "a-g"
	Private Const HN As String = "h-n"
	Private Const OS As String = "o-s"
	Private Const TZ As String = "t-z"

	''' <summary>
	''' Holds one of the range constants, or "" when no range is bound yet.
	''' </summary>
	Private currentlyLoaded As String = ""

	Private Sub FormViewGender2_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		loadData()
	End Sub
	
	Sub loadData()
		Dim rs As ADODB.Recordset
		Dim DB As DBADO
		Dim strSQL As String
		
		rs = Nothing
		DB = Nothing
		
        ' And binds tighter than Or, so each range constant is paired with its own option. If the
        ' checked range is already shown, the query is skipped.
        If currentlyLoaded = AG And optNameAG.Checked Or currentlyLoaded = HN And optNameHN.Checked Or currentlyLoaded = OS And optNameOS.Checked Or currentlyLoaded = TZ And optNameTZ.Checked Then
            Exit Sub
        End If

		' If the database file is missing, the grid is left as it was and nothing is opened.
		If File.Exists(GetGenderDatabase()) = False Then
			Exit Sub
		End If
		
		DBGrid.ClearSelection()
		
        DB = DBADO.OpenDatabase(GetGenderDatabase(), DBADO.DatabaseTypeEnum.Access2000, False, DBADO.DBPWD)
		
		Try
			strSQL = "SELECT [name], [sex] FROM [names] "
			If optNameAG.Checked Then
                ' mid([name],1,1) is the first letter. For example, "Mary" starts with "M" and
                ' falls in the H to N branch. Both cases are tested explicitly.
                strSQL = strSQL & "WHERE (mid([name],1,1) >= 'a' and mid([name],1,1) <= 'g') or (mid([name],1,1) >= 'A' and mid([name],1,1) <= 'G')"
                currentlyLoaded = AG
            ElseIf optNameHN.Checked Then
                strSQL = strSQL & "WHERE (mid([name],1,1) >= 'h' and mid([name],1,1) <= 'n') or (mid([name],1,1) >= 'H' and mid([name],1,1) <= 'N')"
                currentlyLoaded = HN
            ElseIf optNameOS.Checked Then
                strSQL = strSQL & "WHERE (mid([name],1,1) >= 'o' and mid([name],1,1) <= 's') or (mid([name],1,1) >= 'O' and mid([name],1,1) <= 'S')"
                currentlyLoaded = OS
            ElseIf optNameTZ.Checked Then
                strSQL = strSQL & "WHERE (mid([name],1,1) >= 't' and mid([name],1,1) <= 'z') or (mid([name],1,1) >= 'T' and mid([name],1,1) <= 'Z')"
                currentlyLoaded = TZ
            Else
                ' No option is checked, so the marker is cleared and nothing is queried. The
                ' Finally block still closes the open database.
                currentlyLoaded = ""
                Exit Sub
            End If
			
			rs = DB.OpenRecordSet(strSQL)
			
			DBGrid.DataSource = DB.OpenDataTable(rs)
			
		Catch ex As Exception
			GenericException(ex, "IADD:1036")
		Finally
			' This runs on success, on error and on the early Exit Sub. The recordset is closed
			' before the database it came from.
			If rs IsNot Nothing Then
				rs.Close()
				rs = Nothing
			End If
			If DB IsNot Nothing Then
				DB.Close()
				DB = Nothing
			End If
		End Try
	End Sub

    Private Sub OptNameAG_CheckedChanged(sender As Object, e As EventArgs) Handles optNameAG.CheckedChanged
        loadData()
    End Sub

    Private Sub OptNameHN_CheckedChanged(sender As Object, e As EventArgs) Handles optNameHN.CheckedChanged
        loadData()
    End Sub

    Private Sub OptNameOS_CheckedChanged(sender As Object, e As EventArgs) Handles optNameOS.CheckedChanged
        loadData()
    End Sub

    Private Sub OptNameTZ_CheckedChanged(sender As Object, e As EventArgs) Handles optNameTZ.CheckedChanged
        loadData()
    End Sub

    Private Sub FormViewGender2_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        ' Captions are refreshed when the form is first shown, after loadData has already run from
        ' Load.
        UpdateCaptions(Me)
    End Sub
End Class
