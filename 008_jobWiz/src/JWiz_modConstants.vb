''' <summary>
''' Holds the shared codes of the job wizard: numeric service kinds, numbered wizard steps, string
''' keys for mail types, language choices, mail sizes, containers, address layouts and export
''' options, and the results a step can complete with. The one function turns a wizard mail type and
''' size into the size key used for pricing. It falls back to "All" whenever the pair has no
''' size-specific price.
''' </summary>
Module JWiz_modConstants

    Public Const JWIZ_CORRECTION As Short = 0
    Public Const JWIZ_SORTATION As Short = 1
    Public Const JWIZ_NCOA As Short = 2
    Public Const JWIZ_GEOCODE As Short = 3

    ''' <summary>
    ''' Steps are numbered from 1 in the order given here, and JWIZ_STEP_TOTAL equals the highest
    ''' step number. A new step needs JWIZ_STEP_TOTAL raised to stay equal to the last step.
    ''' </summary>
    Public Const JWIZ_STEP_SELECTFILE As Short = 1
    Public Const JWIZ_STEP_JOBINFORMATION As Short = 2
    Public Const JWIZ_STEP_MAPPINGFIELDS As Short = 3
    Public Const JWIZ_STEP_CORRECTION As Short = 4
    Public Const JWIZ_STEP_NCOA As Short = 5
    Public Const JWIZ_STEP_SORTATION As Short = 6
    Public Const JWIZ_STEP_EXPORT As Short = 7
    Public Const JWIZ_STEP_TOTAL As Short = 7

    ''' <summary>
    ''' These strings are the mail type keys compared in jobWizardMailSizeToPriceMailSize. A value
    ''' that matches none of them falls through to "All".
    ''' </summary>
    Public Const JWIZ_PUB_LCP As String = "PUBLICATION_LCP"
    Public Const JWIZ_PUB_NDG_OLD As String = "PUBLICATION_NDG"
    Public Const JWIZ_BOOK As String = "BOOK"
    Public Const JWIZ_PUBMAIL_MACHINEABLE As String = "PUBMAIL_MACHINEABLE"
    Public Const JWIZ_LETTERMAIL_MACHINEABLE As String = "LETTERMAIL_MACHINEABLE"
    Public Const JWIZ_ADMAIL_SPECIAL_HANDLING As String = "ADMAIL_SPECIAL_HANDLING"
    Public Const JWIZ_PUB_SPECIAL_HANDLING As String = "PUBLICATION_SPECIAL_HANDLING"
    Public Const JWIZ_PERSONALIZED_SPECIAL_HANDLING As String = "PERSONALIZED_SPECIAL_HANDLING"
    Public Const JWIZ_PERSONALIZED_MACHINEABLE As String = "PERSONALIZED_MACHINEABLE"
    Public Const JWIZ_PUB_DFP As String = "PUBLICATION_DFP"
    Public Const JWIZ_PCT_SPECIAL_HANDLING As String = "PCT_SPECIAL_HANDLING"
    Public Const JWIZ_PCT_MACHINEABLE As String = "PCT_MACHINEABLE"

    Public Const JWIZ_AUTOMATIC As String = "AUTOMATIC"
    Public Const JWIZ_ALL_ENGLISH As String = "ALL_ENGLISH"
    Public Const JWIZ_ALL_FRENCH As String = "ALL_FRENCH"
    Public Const JWIZ_BY_PROVINCE As String = "BY_PROVINCE"
    Public Const JWIZ_BY_INDICATOR As String = "BY_INDICATOR"

    ''' <summary>
    ''' For the machineable and PCT groups only STANDARD and OVERSIZED give a size-specific price
    ''' key. DIMENSIONAL does so only for the two special-handling types, and CARD never does.
    ''' </summary>
    Public Const JWIZ_OVER As String = "OVERSIZED"
    Public Const JWIZ_CARD As String = "CARD"
    Public Const JWIZ_STANDARD As String = "STANDARD"
    Public Const JWIZ_DIMENSIONAL As String = "DIMENSIONAL"

    Public Const JWIZ_LETTERTAINER_OLD As String = "LETTERTAINER"
    Public Const JWIZ_FLAT_TUB_old As String = "FLAT_TUB"
    Public Const JWIZ_FLATTUB As String = "FLATTUB"
    Public Const JWIZ_LETTERFLATAINER As String = "LETTERFLATAINER"

    Public Const JWIZ_SEPARATE_FIELDS As String = "SEPARATE_FIELDS"
    Public Const JWIZ_CITY_PROV As String = "CITY_PROV"
    Public Const JWIZ_ONE_FIELD As String = "ONE_FIELD"

    Public Const JWIZ_MONOTAINER As String = "MONOTAINER"
    Public Const JWIZ_PALLET As String = "PALLET"

    Public Const JWIZ_EXPORT_ADD_ADDRESS_COMPONENTS As String = "EXPORT_ADD_ADDRESS_COMPONENTS"
    Public Const JWIZ_EXPORT_ADD_STATUS As String = "EXPORT_ADD_STATUS"
    Public Const JWIZ_EXPORT_COLUMN_HEADER As String = "EXPORT_COLUMN_HEADER"
    Public Const JWIZ_CA_EXPORT_CORRECTION_FIELDS As String = "CA_EXPORT_CORRECTION_FIELDS"
    Public Const JWIZ_CA_DO_NOT_EXPAND_FIELDS As String = "DONT_EXPAND_FIELDS"

    ''' <summary>
    ''' A wizard step can end with one of these four results. The values 0 to 3 are distinct, so a
    ''' caller can select on them.
    ''' </summary>
    Public Const JWIZ_COMPLETE_BACK As Short = 0
    Public Const JWIZ_COMPLETE_CONTINUE As Short = 1
    Public Const JWIZ_COMPLETE_SAVE As Short = 2
    Public Const JWIZ_COMPLETE_FINISH As Short = 3

    Public Function jobWizardMailSizeToPriceMailSize(ByRef mailType As String, ByRef mailSize As String) As String
        ' Preset to "All", so any mail type or size not matched below returns the catch-all price
        ' size. A CARD size or an unknown mail type are examples.
        jobWizardMailSizeToPriceMailSize = "All"
        Select Case mailType
            ' Special-handling admail and personalized mail keep their own size for STANDARD,
            ' OVERSIZED and DIMENSIONAL. For example, (ADMAIL_SPECIAL_HANDLING, DIMENSIONAL)
            ' returns "DIMENSIONAL".
            Case JWIZ_ADMAIL_SPECIAL_HANDLING, JWIZ_PERSONALIZED_SPECIAL_HANDLING
                Select Case mailSize
                    Case JWIZ_STANDARD
                        jobWizardMailSizeToPriceMailSize = JWIZ_STANDARD
                    Case JWIZ_OVER
                        jobWizardMailSizeToPriceMailSize = JWIZ_OVER
                    Case JWIZ_DIMENSIONAL
                        jobWizardMailSizeToPriceMailSize = JWIZ_DIMENSIONAL
                End Select
            ' Publication types are priced without regard to size, so the size argument plays no
            ' part for them.
            Case JWIZ_PUB_SPECIAL_HANDLING, JWIZ_PUB_LCP, JWIZ_PUB_DFP, JWIZ_PUB_NDG_OLD
                jobWizardMailSizeToPriceMailSize = "All"
            ' Machineable types recognise only STANDARD and OVERSIZED. For example,
            ' (LETTERMAIL_MACHINEABLE, DIMENSIONAL) keeps the preset "All".
            Case JWIZ_PERSONALIZED_MACHINEABLE, JWIZ_PUBMAIL_MACHINEABLE, JWIZ_LETTERMAIL_MACHINEABLE
                Select Case mailSize
                    Case JWIZ_STANDARD
                        jobWizardMailSizeToPriceMailSize = JWIZ_STANDARD
                    Case JWIZ_OVER
                        jobWizardMailSizeToPriceMailSize = JWIZ_OVER
                End Select
            ' PCT types follow the same two-size rule as the machineable group.
            Case JWIZ_PCT_SPECIAL_HANDLING, JWIZ_PCT_MACHINEABLE
                Select Case mailSize
                    Case JWIZ_STANDARD
                        jobWizardMailSizeToPriceMailSize = JWIZ_STANDARD
                    Case JWIZ_OVER
                        jobWizardMailSizeToPriceMailSize = JWIZ_OVER
                End Select
        End Select
    End Function

End Module
