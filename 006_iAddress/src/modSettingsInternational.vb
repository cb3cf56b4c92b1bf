' Supplies the field lists used for exports, read from the application's Options registry key, and
' resets them to fixed defaults for each database type. A stored value counts only if it contains
' a closing bracket. When the US value is unset, the US getter writes the US default list and
' returns that same list.
Option Compare Text
Option Strict Off
Option Explicit On

Module modSettingsInternational

    ''' <summary>
    ''' Chooses a fixed bracketed field list by database key; the CA list holds more columns than
    ''' the US one, and any other key does nothing.
    ''' </summary>
    Public Sub ClearExtrasRegistry(ByRef value As String)
        'Temporary workaround until user GUI can be refactored to international considerations
        Select Case value
            Case "CA_DB"
                Dim tmp As String = "[SORTEDID], [BAG], [LANG], [FCP], [Correct], [Correct_Text], [IsCommon], [BUN], [BUNTYPE], [Valid], [Dupes], [IsDupe], [AddType], [DF], [CITYC], [DCF], [RDF], [ADD_LOCALE], [MERGEFILE], [iAddressID], [PALLET]"
                SetExportExtraFields(tmp)
            Case "US_DB"
                Dim tmp As String = "[SORTEDID], [Correct], [Correct_Text], [IsCommon], [Valid], [Dupes], [IsDupe], [AddType], [MERGEFILE], [iAddressID], [PALLET]"
                SetExportExtraFieldsUS(tmp)
        End Select
    End Sub


    Public Function GetExportExtraFields() As String
        Dim value = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", "Extra Export Fields", "", True)

        ' A value with no ] is treated as unset and is returned as an empty string.
        If value = "" Or InStr(value, "]") = 0 Then
            value = ""
        End If

        Return value
    End Function

    Public Function GetExportControlFields() As String
        Dim value = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", "Extra Control Fields", "", True)

        If value = "" Or InStr(value, "]") = 0 Then
            value = ""
        End If

        Return value
    End Function

    Public Function GetExportExtraFieldsUS() As String
        Dim value As String = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", "Extra Control Fields US", "", True)

        If value = "" Or Not value.Contains("]") Then
            Dim tmp As String = "US_DB"
            ClearExtrasRegistry(tmp)
            value = "[SORTEDID], [Correct], [Correct_Text], [IsCommon], [Valid], [Dupes], [IsDupe], [AddType], [MERGEFILE], [iAddressID], [PALLET]"
        End If

        Return value
    End Function

End Module
