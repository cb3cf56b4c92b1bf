' Lets the user choose seed groups from a checked list filled from the wlseedgroup table of the
' settings database. ShowSeedGroups checks the groups named in a bracketed input string, shows the
' form modally, then rebuilds the string from the checked items. The Cancel field is reset on each
' call and set only by the Cancel button, and it decides whether the input or the new selection is
' returned.
Option Compare Text
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Friend Class FormSelectSeedGroup
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Closing the window any way other than the Cancel button leaves this False, so the checked
    ''' items are returned.
    ''' </summary>
    Private Cancel As Boolean

    Public Function ShowSeedGroups(ByRef inputVals As String) As String
        Dim SeedGroupArray As String
        Dim oneSeedGroup As String
        Dim p As Integer

        Cancel = False

        'Clear out the listbox
        lstSeedGroups.Items.Clear()

        Using dbo As DBOLE = New DBOLE(GetSettingsFile, DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ)
            If dbo.DoesTableExist("wlseedgroup") Then
                Using cmd As OleDb.OleDbCommand = New OleDb.OleDbCommand("SELECT * FROM wlseedgroup", dbo.connection)
                    Using dbreader As OleDb.OleDbDataReader = cmd.ExecuteReader
                        While dbreader.Read
                            lstSeedGroups.Items.Add(FVS(dbreader, "GroupName"))
                        End While
                    End Using
                End Using
            Else
                MsgBox(Lt("No Seed Groups exist."), MsgBoxStyle.Critical, Lt("No Seed Groups Exist"))
                ShowSeedGroups = ""
                ' Returns before the form is shown, so the caller gets an empty string rather than
                ' its input.
                Exit Function
            End If
        End Using

        SeedGroupArray = Trim(inputVals)

        Do While Len(SeedGroupArray) > 0
            p = InStr(SeedGroupArray, "]")
            ' Each pass takes the text between the leading "[" and the first "]": for "[North]
            ' [South]", p is 7, this yields "North", and the remainder becomes "[South]".
            oneSeedGroup = Mid(SeedGroupArray, 2, p - 2)
            SeedGroupArray = Trim(Mid(SeedGroupArray, p + 1))
            'Add a check in the checkbox for all seed groups in the array
            For p = 0 To lstSeedGroups.Items.Count - 1
                ' Option Compare Text makes this match case-insensitive.
                If lstSeedGroups.Items.Item(p).ToString = oneSeedGroup Then
                    lstSeedGroups.SetItemChecked(p, True)
                End If
            Next
        Loop

        ' Display the form
        Me.ShowDialog()

        SeedGroupArray = ""
        'Clear for use by returned user selected   

        For p = 0 To lstSeedGroups.Items.Count - 1
            If lstSeedGroups.GetItemChecked(p) Then
                ' Groups come out in list order with no separator, for example "[North][South]".
                SeedGroupArray = SeedGroupArray & "[" & lstSeedGroups.Items.Item(p).ToString & "]"
            End If
        Next

        System.Windows.Forms.Application.DoEvents()

        ' Get the new seed group
        If Cancel = True Then
            ShowSeedGroups = inputVals
        Else
            ShowSeedGroups = SeedGroupArray
        End If

    End Function

    Private Sub CmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        Cancel = True
        Me.Close()
    End Sub

    Private Sub CmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
        Me.Close()
    End Sub

    Private Sub FrmSelectSeedGroup_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        UpdateCaptions(Me)
    End Sub
End Class
