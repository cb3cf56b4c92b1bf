Imports System.Reflection
Imports iAddress
Imports Xunit

''' <summary>
''' The wait of the Canada Post targeting list (modPCT) for a suppression or seed selection whose query returns no rows:
''' nothing is sent, the batch list keeps only its empty first slot and no block comes back, and the wait is over.
''' </summary>
Public Class PCTTests

    <Fact>
    Public Sub ASelectionWithNoRowsHasNothingToWaitFor()
        Dim pct As Type = GetType(WebClientArray).Assembly.GetType("iAddress.modPCT")
        Dim flags As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Static
        pct.GetField("batches", flags).SetValue(Nothing, New String(0) {})
        pct.GetField("ReturnedBlocks", flags).SetValue(Nothing, New List(Of String))
        Using webArr As New WebClientArray(3, WebClientArray.PROCESS_TYPE.PCT)
            Assert.True(CBool(pct.GetMethod("WaitAndOrder", flags).Invoke(Nothing, {webArr})))
        End Using
    End Sub

End Class
