Module modUSSortConstants

#Region "US Sort Entry Types"
    '    x1. Not Sorted to any level	NONE
    '    x2. Sorted to the National Distribution Center (NDC) level	DNDC
    '    x3. Sorted to the Area Distribution Center (ADC) level	DADC
    '    x4. Sorted to the Auxiliary Service Facility (ASF) level	DASF
    '    x5. Sorted to the Sectional Center Facility (SCF) level	DSCF
    '    x6. Sorted to the Delivery Unit (DU) level (ZIP +4 required)	DDU
    Public Const ENTRY_TYPE_NONE As String = "NONE"
    Public Const ENTRY_TYPE_DNDC As String = "DNDC"
    Public Const ENTRY_TYPE_DASF As String = "DASF"
    Public Const ENTRY_TYPE_DADC As String = "DADC"
    Public Const ENTRY_TYPE_DSCF As String = "DSCF"
    Public Const ENTRY_TYPE_DDU As String = "DDU"
#End Region

#Region "Sort Levels"

    'need to be kept in synch with modAddressEntryCheck Constants
    Public Const LEVELMNDC As Integer = 12
    Public Const LEVELMADC As Integer = 11
    Public Const LEVELOMADC As Integer = 10
    Public Const LEVELNDC As Integer = 9
    Public Const LEVELADC As Integer = 8
    Public Const LEVELASF As Integer = 7
    Public Const LEVELSCF As Integer = 6

    Public Const LEVEL3DG As Integer = 5
    Public Const LEVEL5DG As Integer = 4
    Public Const LEVEL5DGS As Integer = 3

    Public Const LEVELFSSF As Integer = 2
    Public Const LEVELFSF As Integer = 2
    Public Const LEVELFSSS As Integer = 1
    Public Const LEVELFSS As Integer = 1

    Public Const LEVELCR As Integer = 0
    Public Const LEVELNONE As Integer = -1


#End Region

End Module
