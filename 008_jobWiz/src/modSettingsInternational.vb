''' <summary>
''' Reads bracketed, comma-separated field lists from registry values under one Options key, and
''' hands default lists to setter routines according to a database code. The CA and control-field
''' readers treat a blank value, or one with no closing bracket, as unset and return an empty
''' string. The US reader instead calls ClearExtrasRegistry with "US_DB" and returns the same
''' default list it just passed on, so its callers never get an empty result.
''' </summary>
Module modSettingsInternational

    ''' <summary>
    ''' Clear registry extras entries
    ''' </summary>
    ''' <param name="value"></param>
    Public Sub ClearExtrasRegistry(ByRef value As String)
        ' Any code other than "CA_DB" or "US_DB" falls through without calling either setter.
        Select Case value
            Case "CA_DB"
                SetExportExtraFields("[SORTEDID], [BAG], [LANG], [FCP], [Correct], [Correct_Text], [IsCommon], [BUN], [BUNTYPE], [Valid], [Dupes], [IsDupe], [AddType], [DF], [CITYC], [DCF], [RDF], [ADD_LOCALE], [MERGEFILE], [iAddressID], [PALLET]")

            Case "US_DB"

                SetExportExtraFieldsUS("[SORTEDID], [Correct], [Correct_Text], [IsCommon], [Valid], [Dupes], [IsDupe], [AddType], [MERGEFILE], [iAddressID], [PALLET]")
        End Select
    End Sub

    ''' <summary>
    ''' Get export extra fields
    ''' </summary>
    ''' <returns></returns>
    Public Function GetExportExtraFields() As String
        Dim fields As String
        fields = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", "Extra Export Fields", "", True)

        ' Or evaluates both tests, and InStr returns 0 when "]" is absent, so a value such as
        ' "SORTEDID, BAG" is treated as unset.
        If fields = "" Or InStr(fields, "]") = 0 Then
            fields = ""
        End If

        Return fields
    End Function

    ''' <summary>
    ''' Get extra fields in control file
    ''' </summary>
    ''' <returns></returns>
    Public Function GetExportControlFields() As String
        Dim fields As String
        fields = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", "Extra Control Fields", "", True)

        If fields = "" Or InStr(fields, "]") = 0 Then
            fields = ""
        End If

        Return fields
    End Function

    Public Function GetExportExtraFieldsUS() As String
        Dim controlFields As String
        controlFields = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", "Extra Control Fields US", "", True)

        ' The check matches the one in the other readers, but here an unusable value triggers a
        ' reset instead of an empty result.
        If controlFields = "" Or Not controlFields.Contains("]") Then

            ClearExtrasRegistry("US_DB")
            ' Must stay identical to the "US_DB" list in ClearExtrasRegistry, or the first call
            ' would return a different list than later reads.
            controlFields = "[SORTEDID], [Correct], [Correct_Text], [IsCommon], [Valid], [Dupes], [IsDupe], [AddType], [MERGEFILE], [iAddressID], [PALLET]"
        End If


        Return controlFields
    End Function

End Module
