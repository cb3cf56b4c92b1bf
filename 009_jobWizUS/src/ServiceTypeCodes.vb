' Picks a default three-digit service type code for a mail piece from two lookup tables.
' GetDefaultSTC branches on piece type. Cards, letters and flats match STCLetterFlat on
' address-correction option and class, then read the column named by the full-service and tracking
' flags. Parcels build a row filter from SearchCode clauses and a class clause, then take the
' first row whose unused extra-service columns are blank. Both tables must be filled before the
' call, or the result is the invalid text.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.Math
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports System.Data.SqlClient
Imports Microsoft.Win32
Imports System.Data

Public Class ServiceTypeCodes

    Public Property STCLetterFlat As System.Data.DataTable = New DataTable
    Public Property STCParcels As DataTable = New DataTable

    ' We are using these as a default until the user picks their own service types
    Public Function GetDefaultSTC(ByRef sortOptions As USSortOptions,
                           doFullService As Boolean,
                           doTracking As Boolean,
                           doSignature As Boolean,
                           doInsurance As Boolean,
                           insuranceValue As String
                           ) As String
        Dim parcelIMBIVSearch As String = String.Empty
        Dim es As Integer = 0
        Dim serviceCodeString As String = String.Empty
        Dim serviceString As String = String.Empty

        ' An empty table in either property stops the lookup before the piece type is examined,
        ' even when only the other table would be needed.
        If STCLetterFlat.Rows.Count = 0 OrElse STCParcels.Rows.Count = 0 Then Return "Invalid STC"

        With sortOptions
            If .PieceType = "CARD" Or .PieceType = "LETTER" Or .PieceType = "FLAT" Then

                ' Default all letters and flats to  no CFR
                ' AKA automated is selected
                If .MailClass = 102 Then serviceString = "Manual Corrections" Else serviceString = "No Address Corrections"

                ' Default all letters and flats to automated
                If Not doFullService And Not doTracking Then serviceCodeString = "Non-Auto without IMB IV"
                If Not doFullService And doTracking Then serviceCodeString = "Non-Auto with IMB IV"
                If doFullService And Not doTracking Then serviceCodeString = "Full-Service without IMB IV"
                If doFullService And doTracking Then serviceCodeString = "Full-Service with IMB IV"

                If serviceCodeString <> "" Then
                    Dim foundTypeRows As DataRow()

                    Try
                        foundTypeRows = STCLetterFlat.Select("[Address Correction Option] = '" & serviceString & "' AND " & GetLetterFlatServiceCodeMailClass("[Class of Mail]", .MailClass))

                        If foundTypeRows.Length > 0 Then
                            ' The column value is padded on the left to three characters: a stored
                            ' 41 becomes "00041" and Right keeps "041", while a longer value keeps
                            ' only its last three characters.
                            Return Right("000" & FVS(foundTypeRows(0), serviceCodeString), 3)
                        End If
                    Catch ex As Exception
                        Return "Invalid STC"
                    End Try
                End If
            ElseIf .PieceType = "PARCEL" Or .PieceType = "IRREGULARPARCEL" Then
                Dim parcelIMBIVScreenString As String = String.Empty

                ' And binds tighter than Or. Class 101 gets tracking whatever the insurance and
                ' signature flags are, but classes 100, 103 and 111 get it only when neither
                ' insurance nor signature is requested, so class 100 with signature skips
                ' tracking.
                If .MailClass = 101 Or (.MailClass = 103 Or .MailClass = 100 Or .MailClass = 111) And Not doInsurance And Not doSignature Then
                    If doTracking Then
                        parcelIMBIVScreenString = SearchCode(US_ES_USPSTRACKING)
                        ' es counts the extra services put into the filter, and so sets how many
                        ' es columns a matching row may fill.
                        es += 1
                        parcelIMBIVSearch = parcelIMBIVScreenString
                    End If
                End If

                parcelIMBIVScreenString = String.Empty
                If doInsurance Then
                    es += 1
                    ' An insurance value above 500 selects the higher insurance code; exactly 500
                    ' still takes the lower one.
                    If GetAnyNumber(insuranceValue) > 500 Then
                        parcelIMBIVScreenString = SearchCode(US_ES_INSURANCEMORE)
                    Else
                        parcelIMBIVScreenString = SearchCode(US_ES_INSURANCELESS)
                    End If
                    parcelIMBIVSearch = parcelIMBIVSearch & If(String.IsNullOrWhiteSpace(parcelIMBIVSearch), String.Empty, Le(" and ")) & parcelIMBIVScreenString
                End If

                parcelIMBIVScreenString = String.Empty
                If doSignature Then
                    es += 1
                    parcelIMBIVScreenString = SearchCode(US_ES_SIGNATURECONFIRMATION)
                    parcelIMBIVSearch = parcelIMBIVSearch & If(String.IsNullOrWhiteSpace(parcelIMBIVSearch), String.Empty, Le(" and ")) & parcelIMBIVScreenString
                End If
                parcelIMBIVScreenString = String.Empty
                If .MailClass = 111 Then
                    ' A class 111 piece weighing 15.9 takes the 'Up to 15.999' description and one
                    ' weighing 16 takes 'One Pound or More'; this clause does not add to es.
                    If .PieceWeight < 16 Then
                        parcelIMBIVScreenString = "[Full Description] Like '*Up to 15.999*'"
                    Else
                        parcelIMBIVScreenString = "[Full Description] like '*One Pound or More*'"
                    End If
                    parcelIMBIVSearch = parcelIMBIVSearch & If(String.IsNullOrWhiteSpace(parcelIMBIVSearch), String.Empty, Le(" and ")) & parcelIMBIVScreenString
                End If

                parcelIMBIVSearch = GetParcelServiceCodeMailClass("[Class of Mail]", .MailClass) & If(Not String.IsNullOrWhiteSpace(parcelIMBIVSearch), " AND " & parcelIMBIVSearch, String.Empty)
                Try
                    ' Rows come from STC.STCParcels, not from this object's own STCParcels
                    ' property checked at the top.
                    Dim dv As DataView = New DataView(STC.STCParcels)
                    dv.RowFilter = parcelIMBIVSearch

                    For Each rv As DataRowView In dv
                        Dim success As Boolean = True
                        ' Columns es5 down to es(1+es) must all be blank. With es = 2 a row may
                        ' fill only es1 and es2, with es = 0 every es column must be blank, and
                        ' with es = 5 the loop does not run.
                        For i As Integer = 5 To 1 + es Step -1
                            If Not String.IsNullOrWhiteSpace(FVS(rv.Row, "es" & i)) Then
                                success = False
                                Exit For
                            End If
                        Next

                        If success Then
                            Return Right("000" & FVS(rv.Row, "STC"), 3)
                        End If
                    Next
                Catch ex As Exception
                    Return Lt("Invalid STC")
                End Try
            End If
        End With
        Return Lt("Invalid STC")

    End Function

    ''' <summary>
    ''' Matches a row when any of its five extra-service columns equals the code; a Short such as
    ''' 920 arrives as the text "920", giving ([Extra Service Code 1] = 920 or ... [Extra Service
    ''' Code 5] = 920).
    ''' </summary>
    Private Function SearchCode(ByRef code As String) As String
        Return "([Extra Service Code 1] = " & code & " or [Extra Service Code 2] = " & code & " or [Extra Service Code 3] = " & code & " or [Extra Service Code 4] = " & code & " or [Extra Service Code 5] = " & code & ")"
    End Function


End Class
