'This class represents a single record of addresses
''' <summary>
''' Holds one input record's original fields plus the address parts found in it. The position fields
''' use -1 for "not found".
''' </summary>
Friend Class AddressRecord
    ''' <summary>
    ''' recordState returns one of these two values and ReturnAddress accepts them; any state other
    ''' than FIXED is treated as unfixed.
    ''' </summary>
    Const UNFIXED As Short = 0 'not standardised
    Const FIXED As Short = 1     'standardised
    Private mvarpc As String
    Private mvarprov As String
    Private mvarCity As String
    Private mvarAdd1 As String
    Private mvarAdd2 As String
    Private mvarCountry As String
    Private mvarPreAdd() As String
    Private mvarPostAdd() As String
    ''' <summary>
    ''' These hold the index of each found part among the input fields. -1 means not found, and
    ''' minPos, maxPos, recordState and GetAddStartPos all rely on that sign.
    ''' </summary>
    Private mvarpcPos As Short
    Private mvarprovPos As Short
    Private mvarcountryPos As Short
    Private mvarcityPos As Short
    Private mvaradd1Pos As Short
    Private mvaradd2Pos As Short
    Private mvarPrePos() As Short
    Private mvarPostPos() As Short
    Private mvarpredictProv As String
    Private mvarpredictPC As String
    Private mvarprovCode As String
    ''' <summary>
    ''' Counts how many of country, Add1, city, prov and pc currently hold text; Add2 and the public
    ''' fields never change it.
    ''' </summary>
    Private records As Short
    ''' <summary>
    ''' Holds the original input fields set by SetRecords; ReturnAddress copies them after the
    ''' parsed parts.
    ''' </summary>
    Private recordIn() As String
    ''' <summary>
    ''' ReturnFixed copies addType, add3 and add4 into slots 2, 5 and 6; setting them does not
    ''' change records.
    ''' </summary>
    Public addType As String
    Public add3 As String
    Public add3Pos As Short
    Public add4 As String
    Public add4Pos As Short

    Public Property provCode() As String
        Get
            provCode = mvarprovCode
        End Get
        Set(ByVal Value As String)
            mvarprovCode = Value
        End Set
    End Property

    Public Property predictPC() As String
        Get
            predictPC = mvarpredictPC
        End Get
        Set(ByVal Value As String)
            mvarpredictPC = Value
        End Set
    End Property

    Public Property predictProv() As String
        Get
            predictProv = mvarpredictProv
        End Get
        Set(ByVal Value As String)
            mvarpredictProv = Value
        End Set
    End Property

    Public Property postPos() As Short()
        Get
            postPos = mvarPostPos
        End Get
        Set(ByVal Value As Short())
            mvarPostPos = Value
        End Set
    End Property

    Public Property prePos() As Short()
        Get
            prePos = mvarPrePos
        End Get
        Set(ByVal Value As Short())
            mvarPrePos = Value
        End Set
    End Property

    Public Property add2Pos() As Short
        Get
            add2Pos = mvaradd2Pos
        End Get
        Set(ByVal Value As Short)
            mvaradd2Pos = Value
        End Set
    End Property

    Public Property add1Pos() As Short
        Get
            add1Pos = mvaradd1Pos
        End Get
        Set(ByVal Value As Short)
            mvaradd1Pos = Value
        End Set
    End Property

    Public Property cityPos() As Short
        Get
            cityPos = mvarcityPos
        End Get
        Set(ByVal Value As Short)
            mvarcityPos = Value
        End Set
    End Property

    Public Property countryPos() As Short
        Get
            countryPos = mvarcountryPos
        End Get
        Set(ByVal Value As Short)
            mvarcountryPos = Value
        End Set
    End Property

    Public Property provPos() As Short
        Get
            provPos = mvarprovPos
        End Get
        Set(ByVal Value As Short)
            mvarprovPos = Value
        End Set
    End Property

    Public Property pcPos() As Short
        Get
            pcPos = mvarpcPos
        End Get
        Set(ByVal Value As Short)
            mvarpcPos = Value
        End Set
    End Property

    Public Property PostAdd() As String()
        Get
            PostAdd = mvarPostAdd
        End Get
        Set(ByVal Value As String())
            mvarPostAdd = Value
        End Set
    End Property

    Public Property PreAdd() As String()
        Get
            PreAdd = mvarPreAdd
        End Get
        Set(ByVal Value As String())
            mvarPreAdd = Value
        End Set
    End Property

    Public Property country() As String
        Get
            country = mvarCountry
        End Get
        Set(ByVal Value As String)
            ' The count changes only on a transition: empty to text adds one, and text to empty
            ' removes one. Replacing text with other text leaves it alone. Len of Nothing is 0, so
            ' an unset field counts as empty. Example: setting "X", then "Y", then "" changes
            ' records by +1, 0, -1.
            If Len(Value) > 0 Then
                If Len(mvarCountry) = 0 Then
                    records = records + 1
                End If
            ElseIf Len(mvarCountry) > 0 Then
                records = records - 1
            End If
            mvarCountry = Value
        End Set
    End Property

    Public Property Add2() As String
        Get
            Add2 = mvarAdd2
        End Get
        Set(ByVal Value As String)
            mvarAdd2 = Value
        End Set
    End Property

    Public Property Add1() As String
        Get
            Add1 = mvarAdd1
        End Get
        Set(ByVal Value As String)
            ' Add1, city, prov and pc use the same transition counting as country; the Add2 setter
            ' has none.
            If Len(Value) > 0 Then
                If Len(mvarAdd1) = 0 Then
                    records = records + 1
                End If
            ElseIf Len(mvarAdd1) > 0 Then
                records = records - 1
            End If
            mvarAdd1 = Value
        End Set
    End Property

    Public Property city() As String
        Get
            city = mvarCity
        End Get
        Set(ByVal Value As String)
            If Len(Value) > 0 Then
                If Len(mvarCity) = 0 Then
                    records = records + 1
                End If
            ElseIf Len(mvarCity) > 0 Then
                records = records - 1
            End If
            mvarCity = Value
        End Set
    End Property

    Public Property prov() As String
        Get
            prov = mvarprov
        End Get
        Set(ByVal Value As String)
            If Len(Value) > 0 Then
                If Len(mvarprov) = 0 Then
                    records = records + 1
                End If
            ElseIf Len(mvarprov) > 0 Then
                records = records - 1
            End If
            mvarprov = Value
        End Set
    End Property

    Public Property pc() As String
        Get
            pc = mvarpc
        End Get
        Set(ByVal Value As String)
            If Len(Value) > 0 Then
                If Len(mvarpc) = 0 Then
                    records = records + 1
                End If
            ElseIf Len(mvarpc) > 0 Then
                records = records - 1
            End If
            mvarpc = Value
        End Set
    End Property

    Public Sub addToPostPos(ByVal vData As Short)
        Dim slot As Short
        ' The constructor gives every list one unset slot (-1 for positions, Nothing for strings), so
        ' UBound 0 with that slot still unset is treated as empty and slot 0 is written in place.
        ' Otherwise the array grows by one and the value goes at the new end.
        If UBound(mvarPostPos) = 0 And mvarPostPos(0) = -1 Then
            slot = 0
        Else
            slot = UBound(mvarPostPos) + 1
            ' ReDim Preserve allocates a new array and copies the old one, so every add after the
            ' first costs one full copy.
            ReDim Preserve mvarPostPos(slot)
        End If
        mvarPostPos(slot) = vData
    End Sub

    ''' <summary>
    ''' vData must be numeric text, because it is converted to Short when stored in the position
    ''' array.
    ''' </summary>
    Public Sub addToPrePos(ByVal vData As String)
        Dim slot As Short
        If UBound(mvarPrePos) = 0 And mvarPrePos(0) = -1 Then
            slot = 0
        Else
            slot = UBound(mvarPrePos) + 1
            ReDim Preserve mvarPrePos(slot)
        End If
        mvarPrePos(slot) = vData
    End Sub

    ''' <summary>
    ''' This follows the same empty-slot rule as addToPostPos, but the string lists use Nothing as
    ''' the unset marker. An empty string in slot 0 therefore counts as a real entry.
    ''' </summary>
    Public Sub addToPost(ByVal vData As String)
        Dim slot As Short
        If UBound(mvarPostAdd) = 0 And mvarPostAdd(0) Is Nothing Then
            slot = 0
        Else
            slot = UBound(mvarPostAdd) + 1
            ReDim Preserve mvarPostAdd(slot)
        End If
        mvarPostAdd(slot) = vData
    End Sub

    Public Sub addToPre(ByVal vData As String)
        Dim slot As Short
        If UBound(mvarPreAdd) = 0 And mvarPreAdd(0) Is Nothing Then
            slot = 0
        Else
            slot = UBound(mvarPreAdd) + 1
            ReDim Preserve mvarPreAdd(slot)
        End If
        mvarPreAdd(slot) = vData
    End Sub

    ''' <summary>
    ''' Gives the lowest found position among the six main parts; add3Pos, add4Pos and the pre/post
    ''' lists are ignored. Example: add1Pos -1, add2Pos 3, cityPos 5, pcPos 6, others -1. Lowest
    ''' starts at -1, add2Pos 3 replaces it, and 5 and 6 are not lower, so the result is 3. If every
    ''' position is -1 the result is 0.
    ''' </summary>
    Public Function minPos() As Short
        Dim lowest As Short
        lowest = add1Pos
        ' IIf evaluates both branches and returns Object, which is converted back to Short. A
        ' negative candidate is skipped, and a negative current value is replaced by any
        ' non-negative candidate.
        lowest = IIf(add2Pos < 0 Or (lowest < add2Pos And lowest >= 0), lowest, add2Pos)
        lowest = IIf(cityPos < 0 Or (lowest < cityPos And lowest >= 0), lowest, cityPos)
        lowest = IIf(provPos < 0 Or (lowest < provPos And lowest >= 0), lowest, provPos)
        lowest = IIf(pcPos < 0 Or (lowest < pcPos And lowest >= 0), lowest, pcPos)
        lowest = IIf(countryPos < 0 Or (lowest < countryPos And lowest >= 0), lowest, countryPos)
        lowest = IIf(lowest < 0, 0, lowest)  'No negatives
        minPos = lowest
    End Function

    ''' <summary>
    ''' A plain maximum of the same six positions, where -1 loses to any found position; when
    ''' nothing was found the result is clamped to 0.
    ''' </summary>
    Public Function maxPos() As Short
        Dim highest As Short
        highest = countryPos
        highest = IIf(highest > pcPos, highest, pcPos)
        highest = IIf(highest > provPos, highest, provPos)
        highest = IIf(highest > cityPos, highest, cityPos)
        highest = IIf(highest > add2Pos, highest, add2Pos)
        highest = IIf(highest > add1Pos, highest, add1Pos)
        highest = IIf(highest < 0, 0, highest)  'No negatives
        maxPos = highest
    End Function

    ''' <summary>
    ''' Marks every part position as not found and gives each list one unset slot. The address
    ''' strings stay Nothing, so records starts at 0 and the add methods see an empty list.
    ''' </summary>
    Private Sub Class_Initialize_Renamed()
        ReDim mvarPreAdd(0)
        ReDim mvarPostAdd(0)
        ReDim mvarPrePos(0)
        ReDim mvarPostPos(0)
        mvarPrePos(0) = -1
        mvarPostPos(0) = -1
        pcPos = -1
        provPos = -1
        cityPos = -1
        countryPos = -1
        add2Pos = -1
        add1Pos = -1
    End Sub

    Public Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub


    ''' <summary>
    ''' Slots 0 and 1 stay Nothing, slot 2 is addType, and slots 3 to 10 hold Add1, Add2, add3,
    ''' add4, city, prov, pc and country. The input fields follow from slot 11. Example: three input
    ''' fields (UBound 2) give a 14-element array with the inputs at 11, 12 and 13.
    ''' </summary>
    Private Function ReturnFixed(ByRef records() As String) As String()
        Dim id() As String
        Dim x As Short

        ReDim id(UBound(records) + 11)
        id(2) = addType
        id(3) = Add1
        id(4) = Add2
        id(5) = add3
        id(6) = add4
        id(7) = city
        id(8) = prov
        id(9) = pc
        id(10) = country
        For x = 0 To UBound(records)
            id(x + 11) = records(x)
        Next x

        ReturnFixed = id
    End Function

    ''' <summary>
    ''' Keeps the same 11-slot prefix as ReturnFixed but leaves it empty, so both shapes line up
    ''' column for column.
    ''' </summary>
    Private Function ReturnDead(ByRef records() As String) As String()
        Dim id() As String
        Dim x As Short

        ReDim id(UBound(records) + 11)
        For x = 0 To UBound(records)
            id(x + 11) = records(x)
        Next x

        ReturnDead = id
    End Function

    ''' <summary>
    ''' SetRecords must be called first: recordIn is not set by the constructor, and UBound on an
    ''' unset array throws.
    ''' </summary>
    Public Function ReturnAddress(ByVal state As Short) As String()

        If state = FIXED Then
            ReturnAddress = ReturnFixed(recordIn)
        Else
            ReturnAddress = ReturnDead(recordIn)
        End If
    End Function

    ''' <summary>
    ''' The three paired ORs hold only when at least two of pc, prov and city were found, and at
    ''' least one address line must also be found. Example: city and pc found with prov -1 passes,
    ''' while city alone fails the first pair.
    ''' </summary>
    Public Function recordState() As Short
        'are the records in and fixed?  - 0= stuffed, 1= good
        If (mvarpcPos >= 0 Or mvarprovPos >= 0) And (mvarprovPos >= 0 Or mvarcityPos >= 0) And (mvarpcPos >= 0 Or mvarcityPos >= 0) And (mvaradd1Pos >= 0 Or mvaradd2Pos >= 0) Then
            'strong addresses    -------good good
            recordState = FIXED
        Else
            'unknown address     ------weak, unstuffy, barney style
            recordState = UNFIXED
        End If
    End Function

    ''' <summary>
    ''' Stores the caller's array reference rather than a copy, so later changes to that array show
    ''' up in ReturnAddress.
    ''' </summary>
    Public Sub SetRecords(ByRef newRecords As String())
        recordIn = newRecords
    End Sub

    ''' <summary>
    ''' Fills Add1, then Add2, then keeps appending to Add1 with a space. add1Pos is set to 1 every
    ''' time, even when the text went into Add2, and add2Pos is left unchanged.
    ''' </summary>
    Public Sub appendAddLine(ByVal str_Renamed As String)
        If Len(Add1) = 0 Then
            Add1 = str_Renamed
        ElseIf Len(Add2) = 0 Then
            Add2 = str_Renamed
        Else
            Add1 = Add1 & " " & str_Renamed
        End If
        add1Pos = 1
    End Sub

    ''' <summary>
    ''' Chooses by whether the text is present, not by the stored position. So a city whose cityPos
    ''' is still -1 returns -1 rather than falling back to prov.
    ''' </summary>
    Public Function GetAddStartPos() As Short
        If Len(city) > 0 Then
            GetAddStartPos = cityPos
        ElseIf Len(prov) > 0 Then
            GetAddStartPos = provPos
        Else
            GetAddStartPos = -1
        End If
    End Function

End Class
