' modNCOA: the Canadian move update (NCOA). This piece holds its shared state: the name fields of a
' run (NcoaNameInfo, also used by the US module) and the apply/purge choices of the automation
' (modAutomate.NcoaAndADM), read by the US module and the results view (FormNCOAview2).
Partial Module modNCOA

    ''' <summary>The names of the job's fields that hold the parts of a person's or company's name.</summary>
    Public Structure NcoaNameInfo
        Public ncoaFirstName As String
        Public ncoaMiddleName As String
        Public ncoaLastName As String
        Public ncoaNameSuffix As String
        Public ncoaCompanyName As String
        Public ncoaCombinedName As String
    End Structure

    ''' <summary>Apply the moves found (new addresses) to the job after the run.</summary>
    Public autoApplyMatches As Boolean
    ''' <summary>Move the nixies (moved, no new address) out of the job after the run.</summary>
    Public autoPurgeNixies As Boolean
    ''' <summary>Move the CMA (commercial mail receiving agency) records out of the job.</summary>
    Public autoPurgeCMA As Boolean
    ''' <summary>Move the CDL (deceased) records out of the job.</summary>
    Public autoPurgeCDL As Boolean
    ''' <summary>Count an estate move (code D in the third place) as a nixie.</summary>
    Public treatEstateAsNixie As Boolean

End Module
