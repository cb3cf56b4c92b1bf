' Reports which of the Canadian and US databases are installed by probing for marker files:
' Canadian files in the current data folder, then in the future data folder, and US files in the
' US current folder. The two flags map to one of four result codes. An error jumps to errHandler,
' and the function then returns Nothing.
Partial Module modGuessCode

    Public Function CheckWhichDBsLoadedDT() As String
        On Error GoTo errHandler

        Dim isCanDBAvailable As Boolean
        Dim isUSDBAvailable As Boolean

        Dim usDataPath As String = GetUSDataCurrentPath()
        Dim canDataPath As String = GetDataCurrentPath()

        canDataPath = AddDirSep(canDataPath)
        usDataPath = AddDirSep(usDataPath)

        If My.Computer.FileSystem.FileExists(canDataPath & "dmddmd.fsc") OrElse My.Computer.FileSystem.FileExists(canDataPath & "rcode.fsc") Then
            isCanDBAvailable = True
        End If
        If Not isCanDBAvailable Then
            canDataPath = GetDataFuturePath()
            canDataPath = AddDirSep(canDataPath)
            If My.Computer.FileSystem.FileExists(canDataPath & "dmddmd.fsc") OrElse My.Computer.FileSystem.FileExists(canDataPath & "rcode.fsc") Then
                isCanDBAvailable = True
            End If
        End If

        If My.Computer.FileSystem.FileExists(usDataPath & "pave.mdb") OrElse My.Computer.FileSystem.FileExists(usDataPath & "zip4zip.cfl") Then
            isUSDBAvailable = True
        End If

        ' The order of checks is both sets first, then Canadian only, then US only, then none.
        If isUSDBAvailable And isCanDBAvailable Then
            Return CA_AND_US
        Else
            If isCanDBAvailable Then
                Return CA_ONLY
            Else
                If isUSDBAvailable Then
                    Return US_ONLY
                Else
                    Return NO_DBS
                End If
            End If
        End If

errHandler:
    End Function


End Module
