' Counts rows in the ADDLIST table of the loaded job's working database, shows the counts on the
' main menu form, and checks whether any row has a user_lang value. SetRecordCountADO first resets
' the count labels, then queries the total and, at later job states, the rows with no listorder.
' It stores the total in ImpFile.recordcount and rebuilds the list of merged file names. quietMode
' only suppresses the count labels; the stored total and the file list are updated either way.
Option Compare Text
Option Strict Off
Option Explicit On

Partial Module modProject

    Public Sub SetRecordCountADO(ByVal quietMode As Boolean)
        Dim unsortCount As Long
        Dim lngRecordCount As Long
        Dim strSQL As String
        Dim strWhere As String

        ' -1 marks a count that was not obtained; only values above -1 are stored or shown below.
        lngRecordCount = -1
        unsortCount = -1

        With modFormControl.GetFormMainMenu()
            ' Hides the sorted and unsorted labels and sets them to "0", so counts from an earlier
            ' job stay hidden if the queries below do not run.
            If quietMode = False Then
                .lblUnSortableRecordCount.Visible = True
                .lblUnSortableCountWord.Visible = True
                .lblUnSortableRecordCount.Text = unsortCount
                .lblUnSortableRecordCount.Visible = False
                .lblUnSortableCountWord.Visible = False
                .lblUnSortableRecordCount.Text = "0"
                .lblSortedRecordCount.Visible = False
                .lblSortedCountWord.Visible = False
                .lblSortedRecordCount.Text = "0"
            End If

            If ImpFile.jobLoaded And Not ImpFile.DbTemp Is Nothing Then
                ' Leaves at once when the open database is not the working one, so recordcount and
                ' the merged file list keep their previous values.
                If ImpFile.DbTemp.Name <> ImpFile.WorkName Then
                    Exit Sub
                End If

                strSQL = "SELECT count(*) as CC FROM ADDLIST"
                lngRecordCount = ImpFile.DbTemp.getCountFromSSQL(strSQL)

                ' The unsorted count is queried only when LastState is 4 or higher; below that,
                ' unsortCount stays -1 and the sorted and unsorted labels stay hidden.
                If ImpFile.LastState >= 4 Then
                    strWhere = "SELECT count(*) as CC FROM ADDLIST WHERE listorder is null"
                    unsortCount = ImpFile.DbTemp.getCountFromSSQL(strWhere)
                End If

                If lngRecordCount > -1 Then

                    If Not quietMode Then
                        .lblRecordCount.Visible = True
                        .lblRecordCountWord.Visible = True
                        .lblRecordCount.Text = lngRecordCount.ToString
                    End If
                    ' The total is stored even in quiet mode.
                    ImpFile.recordcount = lngRecordCount
                End If

                If unsortCount > -1 Then
                    If Not quietMode Then
                        .lblUnSortableRecordCount.Visible = True
                        .lblUnSortableCountWord.Visible = True
                        .lblUnSortableRecordCount.Text = unsortCount.ToString

                        .lblSortedRecordCount.Visible = True
                        .lblSortedCountWord.Visible = True
                        ' Sorted rows are the total minus rows with a null listorder; for example,
                        ' 1200 rows with 150 unsorted shows 1050.
                        .lblSortedRecordCount.Text = (lngRecordCount - unsortCount).ToString

                    End If
                End If

                ' Cleared first so names from an earlier call do not pile up.
                .lblImportFile.Text = String.Empty
                .lbxMergedFilesList.Items.Clear()
                For Each item As MergedFileDetails In ImpFile.mergedFiles.getList
                    ' A line break goes only between names: the first name is added to an empty
                    ' label without one, so files A and B give "A", a line break, then "B".
                    .lblImportFile.Text &= If(String.IsNullOrWhiteSpace(.lblImportFile.Text), String.Empty, vbCrLf) & StripPathName(item.FileName)
                    .lbxMergedFilesList.Items.Add(StripPathName(item.FileName))
                Next
                .lblImportFile.Visible = Not String.IsNullOrWhiteSpace(.lblImportFile.Text)
                .lblMergedFilesHeader.Visible = Not String.IsNullOrWhiteSpace(.lblImportFile.Text)
                ' Uses countActive rather than the number of listed files, so the expand image
                ' shows only when more than one merged file is active.
                .imgMergedFileExpand.Visible = ImpFile.mergedFiles.countActive > 1
            End If
            .Update()
        End With
    End Sub


    ''' <summary>
    ''' The column is checked first so the count query never runs against a table without user_lang;
    ''' the result is True only when at least one row has a non-null value.
    ''' </summary>
    Public Function IsUserLangUsed(ByRef db As DBADO) As Boolean
        If db.DoesFieldExist("addlist", "user_lang") Then
            Dim rc As Long = db.getCountFromSSQL("SELECT count(*) as cnt FROM addlist WHERE user_lang IS NOT NULL")
            If rc > 0 Then
                Return True
            End If
        End If
        Return False
    End Function

End Module
