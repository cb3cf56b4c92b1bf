''' <summary>
''' Wraps a lormeza.USPrint object so the rest of the program can print package, tray and pallet
''' labels and encode IMpb barcodes without handling the control itself. The constructor creates the
''' object and subscribes to its CurrentStatus event. If creation throws, the field stays Nothing,
''' IsLoaded reports False, and each public method returns a fallback value instead of calling it.
''' Every call to the object runs between Setup_Disable and Setup_RestoreState, and its exceptions
''' go to GenericException rather than to the caller.
''' </summary>
Friend Class LCPUSLabels
    Implements IDisposable
    ''' <summary>
    ''' Nothing when the object could not be created or after Dispose has run; IsLoaded tests
    ''' exactly this.
    ''' </summary>
    Private EObj As lormeza.USPrint = Nothing

    Public Sub New()
        Try
            EObj = New lormeza.USPrint
            'Global handler for the progress wheel
            AddHandler EObj.CurrentStatus, AddressOf modPBar.MovePBarCaption
        Catch ex As Exception     'trap error if control isn't loaded
            ' Clearing the field here keeps IsLoaded False even if the object was created but
            ' attaching the handler then failed.
            EObj = Nothing
            GenericException(ex, Le("IADD:LUSL001"), Lt("Unable to create US Labels control"))
        End Try
    End Sub

    'IDisposable
    Private disposedValue As Boolean = False        ' To detect redundant calls

    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            ' The handler is removed only when the object exists, so a Nothing field is never
            ' dereferenced; the flag is set either way, so a second Dispose does nothing.
            If disposing And IsLoaded() Then
                RemoveHandler EObj.CurrentStatus, AddressOf modPBar.MovePBarCaption
                EObj = Nothing
            End If
            Me.disposedValue = True
        End If
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub


    Public Function IsLoaded() As Boolean
        If EObj Is Nothing Then
            Return False
        Else
            Return True
        End If
    End Function

    Public Function PrintPackageLabel(ByRef words As String, ByRef isAutomation As Boolean) As String
        If Not IsLoaded() Then
            Return Lt("Print module not loaded")        'not loaded
        End If
        ' Setup_Disable runs inside the Try so the Finally restores state whether the control
        ' returns or throws; the early return above skips both calls, so they stay paired.
        Try
            Call Setup_Disable()
            Return EObj.PrintPackageLabel(words, isAutomation)
        Catch ex As Exception
            GenericException(ex, Le("IADD:LUSL002"), Lt("Unable to print package labels"))
            ' On failure the caller gets message text, the same kind of value as the not-loaded
            ' case, so a non-empty result alone does not mean the label printed.
            Return Lt("Unable to print package labels")
        Finally
            Call Setup_RestoreState()
        End Try
    End Function

    Public Function EncodeIMpb(ByVal zipCode As String, ByVal readableBarcode As String) As String
        If Not IsLoaded() Then
            ' An empty string means no barcode, both here and after an exception.
            Return String.Empty
        End If
        Try
            Call Setup_Disable()
            Return EObj.EncodeIMpb(zipCode, readableBarcode)
        Catch ex As Exception
            GenericException(ex, Le("IADD:LUSL003"), Lt("Unable to Encode IMpB"))
            Return String.Empty
        Finally
            Call Setup_RestoreState()
        End Try
    End Function

    Public Function PrintTrayLabel(ByRef words As String, ByRef isAutomation As Boolean) As String
        If Not IsLoaded() Then
            Return Lt("U.S. Label control is not properly loaded.")
        End If
        Try
            Call Setup_Disable()
            Return EObj.PrintTrayLabel(words, isAutomation)
        Catch ex As Exception
            GenericException(ex, Le("IADD:LUSL004"), Lt("Unable to print tray labels"))
            Return Lt("Unable to print tray labels")
        Finally
            Call Setup_RestoreState()
        End Try
    End Function

    Public Function PrintPalletLabel(ByRef words As String, ByRef PaperSize As Short, ByRef isAutomation As Boolean) As String
        If Not IsLoaded() Then
            Return String.Empty
        End If
        Try
            Call Setup_Disable()
            Return EObj.PrintPalletLabel(words, PaperSize, isAutomation)
        Catch ex As Exception
            GenericException(ex, Le("IADD:LUSL005"), Lt("Unable to print pallet labels"))
            ' The result depends on the cause: an empty string when the control is not loaded, but
            ' the Le("Failed") text when the control throws.
            Return Le("Failed")
        Finally
            Call Setup_RestoreState()
        End Try
    End Function

End Class
