' Parses '+'-separated address-correction strings into properties and writes the result as a new
' row through an ADODB Recordset. The outer class's constructor takes a 28-part reply plus the
' caller's column widths, sets a one-letter status, truncates each part to its column size and
' turns the correction codes into readable text through CorrectionCodesToText. SaveRecord then
' copies those properties into the recordset and commits each row with UpdateBatch, so the
' constructor must run first to fill Valid and the other properties it reads. CPostalAddress is a
' separate 63-position view of a longer '+' string whose toString rebuilds the same layout,
' holding eight flags as Booleans and writing them back as Y or N.
Imports System.Runtime.CompilerServices
Imports System.Text.RegularExpressions
Imports ADODB
''' <summary>
''' Holds one corrected address, filled by the constructor and stored by SaveRecord; properties the
''' constructor does not assign keep their defaults of Nothing, 0 or False.
''' </summary>
Public Class PostalAddress

    ''' <summary>
    ''' Maps a 63-part '+'-separated record to one property per position, and toString writes them
    ''' back in the same order.
    ''' </summary>
    Public Class CPostalAddress
        ''' <summary>
        ''' Parts are assigned in order inside a Try, so a shorter string fills properties up to its
        ''' last index, the IndexOutOfRangeException is swallowed and the rest stay Nothing or
        ''' False. Example: "A+B" sets Country to "A" and HUnit to "B" and nothing else; parts
        ''' beyond index 62 are ignored.
        ''' </summary>
        Public Sub New(ByVal postalString as String)
            ' Splitting on a single '+' keeps empty parts, so "A++B" yields three parts with an
            ' empty middle; values must not contain '+', since one would shift every later
            ' position by one.
            DIm s as string() = postalString.Split("+")
            try
                Country = s(0)
                HUnit = s(1)
                HUType = s(2)
                HSNumb = s(3)
                EInfo = s(4)
                ALine = s(5)
                PreAddress = s(6)
                LC = s(7)
                ATypeCode = s(8)
                RTypeCode = s(9)
                DMTDCode = s(10)
                ' Only an exact uppercase "Y" sets a flag; "y", "N" or an empty part all give
                ' False, which toString writes back as "N".
                IsAccentFlagProv = s(11)="Y"
                IsAccentFlagMuni = s(12)="Y" 
                IsAccentFlagStreet = s(13)="Y"
                IsAccentFlagDirectory = s(14)="Y"
                IsAccentFlagDIAreaName = s(15)="Y"
                IsAccentFlagLVR = s(16)="Y"
                IsAccentFlagGovDep = s(17)="Y"
                IsAccentFlagGovBranch = s(18)="Y"
                ExtraNameInfomation = s(19)
                Municipality = s(20)
                Province = s(21)
                Postal = s(22)
                DelInstAreaName = s(23)
                DelInstType = s(24)
                DelInstQualifier = s(25)
                LockBoxFrom = s(26)
                LockBoxTo = s(27)
                GDDescription = s(28)
                RRType = s(29)
                RRNo = s(30)
                StreetNumberFrom = s(31)
                StreetNumberTo = s(32)
                StreetNumberSuffixFrom = s(33)
                StreetNumberSuffixTo = s(34)
                StreetName = s(35)
                StreetType = s(36)
                StreetDir = s(37)
                OrigStreetName = s(38)
                OrigStreetType = s(39)
                OrigStreetDir = s(40)
                StreetSequence = s(41)
                UnitNumberFrom = s(42)
                UnitNumberTo = s(43)
                LVRName = s(44)
                ErrPart = s(45)
                ErrAdd = s(46)
                CorrLen = s(47)
                ErrComp = s(48)
                RRFI = s(49)
                StreetTypeR = s(50)
                DelInstTypeR = s(51)
                Correct = s(52)
                FloorNumber = s(53)
                IAddStatus = s(54)
                Correct_Text = s(55)
                FoundAreaName = s(56)
                FoundDelInstType = s(57)
                FoundDelInstQual = s(58)
                MStreet = s(59)
                MSuite = s(60)
                CorrSuite = s(61)
                Dead = s(62)
                
            
            Catch ex As exception
            
            End Try
        End Sub
        Public Property Country As String
        Public Property HUnit As String
        Public Property HUType As String
        Public Property HSNumb As String
        Public Property EInfo As String
        Public Property ALine As String
        Public Property PreAddress As String
        Public Property LC As String
        Public Property ATypeCode As String
        Public Property RTypeCode As String
        Public Property DMTDCode As String
        Public Property IsAccentFlagProv As Boolean
        Public Property IsAccentFlagMuni As Boolean
        Public Property IsAccentFlagStreet As Boolean
        Public Property IsAccentFlagDirectory As Boolean
        Public Property IsAccentFlagDIAreaName As Boolean
        Public Property IsAccentFlagLVR As Boolean
        Public Property IsAccentFlagGovDep As Boolean
        Public Property IsAccentFlagGovBranch As Boolean
        Public Property ExtraNameInfomation As String
        Public Property Municipality As String
        Public Property Province As String
        Public Property Postal As String
        Public Property DelInstAreaName As String
        Public Property DelInstType As String
        Public Property DelInstQualifier As String
        Public Property LockBoxFrom As String
        Public Property LockBoxTo As String
        Public Property GDDescription As String
        Public Property RRType As String
        Public Property RRNo As String
        Public Property StreetNumberFrom As String
        Public Property StreetNumberTo As String
        Public Property StreetNumberSuffixFrom As String
        Public Property StreetNumberSuffixTo As String
        Public Property StreetName As String
        Public Property StreetType As String
        Public Property StreetDir As String
        Public Property OrigStreetName As String
        Public Property OrigStreetType As String
        Public Property OrigStreetDir As String
        Public Property StreetSequence As String
        Public Property UnitNumberFrom As String
        Public Property UnitNumberTo As String
        Public Property LVRName As String
        Public Property ErrPart As String
        Public Property ErrAdd As String
        Public Property CorrLen As String
        Public Property ErrComp As String
        Public Property RRFI As String
        Public Property StreetTypeR As String
        Public Property DelInstTypeR As String
        Public Property Correct As String

        Public Property FloorNumber As String
        Public Property IAddStatus As String
        Public Property Correct_Text As String
        Public Property FoundAreaName As String
        Public Property FoundDelInstType As String
        Public Property FoundDelInstQual As String
        Public Property MStreet As String
        Public Property MSuite As String
        Public Property CorrSuite As String
        Public Property Dead As String

    ''' <summary>
    ''' Joins the 63 properties in the constructor's order, writing each flag as "Y+" or "N+" so its
    ''' separator is already included. For a record built from a 63-part string whose flags were Y
    ''' or N and whose values hold no '+', the result equals the input.
    ''' </summary>
    Public Overrides Function toString() As String
        Return Country + "+" + HUnit + "+" + HUType + "+" + HSNumb + "+" + EInfo + "+" + ALine + "+" +
        PreAddress + "+" + LC + "+" + ATypeCode + "+" + RTypeCode + "+" + DMTDCode + "+" +
        (IF(IsAccentFlagProv, "Y+", "N+")) + (IF(IsAccentFlagMuni, "Y+", "N+")) + (IF(IsAccentFlagStreet, "Y+", "N+")) + (IF(IsAccentFlagDirectory, "Y+", "N+")) +
        (IF(IsAccentFlagDIAreaName, "Y+", "N+")) + (IF(IsAccentFlagLVR, "Y+", "N+")) + (IF(IsAccentFlagGovDep, "Y+", "N+")) + (IF(IsAccentFlagGovBranch, "Y+", "N+")) +
        ExtraNameInfomation + "+" + Municipality + "+" + Province + "+" +
        Postal + "+" + DelInstAreaName + "+" + DelInstType + "+" + DelInstQualifier + "+" + LockBoxFrom + "+" +
        LockBoxTo + "+" + GDDescription + "+" + RRType + "+" + RRNo + "+" + StreetNumberFrom + "+" +
        StreetNumberTo + "+" + StreetNumberSuffixFrom + "+" + StreetNumberSuffixTo + "+" +
        StreetName + "+" + StreetType + "+" + StreetDir + "+" + OrigStreetName + "+" +
        OrigStreetType + "+" + OrigStreetDir + "+" + StreetSequence + "+" + UnitNumberFrom + "+" +
        UnitNumberTo + "+" + LVRName + "+" + ErrPart + "+" + ErrAdd + "+" +
        CorrLen + "+" + ErrComp + "+" + RRFI + "+" + StreetTypeR + "+" +  DelInstTypeR + "+" +
        Correct + "+" + FloorNumber + "+" + IAddStatus + "+" + Correct_Text + "+" + FoundAreaName + "+" +
        FoundDelInstType + "+" + FoundDelInstQual + "+" + MStreet + "+" + MSuite + "+" + CorrSuite + "+" +
        Dead
    End Function
    End Class


    ''' <summary>
    ''' Parsed from part 0 of the reply; stays 0 when that part is not a number, and also on the
    ''' doesn't-fit path, which returns before parsing it.
    ''' </summary>
    Public Property Id As Long
    ''' <summary>
    ''' Set True once any of parts 2 to 6 is longer than the caller's limit; such a record gets
    ''' Valid "U" and no address values.
    ''' </summary>
    Public Property DoesntFit As Boolean
    ''' <summary>
    ''' One-letter status: the first character of part 1, or "F" for a reply with the wrong part
    ''' count, or "U" when a value doesn't fit. "G" suppresses the street-level fields, and "V" or
    ''' "C" clear the caller's noCorrections flag in SaveRecord.
    ''' </summary>
    Public Property Valid As String
    Public Property IAddStatus As String
    Public Property AddressType As String
    ''' <summary>
    ''' Correction codes as digit pairs each followed by a letter, such as "10F60F", which
    ''' CorrectionCodesToText turns into labels.
    ''' </summary>
    Public Property Correct As String
    Public Property CorrectText As String
    Public Property Address1 As String
    Public Property Address2 As String
    Public Property City As String
    Public Property Province As String
    Public Property PostalCode As String
    Public Property StreetNumber As String
    Public Property StreetName As String
    Public Property StreetType As String
    Public Property StreetDir As String
    Public Property SuiteNumber As String
    Public Property PoBoxNum As String
    Public Property RrNumber As String
    Public Property ExtraInfo As String
    Public Property Country As String
    Public Property Lang As String
    Public Property GDDescription As String
    Public Property DelInstAreaName As String
    Public Property DelInstAreaType As String
    Public Property DelInstAreaQual As String
    
    ''' <summary>
    ''' Appends and commits one row per call; updatedRecords accumulates across calls, and this
    ''' method only ever sets noCorrections to False, so its starting value comes from the caller.
    ''' The recordset must expose every column name used below.
    ''' </summary>
    Public Sub SaveRecord(ByRef addSaveRS As Recordset, ByRef updatedRecords As Integer, ByRef noCorrections As Boolean)
        ' Any exception skips the remaining steps, leaves updatedRecords unchanged and is reported
        ' through D.FileLog with the id. A record built from a blank reply has Valid Nothing, so
        ' its first check throws and lands here.
        Try
            ' "U", "F" and "G" leave noCorrections as it was.
            If Valid.Equals("V") OrElse Valid.Equals("C") Then
                noCorrections = False
            End If
            ' AddNew opens a pending row that the Fields assignments fill before UpdateBatch sends
            ' it; GDDescription and the DelInst properties are not written.
            addSaveRS.AddNew()
            addSaveRS.Fields("iaddressid").Value = Id
            addSaveRS.Fields("VALID").Value = Valid
            addSaveRS.Fields("ADD").Value = Address1
            addSaveRS.Fields("ADD2").Value = Address2
            addSaveRS.Fields("CITY").Value = City
            addSaveRS.Fields("PROV").Value = Province
            addSaveRS.Fields("PC").Value = PostalCode
            addSaveRS.Fields("iAddStatus").Value = IAddStatus
            addSaveRS.Fields("AddType").Value = AddressType
            addSaveRS.Fields("Correct").Value = Correct
            addSaveRS.Fields("Correct_Text").Value = CorrectText
            ' For "G" the street columns are left unset, matching the constructor, which never
            ' fills those properties for "G".
            If Not Valid.Equals("G") Then
                addSaveRS.Fields("STREETNUMBER").Value = StreetNumber
                addSaveRS.Fields("STREETNAME").Value = StreetName
                addSaveRS.Fields("STREETTYPE").Value = StreetType
                addSaveRS.Fields("STREETDIR").Value = StreetDir
                addSaveRS.Fields("SUITE").Value = SuiteNumber
                addSaveRS.Fields("POBOXNUMBER").Value = PoBoxNum
                addSaveRS.Fields("RRNUMBER").Value = RrNumber
                addSaveRS.Fields("ADD_EXTRA").Value = ExtraInfo
            End If
            ' Country and language are written for every status, including "G".
            addSaveRS.Fields("Country").Value = Country
            addSaveRS.Fields("lang").Value = Lang
            ' Counted after UpdateBatch succeeds.
            addSaveRs.UpdateBatch(AffectEnum.adAffectAll)
            updatedRecords += 1
        Catch ex as Exception
            D.FileLog(D.LOG_FILE_CORRECTION,Le("Add of iAddressid=") & Id & le(" failed.") & ex.Message)
        End Try
        
    End Sub

    ''' <summary>
    ''' Splitting on every letter leaves the digit pairs: "10T13C" gives "10", "13" and a trailing
    ''' empty piece. Each known pair adds a label, unknown pairs and empty pieces add nothing, and
    ''' the leading comma is dropped, giving "Address Reformatted,Street name".
    ''' </summary>
    Private Function CorrectionCodesToText(ByVal codes As String, ByVal validCode As String) As String
        ' A blank code string yields "Too many errors" only for status "U"; "G" records arrive
        ' here with Correct unset and get "".
        If String.IsNullOrWhiteSpace(codes) Then
            If validCode = "U" Then
                REturn "Too many errors"
            Else 
                REturn ""
            End If
        Else
            Dim s1 As String = ""
            Dim list As String() = Regex.Split(codes, "[A-Za-z]")
            For Each s As String In list
                Select Case s
                    Case "00"
                        s1 += ",Complete Address"
                    Case "01"
                        s1 += ",Additional Inform"
                    Case "10"
                        ' Tests the whole code string, not this piece, so once "10T" appears
                        ' anywhere every "10" piece is labelled "Address Reformatted".
                        If codes.Contains("10T") Then
                            s1 += ",Address Reformatted"
                        Else
                            s1 += ",Complete Street Info"
                        End If
                    Case "11"
                        s1 += ",Civic number"
                    Case "12"
                        s1 += ",Civic number suffix"
                    Case "13"
                        s1 += ",Street name"
                    Case "14"
                        s1 += ",Street type"
                    Case "15"
                        s1 += ",Street direction"
                    Case "16"
                        s1 += ",Suite keyword"
                    Case "17"
                        s1 += ",Suite identifier"
                    Case "19"
                        s1 += ",Delivery Information"
                    Case "20"
                        s1 += ",Complete Route Service Info"
                    Case "22"
                        s1 += ",Route Service Keyword"
                    Case "24"
                        s1 += ",Route Service identifier"
                    Case "30"
                        s1 += ",Complete PO Box/Bag Info"
                    Case "32"
                        s1 += ",PO Box/Bag keyword"
                    Case "34"
                        s1 += ",PO Box/Bag identifier"
                    Case "40"
                        s1 += ",Complete General Delivery Info"
                    Case "42"
                        s1 += ",General Delivery keyword"
                    Case "50"
                        s1 += ",Complete Delivery Inst Info"
                    Case "52"
                        s1 += ",Delivery Inst Area Name"
                    Case "54"
                        s1 += ",Delivery Inst Type"
                    Case "56"
                        s1 += ",Delivery Inst Qualifier"
                    Case "60"
                        s1 += ",Municipality"
                    Case "62"
                        s1 += ",Province"
                    Case "64"
                        s1 += ",Postal Code"
                End Select
            Next
            ' s1 stays empty when no piece matched, as for "99X", which returns "" before
            ' Substring is reached.
            If String.IsNullOrWhiteSpace(s1) Then
                Return ""
            Else
                ' Substring(1) removes the comma that starts every label; Left caps the text at
                ' 255 characters and returns shorter text whole.
                Return Left(s1.Substring(1), 255)
            End If
        End If
    End Function


    ''' <summary>
    ''' Expects exactly 28 '+'-separated parts: id, status, five address values, then the parts
    ''' copied below; the constructor reads nothing from parts 13, 15, 17 and 27. The five length
    ''' arguments are the limits for the five address values.
    ''' </summary>
    Public Sub New(ByVal correctionReturnValue As String, ByVal add1len As Integer, ByVal add2len As Integer, ByVal citylen As Integer, ByVal provlen As Integer, ByVal pclen As Integer)
        Dim fromCorrection() As String
        Dim blank As String = ""
        Dim allBlank As String = ""
        DoesntFit = False
        ' A blank reply returns with every string property Nothing and Id 0.
        If String.IsNullOrWhiteSpace(correctionReturnValue) Then Return
        fromCorrection = correctionReturnValue.Split("+")
        ' Any other count marks the record failed and keeps the raw reply as CorrectText. Example:
        ' a 27-part reply gives Valid "F" and Correct "00F", with Id still taken from part 0.
        If fromCorrection.Length <> 28 Then
            Long.TryParse(fromCorrection(0), Id)
            Valid = "F"
            Correct = "00F"
            CorrectText = correctionReturnValue
            Return
        End If
        ' The count check runs before the length checks, so a string with fewer than seven
        ' parts is marked "F" instead of reaching them.
        If fromCorrection(2).Length > add1len OrElse fromCorrection(3).Length> add2len Then
            blank= "10F"
            allBlank="Complete Street Info"
            DoesntFit = True
        End If
            
        If fromCorrection(4).Length > citylen Then
            blank += "60F"
            allBlank += " Municipality"
            DoesntFit = True
        End If
            
        If fromCorrection(5).Length > provlen Then
            blank += "62F"
            allBlank += " Province"
            DoesntFit = True
        End If
            
        If fromCorrection(6).Length > pclen Then
            blank += "64F"
            allBlank += " Postal Code"
            DoesntFit = True
        End If
        
        
        ' Cleared before the early return, so a doesn't-fit record has an empty address type
        ' instead of Nothing.
        AddressType = ""
        If DoesntFit Then
            Valid = "U"
            Correct = blank
            CorrectText = allBlank.Trim
            Return
        End If
        ' Id and the address values are assigned only on the fitting path; since the lengths above
        ' already passed, these Left calls never shorten anything.
        Long.TryParse(fromCorrection(0), Id)
        Valid = Left(fromCorrection(1), 1)
        Address1 = Left(fromCorrection(2), add1len)
        Address2 = Left(fromCorrection(3), add2len)
        City = Left(fromCorrection(4), citylen)
        Province = Left(fromCorrection(5), provlen)
        PostalCode = Left(fromCorrection(6), pclen)

        ' Status "G" skips the street-level parts, so Correct, AddressType and the street fields
        ' stay Nothing.
        If Not Valid.Equals("G") Then
            ' The fixed caps here (40, 1, 10, 30, 6, 2, 6, 10, 10, 255) drop extra characters
            ' silently, unlike the five address values, whose excess rejects the record.
            Correct = Left(fromCorrection(7), 40)
            AddressType = Left(fromCorrection(8), 1)
            StreetNumber = Left(fromCorrection(9), 10)
            StreetName = Left(fromCorrection(10), 30)
            StreetType = Left(fromCorrection(11), 6)
            StreetDir = Left(fromCorrection(12), 2)
            SuiteNumber = Left(fromCorrection(14), 6)
            PoBoxNum = Left(fromCorrection(16), 10)
            RrNumber = Left(fromCorrection(18), 10)
            ExtraInfo = Left(fromCorrection(19), 255)
        End If
        
        ' "U" keeps its street parts but drops the address type.
        If Valid.Equals("U") Then AddressType = ""

        Country = Left(fromCorrection(20), 50)
        ' A country of "??" in the reply is stored as empty.
        If Country.Equals("??") Then Country = ""

        Lang = Left(fromCorrection(21), 1)
        ' These four values and IAddStatus are copied without length caps.
        GDDescription = fromCorrection(22)
        DelInstAreaName = fromCorrection(23)
        DelInstAreaType = fromCorrection(24)
        DelInstAreaQual = fromCorrection(25)
        IAddStatus = fromCorrection(26)
        
        ' Runs last because it needs both Correct and Valid.
        CorrectText = CorrectionCodesToText(Correct, Valid)
    End Sub

End Class
