' Wizard page "genderize names", shown from JWiz_modOCX (FormStart and FormSelectWizardOptions
' call its SetDefaults), over GenderOptions; the prefixes follow the program's own genderization form.
Option Strict Off
Option Explicit On
''' <summary>
''' Edits the genderization options of the current job as one modal wizard step. DoPart resets
''' wizProceed, shows the form and returns that flag, which only a validated Next sets to True. On
''' load, the page fills the column list and copies the current job's GenderOptions into the
''' controls. FormToOptions copies them back: Next uses it for the current job, and SetDefaults uses
''' it for every job. Back, Cancel and closing the window leave the options untouched.
''' </summary>
Friend Class FormGenderize
    Inherits System.Windows.Forms.Form

    Private wizProceed As Boolean

    Public Function DoPart() As Boolean
        ' The reset makes any close other than Next, including the window's close box, report
        ' False.
        wizProceed = False
        Me.ShowDialog()
        Return wizProceed
    End Function

    ''' <summary>
    ''' Puts the default prefixes and language choice on the page and into every job's options.
    ''' </summary>
    Public Sub SetDefaults()
        _txtEnglish_0.Text = "Mr."
        _txtEnglish_1.Text = "Ms."
        _txtEnglish_2.Text = ""
        _txtEnglish_3.Text = ""
        _txtFrench_0.Text = "M."
        _txtFrench_1.Text = "Mme."
        _txtFrench_2.Text = ""
        _txtFrench_3.Text = ""
        optAutomatic.Checked = True
        txtUpdateCol.Text = ""
        ' Each job gets the control values as they stand, including whatever column text cmbColumn
        ' holds at that moment. Entries that are Nothing are skipped.
        For Each job As JobFlowClass In JobFlow
            If job IsNot Nothing Then FormToOptions(job.genderOption)
        Next
    End Sub

    Private Sub FormToOptions(ByVal g As GenderOptions)
        g.columntoGenderize = cmbColumn.Text
        g.columnUpdatedWithValue = txtUpdateCol.Text
        g.allEnglish = optEnglish.Checked
        g.allFrench = optFrench.Checked
        g.basedonAddress = optAutomatic.Checked
        g.englishMasculin = _txtEnglish_0.Text
        g.englishFeminine = _txtEnglish_1.Text
        g.englishAndrogynous = _txtEnglish_2.Text
        g.englishNoMatch = _txtEnglish_3.Text
        g.frenchMasculin = _txtFrench_0.Text
        g.frenchFeminine = _txtFrench_1.Text
        g.frenchAndrogynous = _txtFrench_2.Text
        g.frenchNoMatch = _txtFrench_3.Text
    End Sub

    Private Sub FormGenderize_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim g As GenderOptions = JobFlow(JobNumber).genderOption
        cmbColumn.Items.Clear()
        ' The four fixed name fields come first, then the job's own unmapped fields, added as they
        ' are.
        For Each field As String In New String() {"FNAM", "NAME1", "NAME2", "NAME3"}
            cmbColumn.Items.Add(field)
        Next
        For Each field As String In JobFlow(JobNumber).nonMappedFields
            cmbColumn.Items.Add(field)
        Next
        cmbColumn.Text = g.columntoGenderize
        txtUpdateCol.Text = g.columnUpdatedWithValue
        optEnglish.Checked = g.allEnglish
        optFrench.Checked = g.allFrench
        optAutomatic.Checked = g.basedonAddress
        _txtEnglish_0.Text = g.englishMasculin
        _txtEnglish_1.Text = g.englishFeminine
        _txtEnglish_2.Text = g.englishAndrogynous
        _txtEnglish_3.Text = g.englishNoMatch
        _txtFrench_0.Text = g.frenchMasculin
        _txtFrench_1.Text = g.frenchFeminine
        _txtFrench_2.Text = g.frenchAndrogynous
        _txtFrench_3.Text = g.frenchNoMatch
    End Sub

    Private Sub FormGenderize_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        UpdateCaptions(Me)
    End Sub

    Private Sub CmdBack_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdBack.Click
        wizProceed = False
        Me.Close()
    End Sub

    Private Sub CmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        ' When CancelWizard returns False, the page stays open and nothing changes.
        If CancelWizard() Then
            wizProceed = False
            Me.Close()
        End If
    End Sub

    Private Sub CmdNext_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdNext.Click
        ' Trim makes a blank-only entry fail too, and Exit Sub keeps the dialog open with the
        ' job's options unchanged.
        If Trim(cmbColumn.Text) = "" Then
            MsgBox(Lt("Please select the column to genderize."), MsgBoxStyle.Exclamation, Lt("Genderize"))
            Exit Sub
        End If
        If Trim(txtUpdateCol.Text) = "" Then
            MsgBox(Lt("Please enter the column to update."), MsgBoxStyle.Exclamation, Lt("Genderize"))
            Exit Sub
        End If
        ' The options are written only after both checks pass, so an invalid page never reaches
        ' the job.
        FormToOptions(JobFlow(JobNumber).genderOption)
        wizProceed = True
        Me.Close()
    End Sub
End Class
