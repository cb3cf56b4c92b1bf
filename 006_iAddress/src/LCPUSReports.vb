Option Strict On
Option Explicit On


''' <summary>
''' Interface to belroRix
''' </summary>
''' <remarks></remarks>
Friend Class LCPUSReports
    Implements IDisposable

    Private EObj As belrorix.USSortRep

    Public Sub New()
        Try
            EObj = New belrorix.USSortRep
            AddHandler EObj.CurrentStatus, AddressOf MovePBarCaption
        Catch ex As Exception
            ' With EObj left as Nothing, IsLoaded returns False, so every public method returns
            ' "Reports module not loaded" instead of calling the component.
            EObj = Nothing
            GenericException(ex, Le("IADD:LUSR001"), Lt("Unable to create US reports control"))
        End Try
    End Sub

    Private disposedValue As Boolean = False        ' To detect redundant calls

    ''' <summary>
    ''' This code added by Visual Basic to correctly implement the disposable pattern.</summary>
    ''' <param name="disposing">True to release both managed and unmanaged resources; False to release only unmanaged.</param>
    ''' <remarks>Called internally by Dispose()</remarks>
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing And IsLoaded() Then
                ' The handler is removed before the reference is dropped, so the component stops
                ' calling MovePBarCaption on a disposed wrapper.
                RemoveHandler EObj.CurrentStatus, AddressOf MovePBarCaption
                EObj = Nothing
            End If
        End If
        ' This is set even when disposing is False, so a later Dispose(True) will not remove the
        ' handler.
        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "
    ''' <summary>
    ''' Tests the LCP US Reports object for nothing
    ''' </summary>
    ''' <remarks>If it is nothing, then we were unable to create it at startup</remarks>
    Public Function IsLoaded() As Boolean
        If EObj Is Nothing Then Return False
        Return True
    End Function

    ''' <summary>
    ''' This code added by Visual Basic to correctly implement the disposable pattern.
    ''' </summary>
    ''' <remarks>Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.</remarks>
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

    ''' <summary>
    ''' Produce the reports
    ''' </summary>
    ''' <param name="xmlString">Configuration stream in XML</param>
    ''' <returns>String returned by the reports module, or an error message</returns>
    ''' <remarks></remarks>
    Public Function Doit(ByRef xmlString As String) As String

        'Check to see if belrorix is loaded
        If Not IsLoaded() Then Return Lt("Reports module not loaded")

        Try
            Setup_Disable()

            Return EObj.Doit(xmlString)

        Catch ex As Exception
            GenericException(ex, Le("IADD:LUSR002"), Lt("Unable to produce reports"))
            Return Lt("Unable to produce reports")
        Finally
            ' Runs after EObj.Doit has returned or thrown, so controls are restored on every path,
            ' even if Setup_Disable itself fails inside the Try.
            Setup_RestoreState()
        End Try

    End Function

    Public Function DoOnlyMailDat(ByRef xmlString As String) As String
        'Check to see if belrorix is loaded
        If Not IsLoaded() Then Return Lt("Reports module not loaded")
        Try
            Setup_Disable()

            ' Returning from inside the Try still runs Finally, so controls are restored on this
            ' failure path too.
            If Not EObj.DoOnlyMailDat(xmlString) Then Return Lt("Failed to produce mail.dat")

        Catch ex As Exception
            GenericException(ex, Le("IADD:LUSR003"), Lt("Unable to produce mail.dat"))
            Return Lt("Unable to produce mail.dat")
        Finally
            Setup_RestoreState()
        End Try
        ' An empty string means success, and any non-empty result is a message for the user.
        Return String.Empty
    End Function

    Public Function DoShippingServicesOnly(ByRef xmlString As String) As String

        If Not IsLoaded() Then Return Lt("Reports module not loaded")

        Try
            Setup_Disable()

            If Not EObj.DoShippingServicesOnly(xmlString) Then Return Lt("Failed to produce shipping services file")

        Catch ex As Exception
            GenericException(ex, Le("IADD:LUSR004"), Lt("Unable to produce shipping services file"))
            Return Lt("Unable to produce shipping services file")
        Finally
            Setup_RestoreState()
        End Try
        ' As with DoOnlyMailDat, an empty result means the file was produced.
        Return ""

    End Function

    Public Function OpenPDX() As String
        'Check to see if belrorix is loaded
        If Not IsLoaded() Then Return Lt("Reports module not loaded")
        Try
            Setup_Disable()

            Return EObj.OpenPDX()

        Catch ex As Exception
            GenericException(ex, Le("IADD:LUSR005"), Lt("Unable to open PDX"))
            Return Lt("Unable to open PDX")
        Finally
            Setup_RestoreState()
        End Try
    End Function

End Class
