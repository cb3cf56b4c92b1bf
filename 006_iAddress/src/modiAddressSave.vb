' Keeps named settings as key/value rows in a Save table of a job database, with Idx as the key
' and Value as the stored text, and copies files into a work directory. Writers count the rows for
' a key and then update or insert, so a key normally maps to one row, while readers run a
' parameterised lookup and fall back to zero, False, an empty string or Nothing when the key is
' absent. Some routines use ImpFile.DbTemp through ADODB recordsets and others take an explicit
' DBOLE connection, so the caller decides which database is touched. The path helpers layer
' per-job values over settings held by gReg: getters try the job's Save row first, and setters
' always write gReg before also writing the job. With Option Compare Text, the string comparisons
' in this module, such as value = "" and the work-path check, ignore case.
Option Compare Text
Option Explicit On
Imports System.IO

Module modiAddressSave

	''' <summary>
	''' Upserts without shortening pValue, unlike SaveField, and does nothing when db has no Save
	''' table. Any exception from the lookup or the write is caught and discarded, so the caller
	''' gets no sign that the value was not stored.
	''' </summary>
	Public Sub SaveFieldGeneric(ByVal pIdx As String, ByVal pValue As String, ByRef db As DBOLE)
		If db.DoesTableExist("Save") Then
			Try
                ' A null pIdx is bound as an empty string, so it counts rows whose Idx is empty;
                ' the update and insert below embed pIdx directly in the SQL text instead of
                ' binding it.
                Using cmd = New OleDb.OleDbCommand("select count(*) as cc from Save where Idx=?", db.Connection)
                    cmd.Parameters.AddWithValue("Idx", If(pIdx, String.Empty))
                    Using dr = cmd.ExecuteReader()
                        If dr.Read Then
                            ' dateadd holds the row count for the key, not a date; any count above
                            ' zero takes the update branch, which rewrites every matching row.
                            Dim dateadd = CInt(FVI(dr, "CC"))
                            If dateadd > 0 Then
                                db.Execute("update Save set [Value]=""" & SQLDoubleQuote(pValue) & """ where Idx=""" & SQLDoubleQuote(pIdx) & """")
                            Else
                                db.Execute("insert into Save (Idx, [Value]) select """ & SQLDoubleQuote(pIdx) & """, """ & SQLDoubleQuote(pValue) & """")
                            End If
                        End If
                    End Using
                End Using
            Catch ex As Exception
            End Try
		End If
	End Sub

	''' <summary>
	''' Works on ImpFile.DbTemp, while the overload below takes the database explicitly; failures
	''' are silently ignored in both.
	''' </summary>
	Public Sub UnSaveField(ByVal pIdx As String)
		Try
			ImpFile.DbTemp.Execute("delete from Save where Idx=""" & SQLDoubleQuote(pIdx) & """")
		Catch ex As Exception
		End Try
	End Sub

	Public Sub UnSaveField(ByRef db As DBOLE, ByVal pIdx As String)
		Try
			db.Execute("delete from Save where Idx=""" & SQLDoubleQuote(pIdx) & """")
		Catch ex As Exception
		End Try
	End Sub

	<Obsolete("Deprecated, use SaveField with OLE functions")>
	Public Sub SaveField(pIdx As String, pValue As String)
        ' On Error GoTo L0 makes any failure, including a missing Save table, end the sub quietly,
        ' and rs is then left unclosed.
        Dim rs As ADODB.Recordset = Nothing
        On Error GoTo L0
		If Not ImpFile.DbTemp Is Nothing Then
			rs = ImpFile.DbTemp.OpenRecordSet("select count(*) as cc from Save where Idx=""" & SQLDoubleQuote(pIdx) & """")
			' The recordset is closed on both branches before Execute runs, so the count query's
			' recordset is no longer open while the table is updated.
			If CInt(FVIADODB(rs.Fields("CC"), 0)) > 0 Then
				rs.Close()
				' Left(pValue, 255) keeps at most 255 characters, so a 300-character path is
				' stored as its first 255.
				ImpFile.DbTemp.Execute("update Save set [Value]=""" & SQLDoubleQuote(Left(pValue, 255)) & """ where Idx=""" & SQLDoubleQuote(pIdx) & """")
			Else
				rs.Close()
				ImpFile.DbTemp.Execute("insert into Save (Idx, [Value]) select """ & SQLDoubleQuote(pIdx) & """, """ & SQLDoubleQuote(Left(pValue, 255)) & """")
			End If
			rs = Nothing
		End If
L0:
	End Sub

    ''' <summary>
    ''' Extension form of the upsert: it is skipped unless db is set and its connection is already
    ''' open, and like the obsolete overload it trims the value to 255 characters. For example,
    ''' db.SaveField("output_path", "C:\Out") updates the existing row, or inserts one when the
    ''' count is zero.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()> Public Sub SaveField(ByRef db As DBOLE, pIdx As String, pValue As String)
        If db IsNot Nothing AndAlso db.Connection.State = ConnectionState.Open Then
            Try
                Using cmd = New OleDb.OleDbCommand("select count(*) as CC from Save where Idx=?", db.Connection)
                    cmd.Parameters.AddWithValue("Idx", If(pIdx, String.Empty))
                    Using dr = cmd.ExecuteReader()
                        If dr.Read Then
                            If CInt(FVI(dr, "CC")) > 0 Then
                                db.Execute("update Save set [Value]=""" & SQLDoubleQuote(Left(pValue, 255)) & """ where Idx=""" & SQLDoubleQuote(pIdx) & """")
                            Else
                                db.Execute("insert into Save (Idx, [Value]) select """ & SQLDoubleQuote(pIdx) & """, """ & SQLDoubleQuote(Left(pValue, 255)) & """")
                            End If
                        End If
                    End Using
                End Using
            Catch ex As Exception
            End Try
        End If
    End Sub

    ''' <summary>
    ''' The Load functions share one pattern: a parameterised select on Idx that takes the first
    ''' matching row. None of them catches exceptions, so a closed connection or a missing Save
    ''' table reaches the caller, unlike the Save routines.
    ''' </summary>
    Public Function LoadDouble(ByRef db As DBOLE, ByVal pIdx As String) As Double
        Dim retVal As Double
        Using cmd = New OleDb.OleDbCommand("select Value from Save where Idx=?", db.Connection)
            cmd.Parameters.AddWithValue("Idx", If(pIdx, String.Empty))
            Using dr = cmd.ExecuteReader()
                If dr.Read Then
                    retVal = FVD(dr, "Value")
                Else
                    ' Absent key yields 0, so a stored 0 and a missing key cannot be told apart;
                    ' use DoesSaveFieldExist when the difference matters.
                    retVal = 0
                End If
            End Using
        End Using
        Return retVal
    End Function

    Public Function LoadInteger(ByRef db As DBOLE, ByRef pIdx As String) As Integer
        Dim retVal As Integer
        Using cmd = New OleDb.OleDbCommand("select Value from Save where Idx=?", db.Connection)
            cmd.Parameters.AddWithValue("Idx", If(pIdx, String.Empty))
            Using dr = cmd.ExecuteReader()
                If dr.Read Then
                    retVal = FVI(dr, "Value")
                Else
                    retVal = 0
                End If
            End Using
        End Using
        Return retVal
    End Function

    Public Function LoadShort(ByRef db As DBOLE, ByRef pIdx As String) As Int16
        Dim retVal As Int16
        Using cmd = New OleDb.OleDbCommand("select Value from Save where Idx=?", db.Connection)
            cmd.Parameters.AddWithValue("Idx", If(pIdx, String.Empty))
            Using dr = cmd.ExecuteReader()
                If dr.Read Then
                    retVal = FVShort(dr, "Value")
                Else
                    retVal = 0
                End If
            End Using
        End Using
        Return retVal
    End Function

    Public Function LoadSingle(ByRef db As DBOLE, ByVal pIdx As String) As Single
        Dim retVal As Single
        Using cmd = New OleDb.OleDbCommand("select Value from Save where Idx=?", db.Connection)
            cmd.Parameters.AddWithValue("Idx", If(pIdx, String.Empty))
            Using dr = cmd.ExecuteReader()
                If dr.Read Then
                    retVal = FVSingle(dr, "Value")
                Else
                    retVal = 0
                End If
            End Using
        End Using
        Return retVal
    End Function

    Public Function LoadString(ByRef db As DBOLE, ByRef pIdx As String) As String
        Dim retVal As String
        Using cmd = New OleDb.OleDbCommand("select Value from Save where Idx=?", db.Connection)
            cmd.Parameters.AddWithValue("Idx", If(pIdx, String.Empty))
            Using dr = cmd.ExecuteReader()
                If dr.Read Then
                    retVal = FVS(dr, "Value")
                Else
                    retVal = String.Empty
                End If
            End Using
        End Using
        Return retVal
    End Function

    Public Function LoadBoolean(ByRef db As DBOLE, ByVal pIdx As String) As Boolean
        Dim retVal As Boolean
        Using cmd = New OleDb.OleDbCommand("select Value from Save where Idx=?", db.Connection)
            cmd.Parameters.AddWithValue("Idx", If(pIdx, String.Empty))
            Using dr = cmd.ExecuteReader()
                If dr.Read Then
                    retVal = FVB(dr, "Value")
                Else
                    retVal = False
                End If
            End Using
        End Using
        Return retVal
    End Function

    ''' <summary>
    ''' Delegates to LoadBoolean, so it follows the same conversion and defaults to False when the
    ''' key is missing.
    ''' </summary>
    Public Function LoadYesNoBoolean(ByRef db As DBOLE, ByRef pIdx As String) As Boolean
        Return LoadBoolean(db, pIdx)
    End Function

    ''' <summary>
    ''' Builds a Customer from keys named "soptions." &amp; companyName &amp; "." plus a suffix; for
    ''' companyName "Acme" the CRID is read from "soptions.Acme.CRID". Missing keys come back as
    ''' empty strings, so an unknown company still yields a Customer with blank fields.
    ''' </summary>
    Public Function LoadUSCompany(ByRef db As DBOLE, ByVal companyName As String) As Customer
        Dim keyPre As String = "soptions." & companyName & "."
        Dim newCustomer As New Customer(LoadString(db, keyPre & "companyName"))
        newCustomer.USMailerID = New Customer.USMailerIDInfo(LoadString(db, keyPre & "CRID"), LoadString(db, keyPre & "MailerID"))
        newCustomer.USPermit = New Customer.USPermitInfo(LoadString(db, keyPre & "USPermitNumber"), LoadString(db, keyPre & "USPermitZip"))
        With newCustomer
            ' Address and contact fields are loaded only when the constructed Customer's
            ' WLCustomerID is null or whitespace.
            If String.IsNullOrWhiteSpace(.WLCustomerID) Then
                ' Address1 and Address2 are joined by one space and trimmed, so "12 Main St" with
                ' an empty Address2 stays "12 Main St" with no trailing space.
                .Address = Trim(LoadString(db, keyPre & "Address1") & Space(1) & LoadString(db, keyPre & "Address2"))
                .City = LoadString(db, keyPre & "city")
                .ProvState = LoadString(db, keyPre & "StateProvince")
                .PCZip = LoadString(db, keyPre & "ZipPostal")
                .ContactName = LoadString(db, keyPre & "contactName")
                .Email = LoadString(db, keyPre & "EMail")
                .Telephone = LoadString(db, keyPre & "telephone")
            End If
        End With
        Return newCustomer
    End Function

    Public Function LoadDate(ByRef db As DBOLE, ByVal pIdx As String) As Date
        Using cmd = New OleDb.OleDbCommand("select Value from Save where Idx=?", db.Connection)
            cmd.Parameters.AddWithValue("Idx", If(pIdx, String.Empty))
            Using dr = cmd.ExecuteReader()
                If dr.Read Then
                    Return GetDateFromStandardDate(FVS(dr, "Value"))
                Else
                    ' Nothing for a Date is its default value, midnight on 1 January of year 1,
                    ' which callers can test for to detect a missing key.
                    Return Nothing
                End If
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Goes through the obsolete ADODB SaveField, so the path is written only to ImpFile.DbTemp and
    ''' trimmed to 255 characters.
    ''' </summary>
    Public Sub SaveUserTestingPath(ByRef value As String)
        SaveField("testing_path", value)
    End Sub

	''' <summary>
	''' Resolves the testing path in three steps: the job's Save row, then the registry value, then
	''' the user profile folder. Only the last step writes back, saving the profile folder into the
	''' job so later calls find it in the first step.
	''' </summary>
	Public Function GetUserTestingPath() As String
		Dim value As String = "", sql As String
        Dim rs As ADODB.Recordset = Nothing
		
		' The job database is read only when a job is loaded; otherwise resolution starts directly
		' at the registry.
		If ImpFile IsNot Nothing AndAlso ImpFile.jobLoaded Then
			If Not ImpFile.DbTemp Is Nothing Then
				Try
					sql = "SELECT Value FROM Save WHERE Idx='testing_path'"
					rs = ImpFile.DbTemp.OpenRecordSet(sql)
					If Not rs.EOF Then
						value = FVSADODB(rs.Fields("Value"))
					End If
				Catch ex As Exception
				Finally
					' Runs whether or not the read failed, so the recordset is closed even when
					' the query throws after opening.
					If rs IsNot Nothing Then
						rs.Close()
						rs = Nothing
					End If
				End Try
			End If
		End If

		If value = "" Then
			' The final True argument is passed to gReg.ReadRegistryKey unchanged, and its effect
			' is defined there.
			value = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\UserPath", "testing_path", "", True)
			If value = "" Then
				value = Environment.GetFolderPath(Environment.SpecialFolder.UserProfile)
				If value <> "" Then
					SaveUserTestingPath(value)
				End If
			End If
		End If

		Return value
	End Function

	''' <summary>
	''' Returns True as soon as a row for the key exists, even when its Value is empty or null,
	''' which the Load functions would report as 0, False or "".
	''' </summary>
	Public Function DoesSaveFieldExist(ByRef db As DBOLE, pIdx As String) As Boolean
        Using cmd = New OleDb.OleDbCommand("select Value from Save where Idx=?", db.Connection)
            cmd.Parameters.AddWithValue("Idx", If(pIdx, String.Empty))
            Using dr = cmd.ExecuteReader()
                If dr.Read Then
                    Return True
                Else
                    Return False
                End If
            End Using
        End Using
	End Function
	''' <summary>
	''' checkJobValue is True only when a job is loaded and its DbTemp is set, so the overload can
	''' query DbTemp without further checks.
	''' </summary>
	Public Function GetUserInputPath() As String
		Return GetUserInputPath((ImpFile IsNot Nothing AndAlso ImpFile.jobLoaded AndAlso ImpFile.DbTemp IsNot Nothing))
	End Function
	''' <summary>
	''' The job's input_path row is consulted only when checkJobValue is True and
	''' gReg.GetUserInputPathRemember is set; an empty or whitespace-only result falls back to
	''' gReg.GetUserInputPath. The output, printing and download variants below follow the same
	''' steps with their own keys and flags.
	''' </summary>
	Public Function GetUserInputPath(ByVal checkJobValue As Boolean) As String
        Dim value As String = "", sql As String
        Dim rs As ADODB.Recordset = Nothing

        If checkJobValue Then
            If gReg.GetUserInputPathRemember Then
                Try
                    sql = "SELECT Value FROM Save WHERE Idx='input_path'"
                    rs = ImpFile.DbTemp.OpenRecordSet(sql)
                    If Not rs.EOF Then
                        value = FVSADODB(rs.Fields("Value"))
                    End If
                Catch ex As Exception
                Finally
                    If rs IsNot Nothing Then
                        rs.Close()
                        rs = Nothing
                    End If
                End Try
            End If
        End If

        If String.IsNullOrWhiteSpace(value) Then
            value = gReg.GetUserInputPath
        End If

        Return value
    End Function

	Public Function GetUserOutputPath() As String
		Return GetUserOutputPath((ImpFile IsNot Nothing AndAlso ImpFile.jobLoaded AndAlso ImpFile.DbTemp IsNot Nothing))
    End Function

	Public Function GetUserOutputPath(ByVal checkJobValue As Boolean) As String
        Dim value As String = "", sql As String
        Dim rs As ADODB.Recordset = Nothing

        If checkJobValue Then
            If gReg.GetUserOutputPathRemember Then
                Try
                    ' Reads the output_path key, the same key that SaveUserOutputPath writes.
                    sql = "SELECT Value FROM Save WHERE Idx='output_path'"
                    rs = ImpFile.DbTemp.OpenRecordSet(sql)
                    If Not rs.EOF Then
                        value = FVSADODB(rs.Fields("Value"))
                    End If
                Catch ex As Exception
                Finally
                    If rs IsNot Nothing Then
                        rs.Close()
                        rs = Nothing
                    End If
                End Try
            End If
        End If

        If String.IsNullOrWhiteSpace(value) Then
            value = gReg.GetUserOutputPath
        End If

        Return value
    End Function

	Public Function GetUserPrintingPath() As String
		Return GetUserPrintingPath((ImpFile IsNot Nothing AndAlso ImpFile.jobLoaded AndAlso ImpFile.DbTemp IsNot Nothing))
	End Function
	Public Function GetUserPrintingPath(ByVal checkJobValue As Boolean) As String
        Dim value As String = "", sql As String
        Dim rs As ADODB.Recordset = Nothing

        If checkJobValue Then
            If gReg.GetUserPrintingPathRemember Then
                Try
                    ' The Save key is export_print_path, not the function's name, and
                    ' SaveUserPrintingPath writes the same key.
                    sql = "SELECT Value FROM Save WHERE Idx='export_print_path'"
                    rs = ImpFile.DbTemp.OpenRecordSet(sql)
                    If Not rs.EOF Then
                        value = FVSADODB(rs.Fields("Value"))
                    End If
                Catch ex As Exception
                Finally
                    If rs IsNot Nothing Then
                        rs.Close()
                        rs = Nothing
                    End If
                End Try
            End If
        End If

        If String.IsNullOrWhiteSpace(value) Then
            value = gReg.GetUserPrintingPath
        End If

        Return value
    End Function

	Public Function GetUserDownloadPath() As String
		Return GetUserDownloadPath((ImpFile IsNot Nothing AndAlso ImpFile.jobLoaded AndAlso ImpFile.DbTemp IsNot Nothing))
	End Function
	
	Public Function GetUserDownloadPath(ByVal checkJobValue As Boolean) As String
        Dim value As String = "", sql As String
        Dim rs As ADODB.Recordset = Nothing

        If checkJobValue Then
            If gReg.GetUserDownloadPathRemember Then
                Try
                    ' Reads the download_path key, which SaveUserDownloadPath writes, and falls
                    ' back to gReg when the row is missing or blank.
                    sql = "SELECT Value FROM Save WHERE Idx='download_path'"
                    rs = ImpFile.DbTemp.OpenRecordSet(sql)
                    If Not rs.EOF Then
                        value = FVSADODB(rs.Fields("Value"))
                    End If
                Catch ex As Exception
                Finally
                    If rs IsNot Nothing Then
                        rs.Close()
                        rs = Nothing
                    End If
                End Try
            End If
        End If

        If String.IsNullOrWhiteSpace(value) Then
            value = gReg.GetUserDownloadPath
        End If

        Return value
    End Function

    ''' <summary>
    ''' Always updates gReg first, then mirrors the value into the loaded job's Save table. The job
    ''' copy passes through SaveField and so keeps only the first 255 characters, while gReg
    ''' receives the full string.
    ''' </summary>
    Public Sub SaveUserInputPath(ByVal userInputPath As String)
        gReg.SaveUserInputPath(userInputPath)

        If ImpFile IsNot Nothing Then
            If ImpFile.jobLoaded Then
                If ImpFile.DbTemp IsNot Nothing Then
                    SaveField("input_path", userInputPath)
                End If
            End If
        End If
    End Sub

    Public Sub SaveUserOutputPath(ByVal userOutputPath As String)
        gReg.SaveUserOutputPath(userOutputPath)

        If ImpFile IsNot Nothing Then
            If ImpFile.jobLoaded Then
                If ImpFile.DbTemp IsNot Nothing Then
                    SaveField("output_path", userOutputPath)
                End If
            End If
        End If
    End Sub

    Public Sub SaveUserPrintingPath(ByVal userPrintingPath As String)
        gReg.SaveUserPrintingPath(userPrintingPath)

        If ImpFile IsNot Nothing Then
            If ImpFile.jobLoaded Then
                If ImpFile.DbTemp IsNot Nothing Then
                    SaveField("export_print_path", userPrintingPath)
                End If
            End If
        End If
    End Sub

    Public Sub SaveUserDownloadPath(ByVal userDownloadPath As String)
        gReg.SaveUserDownloadPath(userDownloadPath)

        If ImpFile IsNot Nothing Then
            If ImpFile.jobLoaded Then
                If ImpFile.DbTemp IsNot Nothing Then
                    SaveField("download_path", userDownloadPath)
                End If
            End If
        End If
    End Sub

	''' <summary>
	''' Delegates with clipBOMForTextFiles False, so the file is copied byte for byte with
	''' File.Copy.
	''' </summary>
	Public Function CopyToTempFile(ByVal oldFile As String, ByVal newFileDir As String, ByVal newFilename As String, ByVal newFileExt As String) As String
		Return CopyToTempFile(oldFile, newFileDir, newFilename, newFileExt, False)
	End Function
	
	''' <summary>
	''' Returns the new file's full path on success, an empty string when oldFile is missing, and a
	''' readable error message when newFileDir is missing. Callers must therefore check for a
	''' message rather than a path.
	''' </summary>
	Public Function CopyToTempFile(ByVal oldFile As String, ByVal newFileDir As String, ByVal newFilename As String, ByVal newFileExt As String, ByVal clipBOMForTextFiles As Boolean) As String
		Dim impName As String
		
		If Not File.Exists(oldFile) Then
			Return String.Empty
		End If
		
		' A blank newFileExt lets callers pass a complete file name: both the name and the
		' extension are then taken from newFilename.
		If String.IsNullOrWhiteSpace(newFileExt) Then
			newFileExt = StripExtension(newFilename)
			newFilename = StripButExtension(newFilename)
		End If
		
		If Not Directory.Exists(newFileDir) Then
			' The message text itself is returned in place of a path, so existence of the result
			' as a file is the reliable success check.
			Return Lt("ERROR") & Le(": ") & Lt("The directory") & Space(1) & newFileDir & Space(1) & Lt("does not exist")
		End If
		
		impName = AddDirSep(newFileDir) & StripExtension(newFilename) & newFileExt
		
		If File.Exists(impName) Then
			' When the target already exists, GenerateUniqueFileName replaces the whole name, not
			' just a suffix, so the requested newFilename is not kept.
			impName = GenerateUniqueFileName(newFileDir, newFileExt)
		End If
		
		If clipBOMForTextFiles Then
			CopyTextFileNoBOM(oldFile, impName, True)
		Else
			' The overwrite flag is True, but the unique name chosen above means an existing file
			' is not replaced here.
			File.Copy(oldFile, impName, True)
		End If
		
		' FileAttribute.Normal clears all attributes, so a read-only source does not produce a
		' read-only copy.
		SetAttr(impName, FileAttribute.Normal)
		
		' Only copies placed in the work path, compared without regard to case, are recorded
		' through WriteWorkPathRecord.
		If newFileDir = GetWorkPath(String.Empty) Then
			WriteWorkPathRecord(impName)
		End If
		
		Return impName
	End Function

End Module
