' Moves address rows whose postal code appears in a postal filter table out of the mailing list
' and into the exclude list, but only in the "CA_DB" country mode, and also screens keystrokes in
' the geo pieces box. NorvatraPCFilter copies the filter table into the temp database as CITIPC,
' copies matching addlist rows into excludelist, deletes them from addlist, drops CITIPC, and
' flags the data as changed.
Option Compare Text
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Data.OleDb

Partial Friend Class FormFilterMailing2
    Inherits System.Windows.Forms.Form


    Private Class ExcludeResults
        Public RecordsDeleted As Integer = 0
        Public RecordsInserted As Integer = 0
    End Class


    Private Sub TxtGeoPieces_KeyPress(eventSender As Object, eventArgs As KeyPressEventArgs) Handles txtGeoPieces.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)

        ' TrapInvalidKeyInteger returning 0 signals a rejected key, which is then marked handled
        ' so the character never reaches the box.
        KeyAscii = TrapInvalidKeyInteger(KeyAscii)
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub


    Public Function NorvatraPCFilter() As Boolean

        Dim startTime As DateTime = Now

        ' Any other mode returns False before any table is touched; Option Compare Text makes this
        ' comparison ignore case.
        If "CA_DB" <> ImpFile.currentCountryMode Then Return False

        Try

            lblProgress.Text = Lt("Setting up filter table")
            Application.DoEvents()
            'Lets create a temp table to hold all the exclude postal codes.
            ImpFile.DbTemp.CopyTableFromMDB(AddDirSep(GetDataPath) & "PostalFilter.mdb", "PostalCodes", "", "CITIPC")

            Dim exSql As String
            Dim delSql As String

            If filterSeeds = True Then
                ' The join key is the first three and last three characters of the trimmed code,
                ' so "K1A 0B1" becomes "K1A0B1" whatever spacing sat in the middle.
                exSql = "INSERT INTO excludelist " &
                        "SELECT addlist.* FROM addlist " &
                        "INNER JOIN CITIPC on left(trim(addlist.pc),3) & right(trim(addlist.pc),3)=CITIPC.postalCode"

                delSql = "DELETE * FROM addlist " &
                    "WHERE left(trim(addlist.pc),3) & right(trim(addlist.pc),3) in (" &
                    "SELECT CITIPC.postalCode FROM CITIPC)"
            Else
                'Yes, I do know this is pretty explainatory, but it
                'makes it easier if I have to rename any fields for some odd reason
                exSql = "INSERT INTO excludelist " &
                        "SELECT addlist.* FROM addlist " &
                        "INNER JOIN CITIPC on left(trim(addlist.pc),3) & right(trim(addlist.pc),3)=CITIPC.postalCode " &
                        "WHERE addlist.mergefile <> -1"

                delSql = "DELETE * FROM addlist " &
                    "WHERE addlist.mergefile<>-1 AND left(trim(addlist.pc),3) & right(trim(addlist.pc),3) in (" &
                    "SELECT CITIPC.postalCode FROM CITIPC)"
            End If

            Cursor = Cursors.WaitCursor
            Application.DoEvents()

            lblProgress.Text = Lt("Running filter")
            Application.DoEvents()

            ' The insert must run before the delete, or matched rows would be lost instead of
            ' moved; CITIPC is dropped only after both use it.
            ImpFile.DbTemp.Execute(exSql)
            ImpFile.DbTemp.Execute(delSql)
            ImpFile.DbTemp.Execute("DROP TABLE CITIPC")
            Application.DoEvents()
            dataChanged = True

            SetRandomSelectLabel()

            Return True
        Finally
            ' Runs even when a statement throws, so the cursor is restored and the elapsed whole
            ' seconds are shown before the exception propagates.
            Cursor = Cursors.Default
            Dim endTime As DateTime = Now
            lblProgress.Text = Lt("Done in") & " " & DateDiff(DateInterval.Second, startTime, endTime) & " " & Lt("seconds")
            Application.DoEvents()
        End Try
    End Function


    Private Sub Label10_Click(sender As System.Object, e As System.EventArgs) Handles Label10.Click

    End Sub

End Class
