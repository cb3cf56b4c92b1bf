Option Strict Off
Option Explicit On
Friend Class CALookup
	
	'local variable to hold reference to component
	Private EObj As Object
	
	'PURPOSE: AddressVerify a mailing address and returns the results of teh verification process
	'ACCEPTS: all parameters are strings, each represents one address component
	'                 The format is: Console name\1index name\1value       etc
	'RETURN:   A string consisting of name and value pairs. Name\1index name \1Value, etc.
	'REMARKS:
	Public Function DoSingleCorrection(ByRef Address1 As String, ByRef Address2 As String, ByRef Address3 As String, ByRef Address4 As String, ByRef municipality As String, ByRef Province As String, ByRef Postal As String) As String
        ' The component takes one Chr(1)-delimited string led by a command letter; "C" asks for a
        ' correction. No field may contain Chr(1), or the fields after it will shift.
        DoSingleCorrection = EObj.DomUtilFunction("C" & Chr(1) & Address1 & Chr(1) & Address2 & Chr(1) & municipality & Chr(1) & Province & Chr(1) & Postal)

    End Function


    'PURPOSE: returns a estimation of the geocode of the postalcode
    'ACCEPTS: the postalcode, which may or may not be correctly formatted
    'RETURN: Latitude and longitude, Text string containing estimation indicators
    'REMARKS:

    Public Function DoLookupGeocode(ByRef Postal As String, ByRef valid As String, ByRef longitude As String, ByRef latitude As String) As String

        Dim temp As String
        Dim a As Double
        Dim b As Double
        Dim c As Double
        ' Spaces are stripped first, so "M4R 1P3" and "M4R1P3" both take this fixed "U" result
        ' with zero coordinates.
        If Replace(Postal, " ", "") = "M4R1P3" Then
            DoLookupGeocode = "U|"
            valid = "U"
            ' longitude and latitude are String parameters, so these zeros come back as the text
            ' "0".
            longitude = 0
            latitude = 0

            Exit Function
        End If

        ' Both coordinates come from this one hash, so the same postal code always gives the same
        ' estimate.
        temp = HashPCode(Postal)

        ' Val reads only the leading numeric part, so non-digits in temp shrink the value.
        a = Val(temp)


        ' Reading the reversed digits gives a second number from the same hash for latitude.
        b = Val(StrReverse(temp))

        ' Dividing by 10 to the power of the hash length maps an all-digit hash into [0, 1). For
        ' example, "1234" gives a = 0.1234 and b = 0.4321.
        c = 10 ^ temp.Length

        a = a / c
        b = b / c

        valid = "V"

        ' This scales [0, 1) to [-45, 45). For example, a = 0.1234 gives 11.106 - 45 = -33.894.
        longitude = (a * 90) - 45 'messy but will work


        latitude = (b * 90) - 45
        ' Arithmetic binds tighter than &, so each coordinate is worked out before joining. The
        ' result reads "V|lon|lat|".
        DoLookupGeocode = "V|" & (a * 90) - 45 & "|" & (b * 90) - 45 & "|"

    End Function
	
	'PURPOSE: Returns the version of the Product
	'ACCEPTS: nothing
	'RETURN: the version of the product (example: 3.5)
	'REMARKS:
	Public Function GetSERPVersion() As String
        ' "V" takes no fields but still needs the trailing Chr(1) delimiter.
        GetSERPVersion = CStr(EObj.DomUtilFunction("V" & Chr(1)))

    End Function
	
	
	Private Sub Class_Initialize_Renamed()
		' If the component cannot be created, EObj is left as Nothing instead of raising an error.
		' Callers use IsInitialized to find out.
		On Error GoTo nope
		
		EObj = CreateObject(GetRidofVersion("iAddPCadCtrl.iAddPCadCtrl") & ".1")
		Exit Sub
nope: 
		EObj = Nothing
		
	End Sub
	'PURPOSE: Initializes the Component
	'ACCEPTS: nothing
	'RETURN:  nothing
	'REMARKS:
	Public Sub New()
		MyBase.New()
		Class_Initialize_Renamed()
	End Sub
	
	'PURPOSE: opens the data file specified in the parameter DBpath.
	'           It assumes the data is on a read only device
	'ACCEPTS: the physical path and filename to the data file
	'RETURNs:  true for success, false if the file can not be opened
	'REMARKS: the maximum length a pathname can be is limited by the operating sytem
	'           See your vb documentation for more information
	Public Function OpenData(ByRef DBpath As String) As Boolean
		' Only one data file is held open at a time. CloseData does nothing when no component
		' exists.
		CloseData( ) 'in case one  is open
		OpenData = EObj.OpenData(DBpath)
        ' This processes pending Windows Forms messages after the component opens the file.
        Application.DoEvents()

	End Function
	
	'PURPOSE: releases the the data file to be used by others (other processes)
	'ACCEPTS:  nothing
	'RETURNS:  nothing
	'REMARKS: usually called before OpenData is called again
	Public Sub CloseData()
		If Not (EObj Is Nothing) Then
			EObj.CloseData()
		End If
    End Sub
	
	'PURPOSE: Release all resources used by class
	'ACCEPTS: nothing
	'RETURNS: nothing
	'REMARKS: If the methods aren't done being called in your program, call them, and
	'           then  call the terminate method and then never think about the class again.
	'           You are free to do this
	Private Sub Class_Terminate_Renamed()
		' Releases the data file so other processes can use it.
		CloseData() 'just in case the client programmer is lazy
	End Sub
	
	'PURPOSE: use to set one of the options in the client program
	'ACCEPTS: the property name (index) , string and the value to be modified, Boolean
	'RETURN:  nothing
	'REMARKS: Better used through the properties exposed
	Private Sub SetOption(ByRef index As String, ByVal vData As Boolean)
		' The Boolean joins as "True" or "False" text in the "S" command, after the option name.
		EObj.DomUtilFunction("S" & Chr(1) & index & Chr(1) & vData)
	End Sub
	
	'PURPOSE: Returns the value of a component option
	'ACCEPTS: Property name (index), string
	'RETURN: Boolean
	'REMARKS: Better coded as a property and is; see below
    Private Function GetOptions(ByRef index As String) As Boolean
        ' "G" reads the named option back. It uses the same layout as "S" but with no value field.
        GetOptions = CBool(EObj.DomUtilFunction("G" & Chr(1) & index & Chr(1)))

    End Function
	
	'PURPOSE :Returns or Sets a boolean value that represents the choice of
	'           using language accents.
	'RETURN:  Returns True if accents are used
	'REMARKS: If accents are used, they will be seen in all text results, the property has
	'           no affect on the address text result type. If accents are not used, the vowels
	'           are used without accents on them, the local component name may be changed or
	'           removed.
	Public Property UseAccents() As Boolean
		Get
			Return GetOptions( "UseAccents")
		End Get
		Set(ByVal vData As Boolean)
			SetOption( "UseAccents", vData)
		End Set
	End Property
	
	'PURPOSE :Returns or Sets a  boolean value  to be used as the Shorten Address option on
	'           the Options DB (the user must  have  manually
	'           chosen the shortening on the Options DB in order to use this property)
	'RETURN:   Boolean
	'REMARKS: when set to true, the component will return components without type qualifier '
	'           and directions will be abreviated. Protocol abreviations remain.
	Public Property ShortenStreet() As Boolean
		Get
			Return GetOptions( "ShortenAddress")
		End Get
		Set(ByVal vData As Boolean)
			SetOption("ShortenAddress", vData)
		End Set
	End Property
	
	'PURPOSE :Returns or Sets  a boolean value which is used to determine if
	'          the single address completion result will use a Two Line Format
	'           result option (this option must be set to Auto on the Single Address UI)
	'RETURN: boolean value
	'REMARKS: When set to TRUE, the Single Address Completion result object returns in the
	'           two line format. Forces the Single Address UI to change to auto on next start up
	'           The OPTIONS DB will show the two line checked and the choose buttons unchecked but
	'           AutomaticallChoose will have a check.
	Public Property TwoLine() As Boolean
		Get
			Return GetOptions( "TwoLine")
		End Get
		Set(ByVal vData As Boolean)
			SetOption("TwoLine", vData)
		End Set
	End Property
	
	'PURPOSE: returns the Upper and Lower Case DB value
	'ACCEPTS: nothing
	'RETURNS: boolean
	'REMARKS: used to turn on or off the capitalization of address strings
	Public Property UpperLowerCase() As Boolean
		Get
			Return GetOptions( "UpperLowerCase")
		End Get
		Set(ByVal vData As Boolean)
			SetOption( "UpperLowerCase", vData)
		End Set
	End Property
	
	'PURPOSE: returns the WesternStyle DB value
	'ACCEPTS: nothing
	'RETURNS: boolean
	'REMARKS:
	Public Property WesternStyle() As Boolean
		Get
			Return GetOptions( "WesternStyle")
		End Get
		Set(ByVal vData As Boolean)
			SetOption( "WesternStyle", vData)
		End Set
	End Property
	
	'PURPOSE: returns the updatevalid DB value
	'ACCEPTS: nothing
	'RETURNS: boolean
	'REMARKS: update valid is a control parameter to the Buffer object
	Public Property UpdateValid() As Boolean
		Get
			Return GetOptions( "UpdateValid")
		End Get
		Set(ByVal vData As Boolean)
			SetOption( "UpdateValid", vData)
		End Set
	End Property
	
	'PURPOSE: returns the updateLVR DB value
	'ACCEPTS: NOTHING
	'RETURNS: boolean
	'REMARKS: Exposed for compatiblity
	Public Property UpdateLVR() As Boolean
		Get
			Return GetOptions( "UpdateLVR")
		End Get
		Set(ByVal vData As Boolean)
			SetOption( "UpdateLVR", vData)
		End Set
	End Property
	
	'PURPOSE: returns the Space Postal Code value from the options DB
	'ACCPETS: nothing
	'RETURNS: BOOLEAN
	'REMARKS:
	Public Property SpacePostalCode() As Boolean
		Get
			Return GetOptions( "SpacePC")
		End Get
		Set(ByVal vData As Boolean)
			SetOption( "SpacePC", vData)
		End Set
	End Property
	
	'PURPOSE: returns the minSERPRural DB value
	'ACCEPTS: nothing
	'RETURNS: Boolean
	'REMARKS:
	Public Property minSERPRural() As Boolean
		Get
			Return GetOptions( "MinSERPRural")
		End Get
		Set(ByVal vData As Boolean)
			SetOption( "MinSERPRural", vData)
		End Set
	End Property
	
	'PURPOSE: returns the Component Language I.D
	'ACCEPTS: nothing
	'RETURNS: String
	'REMARKS: language I.D can be used as the filename of the help file
    Public Property LanguageCode() As String
        Get
            Return CStr(EObj.DomUtilFunction("G" & Chr(1) & "LanguageCode" & Chr(1)))

        End Get
        Set(ByVal vData As String)
            EObj.DomUtilFunction("S" & Chr(1) & "LanguageCode" & Chr(1) & vData)

        End Set
    End Property
	
	'PURPOSE: returns the Country DB value
	'ACCEPTS: nothing
	'RETURNS: boolean
	'REMARKS:
	Public Property Country() As Boolean
		Get
            Return GetOptions("Country")
		End Get
		Set(ByVal vData As Boolean)
            SetOption("Country", vData)
		End Set
	End Property
	
	'PURPOSE: returns the CanadaPost DB value
	'ACCEPTS: nothing
	'RETURNS: boolean
	'REMARKS: when true, "CANADA" is removed from the end of the result of "SINGLE CORRECTION"
    Public Property CanadaPost() As Boolean
        Get
            Return GetOptions("CanadaPost")
        End Get
        Set(ByVal vData As Boolean)
            SetOption("CanadaPost", vData)
        End Set
	End Property
	
	
	'PURPOSE: returns a Boolean value indicating whether the component and its supporting data
	'           exists on the machine, but this does not test that the component is ready to be used.
	'           i.e. the data file has been opned and the component has been initialized with the data
	'ACCEPTS: nothing
	'RETURNS: boolean
    'REMARKS:
    Public Function IsInitialized() As Boolean
        ' This reports only that the component was created, not that a data file is open.
        IsInitialized = Not (EObj Is Nothing)
    End Function
End Class
