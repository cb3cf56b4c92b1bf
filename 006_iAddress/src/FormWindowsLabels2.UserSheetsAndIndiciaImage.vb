' Manages the label form's user laser sheet database and the Canadian postal indicia, along with
' handlers that keep record, page and preview state in step with the text boxes. The user database
' is built once from the shipped laser forms database. That same shipped database fills the
' mailing type list and maps a chosen indicia name to its image name. Record and page boxes push
' the typed number into the current position, while scroll, paint and CPC number changes all end
' in a DisplayLabel redraw. String comparisons in this file ignore case under Option Compare Text.
Option Compare Text

Imports System.IO
Imports System.Windows.Forms

Partial Friend Class FormWindowsLabels2
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Runs only when the user database is absent, so an existing user file and its custom sheets
    ''' are never overwritten. The shipped database must exist as the source, the empty database
    ''' comes from an embedded resource, and the custom table is copied across with SELECT INTO.
    ''' </summary>
    Private Sub CreateUserLaserSheetDb()

        If File.Exists(GetUserLaserFormsDatabase()) = False Then
            If File.Exists(GetLaserFormsDatabase()) = False Then
                MsgBox(Lt("The file ") & GetLaserFormsDatabase() & Lt(" could not be located."), MsgBoxStyle.Exclamation, "iAddress™")
                Exit Sub
            End If
            Try
                DBOLE.CreateDatabase(GetUserLaserFormsDatabase(), My.Resources.EmptyMDB)
                Using db As New DBOLE(GetLaserFormsDatabase(), DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ, False, "DB_PASSWORD_PLACEHOLDER")
                    If db.DoesTableExist("Custom") = True Then
                        db.Execute("select  * into [;database=" & GetUserLaserFormsDatabase() & "].custom from custom  ")
                    Else
                        ' Without a Custom table, US_Labels is copied for its structure and its
                        ' rows are then deleted, leaving an empty custom table with the same
                        ' columns.
                        db.Execute("select  * into [;database=" & GetUserLaserFormsDatabase() & "].custom from US_Labels  ")


                        Using dbout As New DBOLE(GetUserLaserFormsDatabase(), DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.WRITE, False, "DB_PASSWORD_PLACEHOLDER")
                            dbout.Execute("Delete * from custom")
                        End Using
                    End If
                End Using

            Catch ex As Exception
                ' Any failure while creating or copying is reported and the method stops, and a
                ' partly created user file stays on disk.
                GenericException(ex, Le("IADD: 2317"), Lt("Failed to create User Laser Forms Database"))
                Exit Sub
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Resets the custom layout to a single label, one unit square, with no start offset and no
    ''' gaps between rows.
    ''' </summary>
    Public Sub SetCustomLabelsDefault()
        formInfo.LabelDown = 1
        formInfo.LabelAcross = 1

        formInfo.LabelStartLeft = 0
        formInfo.LabelStartTop = 0
        formInfo.labelheight = 1
        formInfo.labelwidth = 1

        formInfo.SpaceBetweenRowsHorizontal = 0
        formInfo.SpaceBetweenRowsVertical = 0

    End Sub

    Private Sub LoadIndicia()
        Dim sql As String
        ' When the database is missing the list is left as it is, not cleared.
        If File.Exists(GetLaserFormsDatabase) = False Then : Exit Sub : End If

        cmbMailingType.Items.Clear()
        ' Both queries alias the column as name and only the first column is added, so the list
        ' shows sorted names in the current language.
        If currentLanguage = ENGLISH Then
            sql = "SELECT IndiciaName as name FROM indiciaCanada ORDER BY IndiciaName"
        Else
            sql = "SELECT IndiciaNameFrench as name FROM indiciaCanada ORDER BY IndiciaNameFrench"
        End If
        Using dt = DBOLE.GetDataTable(GetLaserFormsDatabase(), DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ, False, "DB_PASSWORD_PLACEHOLDER", sql)
            For Each row As DataRow In dt.Rows
                cmbMailingType.Items.Add(row(0))
            Next
        End Using
    End Sub

    ''' <summary>
    ''' The box is 1-based while CurrentPosition is 0-based, so typing 5 sets CurrentPosition to 4.
    ''' Empty or non-numeric text shows a message and restores the current record number, which
    ''' raises TextChanged again with a valid value.
    ''' </summary>
    Private Sub txtGotoRecordNumber_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtGotoRecordNumber.TextChanged
        If formLoading = True Then Exit Sub
        Dim value As Integer
        If Integer.TryParse(txtGotoRecordNumber.Text, value) = False Then
            MsgBox(Lt("The Record number must be numeric"), MsgBoxStyle.OkOnly, "iAddress™")
            txtGotoRecordNumber.Text = (CurrentPosition + 1).ToString
            txtGotoRecordNumber.Focus()
            Exit Sub
        End If
        If CurrentPosition <> value - 1 Then
            CurrentPosition = value - 1
        End If
    End Sub

    ''' <summary>
    ''' Same pattern as the record box, but the typed page number is used without any offset.
    ''' </summary>
    Private Sub txtPreviewPageNumber_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPreviewPageNumber.TextChanged
        If formLoading = True Then Exit Sub
        Dim value As Integer
        If Integer.TryParse(txtPreviewPageNumber.Text, value) = False Then
            MsgBox(Lt("The Record number must be numeric"), MsgBoxStyle.OkOnly, "iAddress™")
            txtPreviewPageNumber.Text = CurrentPage.ToString
            txtPreviewPageNumber.Focus()
            Exit Sub
        End If
        If CurrentPage <> value Then
            CurrentPage = value
        End If

    End Sub

    ''' <summary>
    ''' Closes the form through the exit button handler as soon as it is shown if no printer is
    ''' installed.
    ''' </summary>
    Private Sub FormWindowsLabels2_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        If AnyPrinterExists() = False Then
            Call CmdExit_Click(cmdExit, New System.EventArgs())
            Exit Sub
        End If
    End Sub

    Private Sub panelPagePreview_Scroll(sender As Object, e As ScrollEventArgs) Handles panelPagePreview.Scroll
        If e.ScrollOrientation = ScrollOrientation.VerticalScroll Then
            ' The new vertical offset is applied before DisplayLabel so the redraw uses the
            ' scrolled position.
            panelPagePreview.VerticalScroll.Value = e.NewValue
        End If
        DisplayLabel()

    End Sub

    Private Sub txtCPCNumber_TextChanged(sender As Object, e As EventArgs) Handles txtCPCNumber.TextChanged
        If formLoading = True Then Exit Sub
        ' The indicia preview is rebuilt first so the redrawn label carries the new CPC number.
        PreviewIndicia()
        DisplayLabel()
    End Sub


    Private Sub FormWindowsLabels2_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint

        DisplayLabel()

    End Sub


    Private Sub txtQRCLeft_TextChanged(sender As Object, e As EventArgs) Handles txtQRCLeft.TextChanged

    End Sub

    ''' <summary>
    ''' Matches the name against both the English and French columns, since the list may show either
    ''' language, then appends a language suffix.
    ''' </summary>
    Public Function IndiciaToGif(ByRef indiciaName As String, ByRef Language As String) As String
        Dim SQL As String = ""
        Dim IndiciaToImportCPC As String = ""

        If File.Exists(GetLaserFormsDatabase) = False Then
            Return String.Empty
        End If
        Using db As New DBOLE(GetLaserFormsDatabase(), DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ, False, "DB_PASSWORD_PLACEHOLDER")
            Using cmd As New OleDb.OleDbCommand("SELECT IndiciaPicture FROM indiciaCanada where IndiciaName=? or IndiciaNameFrench=?", db.connection)
                ' OleDb parameters are positional, so the same name is bound once for each
                ' placeholder.
                cmd.Parameters.AddWithValue("?", indiciaName)
                cmd.Parameters.AddWithValue("?", indiciaName)
                Using rr As OleDb.OleDbDataReader = cmd.ExecuteReader
                    If rr.Read Then
                        IndiciaToImportCPC = FVS(rr, "IndiciaPicture")

                    End If

                End Using
            End Using
        End Using

        If String.IsNullOrWhiteSpace(IndiciaToImportCPC) = False Then
            ' EN, ENG or ENGLISH in any case selects the English suffix, and any other value gets
            ' the French one. A missing database, no match or a blank picture name returns an
            ' empty string.
            If UCase(Language) = "EN" Or UCase(Language) = "ENG" Or UCase(Language) = "ENGLISH" Then
                Return IndiciaToImportCPC & Le("_E")
            Else
                Return IndiciaToImportCPC & Le("_F")
            End If
        Else
            Return String.Empty
        End If
    End Function

End Class
