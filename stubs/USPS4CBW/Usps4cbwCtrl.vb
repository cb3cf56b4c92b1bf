' Stand-in for the USPS 4-state barcode ActiveX control (ProgId "USPS4CBW.Usps4cbwCtrl.1") whose
' COM class the USPS4CBWLib interop wraps. It implements the interop's interface and encodes with
' the IMb encoder of stubs/USPS4CB; it is made with CreateObject("USPS4CBW.Usps4cbwCtrl.1") or New.
Imports System.Runtime.InteropServices

Namespace Global.USPS4CBW

    <ProgId("USPS4CBW.Usps4cbwCtrl.1")>
    Public Class Usps4cbwCtrl
        Implements USPS4CBWLib._DUsps4cbw

        ''' <summary>The 65 bars (F, A, D, T) of the tracking and routing codes; "" when they are not valid.</summary>
        Public Function doEncode(TrackPtr As String, RoutePtr As String) As String Implements USPS4CBWLib._DUsps4cbw.doEncode
            Return OneCode.Bars(TrackPtr, RoutePtr)
        End Function

        ''' <summary>The encoder needs no data files, so it is always ready.</summary>
        Public Function isOpen() As Boolean Implements USPS4CBWLib._DUsps4cbw.isOpen
            Return True
        End Function

    End Class

End Namespace
