' Turns an input file into a read-only DBOLE connection chosen by its extension. GetFileType
' classifies the file and GetDatabase dispatches on that class. Text files go through
' GetDatabase_Text, which may ask the user for the format and stores that choice in the shared job
' object. Option Compare Text makes every string comparison here ignore letter case, including the
' extension and text-type checks.
Option Compare Text
Option Explicit On

Module modImport
    Public Enum fileType
        ft_unknown
        ft_txt
        ft_xls
        ft_xlsx
    End Enum

    Public Function GetDatabase(ByVal fileType As fileType, ByRef file As AMFile, ByVal txtFileType As String, Optional ByVal header As Boolean = False) As DBOLE
        Dim ole As DBOLE
        Try
            Select Case fileType
                Case modImport.fileType.ft_txt
                    ole = GetDatabase_Text(file, header, txtFileType)
                Case modImport.fileType.ft_xls
                    ole = New DBOLE(file.file, DBOLE.DatabaseTypeEnum.ExcelOld, DBOLE.OpenModeEnum.READ, header, "")
                Case modImport.fileType.ft_xlsx
                    ole = New DBOLE(file.file, DBOLE.DatabaseTypeEnum.ExcelXLSX, DBOLE.OpenModeEnum.READ, header, "") ' add sheet information later (??)
                ' The Err.Raise here is caught by the Catch below, so an unrecognized type is
                ' passed to GenericException and the function returns Nothing.
                Case Else
                    Err.Raise(-2147210503, Le("GetDatabase"), Lt("Unrecognized filetype") & ": " & """" & "*" & CStr(fileType) & """")
                    ole = Nothing
            End Select
        Catch ex As Exception
            GenericException(ex)
        End Try
        Return ole
    End Function

    Private Function GetDatabase_Text(ByRef file As AMFile, ByVal header As Boolean, ByVal txtFileType As String) As DBOLE
        Dim type As DBOLE.DatabaseTypeEnum
        Dim ole As DBOLE
        Try
            ' When no format is given, a dialog guesses the header row and asks for the format
            ' using code page 1252; the guessed header replaces the header argument, and
            ' cancelling the dialog returns Nothing.
            If Len(txtFileType) = 0 Then
                Using f As New FormSelectTextFormat2
                    f.SetCharacterSet("1252")
                    job.hasHeader = f.GuessHeader(file.file, "1252")
                    header = job.hasHeader
                    If Not f.DoSelectTextFormat(file, job, "1252") Then
                        Return ole
                    End If
                End Using
                txtFileType = job.txtFileType
            End If
            If txtFileType = Le("FixedLength") Then
                type = DBOLE.DatabaseTypeEnum.TextFixed
            ElseIf Left(txtFileType, 9) = "Delimited" Then
                type = DBOLE.DatabaseTypeEnum.TextDelimited
            Else
                Err.Raise(-2147210502, Le("GetDatabase(Text)"), Lt("Unable to open database. Unknown text file type."))
            End If
            ole = New DBOLE(file.filepath & "\" & file.fileName, type, DBOLE.OpenModeEnum.READ, header, "")
        Catch ex As Exception
            ' Every failure inside the Try, including the unknown-type raise above, is replaced by
            ' this one generic error.
            Err.Raise(-2147220501, Le("GetDatabase(Text)"), Lt("Unable to open database. The file is either corrupt or improperly formatted."))
        Finally
            ' This runs on every exit, including the early return after a cancelled dialog.
            CloseSchema()
        End Try
        Return ole
    End Function

    Private Function GetDatabase_XLS(ByRef file As AMFile, ByVal header As Boolean) As DBOLE
        Return New DBOLE(file.file, DBOLE.DatabaseTypeEnum.ExcelOld, DBOLE.OpenModeEnum.READ, header, "")
    End Function

    Public Function GetFileType(ByRef file As AMFile) As fileType
        Select Case file.fileExt
            Case ".tab", ".csv", ".txt" : Return fileType.ft_txt
            Case ".xls" : Return fileType.ft_xls
            Case ".xlsx" : Return fileType.ft_xlsx
        End Select
        ' Extensions not listed above, and a missing extension, fall back to text, so this
        ' function does not produce ft_unknown.
        Return fileType.ft_txt
    End Function

End Module
