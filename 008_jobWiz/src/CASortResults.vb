' Holds sort results as public Integer fields plus seven Int64 counters set by callers, and totals
' those counters on request.
Option Strict Off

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
   ''' Only these Int64 fields, not the Integer fields of similar name, feed the total.
   ''' </summary>
   Public GroupFCPCnt As Int64
   Public RuralDFCnt As Int64
   Public UrbanDFCnt As Int64
   Public UrbanDMDCnt As Int64
   Public RuralRRCnt As Int64
   Public GroupDCFCnt As Int64
   Public GroupResidueCnt As Int64

   ''' <summary>
   ''' Adds the seven counters, so UrbanDMDCnt 3 and RuralRRCnt 4 with the rest zero gives 7.
   ''' </summary>
   Friend Function getTotalSortedCount() As Long
      Return UrbanDMDCnt + RuralRRCnt + UrbanDFCnt + RuralDFCnt + GroupDCFCnt + GroupFCPCnt + GroupResidueCnt
   End Function
End Class
