' Runs screens 6 to 11 of the sort wizard on one form, using the screen state it shares with the
' other sort forms: screenInProgression, currentlyShowing, lastSortMovement and globalJwizCancel.
' Next checks, stores and advances the screen through GetScreenNum, handing on to
' FormSortSummaryScreen past 11; Back steps down and returns to the previous page below 6. Beside
' the page handling, the form keeps the customs article list in memory and offers save dialogs for
' the Mail.dat and manifest file paths.
Option Strict Off
Option Explicit On
''' <summary>
''' The sort wizard's electronic files form (screens 6 to 11: move update and service type codes,
''' Mail.dat IDs, shipping services parties, customs, importer, articles): its page handling and
''' the members that JWiz_modSortControls calls on it. Screens are shown, checked, read and
''' refilled by ShowScreen, CheckValues, GrabInfoFormSortElectronicFilesStuff and LoadPrevValues,
''' as on FormSortation and FormSortSummaryScreen.
''' </summary>
Partial Friend Class FormSortElectronicFiles

    Public Sub New()
        InitializeComponent()
        ' The list is created here, so PackageContents never returns Nothing and starts empty for
        ' each new form.
        _PackageContents = New List(Of ParcelContent)
    End Sub

    ''' <summary>
    ''' The articles of a package needing a customs form (screen 11).
    ''' </summary>
    Public ReadOnly Property PackageContents As List(Of ParcelContent)
        Get
            Return _PackageContents
        End Get
    End Property

#Region "Page"
    Private Sub FormSortElectronicFiles_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Me.Size = New Size(500, 450)
        UpdateCaptions(Me)
        Me.Text = If(String.IsNullOrWhiteSpace(globalOverrideCaption), HeaderStepText(6), globalOverrideCaption)
    End Sub

    Private Sub FormSortElectronicFiles_VisibleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.VisibleChanged
        If Not Me.Visible Then Return
        ' Each showing sets the cancel flag; only the Next-past-11 and Back-below-6 paths clear it
        ' before closing, so any other close of the page counts as a cancel.
        globalJwizCancel = True
        currentlyShowing = ShowScreen(Me, screenInProgression)
    End Sub

    Private Sub CmdNext_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdNext.Click
        ' A non-empty message keeps the current screen and leaves the job values untouched; values
        ' are read only after they pass.
        Dim errMsg As String = CheckValues(Me, currentlyShowing)
        If errMsg <> "" Then
            SetErrorInstruction(Me, errMsg)
            Return
        End If
        GrabInfoFormSortElectronicFilesStuff(Me, currentlyShowing)

        ' For example, moving on from screen 11 gives 12, which is past this form's range and
        ' opens the summary page.
        screenInProgression = GetScreenNum(1, screenInProgression, currentlyShowing)
        lastSortMovement = 1
        If screenInProgression > 11 Then
            AddNextForm(New FormSortSummaryScreen)
            MoveNextForm()
            ' The page is queued and moved to first, then the flag is cleared just before Close so
            ' this close is not taken as a cancel.
            globalJwizCancel = False
            Me.Close()
        Else
            currentlyShowing = ShowScreen(Me, screenInProgression)
        End If
    End Sub

    Private Sub CmdBack_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdBack.Click
        screenInProgression = GetScreenNum(-1, screenInProgression, currentlyShowing)
        lastSortMovement = -1
        ' Screens below 6 belong to FormSortation.
        If screenInProgression < 6 Then
            MovePreviousForm()
            globalJwizCancel = False
            Me.Close()
        Else
            currentlyShowing = ShowScreen(Me, screenInProgression)
        End If
    End Sub

    Private Sub CmdCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdCancel.Click
        ' When the user declines the cancel, the flag becomes False and the form stays open.
        globalJwizCancel = CancelWizard()
        If globalJwizCancel Then Me.Close()
    End Sub

    Private Sub PicBack_Click(ByVal sender As Object, ByVal e As EventArgs) Handles picBack.Click
        SetInformationInstruction(Me, currentlyShowing)
    End Sub
#End Region

    Private Sub ChkESInsurance_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkESInsurance.CheckedChanged
        txtInsuranceValue.Enabled = chkESInsurance.Checked
    End Sub

    ''' <summary>
    ''' The importer's reference is asked only when a reference type is chosen.
    ''' </summary>
    Public Sub ChangeImporterType()
        ' Index 0 stands for no reference type; the text is emptied then so a reference typed
        ' earlier is not kept.
        txtImportersReference.Enabled = cmbImportersReferenceType.SelectedIndex > 0
        If Not txtImportersReference.Enabled Then txtImportersReference.Text = String.Empty
    End Sub

    Private Sub CmbImportersReferenceType_SelectionChangeCommitted(ByVal sender As Object, ByVal e As EventArgs) Handles cmbImportersReferenceType.SelectionChangeCommitted
        ChangeImporterType()
    End Sub

    ''' <summary>
    ''' Lists the package's articles.
    ''' </summary>
    Public Sub PopulateArticleList()
        lstItems.Items.Clear()
        For Each article As ParcelContent In PackageContents
            lstItems.Items.Add(article.ToString)
        Next
    End Sub

    Private Sub CmdAddItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAddItem.Click
        ' Value and weight go through GetAnyDouble; the entry fields are emptied afterwards, ready
        ' for the next article.
        PackageContents.Add(New ParcelContent With {
            .CustomsCategoryArticle = Trim(txtCustomsCategoryArticle.Text),
            .CustomsDescription = Trim(txtCustomsDescription.Text),
            .Value = GetAnyDouble(txtArticleValue.Text),
            .Ounces = GetAnyDouble(txtArticleWeight.Text)})
        PopulateArticleList()
        txtCustomsCategoryArticle.Text = String.Empty
        txtCustomsDescription.Text = String.Empty
        txtArticleValue.Text = String.Empty
        txtArticleWeight.Text = String.Empty
    End Sub

    Private Sub CmdRemoveItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdRemoveItem.Click
        If lstItems.SelectedIndex < 0 Then Return
        ' List positions match PackageContents because PopulateArticleList rebuilds the list in
        ' the same order; nothing happens without a selection.
        PackageContents.RemoveAt(lstItems.SelectedIndex)
        PopulateArticleList()
    End Sub

    Private Sub CmdMailDatBrowse_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdMailDatBrowse.Click
        BrowseForFile(txtBrowseMailDat, "(*.zip)|*.zip")
    End Sub

    Private Sub CmdSSFBrowse_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdSSFBrowse.Click
        BrowseForFile(txtBrowseSSF, "(*.manifest)|*.manifest")
    End Sub

    Private Sub BrowseForFile(ByVal box As TextBox, ByVal filter As String)
        ' A save dialog lets the user name a file that does not exist yet; it opens at the folder
        ' and name already in the box, and Cancel leaves the box as it was.
        Using saveDialog As New SaveFileDialog
            saveDialog.Filter = filter
            saveDialog.InitialDirectory = StripFileName(box.Text)
            saveDialog.FileName = StripPathName(box.Text)
            If saveDialog.ShowDialog(Me) = DialogResult.OK Then box.Text = saveDialog.FileName
        End Using
    End Sub
End Class
