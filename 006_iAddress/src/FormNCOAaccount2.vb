' Builds and shows a fixed-width text summary of Canadian and American NCOA account status.
' ShowAccount checks subscriptions with VerifyProductSub and derives the NCOA status line from
' ac.ServerError and ac.Details. It lays out the columns with LeftJustify and Trunc, appends the
' table from DoRecordsRemaining, then shows the form modally. DoRecordsRemaining reads Details as
' "~"-separated "expiry|count" entries, and CommaNumber groups the digits of each count. Option
' Compare Text makes string comparisons in this file case-insensitive.
Option Compare Text

Friend Class FormNCOAaccount2

    Public Sub ShowAccount(ByRef ac As NCOAaccount, ByRef acus As NCOAaccount)
        'Account Info Form
        Dim strAccountInfo As String
        Dim valid As String
        Dim activeNCOA As String
        If VerifyProductSub(14) Then
            valid = Lt("VALID")
        Else
            valid = Lt("NO SUBSCRIPTION")
        End If
        ' ServerError takes precedence, an empty Details means inactive, and anything else means
        ' active.
        If ac.ServerError = True Then
            activeNCOA = LeftJustify(LeftJustify(Lt("NCOA Subscription:"), 25) & "INVALID", 37)
        ElseIf ac.Details = "" Then
            activeNCOA = LeftJustify(LeftJustify(Lt("NCOA Subscription:"), 25) & "INACTIVE", 37)
        Else
            activeNCOA = LeftJustify(LeftJustify(Lt("NCOA Subscription:"), 25) & "ACTIVE", 37) & Environment.NewLine & Lt("NCOA Records Remaining:")
            ' A Details value with no "|" is a single count and is printed inline here; the "|"
            ' form is left for DoRecordsRemaining, so the label is followed by its table.
            If InStr(ac.Details, "|") = 0 Then
                activeNCOA += "  " & ac.Details
            End If
        End If

        ' Each row pads the Canadian column to 37 characters, so the American text starts at the
        ' same position on each line.
        strAccountInfo = LeftJustify(Lt("Canadian NCOA"), 37) + Lt("American NCOA") + Environment.NewLine _
        + LeftJustify(Lt("Customer:"), 11) & SpaceFix(Trunc(ac.CustomerName, 25), 26) + LeftJustify(Lt("Customer:"), 11) & Trunc(acus.CustomerName, 25) & Environment.NewLine _
        + LeftJustify(LeftJustify(Lt("DNM  Subscription:"), 25) & If(VerifyProductSub(35) = False, Lt("INACTIVE"), Lt("ACTIVE")), 37) _
        + LeftJustify(Lt("Subscription:"), 15) & valid & Environment.NewLine _
        + LeftJustify(LeftJustify(Lt("CDL  Subscription:"), 25) & If(Subscription.VerifyProductSub(53) = False, Lt("INACTIVE"), Lt("ACTIVE")), 37) & Environment.NewLine _
        + activeNCOA & Environment.NewLine _
        + DoRecordsRemaining(ac.Details)

        rtbAccountInfo.Text = strAccountInfo
        lblInfo.Text = Lt("To purchase more transaction contact Flagship Software at:") + Environment.NewLine + "555-555-0100 " + Lt("or") + " 1-800-555-0199 extension 5"

        ' ShowDialog blocks until CmdOK_Click hides the form, and then the form is closed.
        Me.ShowDialog()
        Me.Close()
    End Sub

    Private Function DoRecordsRemaining(ByRef details As String) As String
        ' Returns nothing in the cases where ShowAccount already printed the count inline or found
        ' no details.
        If "" = details Or InStr(details, "|") = 0 Then
            Return ""
        End If
        Dim brs() As String
        Dim rs() As String
        Dim s As String
        Dim rStr As String
        Dim tot As Integer = 0
        Dim maxLen As Integer = 0
        Dim maxLate As Integer = 0
        rStr = "    " + LeftJustify(Lt("Expires"), 14) + Lt("Records") + Environment.NewLine
        ' The first pass finds the widest comma-formatted count so the counts line up. The second
        ' pass sums the counts and builds one row per entry.
        brs = Split(details, "~")
        For i = 0 To brs.Length - 1
            rs = Split(brs(i), "|")
            If Len(CommaNumber(rs(1))) > maxLen Then
                maxLen = Len(CommaNumber(rs(1)))
            End If
        Next
        For i = 0 To brs.Length - 1
            rs = Split(brs(i), "|")
            tot += CInt(GetAnyNumber(rs(1)))
            s = rs(0) + "    " + RightJustify(CommaNumber(rs(1)), maxLen)
            rStr += "    " + s + Environment.NewLine
            ' maxLate is the longest row, which sets the dash rule's length and the width of the
            ' total. For "X|1500~Y|250", maxLen is 5, the rows are "X    1,500" and "Y      250",
            ' and the total "1,750" aligns under them.
            If maxLate < Len(s) Then
                maxLate = Len(s)
            End If
        Next
        rStr += "    " + New String("-"c, maxLate) + Environment.NewLine
        rStr += "    " + RightJustify(CommaNumber(tot), maxLate)
        Return rStr
    End Function

    ''' <summary>
    ''' Peels three characters at a time off the right end, adding a comma after each group, then
    ''' trims the trailing comma. For "1234567" this gives "567,", then "234,567,", then
    ''' "1,234,567," and finally "1,234,567". For "123" the loop is skipped and the result is "123".
    ''' </summary>
    Private Function CommaNumber(ByRef value As String) As String
        Dim v As String = value
        Dim newV As String = ""
        Do While Len(v) > 3
            newV = Mid(v, Len(v) - 2, 3) + "," + newV
            v = Mid(v, 1, Len(v) - 3)
        Loop
        newV = v + "," + newV
        newV = Mid(newV, 1, Len(newV) - 1)
        Return newV
    End Function

    Private Sub CmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
        ' Hiding ends the modal ShowDialog in ShowAccount.
        Me.Hide()
    End Sub

    Private Sub FormNCOAaccount2_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
    End Sub
    Private Sub FormNCOAaccount2_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Captions are translated when the form is shown rather than on Load.
        UpdateCaptions(Me)
    End Sub
End Class
