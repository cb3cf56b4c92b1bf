' Supports adding, editing and correcting address records on the search form. A bracketed
' city-list entry is split into a city name and a SQL filter on the first three postal-code
' characters. The add/edit controls are shown or hidden according to the columns in
' ImpFile.Rstemp, the chosen option button and editMode. The address text boxes feed an address
' prediction from caPCAD, and two address results are compared part by part. Option Compare Text
' makes every plain string comparison in this file, including the <> tests, case-insensitive.
Option Compare Text

Imports ADODB

Partial Friend Class FormSearch2
    Inherits System.Windows.Forms.Form

    Public WithEvents cmdDeleteRecord As System.Windows.Forms.Button
    Public WithEvents cmdSetOptions As System.Windows.Forms.Button
    Public WithEvents cmdValid As System.Windows.Forms.Button
    Public WithEvents cmdLookupPostalCode As System.Windows.Forms.Button
    Public WithEvents cmdAddressSave As System.Windows.Forms.Button
    Public WithEvents cmdClear As System.Windows.Forms.Button

    ''' <summary>
    ''' All three arguments are ByRef outputs. Traced on "A (B) [Ottawa]K1A,K2B)": cityIs becomes
    ''' "Ottawa", fsa2 becomes "K1A','K2B" and strText becomes " and left(postalcode,3) in
    ''' ('K1A','K2B')". The last character of the text after "]" is always dropped.
    ''' </summary>
    Public Sub GetCityAndFSA(ByRef cityIs As String, Optional ByRef fsa2 As String = "", Optional ByRef strText As String = "")
        Dim h As Integer
        Dim closeBracket As Integer
        ' Nothing is parsed unless the text contains "(", so inputs without one leave cityIs, fsa2
        ' and strText exactly as the caller passed them.
        h = InStr(cityIs, "(", CompareMethod.Text)
        If h <> 0 Then
            ' If there is no "[", h is 0, so Mid starts at position 1 and the whole string is
            ' kept.
            h = InStr(cityIs, "[", CompareMethod.Text)
            cityIs = Mid(cityIs, h + 1, Len(cityIs))
            closeBracket = InStr(cityIs, "]", CompareMethod.Text)
            fsa2 = Strings.Right(cityIs, Len(cityIs) - closeBracket + 1)
            fsa2 = fsa2.Substring(0, Len(fsa2) - 1)
            closeBracket = InStr(cityIs, "]", CompareMethod.Text)
            cityIs = Trim(cityIs.Substring(0, closeBracket - 1))
            fsa2 = Trim(Replace(fsa2, "]", "", 1, -1, CompareMethod.Text))
            ' Each single quote is doubled so the codes stay inside the quoted literals of the SQL
            ' IN list.
            fsa2 = Replace(fsa2, "'", "''")
            ' Each comma becomes "','", which turns a comma-separated list into separate quoted
            ' values once it is wrapped in "('" and "')".
            fsa2 = Trim(Replace(fsa2, ",", "','", 1, -1, CompareMethod.Text))
            If Trim(fsa2) <> "" Then
                strText = " and left(postalcode,3) in ('" & fsa2 & "')"
            Else
                strText = ""
            End If
        End If
    End Sub

    ''' <summary>
    ''' disableUnloadToPreventCrash is set to the opposite of value, so it is True exactly while
    ''' these buttons are disabled.
    ''' </summary>
    Private Sub EnableDisableButtons(ByRef value As Boolean)
        disableUnloadToPreventCrash = Not (value)
        cmdNext.Enabled = value
        cmdPrev.Enabled = value
        cmdClear.Enabled = value
        cmdSetOptions.Enabled = value
        cmdValid.Enabled = value
        cmdLookupStreet.Enabled = value
        cmdLookupPostalCode.Enabled = value
        cmdSelectCity.Enabled = value
        cmdLookupStreets.Enabled = value
    End Sub

    ''' <summary>
    ''' Each name label and text box is shown only when its column (NAME1, NAME2, NAME3, LNAM, FNAM)
    ''' exists in ImpFile.Rstemp. If neither option button is checked, only this name-field
    ''' visibility changes.
    ''' </summary>
    Private Sub AddEditRecord()
        If DoesColumnExistInRecordset(ImpFile.Rstemp, "NAME1") = True Then
            lblName1.Visible = True
            txtName1.Visible = True
        Else
            lblName1.Visible = False
            txtName1.Visible = False
        End If
        If DoesColumnExistInRecordset(ImpFile.Rstemp, "NAME2") = True Then
            lblName2.Visible = True
            txtName2.Visible = True
        Else
            lblName2.Visible = False
            txtName2.Visible = False
        End If
        If DoesColumnExistInRecordset(ImpFile.Rstemp, "NAME3") = True Then
            lblName3.Visible = True
            txtName3.Visible = True
        Else
            lblName3.Visible = False
            txtName3.Visible = False
        End If
        If DoesColumnExistInRecordset(ImpFile.Rstemp, "LNAM") = True Then
            lblLastName.Visible = True
            txtLastName.Visible = True
        Else
            lblLastName.Visible = False
            txtLastName.Visible = False
        End If
        If DoesColumnExistInRecordset(ImpFile.Rstemp, "FNAM") = True Then
            lblFirstName.Visible = True
            txtFirstName.Visible = True
        Else
            lblFirstName.Visible = False
            txtFirstName.Visible = False
        End If
        ' In edit mode, the navigation, delete and save buttons appear only when editMode is True.
        ' Otherwise they are hidden and disabled.
        If optEditRecord.Checked = True Then
            FrameNameFields.Visible = False 'These are the name fields hidden by the addressing frame
            Frame2.Visible = True
            Label9.Visible = True
            txtCorrectMessage.Visible = True
            chkAutoSearch.Visible = True
            If editMode = True Then
                cmdNext.Visible = True 'Don't want to confuse the user when adding
                cmdPrev.Visible = True
                cmdDeleteRecord.Visible = True
                cmdDeleteRecord.Enabled = True
                cmdAddressSave.Visible = True
                cmdAddressSave.Enabled = True
            Else
                cmdNext.Visible = False
                cmdPrev.Visible = False
                cmdDeleteRecord.Visible = False
                cmdDeleteRecord.Enabled = False
                cmdAddressSave.Visible = False
                cmdAddressSave.Enabled = False
            End If
        ElseIf optAddRecord.Checked = True Then
            ' Add mode clears every address and name box, so a new record never inherits values
            ' from the record shown before.
            txtAdd.Text = ""
            txtAdd2.Text = ""
            txtCity.Text = ""
            txtProv.Text = ""
            txtPC.Text = ""
            txtFirstName.Text = ""
            txtLastName.Text = ""
            txtName1.Text = ""
            txtName2.Text = ""
            txtName3.Text = ""
            FrameNameFields.Visible = True
            FrameNameFields.BorderStyle = System.Windows.Forms.BorderStyle.None
            Frame2.Visible = False
            ' The focus goes to the first address line after the fields are cleared, so the user
            ' can start typing at once.
            txtAdd.Focus()
            cmdAddressSave.Visible = True
            cmdAddressSave.Enabled = True
            cmdNext.Visible = False
            cmdPrev.Visible = False
            cmdDeleteRecord.Visible = False
            cmdDeleteRecord.Enabled = False
            chkAutoSearch.Visible = False
            Label9.Visible = False
            txtCorrectMessage.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Both strings are split by caPCAD.ParseAddressResult into the same set of parts. The results
    ''' match only if street name parts 3, 4 and 5, the street number and its first-digit part are
    ''' all equal. The first difference found returns False.
    ''' </summary>
    Private Function CompareAddressResults(oResult As String, tResult As String) As Boolean
        Dim strStreetNumberFirstDig As String
        Dim strStreetNumber As String
        Dim strStreetName5 As String
        Dim strStreetName4 As String
        Dim strStreetName3 As String
        Dim strStreetNameFull As String
        Dim strStreetPrefixDir As String
        Dim ostrStreetName5 As String
        Dim ostrStreetName4 As String
        Dim ostrStreetName3 As String
        Dim ostrStreetNameFull As String
        Dim ostrStreetPrefixDir As String
        Dim ostrStreetNumber As String
        Dim ostrStreetNumberFirstDig As String

        strStreetNumberFirstDig = ""
        strStreetNumber = ""
        strStreetName5 = ""
        strStreetName4 = ""
        strStreetName3 = ""
        strStreetNameFull = ""
        strStreetPrefixDir = ""
        ostrStreetName5 = ""
        ostrStreetName4 = ""
        ostrStreetName3 = ""
        ostrStreetNameFull = ""
        ostrStreetPrefixDir = ""
        ostrStreetNumber = ""
        ostrStreetNumberFirstDig = ""

        caPCAD.ParseAddressResult(oResult, strStreetNumberFirstDig, strStreetName5, strStreetName4, strStreetNumber, strStreetName3, strStreetNameFull, strStreetPrefixDir)
        caPCAD.ParseAddressResult(tResult, ostrStreetNumberFirstDig, ostrStreetName5, ostrStreetName4, ostrStreetNumber, ostrStreetName3, ostrStreetNameFull, ostrStreetPrefixDir)

        ' Under Option Compare Text, these comparisons ignore letter case.
        If strStreetName3 <> ostrStreetName3 Then
            Return False
        ElseIf strStreetNumber <> ostrStreetNumber Then
            Return False
        ElseIf strStreetName4 <> ostrStreetName4 Then
            Return False
        ElseIf strStreetNumberFirstDig <> ostrStreetNumberFirstDig Then
            Return False
        ElseIf strStreetName5 <> ostrStreetName5 Then
            Return False
        End If

        Return True

    End Function

    Private Sub FormSearch2_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        UpdateCaptions(Me)
        modifiedAfterValidCorrect = False
        SetCorrectionOptions()
        ' Captions and correction options are set up first, and then the form closes itself if
        ' PostalDB is Nothing.
        If PostalDB Is Nothing Then
            Close()
        End If
    End Sub

    Private Sub DoPrediction()
        Dim result As String

        ' Every text box value is trimmed before it is passed. The correction database path
        ' depends on ImpFile.mailingDate.
        result = caPCAD.AddressPrediction(ImpFile.postalCACorrectionOptions, txtAdd.Text.Trim, txtAdd2.Text.Trim, String.Empty, String.Empty, txtCity.Text.Trim, txtProv.Text.Trim, txtPC.Text.Trim, GetDataPath(), GetAddCorrectDBPath(ImpFile.mailingDate, True))
        ' The returned string is loaded straight into the correction grid. The font change
        ' follows, so it applies after the grid is filled.
        LoadGridCorrectionString(result)
        ChangeFonts(1, False, False, False, False)

    End Sub

    ''' <summary>
    ''' Clicking a city in the list selects it at once.
    ''' </summary>
    Private Sub LstCity_Click(sender As Object, e As EventArgs) Handles lstCity.Click
        SelectCity()
    End Sub

    Private Sub CmdLookupStreets_Click(sender As Object, e As EventArgs) Handles cmdLookupStreets.Click
        DoLookupStreets()
    End Sub

End Class
