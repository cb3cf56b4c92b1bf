' Hands out forms through lazily created, cached instances, with one private field per form type,
' so repeated requests reuse the same window while it is alive. Each GetForm function builds a new
' instance when its field is Nothing or the cached form has been disposed, which is how a closed
' form gets replaced on the next request. IsFormOpen looks a form up among the application's open
' forms by Name, and CloseForm disposes a form and clears the caller's variable. Option Compare
' Text makes the string comparisons in this module, including the Name match, case-insensitive.
Option Compare Text

Module modFormControl

    ''' <summary>
    ''' Returns True when any open form shares frm's Name, so a different instance of the same form,
    ''' or another form given the same Name, also counts. A Nothing argument gives False without
    ''' reading the open-forms collection.
    ''' </summary>
    Public Function IsFormOpen(ByVal frm As Form) As Boolean
        If frm Is Nothing Then
            Return False
        End If

        Dim openForms As FormCollection = Application.OpenForms()
        Dim cnt As Integer = 0
        For Each f As Form In openForms
            ' Under Option Compare Text, names that differ only in letter case are treated as
            ' equal here.
            If f.Name = frm.Name Then
                cnt += 1
            End If
        Next

        ' The count is only tested against zero, so two matching forms give the same result as
        ' one.
        Return cnt > 0
    End Function

    ''' <summary>
    ''' Because frm is ByRef, the caller's variable is set to Nothing after Dispose. A cached field
    ''' below that pointed at the same form still holds the disposed object, and its getter's
    ''' IsDisposed test then makes a new form on the next call.
    ''' </summary>
    Public Sub CloseForm(ByRef frm As Form)
        If frm IsNot Nothing Then
            frm.Dispose()
            frm = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Cached main menu: it is Nothing until the first GetFormMainMenu call and changes only when
    ''' that function replaces it.
    ''' </summary>
    Private _mainMenu As FormMainMenu2

    ''' <summary>
    ''' Example: the first call creates a form. After the user closes it following Show, WinForms
    ''' disposes it, so the next call returns a new instance. A form closed after ShowDialog is not
    ''' disposed, so the same object comes back with its old state.
    ''' </summary>
    Public Function GetFormMainMenu() As FormMainMenu2
        If _mainMenu Is Nothing OrElse _mainMenu.IsDisposed Then
            _mainMenu = New FormMainMenu2()
        End If
        Return _mainMenu
    End Function

    Private _viewDatabaseSearch As FormViewDatabaseSearch2

    ''' <summary>
    ''' Like the other getters, it only constructs the form; showing it and any setup are left to
    ''' the caller, so state set on an earlier, still-living instance carries over.
    ''' </summary>
    Public Function GetFormViewDatabaseSearch() As FormViewDatabaseSearch2
        If _viewDatabaseSearch Is Nothing OrElse _viewDatabaseSearch.IsDisposed Then
            _viewDatabaseSearch = New FormViewDatabaseSearch2()
        End If
        Return _viewDatabaseSearch
    End Function

    Private _dupesPriority As FormDupesPriority

    Public Function GetFormDupesPriority() As FormDupesPriority

        If _dupesPriority Is Nothing OrElse _dupesPriority.IsDisposed Then
            _dupesPriority = New FormDupesPriority()
        End If
        Return _dupesPriority
    End Function

    Private _printerSelect As FormPrinterSelect

    Public Function GetFormPrinterSelect() As FormPrinterSelect

        If _printerSelect Is Nothing OrElse _printerSelect.IsDisposed Then
            _printerSelect = New FormPrinterSelect()
        End If
        Return _printerSelect
    End Function

    Private _showPrinter As FormShowPrinter2

    Public Function GetFormShowPrinter() As FormShowPrinter2

        If _showPrinter Is Nothing OrElse _showPrinter.IsDisposed Then
            _showPrinter = New FormShowPrinter2()
        End If
        Return _showPrinter
    End Function

    Private _volumeSummary As FormVolumeSummary2

    Public Function GetFormVolumeSummary() As FormVolumeSummary2

        If _volumeSummary Is Nothing OrElse _volumeSummary.IsDisposed Then
            _volumeSummary = New FormVolumeSummary2()
        End If
        Return _volumeSummary
    End Function

    Private _machineableMailPrep As FormMachineableMailPrep2

    Public Function GetFormMachineableMailPrep() As FormMachineableMailPrep2

        If _machineableMailPrep Is Nothing OrElse _machineableMailPrep.IsDisposed Then
            _machineableMailPrep = New FormMachineableMailPrep2()
        End If
        Return _machineableMailPrep
    End Function

    Private _officeOfDeposit As FormOfficeOfDeposit2

    Public Function GetFormOfficeOfDeposit() As FormOfficeOfDeposit2

        If _officeOfDeposit Is Nothing OrElse _officeOfDeposit.IsDisposed Then
            _officeOfDeposit = New FormOfficeOfDeposit2()
        End If
        Return _officeOfDeposit
    End Function

    Private _fixedLength As FormFixedLength2

    Public Function GetFormFixedLength() As FormFixedLength2

        If _fixedLength Is Nothing OrElse _fixedLength.IsDisposed Then
            _fixedLength = New FormFixedLength2()
        End If
        Return _fixedLength
    End Function

    Private _demographicData As FormDemographicData2

    Public Function GetFormDemographicData() As FormDemographicData2

        If _demographicData Is Nothing OrElse _demographicData.IsDisposed Then
            _demographicData = New FormDemographicData2()
        End If
        Return _demographicData
    End Function

    Private _demographicAccount As FormDemographicAccount2

    Public Function GetFormDemographicAccount() As FormDemographicAccount2

        If _demographicAccount Is Nothing OrElse _demographicAccount.IsDisposed Then
            _demographicAccount = New FormDemographicAccount2()
        End If
        Return _demographicAccount
    End Function

    Private _generateGAReport As FormGenerateGAReport2

    Public Function GetFormGenerateGAReport() As FormGenerateGAReport2

        If _generateGAReport Is Nothing OrElse _generateGAReport.IsDisposed Then
            _generateGAReport = New FormGenerateGAReport2()
        End If
        Return _generateGAReport
    End Function

    Private _graphicAnalysis As FormGraphicAnalysis2

    Public Function GetFormGraphicAnalysis() As FormGraphicAnalysis2

        If _graphicAnalysis Is Nothing OrElse _graphicAnalysis.IsDisposed Then
            _graphicAnalysis = New FormGraphicAnalysis2()
        End If
        Return _graphicAnalysis
    End Function

    Private _customReportItem As FormCustomReportItem2

    Public Function GetFormCustomReportItem() As FormCustomReportItem2

        If _customReportItem Is Nothing OrElse _customReportItem.IsDisposed Then
            _customReportItem = New FormCustomReportItem2()
        End If
        Return _customReportItem
    End Function

    Private _pctPrint As FormPCTPrint2

    Public Function GetFormPCTPrint() As FormPCTPrint2

        If _pctPrint Is Nothing OrElse _pctPrint.IsDisposed Then
            _pctPrint = New FormPCTPrint2()
        End If
        Return _pctPrint
    End Function

    Private _pctPDF As FormPCTPDF2

    Public Function GetFormPCTPDF() As FormPCTPDF2

        If _pctPDF Is Nothing OrElse _pctPDF.IsDisposed Then
            _pctPDF = New FormPCTPDF2()
        End If
        Return _pctPDF
    End Function

    Private _pctDialog As FormPCTdialog2

    Public Function GetFormPCTDialog() As FormPCTdialog2

        If _pctDialog Is Nothing OrElse _pctDialog.IsDisposed Then
            _pctDialog = New FormPCTdialog2()
        End If
        Return _pctDialog
    End Function

    Private _splitDatabase As FormSplitDatabase2

    Public Function GetFormSplitDatabase() As FormSplitDatabase2

        If _splitDatabase Is Nothing OrElse _splitDatabase.IsDisposed Then
            _splitDatabase = New FormSplitDatabase2()
        End If
        Return _splitDatabase
    End Function
    Private _addNewField As FormAddNewField

    Public Function GetFormAddNewField() As FormAddNewField
        If _addNewField Is Nothing OrElse _addNewField.IsDisposed Then
            _addNewField = New FormAddNewField
        End If
        Return _addNewField
    End Function
    Private _ProgressBar As FormProgressBar

    ''' <summary>
    ''' The progress form is reused while it is undisposed, so a caller that updates it sees
    ''' whatever values the last use left on it.
    ''' </summary>
    Public Function GetFormProgressBar() As FormProgressBar
        If _ProgressBar Is Nothing OrElse _ProgressBar.IsDisposed Then
            _ProgressBar = New FormProgressBar
        End If
        Return _ProgressBar
    End Function
    Private _automation As FormAutomation
    ''' <summary>
    ''' Follows the same pattern as the getters above: a single cached instance, rebuilt only after
    ''' disposal.
    ''' </summary>
    Public Function GetFormAutomation() As FormAutomation
        If _automation Is Nothing OrElse _automation.IsDisposed Then
            _automation = New FormAutomation()
        End If
        Return _automation
    End Function

End Module
