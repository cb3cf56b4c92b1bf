Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Module Enc64
	'
	'* # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # 
	'* Base64 encoding and decoding routines.
	'*
	'* Use these routines to encode and decode strings with the Base64 algorithm,
	'* which will alter characters that might be considered invalid by a network
	'* packet-filtering firewall.
	'*
	'* NOTE: Do not use these routines to implement a security system, as Base64 
	'* is NOT an encryption technique.
	'* # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # 
	'*

	' Bit masks for splitting 3 bytes into 4 six-bit numbers.
	'''''''''''''''''''''''''''''''''''''''''''''''''''''''''
	Const clOneMask As Integer = &HFC0000
	''' <summary>
	''' Each mask selects one 6-bit field of a 24-bit value. Dividing by the matching 2^n constant
	''' brings it down to the range 0 to 63.
	''' </summary>
	Const clTwoMask As Integer = &H3F000
	Const clThreeMask As Short = &HFC0
	Const clFourMask As Short = &H3F

	' Bit masks for combining 4 six-bit numbers into 3 bytes.
	'''''''''''''''''''''''''''''''''''''''''''''''''''''''''
	Const clHighMask As Integer = &HFF0000
	''' <summary>
	''' These masks select bytes 2 and 1 of the 24-bit value. Dividing by 2^16 or 2^8 brings each
	''' down to the range 0 to 255.
	''' </summary>
	Const clMidMask As Integer = &HFF00
	Const clLowMask As Short = &HFF

	' 2^n constants.
	'''''''''''''''''
	Const cl2Exp18 As Integer = 262144
	Const cl2Exp12 As Short = 4096
	Const cl2Exp6 As Short = 64
	Const cl2Exp8 As Short = 256
	Const cl2Exp16 As Integer = 65536

	'
	Function Encode64(ByRef sString As String) As String
		'* # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # #
		'* Base64 algorithm
		'*
		'* Purpose: Encodes a string with the Base64 algorithm.
		'*
		'* Special cases:
		'* (1) Strings whose lengths aren't a multiple of 3 are padded with null
		'*     characters.
		'* (2) CR/LFs are inserted into the encoded string after every 72
		'*     encoded characters.
		'* # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # #
		'*

		' 64-character lookup table for the Base64 algorithm.
		''''''''''''''''''''''''''''''''''''''''''''''''''''''
		Dim btEncode64(63) As Byte

		' 256-byte lookup tables for combining 3 bytes into 4 six-bit numbers.
		''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
		Dim alCode1(255) As Integer
		Dim alCode2(255) As Integer

		' Byte array to hold string as bytes.
		'''''''''''''''''''''''''''''''''''''''
		Dim btaBytes() As Byte
		' Byte array to hold encoded string as bytes.
		''''''''''''''''''''''''''''''''''''''''''''''
		Dim btaEncoded() As Byte

		' String indexes.
		'''''''''''''''''''
		Dim lNewIndex As Integer
		Dim lByteIndex As Integer
		Dim lCRLFCounter As Integer

		' Other variables.
		'''''''''''''''''''
		Dim i As Integer
		Dim iPadBytes As Short
		Dim lEncodedSize As Integer
		Dim lMod As Integer
		Dim lTriplet As Integer

		Dim switchValue As Integer

		'* # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # #
		'* Initialize encoding table.
		'*
		'* Each ASCII character can be represented by a 6-bit value between 0 and
		'* 63.
		'* # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # #
		'*

		For i = 0 To 63
			' The entries are 'A'-'Z' for 0-25 and 'a'-'z' for 26-51, since 26 + 71 = 97. Then
			' come '0'-'9' for 52-61, since 52 - 4 = 48, and '+' and '/' for 62 and 63, matching
			' the decode table.
			Select Case i
				Case 0 To 25
					btEncode64(i) = CByte(i + Asc("A"))
				Case 26 To 51
					btEncode64(i) = CByte(i + 71)
				Case 52 To 61
					btEncode64(i) = CByte(i - 4)
				Case 62
					btEncode64(i) = CByte(43)
				Case 63
					btEncode64(i) = CByte(47)
			End Select
		Next

		'* # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # #
		'* Initialize lookup tables.
		'*
		'* Base64 encoding combines 3 bytes into 4 six-bit characters; therefore,
		'* 256 possible characters per byte.
		'* # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # #
		'*

		For i = 0 To 255
			' Multiplying by 256 or 65536 shifts a byte left by 8 or 16 bits. That gives lTriplet
			' = b0 * 65536 + b1 * 256 + b2, in the range 0 to 16777215.
			alCode1(i) = i * 256
			alCode2(i) = i * 65536
		Next

		'* # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # #
		'* Pad string if needed.
		'*
		'* Pad non-triplet character counts with nulls for easy bit manipulation.
		'* # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # #
		'*

		' Characters needed to pad the string.
		''''''''''''''''''''''''''''''''''''''
		iPadBytes = Len(sString) Mod 3
		' This is nonzero for lengths 1 or 2 mod 3. Example: length 4 gives 1, so 2 nulls are
		' appended.
		If iPadBytes Then
			' Pad the string with nulls.
			''''''''''''''''''''''''''''
			iPadBytes = 3 - iPadBytes
			' sString is ByRef, so the caller's variable keeps the appended nulls.
			sString = sString & New String(ChrW(0), iPadBytes)
		End If

		'* # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # #
		'* Convert string to byte array, one byte per character.
		'*
		'* At this time, our string will be stored in a byte array of form.
		'*
		'*    byString[i    ] = Field 1
		'*    byString[i + 1] = Field 2
		'*    :
		'*    :
		'*    byString[i + n] = etc.
		'* # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # #
		'*

		btaBytes = System.Text.Encoding.GetEncoding(28591).GetBytes(StrConv(sString, VB.VbStrConv.None, 0))

		'* # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # #
		'* Initialize byte array for encoded string.
		'*
		'* The total length will be that of the string, converted to base 64, which
		'* is:
		'*
		'*    Len64 = (Len / 3) * 4 = Len * 1.334
		'*
		'* # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # #
		'*

		' Length of string encoded in Base64 (without CR/LFs).
		''''''''''''''''''''''''''''''''''''''''''''''''''''''''
		lEncodedSize = ((UBound(btaBytes) + 1) \ 3) * 4

		' Calculate final length, including CR/LFs.
		'''''''''''''''''''''''''''''''''''''''''''''
		lMod = (lEncodedSize \ 72)
		' Two extra bytes per full 72-character line, minus one because ReDim takes an upper
		' bound. Example: 54 bytes give 72 characters, lMod = 1, upper bound 73, so there are 74
		' slots with CR/LF at 72 and 73.
		lEncodedSize = (lMod * 2) + lEncodedSize - 1
		ReDim btaEncoded(lEncodedSize)

		'* # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # #
		'* Map characters to encoded bytes.
		'* # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # #
		'*

		lCRLFCounter = 0

		' Padding makes the character count a multiple of 3, and each character gives one byte,
		' so the byte count is a multiple of 3 and lByteIndex + 2 stays in bounds.
		For lByteIndex = LBound(btaBytes) To UBound(btaBytes) Step 3

			' Combine three bytes and pad into four.
			'''''''''''''''''''''''''''''''''''''''''
			lTriplet = alCode2(btaBytes(lByteIndex)) + alCode1(btaBytes(lByteIndex + 1)) + btaBytes(lByteIndex + 2)

			' Six bits for each of the four bytes in the integer.
			'''''''''''''''''''''''''''''''''''''''''''''''''''''
			lMod = lTriplet And clOneMask
			' Example: bytes 77, 97, 110 give lTriplet &H4D616E, which splits into 19, 22, 5 and
			' 46.
			btaEncoded(lNewIndex) = btEncode64((lMod \ cl2Exp18))

			lMod = lTriplet And clTwoMask
			btaEncoded(lNewIndex + 1) = btEncode64((lMod \ cl2Exp12))

			lMod = lTriplet And clThreeMask
			btaEncoded(lNewIndex + 2) = btEncode64((lMod \ cl2Exp6))

			btaEncoded(lNewIndex + 3) = btEncode64((lTriplet And clFourMask))

			' The counter holds the characters already on the current line before this group, so
			' at 68 this group fills positions 69 to 72 and the CR/LF follows it; the counter then
			' restarts at 0.
			If lCRLFCounter = 68 Then
				' Insert CR/LF after every 18 groups (72 encoded characters).
				'''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
				btaEncoded(lNewIndex + 4) = 13
				btaEncoded(lNewIndex + 5) = 10
				lCRLFCounter = 0
				lNewIndex = lNewIndex + 6
			Else
				lCRLFCounter = lCRLFCounter + 4
				lNewIndex = lNewIndex + 4
			End If

		Next lByteIndex


		'* # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # #
		'* Skip trailing CR/LF if present.
		'*
		'* There is no reason to have trailing CR/LFs at the end of the data;
		'* however, the logic is kept simple: they are added by default and
		'* skipped here.
		'* # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # #
		'*

		If lEncodedSize >= 0 AndAlso btaEncoded(lEncodedSize) = 10 Then lEncodedSize = lEncodedSize - 2

		'* # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # #
		'* Modify padding if necessary.
		'*
		'* The padding section will have been encoded, too.  We need to modify it
		'* if the original string was padded with nulls.
		'*
		'* The rule is that for each null character added, one "=" character is
		'* written at the end of the encoded string.
		'* # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # #
		'*

		switchValue = iPadBytes
		' This must run after the trailing CR/LF check, so that lEncodedSize points at the last
		' data character and not at the line break. Byte 61 is written once for each null
		' appended.
		Select Case switchValue
			Case 1
				' One null character added.
				'''''''''''''''''''''''''''''
				btaEncoded(lEncodedSize) = 61

			Case 2
				' Two null characters added.
				''''''''''''''''''''''''''''
				btaEncoded(lEncodedSize) = 61
				btaEncoded(lEncodedSize - 1) = 61
		End Select

		'* # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # #
		'* Return encoded string.
		'* # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # #
		'*
		Encode64 = StrConv(System.Text.Encoding.GetEncoding(28591).GetString(btaEncoded), VB.VbStrConv.None, 0)

	End Function

	''' <summary>
	''' sString is ByRef, so the caller's variable loses its CR/LFs. After they are removed the
	''' length must be a multiple of 4, or an error is raised.
	''' </summary>
	Function Decode64(ByRef sString As String) As String

		'* # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # #
		'* Base64 algorithm
		'*
		'* Purpose: Decodes a string with the Base64 algorithm. No check is made
		'*          for embedded nulls.
		'*
		'* Special cases:
		'* (1) CR/LFs in the encoded string are removed before decoding.
		'* # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # #

		' 256-byte lookup table for decoding 64 characters into 6-bit numbers.
		''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
		Dim btaDecode(255) As Byte

		' 64-entry lookup tables for decoding 4 six-bit numbers into 3 bytes.
		''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
		Dim alCode1(63) As Integer
		Dim alCode2(63) As Integer
		Dim alCode3(63) As Integer

		' Byte arrays to hold encoded string as bytes and decoded string as
		' bytes.
		'''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
		Dim btaEncoded() As Byte
		Dim btaDecoded() As Byte

		' String and byte array indexes.
		''''''''''''''''''''''''''''''''''
		Dim lEncodedIndex As Integer
		Dim lNewIndex As Integer


		' Other variables.
		'''''''''''''''''''
		Dim i As Integer
		Dim lMod As Integer
		Dim lTriplet As Integer
		Dim iPadBytes As Short
		Dim sDecodedString As String

		'* # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # #
		'* Remove any CR/LF characters.
		'* # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # #
		'*

		sString = Replace(sString, ChrW(13), vbNullString)
		sString = Replace(sString, ChrW(10), vbNullString)

		' The length of the encoded string must be a multiple of 4.
		'''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
		lMod = Len(sString) Mod 4
		If lMod Then
			Err.Raise(vbObjectError, Le("MyDecode"), Lt("Input string is not valid Base64."))
		End If

		' "==" is tested first because any string containing it also contains "=".
		If InStrRev(sString, "==") Then
			iPadBytes = 2
		ElseIf InStrRev(sString, "=") Then 
			iPadBytes = 1
		End If

		'* # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # #
		'* Initialize decoding table.
		'*
		'* Each ASCII character can be represented by a 6-bit value between 0 and
		'* 63.
		'* # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # #
		'*


		For i = 0 To 255
			' Bytes outside the alphabet, '=' included, keep the table value 0, so padding
			' characters decode as zero bits.
			Select Case i
				Case Asc("A") To Asc("Z")
					btaDecode(i) = CByte(i - Asc("A"))
				Case Asc("a") To Asc("z")
					btaDecode(i) = CByte(i - 71)
				Case Asc("0") To Asc("9")
					btaDecode(i) = CByte(i + 4)
				Case Asc("+")
					btaDecode(i) = 62
				Case Asc("/")
					btaDecode(i) = 63
			End Select
		Next

		'* # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # #
		'* Initialize lookup tables.
		'* # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # #
		'*


		For i = 0 To 63
			' These are the reverse shifts. Four 6-bit values summed give one 24-bit value: 19 *
			' 262144 + 22 * 4096 + 5 * 64 + 46 = &H4D616E.
			alCode1(i) = i * 64 '2^6
			alCode2(i) = i * 4096 '2^12
			alCode3(i) = i * 262144 '2^18
		Next

		'* # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # #
		'* Convert to byte array.
		'* # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # #
		'*

		btaEncoded = System.Text.Encoding.GetEncoding(28591).GetBytes(StrConv(sString, VB.VbStrConv.None, 0))

		'* # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # #
		'* Initialize decoded string.
		'* # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # #
		'*

		ReDim btaDecoded((((UBound(btaEncoded) + 1) \ 4) * 3) - 1)

		'* # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # #
		'* Decode.
		'* # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # #
		'*


		For lEncodedIndex = 0 To UBound(btaEncoded) Step 4

			' Combine the four 6-bit numbers.
			'''''''''''''''''''''''''''''''''''''
			lTriplet = alCode3(btaDecode(btaEncoded(lEncodedIndex))) + alCode2(btaDecode(btaEncoded(lEncodedIndex + 1))) + alCode1(btaDecode(btaEncoded(lEncodedIndex + 2))) + btaDecode(btaEncoded(lEncodedIndex + 3))

			' Parse out three bytes and map to the decoded array.
			''''''''''''''''''''''''''''''''''''''''''''''''''''''
			lMod = lTriplet And clHighMask
			' Continuing the example, &H4D616E yields 77, 97 and 110.
			btaDecoded(lNewIndex) = CByte(lMod \ cl2Exp16)

			lMod = lTriplet And clMidMask
			btaDecoded(lNewIndex + 1) = CByte(lMod \ cl2Exp8)

			btaDecoded(lNewIndex + 2) = CByte((lTriplet And clLowMask))

			lNewIndex = lNewIndex + 3
		Next

		'* # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # #
		'* Trim padding if present.
		'* # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # #
		'*

		sDecodedString = StrConv(System.Text.Encoding.GetEncoding(28591).GetString(btaDecoded), VB.VbStrConv.None, 0)

		' Left drops the last iPadBytes characters of the decoded string.
		If iPadBytes Then
			Decode64 = Left(sDecodedString, Len(sDecodedString) - iPadBytes)
		Else
			Decode64 = sDecodedString
		End If

	End Function

End Module
