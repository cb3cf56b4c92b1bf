''' <summary>
''' Keeps one cached instance of each wizard form and hands it out on demand, building a new one
''' once the old one has been disposed. Each GetForm accessor checks its private field for Nothing
''' or IsDisposed, constructs a fresh form in that case, and otherwise returns the same object, so
''' repeated calls share one window and its state until it is closed. IsFormOpen looks a form up by
''' name in Application.OpenForms. CloseForm hides, closes and disposes a form and clears the
''' caller's variable, after which the matching accessor builds a new instance on its next call.
''' </summary>
Module modFormControlJWizUS

    ''' <summary>
    ''' Each field holds the current instance for one form type and is read and written only by its
    ''' accessor below; after CloseForm it can still point to a disposed form, which the accessors
    ''' detect through IsDisposed.
    ''' </summary>
    Private _FormComplete As FormComplete
    Private _FormCorrectionValidation As FormCorrectionValidation
    Private _FormDupeSelectKillFile As FormDupeSelectKillFile
    Private _FormDuplicates As FormDuplicates
    Private _FormExport As FormExport
    Private _FormExtras As FormExtras
    Private _FormFilterMailing As FormFilterMailing
    ''' <summary>
    ''' The field and accessor names drop the 2 of the type held here, as _FormHTMLReport does for
    ''' FormHTMLReport2; _FormGetFixedLength is a separate form with its own field.
    ''' </summary>
    Private _FormFixedLength As FormFixedLength2
    Private _FormGetFixedLength As FormGetFixedLength
    Private _FormGenderize As FormGenderize
    Private _FormHTMLReport As FormHTMLReport2
    Private _FormJobNameDate As FormJobNameDate
    Private _FormLabels As FormLabels
    Private _FormMoreThanOneTable As FormMoreThanOneTable
    Private _FormNCOAUS As FormNCOAUS
    Private _FormOpenFile As FormOpenFile
    Private _FormPrintReports As FormPrintReports
    Private _FormPrompt As FormPrompt
    Private _FormSaveJob As FormSaveJob
    Private _FormSelectFields As FormSelectFields
    Private _FormSelectTextFormat As FormSelectTextFormat
    Private _FormSortation As FormSortation
    Private _FormSortElectronicFiles As FormSortElectronicFiles
    Private _FormSortSummaryScreen As FormSortSummaryScreen
    Private _FormStart As FormStart
    Private _FormUpperLower As FormUpperLower
    Private _FormYesNoApplyToAll As FormYesNoApplyToAll

    ''' <summary>
    ''' Matches on Name rather than on reference, so any open form with the same Name counts, even a
    ''' different instance; Nothing gives False without scanning the open forms.
    ''' </summary>
    Public Function IsFormOpen(ByVal frm As Form) As Boolean
        If frm Is Nothing Then
            Return False
        End If
        Dim formCount As Integer = 0
        ' Every match is counted, so two open forms sharing a name give a count of 2, which still
        ' yields True.
        For Each f As Form In Application.OpenForms
            If f.Name = frm.Name Then
                formCount += 1
            End If
        Next
        Return IIf(formCount > 0, True, False)
    End Function

    ''' <summary>
    ''' Setting the ByRef parameter to Nothing clears only the variable the caller passed; if that
    ''' was not this module's field, the field keeps the disposed form, and the IsDisposed checks in
    ''' the accessors make up for that.
    ''' </summary>
    Public Sub CloseForm(ByRef frm As Form)
        ' A second call on the same variable finds it already Nothing and does nothing.
        If frm Is Nothing Then
            Return
        End If
        frm.Hide()
        frm.Close()
        frm.Dispose()
        frm = Nothing
    End Sub

    ''' <summary>
    ''' Traced: the first call creates the form and later calls return that same object; after
    ''' CloseForm(GetFormComplete()) the field still holds it, but IsDisposed is True, so the next
    ''' call builds a new form.
    ''' </summary>
    Public Function GetFormComplete() As FormComplete
        ' OrElse stops before IsDisposed when the field is Nothing, so the first call never
        ' touches a null reference.
        If _FormComplete Is Nothing OrElse _FormComplete.IsDisposed Then
            _FormComplete = New FormComplete
        End If
        Return _FormComplete
    End Function

    Public Function GetFormExtras() As FormExtras
        If _FormExtras Is Nothing OrElse _FormExtras.IsDisposed Then
            _FormExtras = New FormExtras
        End If
        Return _FormExtras
    End Function

    Public Function GetFormOpenFile() As FormOpenFile
        If _FormOpenFile Is Nothing OrElse _FormOpenFile.IsDisposed Then
            _FormOpenFile = New FormOpenFile
        End If
        Return _FormOpenFile
    End Function

    Public Function GetFormSaveJob() As FormSaveJob
        If _FormSaveJob Is Nothing OrElse _FormSaveJob.IsDisposed Then
            _FormSaveJob = New FormSaveJob
        End If
        Return _FormSaveJob
    End Function

    Public Function GetFormSortation() As FormSortation
        If _FormSortation Is Nothing OrElse _FormSortation.IsDisposed Then
            _FormSortation = New FormSortation
        End If
        Return _FormSortation
    End Function

    Public Function GetFormPrompt() As FormPrompt
        If _FormPrompt Is Nothing OrElse _FormPrompt.IsDisposed Then
            _FormPrompt = New FormPrompt
        End If
        Return _FormPrompt
    End Function

    Public Function GetFormGenderize() As FormGenderize
        If _FormGenderize Is Nothing OrElse _FormGenderize.IsDisposed Then
            _FormGenderize = New FormGenderize
        End If
        Return _FormGenderize
    End Function

    Public Function GetFormSelectTextFormat() As FormSelectTextFormat
        If _FormSelectTextFormat Is Nothing OrElse _FormSelectTextFormat.IsDisposed Then
            _FormSelectTextFormat = New FormSelectTextFormat
        End If
        Return _FormSelectTextFormat
    End Function

    Public Function GetFormJobNameDate() As FormJobNameDate
        If _FormJobNameDate Is Nothing OrElse _FormJobNameDate.IsDisposed Then
            _FormJobNameDate = New FormJobNameDate
        End If
        Return _FormJobNameDate
    End Function

    Public Function GetFormSelectFields() As FormSelectFields
        If _FormSelectFields Is Nothing OrElse _FormSelectFields.IsDisposed Then
            _FormSelectFields = New FormSelectFields
        End If
        Return _FormSelectFields
    End Function

    ''' <summary>
    ''' Same pattern as the others: anything set on this form by one caller is still there for the
    ''' next caller until the form is disposed.
    ''' </summary>
    Public Function GetFormSortElectronicFiles() As FormSortElectronicFiles
        If _FormSortElectronicFiles Is Nothing OrElse _FormSortElectronicFiles.IsDisposed Then
            _FormSortElectronicFiles = New FormSortElectronicFiles
        End If
        Return _FormSortElectronicFiles
    End Function

    Public Function GetFormSortSummaryScreen() As FormSortSummaryScreen
        If _FormSortSummaryScreen Is Nothing OrElse _FormSortSummaryScreen.IsDisposed Then
            _FormSortSummaryScreen = New FormSortSummaryScreen
        End If
        Return _FormSortSummaryScreen
    End Function

    Public Function GetFormCorrectionValidation() As FormCorrectionValidation
        If _FormCorrectionValidation Is Nothing OrElse _FormCorrectionValidation.IsDisposed Then
            _FormCorrectionValidation = New FormCorrectionValidation
        End If
        Return _FormCorrectionValidation
    End Function

    Public Function GetFormNCOAUS() As FormNCOAUS
        If _FormNCOAUS Is Nothing OrElse _FormNCOAUS.IsDisposed Then
            _FormNCOAUS = New FormNCOAUS
        End If
        Return _FormNCOAUS
    End Function

    Public Function GetFormFixedLength() As FormFixedLength2
        If _FormFixedLength Is Nothing OrElse _FormFixedLength.IsDisposed Then
            _FormFixedLength = New FormFixedLength2
        End If
        Return _FormFixedLength
    End Function

    Public Function GetFormGetFixedLength() As FormGetFixedLength
        If _FormGetFixedLength Is Nothing OrElse _FormGetFixedLength.IsDisposed Then
            _FormGetFixedLength = New FormGetFixedLength
        End If
        Return _FormGetFixedLength
    End Function

    Public Function GetFormMoreThanOneTable() As FormMoreThanOneTable
        If _FormMoreThanOneTable Is Nothing OrElse _FormMoreThanOneTable.IsDisposed Then
            _FormMoreThanOneTable = New FormMoreThanOneTable
        End If
        Return _FormMoreThanOneTable
    End Function

    ''' <summary>
    ''' A new instance is built only here, so a caller that keeps an old reference after this
    ''' returns a new form ends up holding a disposed object.
    ''' </summary>
    Public Function GetFormDupeSelectKillFile() As FormDupeSelectKillFile
        If _FormDupeSelectKillFile Is Nothing OrElse _FormDupeSelectKillFile.IsDisposed Then
            _FormDupeSelectKillFile = New FormDupeSelectKillFile
        End If
        Return _FormDupeSelectKillFile
    End Function

    Public Function GetFormDuplicates() As FormDuplicates
        If _FormDuplicates Is Nothing OrElse _FormDuplicates.IsDisposed Then
            _FormDuplicates = New FormDuplicates
        End If
        Return _FormDuplicates
    End Function

    Public Function GetFormExport() As FormExport
        If _FormExport Is Nothing OrElse _FormExport.IsDisposed Then
            ' Unlike the other accessors, this one passes 0 to the constructor, so every
            ' FormExport cached here is built with that argument.
            _FormExport = New FormExport(0)
        End If
        Return _FormExport
    End Function

    Public Function GetFormFilterMailing() As FormFilterMailing
        If _FormFilterMailing Is Nothing OrElse _FormFilterMailing.IsDisposed Then
            _FormFilterMailing = New FormFilterMailing
        End If
        Return _FormFilterMailing
    End Function

    Public Function GetFormUpperLower() As FormUpperLower
        If _FormUpperLower Is Nothing OrElse _FormUpperLower.IsDisposed Then
            _FormUpperLower = New FormUpperLower
        End If
        Return _FormUpperLower
    End Function

    Public Function GetFormPrintReports() As FormPrintReports
        If _FormPrintReports Is Nothing OrElse _FormPrintReports.IsDisposed Then
            _FormPrintReports = New FormPrintReports
        End If
        Return _FormPrintReports
    End Function

    Public Function GetFormLabels() As FormLabels
        If _FormLabels Is Nothing OrElse _FormLabels.IsDisposed Then
            _FormLabels = New FormLabels
        End If
        Return _FormLabels
    End Function

    Public Function GetFormStart() As FormStart
        If _FormStart Is Nothing OrElse _FormStart.IsDisposed Then
            _FormStart = New FormStart
        End If
        Return _FormStart
    End Function

    ''' <summary>
    ''' Because the instance is shared, a form shown again after Hide but before disposal keeps the
    ''' previous answer's state.
    ''' </summary>
    Public Function GetFormYesNoApplyToAll() As FormYesNoApplyToAll
        If _FormYesNoApplyToAll Is Nothing OrElse _FormYesNoApplyToAll.IsDisposed Then
            _FormYesNoApplyToAll = New FormYesNoApplyToAll
        End If
        Return _FormYesNoApplyToAll
    End Function

    ''' <summary>
    ''' Returns FormHTMLReport2 although the accessor's name has no 2.
    ''' </summary>
    Public Function GetFormHTMLReport() As FormHTMLReport2
        If _FormHTMLReport Is Nothing OrElse _FormHTMLReport.IsDisposed Then
            _FormHTMLReport = New FormHTMLReport2
        End If
        Return _FormHTMLReport
    End Function
End Module
