''' <summary>
''' Creates a new, empty Access work database under a generated, dated file name. The extension
''' picks the database format, and for .pjf64 the current country mode also matters. When creation
''' fails it pauses briefly and retries with a fresh name. It returns Nothing when the extension is
''' unknown or when every attempt fails.
''' </summary>
Module modGenerateFileName
    Private Const retires As Short = 10

    Function CreateWorkFile(ByVal fileDir As String, ByVal fileExt As String) As DBADO
        Dim tries As Short = 1
        Dim generatedName As String
        Dim newDB As DBADO = Nothing

        ' tries starts at 1 and the loop needs tries < 10, so at most nine attempts are made. The
        ' ninth failure raises tries to 10, which shows the error and ends the loop.
        Do While newDB Is Nothing And tries < retires
            Try

                generatedName = GenerateFileNameWithDate(fileDir, fileExt)
                If fileExt = ".pjf64" And impfile.currentCountryMode = "US_DB" Then
                    newDB = DBADO.CreateDatabase(generatedName, DBADO.DatabaseTypeEnum.Access2000, False)
                ElseIf fileExt = ".pjf64" Then
                    newDB = DBADO.CreateDatabase(generatedName, DBADO.DatabaseTypeEnum.Accdb, False)
                ElseIf fileExt = ".pjf" Then
                    newDB = DBADO.CreateDatabase(generatedName, DBADO.DatabaseTypeEnum.Access2000, False)
                Else
                    IAddressMessage(Nothing, MessageType.mtError, "IADD:2117" & Global.System.Environment.NewLine & Lt("Failed to create work file: unknown extension"), "iAddress Error", False)
                    Exit Do
                End If

            Catch ex As Exception
                Application.DoEvents()
                Threading.Thread.Sleep(100)
                tries = tries + 1
                If tries >= retires Then
                    IAddressMessage(Err(), MessageType.mtError, "IADD:2117" & System.Environment.NewLine & Lt("Failed to create work file:") & Global.System.Environment.NewLine & Lt("The error you are encountering is typically caused by the absence of the Microsoft Database Engine on your system. To resolve this issue, please ensure that the necessary database components are installed and properly configured."), "iAddress Error", False)
                End If
            End Try

        Loop

        Return newDB

    End Function

End Module
