' Shows a modal dialog for the US address-correction settings and reports whether the user
' accepted it. ShowCorrectionOptions copies the shared ImpFile.USCorrectionOptions values into the
' controls, fills the customer list and opens the dialog. The Activated handler can then disable
' walk sequencing. On OK, each choice is saved through the Save helpers, written back to the
' shared options, and the selected customer is stored on ImpFile.company. The cancelled field
' links the click handlers to the caller's return value.
Option Compare Text
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Drawing.Printing
Friend Class FormUSCorrectOptions
	Inherits System.Windows.Forms.Form


	Public cancelled As Boolean

    ''' <summary>
    ''' Sets cancelled to True before showing, so any close other than OK returns Cancel, including
    ''' the Cancel button or the window's close box. ShowDialog blocks until the form closes, and
    ''' only then is the result read.
    ''' </summary>
    Public Function ShowCorrectionOptions(ByRef parent As Form, hasTwoLines As Boolean) As Windows.Forms.DialogResult
        cancelled = True

        optUpperLowerCase.Checked = ImpFile.USCorrectionOptions.Upper_lower_case

        If ImpFile.USCorrectionOptions.Lengthen_address Then
            optLengthen.Checked = True
        Else
            optShorten.Checked = True
        End If

        If ImpFile.USCorrectionOptions.Force_one_line Then
            optForce1Line.Checked = True
        ElseIf ImpFile.USCorrectionOptions.Two_line_output Then
            opt2Line.Checked = True
        Else
            optNoPreference.Checked = True
        End If

        chkWalkSequence.Checked = ImpFile.USCorrectionOptions.Do_walk_sequence

        CustomerInformation()
        ' if two lines, disable the one line radio button, else enable it
        If Not (hasTwoLines = True) Then
            optForce1Line.Enabled = True
        Else
            ' With two input lines, force-one-line is unchecked and disabled. If it was the saved
            ' choice, none of the three line radios stays checked, and OK falls to the final Else
            ' branch and stores two-line output.
            optForce1Line.Checked = False
            optForce1Line.Enabled = False
        End If

        If parent IsNot Nothing Then
            Me.ShowDialog(parent)
        Else
            Me.ShowDialog()
        End If
        If cancelled Then
            Return DialogResult.Cancel
        Else
            Return DialogResult.OK
        End If
    End Function

    Private Sub CmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        Me.Close()

    End Sub

    Public Sub CmdOk_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
        Dim strSaveString As String


        ' Makes the shorten state explicit when neither radio is set. The value saved and stored
        ' comes from optLengthen in either case.
        If (optShorten.Checked = False) AndAlso (optLengthen.Checked = False) Then
            optShorten.Checked = True
        End If

        strSaveString = "UpperLowerCase"
        Call SaveUSCorrectionOptionBoolean(strSaveString, optUpperLowerCase.Checked)
        ImpFile.USCorrectionOptions.Upper_lower_case = optUpperLowerCase.Checked

        strSaveString = "LengthenAddress"
        Call SaveUSCorrectionOptionBoolean(strSaveString, optLengthen.Checked)
        ImpFile.USCorrectionOptions.Lengthen_address = optLengthen.Checked

        strSaveString = "DoWalkSequence"
        Call SaveUSCorrectionOptionBoolean(strSaveString, chkWalkSequence.Checked)
        ImpFile.USCorrectionOptions.Do_walk_sequence = chkWalkSequence.Checked

        ' TwoLine is stored as one code: 0 for no preference, 1 for two-line, 2 for force one
        ' line. The two booleans are set so that at most one is True.
        If optNoPreference.Checked Then
            strSaveString = "TwoLine"
            Call SaveUSCorrectionOption(strSaveString, 0)
            ImpFile.USCorrectionOptions.Force_one_line = False
            ImpFile.USCorrectionOptions.Two_line_output = False
        ElseIf opt2Line.Checked Then
            strSaveString = "TwoLine"
            Call SaveUSCorrectionOption(strSaveString, 1)
            ImpFile.USCorrectionOptions.Force_one_line = False
            ImpFile.USCorrectionOptions.Two_line_output = True
        ElseIf optForce1Line.Checked Then
            strSaveString = "TwoLine"
            Call SaveUSCorrectionOption(strSaveString, 2)
            ImpFile.USCorrectionOptions.Force_one_line = True
            ImpFile.USCorrectionOptions.Two_line_output = False
        Else
            strSaveString = "TwoLine"
            Call SaveUSCorrectionOption(strSaveString, 1)
            ImpFile.USCorrectionOptions.Force_one_line = False
            ImpFile.USCorrectionOptions.Two_line_output = True
        End If

        SetMainCaption("Correction Options Set")
        ImpFile.CorrectionDate = Now
        ' The customer name is copied only when a company object exists and a combo item is
        ' selected. SetRecordSet(-1) follows the name change.
        If ImpFile.company IsNot Nothing And cmbCustomer.SelectedIndex >= 0 Then
            ImpFile.company.CustomerName = cmbCustomer.Items(cmbCustomer.SelectedIndex).ToString
            ImpFile.company.SetRecordSet(-1)
        End If
        ' Clearing cancelled just before Close is what makes ShowCorrectionOptions return OK.
        cancelled = False
        Me.Close()
    End Sub

	''' <summary>
	''' Runs on every activation, so it overrides the value ShowCorrectionOptions loaded. Walk
	''' sequencing stays enabled only when VerifyProductSub(68) passes and GetAutoSave returns "1".
	''' Otherwise the box is cleared and disabled, so OK saves DoWalkSequence as False.
	''' </summary>
	Private Sub FrmUSCorrectOptions_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Activated
        If Not Subscription.VerifyProductSub(68) Then
            lblInstructions.Text = Lt("Select your options for correction") & System.Environment.NewLine & Lt("[* indicates USPS preference]") & System.Environment.NewLine & Lt("No subscription for walk sequencing")
            chkWalkSequence.Enabled = False
            chkWalkSequence.Checked = False
        ElseIf GetAutoSave <> "1" Then
            lblInstructions.Text = Lt("Select your options for correction") & System.Environment.NewLine & Lt("[* indicates USPS preference]") & System.Environment.NewLine & Lt("Walk sequencing requires autosave")
            chkWalkSequence.Enabled = False
            chkWalkSequence.Checked = False
        Else
            lblInstructions.Text = Lt("Select your options for correction") & System.Environment.NewLine & Lt("[* indicates USPS preference]")
            chkWalkSequence.Enabled = True
        End If

	End Sub

	Private Sub FrmUSCorrectOptions_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		UpdateCaptions(Me)
	End Sub

    ''' <summary>
    ''' Fills the combo and then selects the item whose text equals the current customer name.
    ''' Option Compare Text makes that match case-insensitive, and if several items match, the last
    ''' one stays selected.
    ''' </summary>
    Private Sub CustomerInformation()
        'Customer information
        Customer.FillComboBoxCompanyAndCustomerAndSet(cmbCustomer, (ImpFile.company.CustomerName), True)
        Dim II As Integer

        If StringInObjectComboBox(cmbCustomer, ImpFile.company.CustomerName) Then
            For II = 0 To cmbCustomer.Items.Count - 1
                If cmbCustomer.Items(II).ToString = ImpFile.company.CustomerName Then
                    cmbCustomer.SelectedIndex = II
                End If
            Next
        End If
    End Sub
End Class
