Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Namespace Update
Module modUtils
    Public Function GetPathStandard(ByVal regPath As String, ByVal regKey As String, ByRef defaultPath As String) As String
        'attempt to read the standard location stored in the registry for the
        'selected module; if it's not found, then use the default path and store
        'that in the registry.  we'll make sure the default path exists in that
        'case, since we don't want any errors due to an unfound directory.
        Dim result As String = modSettings.gReg.ReadRegistryKey(regPath, regKey, "", True)
        If result = "" Then
            ' With no registry value, the program folder plus defaultPath is created if missing
            ' and saved; a stored value is returned unchecked.
            result = AddDirSep(My.Application.Info.DirectoryPath) & defaultPath
            If Not IO.Directory.Exists(result) Then MakeDirectory(result)
            modSettings.gReg.WriteRegistryKey(regPath, regKey, result)
        End If
        Return result
    End Function
    Function GetDateFromMMDDYY(ByRef val As String) As Date
        On Error GoTo err_Renamed
        Dim intMM As Short, intDD As Short, intYY As Short
        Dim posDash As Short

        posDash = InStr(val, "-")
        ' Only a dash at position 5, after a four-digit year, means year-month-day; otherwise the
        ' untouched string goes to the slash parser.
        If posDash <> 5 Then GoTo go_old
        intYY = Microsoft.VisualBasic.Left(val, posDash - 1)

        ' val is ByRef, so the caller's string is shortened as parsing goes on.
        val = Mid(val, posDash + 1)
        posDash = InStr(val, "-")
        If posDash <> 3 Then GoTo err_Renamed
        intMM = Microsoft.VisualBasic.Left(val, posDash - 1)

        val = Mid(val, posDash + 1)
        If Len(val) <> 2 Then GoTo err_Renamed
        intDD = val
        GetDateFromMMDDYY = DateSerial(intYY, intMM, intDD)
        Exit Function
err_Renamed:
        msgBox("Error: Invalid Date Format " & val)
        Exit Function
go_old:
        GetDateFromMMDDYY = GetDateFromMMDDYYOLD(val)
        Exit Function
    End Function
    Function GetDateFromMMDDYYOLD(ByRef val As String) As Date
        On Error GoTo err_Renamed
        Dim intMM As Short, intDD As Short, intYY As Short
        Dim posSlash As Short

        posSlash = InStr(val, "/")
        If (posSlash < 0) Or (posSlash > 3) Then GoTo err_Renamed
        ' With no slash InStr gives 0, so this Left gets length -1 and raises into err_Renamed.
        intMM = Microsoft.VisualBasic.Left(val, posSlash - 1)
        val = Mid(val, posSlash + 1)
        posSlash = InStr(val, "/")
        If (posSlash < 0) Or (posSlash > 3) Then GoTo err_Renamed
        intDD = Microsoft.VisualBasic.Left(val, posSlash - 1)
        val = Mid(val, posSlash + 1)
        If (val.Length <> 2) And (val.Length <> 4) Then GoTo err_Renamed
        intYY = val
        ' DateSerial rolls over out-of-range parts, so month 13 gives January of the next year.
        GetDateFromMMDDYYOLD = DateSerial(intYY, intMM, intDD)
        Exit Function
err_Renamed:
        msgBox("Error: Invalid Date Format " & val)
        Exit Function
    End Function
End Module
End Namespace
