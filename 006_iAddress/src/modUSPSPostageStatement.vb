''' <summary>
''' Shows the postage statement as a PDF. It closes the current ADO connection, opens the work
''' database read-only and builds the report into a new temp file through CreatePostageFaxReport. It
''' then displays that file and restores the connection.
''' </summary>
Module modUSPSPostageStatement
    Private currentPicture As Short
    Private printDoc As Drawing.Printing.PrintDocument
    Private printFont As Drawing.Font
    Private printCopy As Short
    Private printPage As Short
    Private printPages As List(Of Short)
    Private printPictures As List(Of String)
    Private printRS As ADODB.Recordset = Nothing

    Public Sub ShowPostageStatement()

        Dim dbWasClosed As Boolean = False

        Try

            Cursor.Current = Cursors.WaitCursor
            ' The return value records whether a connection was actually closed. The Finally block
            ' reopens it only in that case, and does so even when building the report throws.
            dbWasClosed = ImpFile.CloseADO()

            Dim statementFilePath As String = GenerateUniqueFileInTempFolder(Lt("PostageFax"), Le(".pdf"))
            ' The temp file is registered for later deletion before anything is written, and any
            ' existing file at that path is removed first.
            FilesToBeDeleted.Add(statementFilePath)
            If System.IO.File.Exists(statementFilePath) Then System.IO.File.Delete(statementFilePath)

            Using db As New DBOLE(ImpFile.WorkName, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READ, False, "")

                If CreatePostageFaxReport(db, statementFilePath) Then
                    Cursor.Current = Cursors.Default
                    ShowPDF(statementFilePath)
                Else
                    MsgBox(Lt("Failed to create Postage Statement"), MsgBoxStyle.OkOnly, "iAddress™")
                End If

            End Using

        Catch ex As Exception

            ' Only runtime error 70, permission denied, produces a message; any other exception
            ' ends the sub without one.
            If Err.Number = 70 Then

                IAddressMessage(Err, MessageType.mtWarningOKOnly,
                    Lt("Cannot generate a new postage statement.") & Environment.NewLine &
                    Lt("Please check that a postage statement is not currently open") & Environment.NewLine &
                    "and that iAddress has permission to write to your work path.", Err.Description)

            End If

        Finally

            If dbWasClosed Then ImpFile.OpenADO()
            Cursor.Current = Cursors.Default

        End Try

    End Sub

End Module
