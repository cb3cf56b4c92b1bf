''' <summary>
''' Prices periodical mail at bundle, sack, tray and pallet level from rate tables held in memory.
''' LoadAllTables must first copy five tables from an open OLE DB connection into the
''' PerPostageTables DataTables. Each Get function then filters one of them with DataTable.Select on
''' level, entry and a validFrom–validTo window around the mailing date. A price comes back only
''' when exactly one row matches; no match, several matches or an exception all give 0, and
''' exceptions are also reported through GenericException.
''' </summary>
Module modUSPostage
    Public Class PerPostageTables
        Public Property Pieces As New DataTable
        Public Property Bundles As New DataTable
        Public Property Sacks As New DataTable
        Public Property Trays As New DataTable
        Public Property Pallets As New DataTable
        ''' <summary>
        ''' Each query runs on postageDB.connection, which must already be open. Columns arrive as
        ''' the database defines them, so the names used in the filters below, such as
        ''' CONTAINER_LEVEL, ENTRY and validTo, must exist in those tables.
        ''' </summary>
        Public Sub LoadAllTables(ByRef postageDB As DBOLE)
            'Get  em all
            Using sqlCommand = New OleDb.OleDbCommand("SELECT * FROM Periodical_K", postageDB.connection)
                Pieces.Load(sqlCommand.ExecuteReader)
            End Using
            Using sqlCommand = New OleDb.OleDbCommand("SELECT * FROM PERIODICALS_BUNDLE_PRICING_K", postageDB.connection)
                Bundles.Load(sqlCommand.ExecuteReader)
            End Using
            Using sqlCommand = New OleDb.OleDbCommand("SELECT * FROM PERIODICALS_SACK_PRICING_K", postageDB.connection)
                Sacks.Load(sqlCommand.ExecuteReader)
            End Using
            Using sqlCommand = New OleDb.OleDbCommand("SELECT * FROM PERIODICALS_TRAY_PRICING_K", postageDB.connection)
                Trays.Load(sqlCommand.ExecuteReader)
            End Using
            Using sqlCommand = New OleDb.OleDbCommand("SELECT * FROM PERIODICALS_PALLET_PRICING_K", postageDB.connection)
                Pallets.Load(sqlCommand.ExecuteReader)
            End Using

        End Sub

    End Class
    'for piece level pricing I will not use a saved recordset
    Public Function GetPeriodicalBundleRates(ByRef postageTables As PerPostageTables, ByVal ContainerLevel As String, BundleLevel As String, ByVal mailingDate As Date) As Double
        ' The quoted date text from SetStandardDate is compared against validTo and validFrom,
        ' both inclusively, so a mailing date equal to either bound still matches.
        Dim searchDate As String = "'" & SetStandardDate(mailingDate) & "'"
        Try
            ' Arguments are spliced straight into the filter text, so an apostrophe in one breaks
            ' the expression parse and lands in the Catch.
            Dim foundPostage As DataRow() = postageTables.Bundles.Select("CONTAINER_LEVEL ='" & ContainerLevel & "' AND " _
            & " BUNDLE_LEVEL = '" & BundleLevel & "' AND (validTo >= " & searchDate & ") AND (validFrom <= " & searchDate & ")")
            ' Zero rows or two or more rows skip this and return 0 with no message; only a thrown
            ' error is reported.
            If (1 = foundPostage.Length) Then
                Return FVD(foundPostage(0), "PER_BUNDLE_PRICE")
            End If
        Catch ex As Exception
            ' After reporting, control falls through to Return 0.
            GenericException(ex, Le("IADDUS:PERPOS1"), Lt("Failed to find bundle pricing for:") & Environment.NewLine & Lt("Container Level:") & Space(1) &
                              ContainerLevel & Environment.NewLine & Lt("Bundle Level:") & Space(4) & BundleLevel & Environment.NewLine _
                              & Lt("Mailing Date:") & Space(4) & mailingDate.ToString("yyyy-MM-dd"))
        End Try

        ' A caller cannot tell this 0 apart from a real zero price.
        Return 0
    End Function
    Public Function GetPeriodicalSackTrayRates(ByRef postageTables As PerPostageTables, ByRef soptions As USSortOptions,
                                               ByVal ContainerLevel As String, ByVal entryLevel As String,
                                               ByVal mailingDate As Date) As Double
        Dim searchDate As String = "'" & SetStandardDate(mailingDate) & "'"
        Dim pricingField As String
        Try
            Dim foundPostage As DataRow()
            ' Container codes S and R read the sack table by SACK_LEVEL. Every other code,
            ' including an empty one, reads the tray table by TRAY_LEVEL, and pricingField follows
            ' that choice.
            If (soptions.USContainerTypeCode = "S") Or (soptions.USContainerTypeCode = "R") Then
                pricingField = "PER_SACK_PRICE"
                foundPostage = postageTables.Sacks.Select("SACK_LEVEL ='" & ContainerLevel & "' AND " _
                & "ENTRY = '" & entryLevel & "' AND (validTo >= " & searchDate & ") AND (validFrom <= " & searchDate & ")")
            Else
                pricingField = "PER_TRAY_PRICE"
                foundPostage = postageTables.Trays.Select("TRAY_LEVEL ='" & ContainerLevel & "' AND " _
                & "ENTRY = '" & entryLevel & "' AND (validTo >= " & searchDate & ") AND (validFrom <= " & searchDate & ")")
            End If

            If (1 = foundPostage.Length) Then
                Return FVD(foundPostage(0), pricingField)
            End If
        Catch ex As Exception
            GenericException(ex, Le("IADDUS:PERPOS2"), Lt("Failed to find tray/sack pricing for:") & Environment.NewLine & Lt("Container Type:") & Space(2) &
                             soptions.USContainerTypeCode & Environment.NewLine & Lt("Container Level:") & Space(1) &
                              ContainerLevel & Environment.NewLine & Lt("Entry Level:") &
                              Space(5) & entryLevel & Environment.NewLine _
                              & Lt("Mailing Date:") & Space(4) & mailingDate.ToString("yyyy-MM-dd"))
        End Try

        Return 0
    End Function
    Public Function GetPeriodicalPalletRates(ByRef postageTables As PerPostageTables, ByVal palletLevel As String,
                                             ByVal entryLevel As String, ByVal mailingDate As Date) As Double
        Dim searchDate As String = "'" & SetStandardDate(mailingDate) & "'"
        Try

            Dim foundPostage As DataRow()
            ' The same matching rule as the other lookups applies here, keyed on PALLET_LEVEL and
            ' ENTRY.
            foundPostage = postageTables.Pallets.Select("PALLET_LEVEL ='" & palletLevel & "' AND " _
            & " ENTRY = '" & entryLevel & "' AND (validTo >= " & searchDate & ") AND (validFrom <= " & searchDate & ")")
            If (1 = foundPostage.Length) Then
                Return FVD(foundPostage(0), "PER_PALLET_PRICE")
            End If
        Catch ex As Exception
            GenericException(ex, Le("IADDUS:PERPOS3"), Lt("Failed to find pallet pricing for:") & Environment.NewLine & Lt("Pallet Level:") & Space(1) &
                              palletLevel & Environment.NewLine & Lt("Entry Level:") & Space(2) & entryLevel & Environment.NewLine _
                              & Lt("Mailing Date:") & Space(1) & mailingDate.ToString("yyyy-MM-dd"))
        End Try

        Return 0
    End Function

End Module
