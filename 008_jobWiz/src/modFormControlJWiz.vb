Imports jobWiz.FormStart

''' <summary>
''' Holds one instance of each wizard dialog for the life of the process, so a step reopens the same
''' dialog instead of building a new one. The fields are private to the module, so reach each form
''' only through its getter, which replaces a disposed instance.
''' </summary>
Module modFormControlJWiz

#Region "Form Helpers"
    'Define module level instance of each form 
    Dim _duplicates As FormDuplicates
    Dim _export As FormExport
    Dim _dupeSelectKillFile As FormDupeSelectKillFile
    Dim _selectFields As FormSelectFields
    Dim _filterMailing As FormFilterMailing
    Dim _genderize As FormGenderize
    Dim _upperLower As FormUpperLower
    Dim _demographic As FormDemographic
    Dim _saveJob As FormSaveJob
    Dim _complete As FormComplete
    Dim _geoCode As FormGeoCode
    Dim _ncoa As FormNCOA
    Dim _correctionValidation As FormCorrectionValidation
    Dim _openFile As FormOpenFile
    Dim _jobNameDate As FormJobNameDate
    Dim _start As FormStart
    Dim _yesNoApplyToAll As FormYesNoApplyToAll
    Dim _officeOfDeposit As FormOfficeOfDeposit
    Dim _ncoaChoose As FormNCOAchoose
    Dim _ncoaExport As FormNCOAexport
    Dim _ncoaOptions As FormNCOAoptions
    Dim _ncoaReports As FormNCOAreports
    Dim _getFixedLength As FormGetFixedLength
    Dim _fixedLength As FormFixedLength2
    Dim _extendedExport As FormExtendedExport
    Dim _fixedLengthByLength As FormFixedLengthByLength
    Dim _selectSeedGroup As FormSelectSeedGroup
    Dim _loadJobChoice As FormLoadJobChoice
    Dim _selectWizardOptions As FormSelectWizardOptions

    ''' <summary>
    ''' A form shown with ShowDialog is hidden, not disposed, when it closes. The next call
    ''' therefore returns the same object, with the values its controls last held. A form closed
    ''' after Show, or disposed explicitly, reports IsDisposed and is rebuilt with fresh controls.
    ''' Set-up in a form's constructor runs once per instance, not once per showing. The Nothing
    ''' test must come first; OrElse skips IsDisposed when the field is empty.
    ''' </summary>
    Public Function GetFormDuplicates() As FormDuplicates

        'returns either a reference to an existing FormDuplicates or creates a new one 
        If _duplicates Is Nothing OrElse _duplicates.IsDisposed Then
            _duplicates = New FormDuplicates

        End If

        ' Callers that keep this reference past a dispose hold a dead form. Call the getter again
        ' instead of caching the result.
        Return _duplicates

    End Function
    Public Function GetFormExport() As FormExport

        'returns either a reference to an existing FormExport or creates a new one 
        If _export Is Nothing OrElse _export.IsDisposed Then
            _export = New FormExport

        End If

        Return _export

    End Function
    Public Function GetFormDupeSelectKillFile() As FormDupeSelectKillFile

        'returns either a reference to an existing FormDupeSelectKillFile or creates a new one 
        If _dupeSelectKillFile Is Nothing OrElse _dupeSelectKillFile.IsDisposed Then
            _dupeSelectKillFile = New FormDupeSelectKillFile

        End If

        Return _dupeSelectKillFile

    End Function
    Public Function GetFormSelectFields() As FormSelectFields

        'returns either a reference to an existing FormSelectFields or creates a new one 
        If _selectFields Is Nothing OrElse _selectFields.IsDisposed Then
            _selectFields = New FormSelectFields

        End If

        Return _selectFields

    End Function
    Public Function GetFormFilterMailing() As FormFilterMailing

        'returns either a reference to an existing FormFilterMailing or creates a new one 
        If _filterMailing Is Nothing OrElse _filterMailing.IsDisposed Then
            _filterMailing = New FormFilterMailing

        End If

        Return _filterMailing

    End Function
    Public Function GetFormGenderize() As FormGenderize

        'returns either a reference to an existing FormGenderize or creates a new one 
        If _genderize Is Nothing OrElse _genderize.IsDisposed Then
            _genderize = New FormGenderize

        End If

        Return _genderize

    End Function
    Public Function GetFormUpperLower() As FormUpperLower

        'returns either a reference to an existing FormUpperLower or creates a new one 
        If _upperLower Is Nothing OrElse _upperLower.IsDisposed Then
            _upperLower = New FormUpperLower

        End If

        Return _upperLower

    End Function
    Public Function GetFormDemographic() As FormDemographic

        'returns either a reference to an existing formdemographic or creates a new one 
        If _demographic Is Nothing OrElse _demographic.IsDisposed Then
            _demographic = New FormDemographic

        End If

        Return _demographic

    End Function
    Public Function GetFormSaveJob() As FormSaveJob

        'returns either a reference to an existing formsaveJob or creates a new one 
        If _saveJob Is Nothing OrElse _saveJob.IsDisposed Then
            _saveJob = New FormSaveJob

        End If

        Return _saveJob

    End Function

    Public Function GetFormComplete() As FormComplete

        'returns either a reference to an existing FormComplete or creates a new one 
        If _complete Is Nothing OrElse _complete.IsDisposed Then
            _complete = New FormComplete

        End If

        Return _complete

    End Function
    Public Function GetFormGeoCode() As FormGeoCode

        'returns either a reference to an existing FormGeoCode or creates a new one 
        If _geoCode Is Nothing OrElse _geoCode.IsDisposed Then
            _geoCode = New FormGeoCode

        End If

        Return _geoCode

    End Function

    Public Function GetFormNCOA() As FormNCOA

        'returns either a reference to an existing FormNCOA or creates a new one 
        If _ncoa Is Nothing OrElse _ncoa.IsDisposed Then
            _ncoa = New FormNCOA

        End If

        Return _ncoa

    End Function

    Public Function GetFormCorrectionValidation() As FormCorrectionValidation

        'returns either a reference to an existing FormCorrectionValidation or creates a new one 
        If _correctionValidation Is Nothing OrElse _correctionValidation.IsDisposed Then
            _correctionValidation = New FormCorrectionValidation

        End If

        Return _correctionValidation

    End Function

    Public Function GetFormOpenFile() As FormOpenFile

        'returns either a reference to an existing FormOpenFile or creates a new one 
        If _openFile Is Nothing OrElse _openFile.IsDisposed Then
            _openFile = New FormOpenFile

        End If

        Return _openFile

    End Function

    ''' <summary>
    ''' Execute opens this dialog first when regular or professional mode is set.
    ''' </summary>
    Public Function GetFormJobNameDate() As FormJobNameDate

        'returns either a reference to an existing FormJobNameDate or creates a new one 
        If _jobNameDate Is Nothing OrElse _jobNameDate.IsDisposed Then
            _jobNameDate = New FormJobNameDate

        End If

        Return _jobNameDate

    End Function

    ''' <summary>
    ''' Execute opens this dialog first when neither mode is set. A later Execute in the same
    ''' process gets this same instance unless it was disposed.
    ''' </summary>
    Public Function GetFormStart() As FormStart

        'returns either a reference to an existing FormStart or creates a new one 
        If _start Is Nothing OrElse _start.IsDisposed Then
            ' Forms must be created and used on the UI thread. The first caller's thread becomes
            ' the owner of the instance stored here.
            _start = New FormStart

        End If

        Return _start

    End Function

    Public Function GetFormYesNoApplyToAll() As FormYesNoApplyToAll

        'returns either a reference to an existing FormYesNoApplyToAll or creates a new one 
        If _yesNoApplyToAll Is Nothing OrElse _yesNoApplyToAll.IsDisposed Then
            _yesNoApplyToAll = New FormYesNoApplyToAll

        End If

        Return _yesNoApplyToAll

    End Function

    Public Function GetFormOfficeOfDeposit() As FormOfficeOfDeposit

        'returns either a reference to an existing FormOfficeOfDeposit or creates a new one 
        If _officeOfDeposit Is Nothing OrElse _officeOfDeposit.IsDisposed Then
            _officeOfDeposit = New FormOfficeOfDeposit

        End If

        Return _officeOfDeposit

    End Function

    Public Function GetFormNCOAChoose() As FormNCOAchoose

        'returns either a reference to an existing FormNCOAchoose or creates a new one 
        If _ncoaChoose Is Nothing OrElse _ncoaChoose.IsDisposed Then
            _ncoaChoose = New FormNCOAchoose
        End If
        Return _ncoaChoose
    End Function

    Public Function GetFormNCOAExport() As FormNCOAexport

        'returns either a reference to an existing FormNCOAexport or creates a new one 
        If _ncoaExport Is Nothing OrElse _ncoaExport.IsDisposed Then
            _ncoaExport = New FormNCOAexport
        End If
        Return _ncoaExport
    End Function

    Public Function GetFormNCOAOptions() As FormNCOAoptions

        'returns either a reference to an existing FormNCOAoptions or creates a new one 
        If _ncoaOptions Is Nothing OrElse _ncoaOptions.IsDisposed Then
            _ncoaOptions = New FormNCOAoptions
        End If
        Return _ncoaOptions
    End Function

    Public Function GetFormNCOAReports() As FormNCOAreports

        'returns either a reference to an existing FormNCOAreports or creates a new one 
        If _ncoaReports Is Nothing OrElse _ncoaReports.IsDisposed Then
            _ncoaReports = New FormNCOAreports
        End If
        Return _ncoaReports
    End Function

    ''' <summary>
    ''' This getter and the ones below follow the same rule as those above: a form is rebuilt only
    ''' when it was never made or has been disposed.
    ''' </summary>
    Public Function GetFormGetFixedLength() As FormGetFixedLength
        If _getFixedLength Is Nothing OrElse _getFixedLength.IsDisposed Then
            _getFixedLength = New FormGetFixedLength
        End If
        Return _getFixedLength
    End Function

    Public Function GetFormFixedLength() As FormFixedLength2
        If _fixedLength Is Nothing OrElse _fixedLength.IsDisposed Then
            _fixedLength = New FormFixedLength2
        End If
        Return _fixedLength
    End Function

    Public Function GetFormExtendedExport() As FormExtendedExport
        If _extendedExport Is Nothing OrElse _extendedExport.IsDisposed Then
            _extendedExport = New FormExtendedExport
        End If
        Return _extendedExport
    End Function

    Public Function GetFormFixedLengthByLength() As FormFixedLengthByLength
        If _fixedLengthByLength Is Nothing OrElse _fixedLengthByLength.IsDisposed Then
            _fixedLengthByLength = New FormFixedLengthByLength
        End If
        Return _fixedLengthByLength
    End Function

    Public Function GetFormSelectSeedGroup() As FormSelectSeedGroup
        If _selectSeedGroup Is Nothing OrElse _selectSeedGroup.IsDisposed Then
            _selectSeedGroup = New FormSelectSeedGroup
        End If
        Return _selectSeedGroup
    End Function

    Public Function GetFormLoadJobChoice() As FormLoadJobChoice
        If _loadJobChoice Is Nothing OrElse _loadJobChoice.IsDisposed Then
            _loadJobChoice = New FormLoadJobChoice
        End If
        Return _loadJobChoice
    End Function

    Public Function GetFormSelectWizardOptions() As FormSelectWizardOptions
        If _selectWizardOptions Is Nothing OrElse _selectWizardOptions.IsDisposed Then
            _selectWizardOptions = New FormSelectWizardOptions
        End If
        Return _selectWizardOptions
    End Function

#End Region

End Module
