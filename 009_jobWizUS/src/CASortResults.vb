''' <summary>
''' Groups plain public fields that callers set directly: Integer values and seven Long counts,
''' which getTotalSortedCount adds into one total.
''' </summary>
Public Class CASortResults
    ''' <summary>
    ''' None of these Integer fields are included in getTotalSortedCount.
    ''' </summary>
    Public BrickPiledPalletCount As Integer,
        Number_of_Containers As Integer,
        CurrentBundle As Integer,
        GroupFCP As Integer,
        RuralDF As Integer,
        UrbanDF As Integer,
        UrbanDMD As Integer,
        RuralRR As Integer,
        GroupDCF As Integer,
        GroupResidue As Integer,
        CurrentMonoPallet As Integer,
        RegPalletCount As Integer,
        MechanizedCount As Integer


    ''' <summary>
    ''' A new count field here must also be added to getTotalSortedCount, or it is left out of the
    ''' total.
    ''' </summary>
    Public GroupFCPCnt As Long,
        RuralDFCnt As Long,
        UrbanDFCnt As Long,
        UrbanDMDCnt As Long,
        RuralRRCnt As Long,
        GroupDCFCnt As Long,
        GroupResidueCnt As Long

    Friend Function getTotalSortedCount() As Long
        ' Unset fields default to 0, so with only UrbanDFCnt = 5 and GroupResidueCnt = 2 set, the
        ' result is 7.
        Return Me.UrbanDMDCnt + Me.RuralRRCnt + Me.UrbanDFCnt + Me.RuralDFCnt + Me.GroupDCFCnt + Me.GroupFCPCnt + Me.GroupResidueCnt
    End Function
End Class
