' Exports the job's bundle, container and pallet tables into a new Access file chosen by the user.
' exportAllLabelsToMDB asks for the path, confirms any overwrite, then closes the shared work
' database and its addlist table. exportReopeningWorkDb runs the copy and reopens both whether or
' not the copy fails. doExportAllLabelsToMDB creates the file from an empty template and copies
' the tables. Option Compare Text makes the string comparisons here case-insensitive.
Option Compare Text
Option Strict Off
Option Explicit On

Module modCASortExportLabel

    Public Sub exportAllLabelsToMDB()
        Dim dlg As New SaveFileDialog
        Dim filename As String
        Do
            dlg.Title = "Save Labels File".Lt
            dlg.FileName = AddDirSep(GetUserOutputPath) & "Labels".Lt & Replace$(ImpFile.JOBNAME, ".", "_") & ".mdb"
            dlg.Filter = "Microsoft Access Database (*.mdb)|*.mdb"

            ' If showing the dialog raises an error, control jumps to Jump and the sub exits
            ' quietly. Error trapping is turned off again right after.
            On Error GoTo Jump
            If dlg.ShowDialog() <> DialogResult.OK Then Exit Sub
            On Error GoTo 0

            filename = dlg.FileName

            SaveUserOutputPath(StripFileName(dlg.FileName))
            If filename = "" Then
                Exit Sub
            Else
                ' Under Option Compare Text, ".MDB" also matches, so the extension is not added
                ' twice.
                If Right$(filename, 4) <> ".mdb" Then
                    filename = filename & ".mdb"
                End If
                ' Dir returns an empty string when no file exists at the path, so a new name ends
                ' the loop at once.
                If Dir(filename) = "" Then
                    Exit Do
                Else
                    Select Case MsgBox("The file selected already exists, overwrite?".Lt, MsgBoxStyle.Exclamation + MsgBoxStyle.YesNoCancel, "OVERWRITE?".Lt)
                        Case MsgBoxResult.Yes
                            Kill(filename)
                            Exit Do
                        ' No falls through to Loop, which shows the dialog again.
                        Case MsgBoxResult.No
                        Case MsgBoxResult.Cancel
                            Exit Sub
                    End Select
                End If
            End If
        Loop

        'prevent unlock error
        If Not (ImpFile.Rstemp Is Nothing) Then
            ImpFile.Rstemp.Close()
            ImpFile.Rstemp = Nothing
        End If
        ImpFile.DbTemp.Close()
        ImpFile.DbTemp = Nothing

        ' From here the work database stays closed until exportReopeningWorkDb reopens it.
        exportReopeningWorkDb(filename)

        Exit Sub
Jump:
        Exit Sub
    End Sub

    Private Sub exportReopeningWorkDb(ByVal fileName As String)
        Try
            doExportAllLabelsToMDB(fileName)
        Finally
            'reopen
            ImpFile.DbTemp = DBADO.OpenDatabase(ImpFile.WorkName)
            ImpFile.Rstemp = ImpFile.DbTemp.OpenTable("addlist", False, False)
        End Try
    End Sub

    Public Sub doExportAllLabelsToMDB(ByVal fileName As String)
        If Not (fileName.ToLower().EndsWith(".mdb") OrElse _
            fileName.ToLower().EndsWith(".accdb")) Then
            fileName &= ".mdb"
        End If
        ' The template follows the extension: an .accdb name gets the ACCDB template and anything
        ' else gets the MDB one.
        If fileName.ToLower().EndsWith(".accdb") Then
            DBOLE.CreateDatabase(fileName, My.Resources.EmptyACCDB)
        Else
            DBOLE.CreateDatabase(fileName, My.Resources.EmptyMDB)
        End If

        ' The file is opened as the Accdb type for both extensions, in write mode, and is disposed
        ' when the Using ends.
        Using db As New DBOLE(fileName, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.WRITE, False, "")
            ' In CA_DB mode the tables keep their names and the working columns are dropped from
            ' the copies. Otherwise TRAY replaces BAG and each copy gets a US_ prefix.
            If ImpFile.currentCountryMode = "CA_DB" Then
                db.CopyTableFromMDB(ImpFile.WorkName, "BUNDLE", "", "BUNDLE")
                db.CopyTableFromMDB(ImpFile.WorkName, "BAG", "", "BAG")
                db.CopyTableFromMDB(ImpFile.WorkName, "PALLET", "", "PALLET")
                db.DropColumn("BUNDLE", "UNIQUE_BUNDLE")
                db.DropColumn("BAG", "CONTAINTMP")
                db.DropColumn("PALLET", "MONOPALTMP")
            Else
                db.CopyTableFromMDB(ImpFile.WorkName, "BUNDLE", "", "US_BUNDLE")
                db.CopyTableFromMDB(ImpFile.WorkName, "TRAY", "", "US_TRAY")
                db.CopyTableFromMDB(ImpFile.WorkName, "PALLET", "", "US_PALLET")
            End If
        End Using
    End Sub

End Module
