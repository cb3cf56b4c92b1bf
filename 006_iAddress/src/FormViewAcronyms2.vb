''' <summary>
''' Fills a two-column grid with each row's short and long forms from the "list" table of the
''' acronym database when the form loads, and refreshes captions once it is shown. A missing
''' database file skips loading, and the recordset and database are closed even after an error.
''' </summary>
Friend Class FormViewAcronyms2
    Inherits System.Windows.Forms.Form


    Private Sub FormViewAcronyms2_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        loadData()
    End Sub

    Public Sub loadData()
        Dim db As DBADO = Nothing
        Dim rs As ADODB.Recordset = Nothing

        ' Returning here, before the grid is cleared, leaves any existing rows untouched.
        If Not System.IO.File.Exists(GetAcronymDatabase()) Then
            Exit Sub
        End If

        DBGrid.ClearSelection()
        ' Clearing first makes each call to loadData a reload rather than an append.
        DBGrid.Rows.Clear()

        Try
            db = DBADO.OpenDatabase(GetAcronymDatabase(), DBADO.DatabaseTypeEnum.Access2000, False, DBADO.DBPWD)
            rs = db.OpenRecordSet("list")
            While Not rs.EOF
                DBGrid.Rows.Add(New String() {FVADODB(rs.Fields("short")), FVADODB(rs.Fields("long"))})
                rs.MoveNext()
            End While
        Catch ex As Exception
            GenericException(ex, "IADD:1036")
        Finally
            If Not rs Is Nothing Then
                rs.Close()
                rs = Nothing
            End If
            If Not db Is Nothing Then
                db.Close()
                db = Nothing
            End If
        End Try

    End Sub

Private Sub FormViewAcronyms2_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
    UpdateCaptions(Me)
End Sub
End Class
