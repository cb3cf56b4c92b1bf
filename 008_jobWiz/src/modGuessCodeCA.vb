Imports System
Imports Microsoft.Win32
Imports CanPocadCLI

Module modGuessCodeCA
    '================================================================================
    ' Auto Add City.
    '================================================================================

    Public Sub FindAddCityCA(ByRef ADD As Integer, ByRef city As Integer, ByRef rstemp As ADODB.Recordset, ByRef Pcode As Integer, ByVal recordCount As Long, ByVal maxFields As Integer)
        Dim Start As Integer
        Dim CurAdd As String
        Dim CurCity As String

        Dim sampleNo As Integer
        Dim i As Integer
        Dim myString As String
        Dim moveAmt As Integer
        Dim oldAbsPos As Integer

        Dim pcad As CAPcad = Nothing

        oldAbsPos = 0

        Dim Indexes As New Hashtable
        Dim Frequency As New Hashtable
        ' This returns before the reset below, so with no postal-code column ADD and city keep
        ' whatever the caller passed in.
        If Pcode = -1 Then Exit Sub
        ADD = -1
        city = -1
        ' Probes whether the recordset supports setting AbsolutePosition. When it throws,
        ' oldAbsPos = 1 and later moves fall back to MoveFirst plus MoveNext.
        Try
            'fetch absolute position first
            rstemp.AbsolutePosition = 1
            oldAbsPos = 0
        Catch
            oldAbsPos = 1
        End Try

        pcad = Nothing
        Dim indexOfAdd As Integer = -1
        Dim indexOfCity As Integer = -1
        Dim lineNo As Integer = 0
        Try
            pcad = New CAPcad ' Pcad dumps database
            Start = 0
            ' Stops after 50 samples or once 10 samples have located both columns. lineNo is
            ' bumped at the top of the next pass, before the indexes are reset.
            While (sampleNo < 50) AndAlso (lineNo < 10)
                If (Not (indexOfAdd = -1) And Not (indexOfCity = -1)) Then
                    lineNo += 1
                End If
                indexOfAdd = -1
                indexOfCity = -1
                myString = rstemp.Fields(Pcode).Value.ToString
                myString = myString.Replace(" ", "")
                ' Only codes of exactly 6 characters, once spaces are removed, are looked up.
                ' Other codes still advance the sample position.
                If myString.Length = 6 Then
                    Dim separators() = New [String]() {"|"}
                    Dim separatorsInner() = New [String]() {"~"}
                    Dim searchResult = pcad.PCLookup(ImpFile.postalCACorrectionOptions, myString, GetDataPath, GetAddCorrectDBPath(ImpFile.mailingDate, True))
                    ' Lookup results are records separated by "|", and each record holds fields
                    ' separated by "~".
                    Dim addresses As String() = searchResult.Split(separators, StringSplitOptions.RemoveEmptyEntries)
                    For Each element In addresses
                        ' data is as follows (from excel speadsheet):
                        ' We need following fields:
                        'Pos	PCAD				Support
                        '0		LanguageCode		string
                        '1		FilterCode			string (string - G, P, wildcard if not present?)
                        '2		OrganizationName	string
                        '3		BoxNumber			didn't list this but it is int
                        '4		CivicAddress		string
                        '5		Municipality		string
                        '6		ProvinceCode		string (maybe empty sometimes)
                        '7		PostalCode			string (maybe in different format? With hi-f)
                        '8		OrganizationFrom	actually bigint (longword?)
                        '9		OrganizationTo		actually bigint
                        '10		BoxFrom				bigint
                        '11		BoxTo				bigint (wildcard should be considered?)
                        '12		FirmName			string (maybe empty?)
                        '13		ProtectedAddress	string
                        '14		NonpublicAddress	string
                        '15		VacantDeliveryPoint	string
                        '16		StreetFrom			string
                        '17		StreetDesignator	string
                        '18		StreetQualifier		string
                        '19		UnitType			string
                        '20		UnitNumber			string
                        '21		UnitQualifier		string
                        '22		FloorNumber			string
                        '23		FloorQualifier		string
                        '24		HouseNumberType		string
                        '25		SuffixNumber		int
                        '26		HouseNumber			int
                        '27		CC				string
                        '28		StreetTo			string
                        '29		StreetOrientation	string
                        '30		NonDeliveryProvince		string
                        '31		NonDeliveryCity		string

                        Dim subArray As String()
                        subArray = element.Split(separatorsInner, StringSplitOptions.None)

                        ' A record with no "~" ends the whole search with ADD and city left at -1.
                        ' A record with fewer than 13 fields throws on the index below and ends
                        ' the same way through the Catch.
                        If subArray.Length = 1 Then Exit Sub
                        CurAdd = subArray(8)
                        CurAdd = CurAdd.ToUpper()
                        If Not String.IsNullOrWhiteSpace(CurAdd) Then
                            ' Address values of 3 characters or fewer are not matched.
                            If CurAdd.Length > 3 Then
                                If indexOfAdd = -1 Then
                                    ' Scans from the last column down and stops at the first hit,
                                    ' so the highest-indexed column containing the address wins.
                                    ' Both sides are upper-cased, so the match ignores case and
                                    ' may be any substring.
                                    For i = maxFields To 0 Step -1
                                        If (InStr(FVSADODB(rstemp.Fields(i)).ToUpper, CurAdd, CompareMethod.Binary) > 0) Then
                                            indexOfAdd = i
                                            Exit For
                                        End If
                                    Next
                                End If
                            End If
                        End If
                        CurCity = subArray(12)
                        CurCity = CurCity.ToUpper()
                        If Not String.IsNullOrWhiteSpace(CurCity) Then
                            If indexOfCity = -1 Then
                                ' There is no Exit For here, so the highest-indexed column
                                ' containing the city wins. The address column is skipped.
                                For i = 0 To maxFields
                                    If i <> indexOfAdd Then
                                        Dim oStr = FVSADODB(rstemp.Fields(i))
                                        Dim x = InStr(oStr.ToUpper, CurCity, CompareMethod.Binary)
                                        If (x > 0) Then
                                            indexOfCity = i
                                        End If
                                    End If
                                Next
                            End If
                        End If

                        If Not (indexOfCity = -1) Then
                            ' since adding to hash table frequency counter, don't exit immediately
                            If Not indexOfCity = indexOfAdd Then
                                If Frequency.ContainsKey(indexOfCity) Then
                                    Frequency(indexOfCity) = GetAnyInteger(Frequency(indexOfCity).ToString) + 1
                                Else
                                    Frequency.Add(indexOfCity, 1)
                                End If
                                ' we will record frequency of the found city field only (once)
                            End If
                        End If


                        ' we will record frequency of the found address field only (once)
                        If Not (indexOfAdd = -1) Then
                            If Not indexOfCity = indexOfAdd Then
                                If Indexes.ContainsKey(indexOfAdd) Then
                                    Indexes(indexOfAdd) = GetAnyInteger(Indexes(indexOfAdd).ToString) + 1
                                Else
                                    Indexes.Add(indexOfAdd, 1)
                                End If
                                ' The first record that yields an address column ends the work on
                                ' this postal code.
                                Exit For
                            End If
                        End If
                    Next
                End If
                Start += 50
                ' The first pass reads record 1. Then Start becomes 50 and is replaced by a random
                ' offset, and later passes step 50 records from there until the end is near, when
                ' another random offset is drawn. Example with 1000 records: a random 120 gives
                ' samples at 121, 171, 221 (1-based).
                If Start = 50 Or Start >= recordCount - 1 Then Start = CInt((recordCount - 1) * Rnd())
                If oldAbsPos = 0 Then
                    ' AbsolutePosition is 1-based, hence the +1.
                    rstemp.AbsolutePosition = Start + 1
                Else
                    rstemp.MoveFirst()
                    For moveAmt = 0 To Start - 1
                        rstemp.MoveNext()
                    Next
                End If

                sampleNo += 1
            End While
        Catch Excep As System.Exception

            Exit Sub
        Finally
            If pcad IsNot Nothing Then
                pcad.closePCADData()
                pcad = Nothing
            End If

        End Try
        ' we will go through both hash tables and search for the most frequent found entity for address and city
        ' suppose address can be more frequent than the address field
        DefineFieldsFromHashtable(ADD, Indexes, city, Frequency)

        ' If either is still missing, rank again with city first. This call resets both outputs,
        ' and the first call has already removed the chosen address column from Frequency.
        If ADD = -1 Or city = -1 Then
            ' is city column found but there is no address or is full address part of the city?:
            DefineFieldsFromHashtable(city, Frequency, ADD, Indexes)
        End If
    End Sub

    ''' <summary>
    ''' Sets firstField to the key with the highest count in firstHT. It then removes that key from
    ''' secondHT, so one column cannot fill both roles, and sets secondField from what remains.
    ''' Empty tables give -1. On a tie the first key met wins, and Hashtable enumeration order is
    ''' not defined. secondHT is changed in place for the caller.
    ''' </summary>
    Private Sub DefineFieldsFromHashtable(ByRef firstField As Integer, ByVal firstHT As Hashtable, ByRef secondField As Integer, ByVal secondHT As Hashtable)
        Dim maxFoundFrequency As Integer = 0
        firstField = -1
        secondField = -1
        For Each DE As DictionaryEntry In firstHT
            If GetAnyInteger(DE.Value.ToString) > maxFoundFrequency Then
                maxFoundFrequency = GetAnyInteger(DE.Value.ToString)
                firstField = GetAnyInteger(DE.Key.ToString)
            End If
        Next
        If secondHT.Contains(firstField) Then secondHT.Remove(firstField)
        maxFoundFrequency = 0
        For Each DE As DictionaryEntry In secondHT
            If GetAnyInteger(DE.Value.ToString) > maxFoundFrequency Then
                maxFoundFrequency = GetAnyInteger(DE.Value.ToString)
                secondField = GetAnyInteger(DE.Key.ToString)
            End If
        Next
    End Sub

End Module
