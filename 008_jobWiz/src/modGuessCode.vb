' Guesses which columns of an ADODB recordset hold names, a province, or a city followed by a
' province by checking column names and sampled record values against fixed spellings, and turns
' six-character postal codes into integers. Each recordset finder first moves to the first record.
' FindNames leaves the cursor there, while the province finders leave it wherever their scan
' stopped, so callers must reposition before reading. FindNames reports through ByRef arguments;
' FindProvince and FindCityProvince return a column index or -1. HashPCode needs no recordset.
Option Strict Off
Option Explicit On
Partial Module modGuessCode

  Public usPercentage As Double
  Public caPercentage As Double
  Public otherPercentage As Double

  Public Const CA_ONLY As String = "Canadian DB's only"
  Public Const US_ONLY As String = "US DB's only"
  Public Const CA_AND_US As String = "Canadian and US Databases present"
  Public Const NO_DBS As String = "No Database's present"

#Region "Field Finders"

  ''' <summary>
  ''' Matching is exact against upper-cased text, so a heading such as "FIRST NAME" with a space
  ''' matches none of these.
  ''' </summary>
  Private ReadOnly FIRST_NAMES As New List(Of String) From {"FNAME", "FIRSTNAME", "FIRST_NAME",
                                                            "F_NAME", "FNAM", "F_NAM",
                                                            "FNME", "FIRSTNME", "FIRST_NME"}

  Private ReadOnly LAST_NAMES As New List(Of String) From {"LNAME", "LASTNAME", "LAST_NAME",
                                                            "L_NAME", "LNAM", "L_NAM",
                                                            "LNME", "LASTNME", "LAST_NME",
                                                            "SURNAME", "SUR_NAME"}

  ''' <summary>
  ''' The plain spellings NAME, NAM and NME sit here, so a column headed just NAME is taken as name
  ''' one.
  ''' </summary>
  Private ReadOnly NAME_ONES As New List(Of String) From {"NAME1", "NAMEONE", "NAME",
                                                          "NAME_1", "NAME_ONE", "NAM",
                                                          "NAM1", "NAM_1", "NME",
                                                          "NME1", "NME_1", "NME_ONE"}

  Private ReadOnly NAME_TWOS As New List(Of String) From {"NAME2", "NAMETWO",
                                                          "NAME_2", "NAME_TWO",
                                                          "NAM2", "NAM_2",
                                                          "NME2", "NMETWO", "NME_TWO"}

  Private ReadOnly NAME_THREES As New List(Of String) From {"NAME3", "NAMETHREE", "NAME_3",
                                                            "NAME_THREE", "NAM3", "NAM_3",
                                                            "NME3", "NMETHREE", "NME_3", "NME_THREE"}

  ''' <summary>
  ''' Only the first record is read. For each column not already listed in foundFields, the
  ''' upper-cased column name and first-record value are tested against the lists. The matching
  ''' column's index is written to the ByRef slot. A slot with no match keeps whatever the caller
  ''' passed in. foundFields is only read, never added to.
  ''' </summary>
  Public Sub FindNames(ByRef fName As Integer, ByRef lName As Integer, ByRef name1 As Integer,
                       ByRef name2 As Integer, ByRef name3 As Integer,
                       ByRef foundFields As List(Of Integer), ByRef rsTemp As ADODB.Recordset,
                       maxFields As Integer)

    Dim colName As String

    Dim X As Integer

    Dim fieldVal As String

    rsTemp.MoveFirst()

    For X = 0 To maxFields - 1

      If Not foundFields.Contains(X) Then

        colName = rsTemp.Fields(X).Name.ToUpper()

        ' The value is tested as well as the heading, so a header row stored as data still
        ' identifies the column.
        fieldVal = FVSADODB(rsTemp.Fields(X)).ToUpper()


        ' The ElseIf order means a text found in several lists counts only for the earliest. When
        ' two columns match one list, the later column overwrites the slot.
        If FIRST_NAMES.Contains(colName) OrElse FIRST_NAMES.Contains(fieldVal) Then
          fName = X
        ElseIf LAST_NAMES.Contains(colName) OrElse LAST_NAMES.Contains(fieldVal) Then
          lName = X
        ElseIf NAME_ONES.Contains(colName) OrElse NAME_ONES.Contains(fieldVal) Then
          name1 = X
        ElseIf NAME_TWOS.Contains(colName) OrElse NAME_TWOS.Contains(fieldVal) Then
          name2 = X
        ElseIf NAME_THREES.Contains(colName) OrElse NAME_THREES.Contains(fieldVal) Then
          name3 = X
        End If

      End If

    Next

  End Sub

  ''' <summary>
  ''' Scans sampled records and returns the first string column whose trimmed, upper-cased value is
  ''' a province name or abbreviation, or -1 if none is found.
  ''' </summary>
  Public Function FindProvince(ByRef rstemp As ADODB.Recordset, recordCount As Long, maxFields As Integer) As Integer

    Dim fld As Integer

    Dim maxRec As Long

    Dim fldVal As String

    Dim pCod As Integer

    Dim foundIt As Boolean = False

    rstemp.MoveFirst()

    ' With 10 records, maxRec is 9 and records 0 to 8 are checked. With 100 or more records,
    ' exactly 100 are checked.
    If recordCount < 100 Then
      maxRec = recordCount - 1
    Else
      maxRec = 100
    End If

    Do While pCod < maxRec And foundIt = False

      For fld = 0 To maxFields
        If DBADO.IsColumnString(rstemp.Fields(fld).Type()) Then
          fldVal = UCase(FVSADODB(rstemp.Fields(fld))).Trim()
          ' Every branch only sets foundIt, so abbreviations shared by two provinces, such as NT,
          ' make no difference to the result.
          Select Case fldVal
            Case Le("ALBERTA"), "AB", "ALB", "ABT" 'Alberta
              foundIt = True
            Case Le("BRITISH COLUMBIA"), Le("BRITISH-COLUMBIA"), Le("BRITISHCOLUMBIA"),
                     Le("COLOMBIE BRITANNIQUE"), Le("COLOMBIE-BRITANNIQUE"), Le("COLOMBIEBRITANNIQUE"),
                     "BC", "B-C", "B_C", "CB", "C-B", "C_B" 'British Columbia
              foundIt = True
            Case Le("MANITOBA"), "MB", "MAN" 'Manitoba
              foundIt = True
            Case Le("NEW BRUNSWICK"), Le("NEW-BRUNSWICK"), Le("NEW_BRUNSWICK"),
                     Le("NEWBRUNSWICK"), Le("NEW BRUNSWICH"), Le("NOUVEAU BRUNSWICK"),
                     Le("NOUVEAU-BRUNSWICK"), Le("NOUVEAU_BRUNSWICK"), Le("NOUVEAUBRUNSWICK"),
                     Le("NOUVEAUBRUNSWICH"), "NB", "N-B", "N_B" 'New Brunswick
              foundIt = True
            Case Le("NEWFOUNDLAND"), Le("TERRE NEUVE"), Le("TERRE-NEUVE"), Le("TERRENEUVE"),
                     "NF", "NFL", "NL", "TN" 'Newfoundland & Labrador
              foundIt = True
            Case Le("NOVA SCOTIA"), Le("NOVASCOTIA"), Le("NOVA-SCOTIA"), Le("NOVA_SCOTIA"),
                     Le("NOUVELLE ECOSSE"), Le("NOUVELLEECOSSE"), Le("NOUVELLE-ECOSSE"), Le("NOUVELLE_ECOSSE"),
                     Le("NOUVELLE ÉCOSSE"), Le("NOUVELLEÉCOSSE"), Le("NOUVELLE-ÉCOSSE"), Le("NOUVELLE_ÉCOSSE"),
                     "NS", "NE" 'Nova Scotia
              foundIt = True
            Case Le("NORTHWEST TERRITORIES"), Le("NORTHWESTTERRITORIES"), Le("NORTH-WEST TERRITORIES"),
                      Le("TERRITOIRES DU NORDOUEST"), Le("TERRITOIRESDUNORDOUEST"), Le("TERRITOIRES DU NORD-OUEST"),
                      "NT", "NWT", "TN", "TNO" 'Northwest Territories
              foundIt = True
            Case Le("ONTARIO"), "ON", "ONT" 'Ontario
              foundIt = True
            Case Le("PRINCE EDWARD ISLAND"), Le("PRINCE_EDWARD_ISLAND"), Le("PRINCE-EDWARD-ISLAND"),
                      Le("ÎLE DU PRINCE ÉDOUARD"), Le("ÎLE_DU_PRINCE_ÉDOUARD"), Le("ÎLE-DU-PRINCE-ÉDOUARD"),
                      Le("ILE DU PRINCE EDOUARD"), Le("ILE_DU_PRINCE_EDOUARD"), Le("ILE-DU-PRINCE-EDOUARD"),
                      "P-E-I", "P.E.I.", "PE", "PEI", "I-P-E", "I.P.E.", "IPE" 'Prince Edward Island
              foundIt = True
            Case Le("QUEBEC"), "QC", "PQ", Le("QUÉBEC") 'Quebec
              foundIt = True
            Case Le("SASKATCHEWAN"), "SK", "SS" 'Saskatchewan
              foundIt = True
            Case Le("YUKON"), "YK", "YT", "YN" 'Yukon
              foundIt = True
            Case Le("NUNAVUT"), "NU", Le("NUNUVUT"), Le("NUNOVUT"), Le("NUNAVOT"), "NN", "NT" 'Nunavut
              foundIt = True
          End Select
        End If
        ' Fields are checked in order within each record, so the lowest-numbered matching column
        ' of the earliest matching record wins.
        If foundIt Then
          Return fld
        End If
      Next fld
      rstemp.MoveNext()
      pCod += 1
    Loop

    Return -1

  End Function

  ''' <summary>
  ''' Looks for a column whose value has a province after the first word, such as "TORONTO ON". It
  ''' samples spaced-out records and returns that column's index, or -1.
  ''' </summary>
  Public Function FindCityProvince(ByRef rstemp As ADODB.Recordset, recordCount As Long,
                                   maxFields As Integer) As Integer

    If rstemp Is Nothing = True Then Return -1

    Dim fld As Integer

    Dim maxRecords As Integer

    Dim skipRecords As Integer

    rstemp.MoveFirst()

    If recordCount > 50 Then
      maxRecords = 50
      ' For 1000 records, skipRecords is 51, and the skip loop below advances 52 records between
      ' samples. Small sets advance 2 records at a time.
      skipRecords = Convert.ToInt32(Math.Floor(recordCount * 0.05)) + 1
    Else
      maxRecords = CInt(recordCount - 1)
      skipRecords = 1
    End If

    For recordIndex As Integer = 1 To maxRecords

      For fld = 0 To maxFields

        If DBADO.IsColumnString(rstemp.Fields(fld).Type()) Then

          Dim vals() As String = UCase(FVSADODB(rstemp.Fields(fld))).Trim().Split(" "c)

          Dim city As String = ""

          ' Index 0 is skipped, so the first word is treated as the city. Single-word values are
          ' never tested. A match is any later word for which GetProvinceSymbol returns non-blank
          ' text.
          For valIndex As Integer = 1 To vals.Length - 1

            If Not String.IsNullOrWhiteSpace(GetProvinceSymbol(vals(valIndex))) Then
              Return fld
            End If

          Next

        End If

      Next

      'Skip a number of records to account for duplicates
      For skip As Integer = 0 To skipRecords

        ' Reaching the end while skipping ends the search with -1, even if fewer than maxRecords
        ' samples were taken.
        rstemp.MoveNext()

        If rstemp.EOF Then
          Return -1
        End If

      Next

    Next

    Return -1

  End Function

  ''' <summary>
  ''' Packs a postal code of the form letter-digit-letter-digit-letter-digit into one integer. It
  ''' returns 0 for anything else.
  ''' </summary>
  Public Function HashPCode(PPCode As String) As Integer

    Dim lt1 As String
    Dim lt2 As String
    Dim dg1 As String
    Dim dg2 As String
    Dim lt3 As String
    Dim dg3 As String
    Dim tp As Integer

    PPCode = UCase(PPCode)
    ' Each pass joins the text on either side of the first space. For example, "k1a 0b1" becomes
    ' "K1A0B1".
    Do While InStr(PPCode, " ") > 0
      tp = InStr(PPCode, " ")
      PPCode = Trim(Left(PPCode, tp)) & Trim(Mid(PPCode, tp))
    Loop

    ' Only the exact six-character shape is accepted, after the spaces are removed.
    If Len(PPCode) <> 6 Then
      Return 0
    Else
      lt1 = Left(PPCode, 1)
      dg1 = Mid(PPCode, 2, 1)
      lt2 = Mid(PPCode, 3, 1)
      dg2 = Mid(PPCode, 4, 1)
      lt3 = Mid(PPCode, 5, 1)
      dg3 = Mid(PPCode, 6, 1)
    End If

    ' String comparison against single characters confirms that letters and digits alternate as
    ' expected. Accented letters fall outside A to Z and are rejected.
    If lt1 < "A" Or lt1 > "Z" Or
      lt2 < "A" Or lt2 > "Z" Or
      lt3 < "A" Or lt3 > "Z" Or
      dg1 < "0" Or dg1 > "9" Or
      dg2 < "0" Or dg2 > "9" Or
      dg3 < "0" Or dg3 > "9" Then
      Return 0
    End If

    ' Mixed-radix encoding uses base 26 for letters and base 10 for digits, so distinct codes give
    ' distinct numbers. "K1A0B1" traces as 10, 101, 2626, 26260, 682761 and then 6827611. The
    ' largest value, from Z9Z9Z9, is 17575999, and "A0A0A0" gives 0.
    tp = Asc(lt1) - 65
    tp = tp * 10 + Asc(dg1) - 48
    tp = tp * 26 + Asc(lt2) - 65
    tp = tp * 10 + Asc(dg2) - 48
    tp = tp * 26 + Asc(lt3) - 65
    Return tp * 10 + Asc(dg3) - 48

  End Function

#End Region

End Module
