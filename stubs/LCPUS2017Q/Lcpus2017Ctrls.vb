' Stand-ins for the US presort ActiveX control (ProgId "LCPUS2017QS.Lcpus2017qsCtrl.1") and the US
' sort-verification control (ProgId "LCPUS2017QV.Lcpus2017qvCtrl.1") whose COM classes the
' LCPUS2017QSLib / LCPUS2017QVLib interops wrap; the ActiveX wrappers AxLcpus2017qs / AxLcpus2017qv
' create them where no ActiveX control can be created. They implement the interops' interfaces, hand
' the sort and the verification on to the US presort engine stand-in (stubs/USPaveCLI), and raise the
' engine's progress as CurrentStatus(title, percent, rate per second, position) on the sinks advised.

Namespace Global.LCPUS2017QS

    <System.Runtime.InteropServices.ProgId("LCPUS2017QS.Lcpus2017qsCtrl.1")>
    Public Class Lcpus2017qsCtrl
        Implements LCPUS2017QSLib._DLcpus2017qs

        Private ReadOnly sinks As New List(Of LCPUS2017QSLib._DLcpus2017qsEvents)

        ''' <summary>Connects a CurrentStatus receiver.</summary>
        Public Sub Advise(sink As LCPUS2017QSLib._DLcpus2017qsEvents)
            If sink IsNot Nothing Then sinks.Add(sink)
        End Sub

        ''' <summary>Sorts the job that the XML names; "" when the sort is written, else the reason.</summary>
        Public Function doSort(xmlConfig As String) As String Implements LCPUS2017QSLib._DLcpus2017qs.doSort
            USPaveCLI.USPave.vbCallback =
                Sub(position As Single)
                    For Each s In sinks
                        s.CurrentStatus("Sorting", position * 100.0, 0, CInt(position * 100))
                    Next
                End Sub
            Using engine As New USPaveCLI.USPave()
                Return engine.doExecute(xmlConfig)
            End Using
        End Function

    End Class

End Namespace

Namespace Global.LCPUS2017QV

    <System.Runtime.InteropServices.ProgId("LCPUS2017QV.Lcpus2017qvCtrl.1")>
    Public Class Lcpus2017qvCtrl
        Implements LCPUS2017QVLib._DLcpus2017qv

        Private ReadOnly sinks As New List(Of LCPUS2017QVLib._DLcpus2017qvEvents)

        ''' <summary>Connects a CurrentStatus receiver.</summary>
        Public Sub Advise(sink As LCPUS2017QVLib._DLcpus2017qvEvents)
            If sink IsNot Nothing Then sinks.Add(sink)
        End Sub

        ''' <summary>"V" when the sort of the job that the XML names holds together, else the first fault.</summary>
        Public Function doSortVerify(xmlConfig As String) As String Implements LCPUS2017QVLib._DLcpus2017qv.doSortVerify
            USPaveCLI.USPaveVerify.vbCallback =
                Sub(position As Single)
                    For Each s In sinks
                        s.CurrentStatus("Verifying", position * 100.0, 0, CInt(position * 100))
                    Next
                End Sub
            Using engine As New USPaveCLI.USPaveVerify()
                Return engine.doExecute(xmlConfig)
            End Using
        End Function

    End Class

End Namespace
