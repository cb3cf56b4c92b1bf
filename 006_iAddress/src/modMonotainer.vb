' Splits mail rows in the BAG table into containers. DoMonotainer picks each FieldType/PROV group
' whose size lies within the bounds. BuildMonotainer cuts that group into runs sized by
' FindMonotainer and stamps each run's rows with one MONOPAL number. MPCount is reset once per
' DoMonotainer call, so numbers continue across groups.
Option Compare Text
Option Explicit On
Module modMonotainer
	Dim MPCount As Integer
	''' <summary>
	''' Uses the remainder after full containers if it is large enough; otherwise it uses a full
	''' container, or one shrunk so the remainder reaches MinTainer. Example: with min 5, max 10 and
	''' 23 left, the remainder is 3, and 5×2 ≥ 2 gives 8.
	''' </summary>
	Private Function FindMonotainer(ByRef MailLeft As Integer, ByRef MinTainer As Short, ByRef MaxTainer As Short) As Short
		
		Dim Rem_Renamed As Integer
		
		Dim mTainer As Short
		Rem_Renamed = MailLeft Mod MaxTainer
		If Rem_Renamed < MaxTainer And Rem_Renamed >= MinTainer Then
			mTainer = Rem_Renamed
		ElseIf (Rem_Renamed = 0) Or (Rem_Renamed > MinTainer) Then 
			mTainer = MaxTainer
		ElseIf (MaxTainer - MinTainer) * Int(MailLeft / MaxTainer) >= MinTainer - Rem_Renamed Then 
			mTainer = MaxTainer - (MinTainer - Rem_Renamed)
			If mTainer < MinTainer Then mTainer = MinTainer
		Else
			mTainer = MaxTainer
		End If
		If mTainer > MailLeft Then mTainer = MailLeft
		FindMonotainer = mTainer
	End Function
	
	Private Sub BuildMonotainer(ByRef FieldType As String, ByRef PROV As String, ByRef MinTainer As Short, ByRef MaxTainer As Short)
		
		Dim MpPal As Short
		Dim RecCnt As Integer
		Dim TCount As Short
		Dim rs As ADODB.Recordset = Nothing
		
		If Not FieldType = "RES" Then
			Try
				' Quotes in the values are doubled so they stay inside the literals.
				rs = ImpFile.DbTemp.OpenRecordSet("select * from BAG where FieldType=""" & Replace(FieldType, """", """""") & """ and PROV=""" & Replace(PROV, """", """""") & """")
				rs.MoveLast()
				rs.MoveFirst()
				RecCnt = DBADO.RecordCount(rs, ImpFile.DbTemp)
				' Rows left once the count drops to MinTainer or below get no number here.
				Do While RecCnt > MinTainer
					MpPal = FindMonotainer(RecCnt, MinTainer, MaxTainer)
					If MpPal >= MinTainer Then
						RecCnt = RecCnt - MpPal
						MPCount = MPCount + 1
						For TCount = 1 To MpPal
							rs.Fields("MONOPAL").Value = MPCount
							rs.Update()
							rs.MoveNext()
						Next 
					End If
				Loop 
			Finally
				If rs IsNot Nothing Then
					rs.Close()
					rs = Nothing
				End If
			End Try
		End If
	End Sub
	
	Public Sub DoMonotainer(ByRef MinMono As Short, ByRef MaxMono As Short, ByRef LProv As String, ByRef MinLMono As Short)
		
		Dim rs As ADODB.Recordset = Nothing
		Dim sFieldType As String
		Dim sPROV As String
		
		MPCount = 0
		Try
			rs = ImpFile.DbTemp.OpenRecordSet("select count(*) as CC, FieldType, PROV from BAG group by FieldType, PROV")
			Do While Not rs.EOF
				' A province equal to LProv uses MinLMono as the lower bound, and any other
				' province uses MinMono.
				If LProv = FVADODB(rs.Fields("PROV")) Then
					If (FVADODB(rs.Fields("CC")) >= MinLMono) And (FVADODB(rs.Fields("CC")) <= MaxMono) Then
						sFieldType = FVADODB(rs.Fields("FieldType"))
						sPROV = FVADODB(rs.Fields("PROV"))
						BuildMonotainer(sFieldType, sPROV, MinLMono, MaxMono)
					End If
				Else
					If (FVADODB(rs.Fields("CC")) >= MinMono) And (FVADODB(rs.Fields("CC")) <= MaxMono) Then
						' FieldType is still passed first and PROV second, as in the other branch.
						sPROV = FVADODB(rs.Fields("FieldType"))
						sFieldType = FVADODB(rs.Fields("PROV"))
						BuildMonotainer(sPROV, sFieldType, MinMono, MaxMono)
					End If
				End If
				rs.MoveNext()
			Loop 
		Finally
			If rs IsNot Nothing Then
				rs.Close()
				rs = Nothing
			End If
		End Try
	End Sub
End Module
