''' <summary>
''' Holds integer figures per sorting group plus pallet, container and bundle values, alongside
''' seven Long counters that getTotalSortedCount adds together.
''' </summary>
Public Class CASortResults
    Public BrickPiledPalletCount As Integer
    Public Number_of_Containers As Integer
    Public CurrentBundle As Integer
    Public GroupFCP As Integer
    Public RuralDF As Integer
    Public UrbanDF As Integer
    Public UrbanDMD As Integer
    Public RuralRR As Integer
    Public GroupDCF As Integer
    Public GroupResidue As Integer
    Public CurrentMonoPallet As Integer
    Public RegPalletCount As Integer
    Public MechanizedCount As Integer

    ''' <summary>
    ''' These seven Long counters are the only fields the total reads, so the integer group fields
    ''' above never affect it.
    ''' </summary>
    Public GroupFCPCnt As Long
    Public RuralDFCnt As Long
    Public UrbanDFCnt As Long
    Public UrbanDMDCnt As Long
    Public RuralRRCnt As Long
    Public GroupDCFCnt As Long
    Public GroupResidueCnt As Long

    ''' <summary>
    ''' Sums the seven counters in Long arithmetic. For example, UrbanDMDCnt 3 and GroupResidueCnt 4
    ''' with the rest zero gives 7.
    ''' </summary>
    Friend Function getTotalSortedCount() As Long
        Return Me.UrbanDMDCnt + Me.RuralRRCnt + Me.UrbanDFCnt + Me.RuralDFCnt + Me.GroupDCFCnt + Me.GroupFCPCnt + Me.GroupResidueCnt
    End Function
End Class
