Imports Xunit

''' <summary>
''' The USPS 4-state (IMb) encoding through the USPS4CBWLib interop's interface, on the control that
''' the program creates by its ProgId; expected bars are the format's published examples.
''' </summary>
Public Class ImbTests

    <Theory>
    <InlineData("01234567094987654321", "", "ATTFATTDTTADTAATTDTDTATTDAFDDFADFDFTFFFFFTATFAAAATDFFTDAADFTFDTDT")>
    <InlineData("01234567094987654321", "01234567891", "AADTFFDFTDADTAADAATFDTDDAAADDTDTTDAFADADDDTFFFDDTTTADFAAADFTDAADA")>
    Public Sub EncodesTrackingAndRoutingCodeToPublishedBars(tracking As String, routing As String, bars As String)
        Dim encoder As USPS4CBWLib._DUsps4cbw = CreateObject("USPS4CBW.Usps4cbwCtrl.1")
        Assert.Equal(bars, encoder.doEncode(tracking, routing))
        Assert.Equal(tracking & routing, OneCode.Decode(bars))
    End Sub

End Class
