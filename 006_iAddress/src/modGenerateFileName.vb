Option Compare Text
Imports System.IO

Module modGenerateFileName
    ''' <summary>
    ''' Attempts start at 1 and the loop needs fewer than this, so each function tries at most nine
    ''' times.
    ''' </summary>
    Const retires As Short = 10

    Public Function CreateWorkFile(ByVal fileDir As String, ByVal fileExt As String) As DBADO
        'This function is responsible for creating the work file. Encountered issues when utilizing "CreateDatabase" on Windows 11 and larger database sizes. Implemented a workaround by generating an empty file and copying it to the target location. In the future, explore historical GitHub repositories for potential solutions.

        Dim retryCount As Short = 1
        Dim fileName As String
        Dim db As DBADO = Nothing

        ' The loop ends once a database has been opened. If every attempt fails, Nothing is
        ' returned, so callers must check for it.
        While db Is Nothing And retryCount < retires
            Try
                'Create the export file
                fileName = GenerateFileNameWithDate(fileDir, fileExt)
                ' ".pjf64" normally gets the ACCDB template, but US_DB mode keeps the MDB format.
                ' Option Compare Text makes these comparisons case-insensitive.
                If fileExt = ".pjf64" And ImpFile.currentCountryMode = "US_DB" Then
                    DBADO.CreateDatabase(fileName, My.Resources.EmptyMDB, False)
                ElseIf fileExt = ".pjf64" Then
                    DBADO.CreateDatabase(fileName, My.Resources.EmptyACCDB, False)
                ElseIf fileExt = ".pjf" Then
                    DBADO.CreateDatabase(fileName, My.Resources.EmptyMDB, False)
                Else
                    IAddressMessage(Nothing, modIAddressMessage.MessageType.mtWarningOKOnly, $"IADD:2117{Environment.NewLine}{Lt("Failed to create work file: unknown extension")}", "iAddress Error")
                    ' An unknown extension is not retried.
                    Exit While
                End If
                If File.Exists(fileName) Then
                    db = DBADO.OpenDatabase(fileName)
                End If
                ' A database that failed without an exception counts as a failed attempt too.
                If db Is Nothing Then retryCount += 1

            Catch ex As Exception
                ' Messages are pumped and the thread paused 100 ms after each failure, so the
                ' window keeps repainting across the retries.
                System.Windows.Forms.Application.DoEvents()
                System.Threading.Thread.Sleep(100)
                retryCount += 1
                ' The warning is shown once, only when the last attempt throws.
                If retryCount >= retires Then IAddressMessage(Err, modIAddressMessage.MessageType.mtWarningOKOnly, $"IADD:2117{Environment.NewLine}{Lt("Failed to create work file:")}{Environment.NewLine}{Lt("The error you are encountering is typically caused by the absence of the Microsoft Database Engine on your system. To resolve this issue, please ensure that the necessary database components are installed and properly configured.")}", "iAddress Error")
            End Try
        End While

        Return db


    End Function
    ''' <summary>
    ''' Same retry rules as CreateWorkFile, but the file is only created, not opened. After total
    ''' failure the result can be empty or name a file that does not exist, so callers must check
    ''' File.Exists.
    ''' </summary>
    Public Function CreateWorkFileOLE(ByVal fileDir As String, ByVal fileExt As String) As String
        'This function is responsible for creating the work file. Encountered issues when utilizing "CreateDatabase" on Windows 11 and larger database sizes. Implemented a workaround by generating an empty file and copying it to the target location. In the future, explore historical GitHub repositories for potential solutions.

        Dim retryCount As Short = 1
        Dim fileName As String = String.Empty

        ' Success is judged only by the file existing.
        While (String.IsNullOrWhiteSpace(fileName) OrElse Not File.Exists(fileName)) AndAlso retryCount < retires
            Try
                'Create the export file
                fileName = GenerateFileNameWithDate(fileDir, fileExt)
                If fileExt = ".pjf64" And ImpFile.currentCountryMode = "US_DB" Then
                    DBOLE.CreateDatabase(fileName, My.Resources.EmptyMDB)
                ElseIf fileExt = ".pjf64" Then
                    DBOLE.CreateDatabase(fileName, My.Resources.EmptyACCDB)
                ElseIf fileExt = ".pjf" Then
                    DBOLE.CreateDatabase(fileName, My.Resources.EmptyMDB)
                Else
                    IAddressMessage(Nothing, modIAddressMessage.MessageType.mtWarningOKOnly, $"IADD:2117{Environment.NewLine}{Lt("Failed to create work file: unknown extension")}", "iAddress Error")
                    ' An unknown extension is not retried.
                    Exit While
                End If
                If Not File.Exists(fileName) Then retryCount += 1
            Catch ex As Exception
                System.Windows.Forms.Application.DoEvents()
                System.Threading.Thread.Sleep(100)
                retryCount += 1
                If retryCount >= retires Then IAddressMessage(Err, modIAddressMessage.MessageType.mtWarningOKOnly, $"IADD:2117{Environment.NewLine}{Lt("Failed to create work file:")}{Environment.NewLine}{Lt("The error you are encountering is typically caused by the absence of the Microsoft Database Engine on your system. To resolve this issue, please ensure that the necessary database components are installed and properly configured.")}", "iAddress Error")
            End Try
        End While

        Return fileName

    End Function

End Module
